Public Class frmProTabla
	Inherits braraZo.ctlFormRelleno

	'''' Punteros al modulo a modificar
	Private miDataSet As DataSet
	Private _miCapa As clsCapa
	Private misCampos As ArrayList

    Shared ChildInstance As frmProTabla = Nothing
    ''' <summary>
    ''' Objeto usado como terminal publica. Sólo puedo abrir una instancia de debug
    ''' </summary>
    Public Overloads Shared Function Instance(ByRef value As clsCapa) As frmProTabla
        ' Only one dialog exists at a time. A live hidden instance is reused with its grid rebuilt
        ' from its fields, and the capa passed in this call is then ignored.
        If (ChildInstance Is Nothing) OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmProTabla(value)
        ElseIf ChildInstance.bMeMeto Then
            ChildInstance.crearDataSet()
            ChildInstance.actualizaTabla()
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    Public Sub New(ByRef value As clsCapa)
        MyBase.New()

        'Llamada necesaria para el diseñador.
        InitializeComponent()

        _miCapa = value
	End Sub
	Private bMeMeto As Boolean
	Private bCerrarForm As Boolean = False
	Private bTodoOK As Boolean = False
	Private difH As Integer
	Private difW As Integer

	''' <summary>
	''' Actualizo la columna y vuelvo a actualizar el datagrid de selección
	''' </summary>
	''' <remarks></remarks>
	Private Sub actualizaTabla()
		' Ahora actualizo
		DataGrid1.SetDataBinding(miDataSet, "Leyenda")
		' Le pongo el estilo a la tabla
		agregarEstiloTabla()
		' Fits the form to its rows. For example, 5 fields at the row height of 20 set in
		' agregarEstiloTabla add 100 px, plus the title rows, the border height difH, the 43 px
		' button strip left in Resize and 12 px.
		Me.Height = difH + 43 + 12 + _
		  DataGrid1.AlturaFilaTitulos + _
		  miDataSet.Tables("Leyenda").Rows.Count * DataGrid1.PreferredRowHeight
	End Sub

	Private Sub agregarEstiloTabla()
		' Declaro objetos utilizados para declarar el estilo
		' del datagrid
		Dim colEstilo As braraZo.ctlDataGridTextBoxColumn
		Dim tableStyle As braraZo.ctlDataGridTableStyle

		With DataGrid1
			' Borro todos los estilos de columna
			.TableStyles.Clear()
			' Deshabilita que el usuario pueda navegar entre las tablas del DataSet.
			.AllowNavigation = False
			' Indica que el usuario podrá agrandar o achicar el ancho de una columna.
			.AllowColResize = True
			' Desabilito el achique de las filas
			.AllowRowResize = False
			' Desabilito la selección de cada celda
			.AllowSelect = False
			' El usuario no puede ordenar por columnas
			.AllowSorting = False
			' El color de cada segunda fila será amarillo clarito.
			.AlternatingBackColor = Color.PaleGoldenrod
			' Esconde el titulo
			.CaptionVisible = False
			' Las cabeceras de columnas serán vibles.
			.ColumnHeadersVisible = True
			' Fija la fuente a Arial 8
			.Font = New Font("Arial", 8)
			' No permite seleccionar columna entera
			.HayColSel = False
			' Fija la fuente de las cabeceras a Arial 8 negrita
			.HeaderFont = New Font("Arial", 8, FontStyle.Bold)
			' Un solo registro
			.MultiSelect = False
			' Fija la altura preferida de las filas
			.PreferredRowHeight = 20
			' No es de solo lectura -> se puede modificar
			.ReadOnly = False
			' No se vera la cabecera de fila.
			.RowHeadersVisible = False
			' Gradiente vertical
			.Titulo_Color1 = Color.LightSeaGreen
			.Titulo_Color2 = Color.FromArgb(255, 221, 236, 254)
		End With

		' Realizo el estilo de la tabla
		tableStyle = New braraZo.ctlDataGridTableStyle(Me.DataGrid1, _
		  "Leyenda")

		' Creo y agrego columna a una tabla.
		colEstilo = New braraZo.ctlDataGridBoolColumn(tableStyle, "Visible")
		' Indica el ancho de la columna.
		colEstilo.Width = 50
		colEstilo.Alignment = HorizontalAlignment.Center
		' Agrega la columna a la vista de tabla
		tableStyle.GridColumnStyles.Add(colEstilo)

		' Creo y agrego columna a una tabla.
		colEstilo = New braraZo.ctlDataGridTextBoxColumn(tableStyle, "Campos")
		' El usuario no puede modificar ese campo!
		colEstilo.ReadOnly = True
		colEstilo.HeaderText = "Campo"
		' Indica el ancho de la columna.
		colEstilo.Width = 140
		colEstilo.Alignment = HorizontalAlignment.Center
		' Agrega la columna a la vista de tabla
		tableStyle.GridColumnStyles.Add(colEstilo)

		' Creo y agrego columna a una tabla.
		colEstilo = New braraZo.ctlDataGridTextBoxColumn(tableStyle, "Alias")
		' Indica el ancho de la columna.
		colEstilo.Width = 200
		colEstilo.Alignment = HorizontalAlignment.Center
		' Agrega la columna a la vista de tabla
		tableStyle.GridColumnStyles.Add(colEstilo)


		' Añado el estilo al grid
		DataGrid1.TableStyles.Add(tableStyle)
	End Sub

	Private Sub crearDataSet()
		Dim tb As DataTable

		Dim CMostrar As DataColumn
		Dim CNombre As DataColumn
		Dim CAlias As DataColumn
		Dim dr As DataRow
		Dim j As Integer
		Dim micampo As funGene.clsCampo

        ' "Leyenda" must match the names used in SetDataBinding, the table style and Tables
        ' lookups.
        tb = New DataTable("Leyenda")
		' CMostrar
		CMostrar = New DataColumn("Visible", GetType(System.Boolean))
		CNombre = New DataColumn("Campos", GetType(System.String))
		CAlias = New DataColumn("Alias", GetType(System.String))

		miDataSet = New DataSet("MiDataSet")
		tb.Columns.Add(CMostrar)
		tb.Columns.Add(CNombre)
		tb.Columns.Add(CAlias)
		miDataSet.Tables.Add(tb)

		' Pongo los valores
		' Campos de la tabla
		For j = 0 To misCampos.Count - 1
			micampo = CType(misCampos(j), funGene.clsCampo)
			dr = tb.NewRow()
			dr("Visible") = micampo.Visible
			dr("Campos") = micampo.Nombre
			dr("Alias") = micampo.MiAlias
			tb.Rows.Add(dr)
		Next
	End Sub

	Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
		Dim micampo As funGene.clsCampo
		Dim dr As DataRow
		Dim i As Integer
		Dim visible As Boolean
		Dim Alias_ As String
		Dim cambiado As Boolean
		Dim boton As Button = CType(sender, Button)
		Dim index As Integer = funGene.funMisce.getIndex(boton.Name)

		''' Compruebo que se han introducido los campos
		''' y hago que todo el proceso se lance
		Dim tb As DataTable = miDataSet.Tables("Leyenda")
		cambiado = False
		' Only the button with index 1 writes grid values back. Any other index leaves every field
		' untouched and ends with Cancel.
		If index = 1 Then
			' Campos de la tabla
			For i = 0 To tb.Rows.Count - 1
				' No me importa la posición en el array, pongo la capa
				'  en la primera posición puesto que quiero que aparezca la primera
				dr = tb.Rows(i)
				' Row i is taken to be field i. This holds because crearDataSet adds rows in
				' misCampos order and grid sorting is turned off; re-enabling sorting would write
				' values to the wrong fields.
				micampo = CType(misCampos(i), funGene.clsCampo)
				visible = CBool(dr("Visible"))
				Alias_ = CStr(dr("Alias"))
				If visible <> micampo.Visible OrElse Alias_ <> micampo.MiAlias Then
					micampo.Visible = visible
					micampo.MiAlias = Alias_
					cambiado = True
				End If
			Next
		End If
		' OK is reported only if at least one field's visibility or alias changed. Accepting with
		' no edits returns Cancel.
		' Must be set before DialogResult so FormClosing does not cancel.
		bCerrarForm = True
		If cambiado Then
			' Guardo el formulario y cierro si estado
			Me.DialogResult = DialogResult.OK
		Else
			Me.DialogResult = DialogResult.Cancel
		End If
		Me.Hide()
	End Sub

	Private Sub frmProTabla_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing is refused until a button click has set bCerrarForm, so the title-bar close box
        ' does nothing before that.
        e.Cancel = Not bCerrarForm
    End Sub

    Private Sub frmProTabla_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Guardo la diferencia en alto
        difH = Me.Height - Me.ClientRectangle.Height
        difW = Me.Width - Me.ClientRectangle.Width
        ' Miro si tengo los puntero del módulo a modificar
        misCampos = _miCapa.TablaCapa.camposTabla(True)
        Me.Text = "Propiedades de la tabla de " & _miCapa.Nombre

        crearDataSet()
        ' Actualizo la tabla
        actualizaTabla()

        bMeMeto = True
    End Sub

    Private Sub frmProTabla_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Leaves a strip at the bottom for the button panel, which is 28 px high.
        DataGrid1.Height = Me.ClientRectangle.Height - 43

        picAceptar.Location = New Point((Me.Width - picAceptar.Width) \ 2, Me.ClientRectangle.Height - 33)
    End Sub

End Class
