' A two-mode wizard dialog. Mode 1 builds a point shape layer from the rows of a table, using two
' chosen numeric X/Y columns. Mode 2 left-joins a second table to the table handed in through
' MiTabla and copies the chosen columns into it. The user goes through these steps in order: pick
' a source kind (nTipoConex), connect, pick a table or sheet, load its fields into a checkbox
' grid, then choose coordinate or key fields. After each step DaButi decides whether Accept is
' enabled. misCampos is shared by every step, and its item order must match the row order of
' whichever grid table the accept code reads. FormClosing uses the bCerrarForm/bOtraVezNo flags to
' send window closes through the Cancel button logic.
Imports funGene

Public Class frmTabla2Capa_2

    ''' <summary>
    ''' iniFormu sets titles only for 1 and 2. DaButi, the grid headers and BAceptar_Click treat any
    ''' value other than 1 as the table-link mode.
    ''' </summary>
    Private tipoUtilidad As Byte      '1->Tabla a Capa con geometrias X/Y;   2->Enlazar tablas
    ''' <summary>
    ''' Only salirCreaLaCapa assigns this, so MiCapa stays Nothing unless a mode 1 accept has
    ''' completed.
    ''' </summary>
    Private _miCapa As clsCapaShape = Nothing             'para: Tabla->Capas
    ''' <summary>
    ''' In mode 2 the caller sets this through MiTabla before the form loads; step 3 needs it and
    ''' the link columns are added to it. In mode 1 btnRellena_Click replaces it with the chosen
    ''' Excel sheet.
    ''' </summary>
    Private _miTabla As clsTabla = Nothing        'para: Tabla->Capas 
    Private bBDAConex As Boolean
    Private sCadenaconexion As String
    ''' <summary>
    ''' Rebuilt by btnRellena_Click (source table fields) and by ComboBox7_SelectedIndexChanged
    ''' (link table fields). Item i must describe the same field as row i of miTabla_1 or miTabla_2,
    ''' because the accept methods pair them by index.
    ''' </summary>
    Private misCampos As List(Of clsCampo)
    Private miCampoX As clsCampo = Nothing
    Private miCampoY As clsCampo = Nothing
    ''' <summary>
    ''' Opened by btnConectar_Click and disposed before each reconnect and when the form is
    ''' disposed. For Excel sources it stays Nothing.
    ''' </summary>
    Private miConexion As OleDb.OleDbConnection

    ''' <summary>
    ''' Set from the checked source radio button: 1 uses the connection string passed in, 2 uses the
    ''' four text fields, 3 uses an .mdb path and 4 uses an Excel workbook read through clsTabla.
    ''' </summary>
    Private nTipoConex As Integer
    ''' <summary>
    ''' For Excel this holds the whole sheet from todaLaTabla. For OleDb sources it is filled only
    ''' by FillSchema, so it carries the columns and no rows.
    ''' </summary>
    Private _miTablaLnk As DataTable     ' (la del enlace)
    ''' <summary>
    ''' The join result built by btnEnlaza_Click. It is reset to Nothing whenever a new link table
    ''' is chosen, and DaButi keeps Accept off while it is Nothing.
    ''' </summary>
    Private _miTableAux As DataTable = Nothing   'para: Enlazar tablas 
    Private miTabla_1 As DataTable
    Private miTabla_2 As DataTable
    ''' <summary>
    ''' Default views bound to the two grids. AllowNew and AllowDelete stay off, so rows only ever
    ''' come from code.
    ''' </summary>
    Private dv_1 As DataView = Nothing
    Private dv_2 As DataView = Nothing

    Private bMeMeto As Boolean
    ''' <summary>
    ''' True once a button has decided the close; FormClosing then lets the close go through.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' True after a refused accept or a cancelled confirmation. The next FormClosing is cancelled
    ''' once and the flag is cleared.
    ''' </summary>
    Private bOtraVezNo As Boolean = False
    ''' <summary>
    ''' Decides whether Cancel asks for confirmation first; iniFormu resets it to False.
    ''' </summary>
    Private bHayCambios As Boolean
    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Sets the two button captions and tooltips from the library strings, then switches the
    ''' current thread's UI culture to sIdioma. Any exception, for example an unknown culture name,
    ''' is handed to idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)
            Dim rm As New System.Resources.ResourceManager(GetType(frmTabla2Capa_2))
            Dim xa As System.Threading.Thread
            xa = System.Threading.Thread.CurrentThread
            xa.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Exposes the built clsCapaShape through its clsCapa base type, for the caller to read after
    ''' an OK result.
    ''' </summary>
    Public ReadOnly Property MiCapa() As clsCapa
        Get
            Return _miCapa
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the table after accept, including any added link columns. The setter
    ''' stores whatever clonaClase returns, calling it through the clsTablaDBF type when the
    ''' instance is one and through clsTabla otherwise.
    ''' </summary>
    Public Property MiTabla() As clsTabla
        Get
            Return _miTabla
        End Get
        Set(ByVal nTabla As clsTabla)
            If TypeOf nTabla Is clsTablaDBF Then
                _miTabla = CType(nTabla, clsTablaDBF).clonaClase
            Else
                _miTabla = nTabla.clonaClase
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only stores the settings; controls are configured later in Load. When _BDAConex is False,
    ''' iniFormu disables the option that uses _sConex.
    ''' </summary>
    Public Sub New(ByVal _BDAConex As Boolean, ByVal _sConex As String, ByVal _tipoUtil As Byte)
        InitializeComponent()
        bBDAConex = _BDAConex
        sCadenaconexion = _sConex
        tipoUtilidad = _tipoUtil
    End Sub

    ''' <summary>
    ''' Builds two identical three-column tables (SN tick, name, type) named after the grids' Tag
    ''' values and binds each grid to its table's DefaultView. The styling runs after DataSource is
    ''' set because it indexes the columns the binding generates.
    ''' </summary>
    Private Sub actualizaGrid()
        Dim ds As New DataSet("MiDataSet")

        miTabla_1 = New DataTable(DataGridView_1.Tag.ToString()) 'esto da igual que sea el nombre del grid
        miTabla_1.Columns.Add("SN", GetType(Boolean))
        miTabla_1.Columns.Add("Nombre", GetType(String))
        miTabla_1.Columns.Add("Tipo", GetType(String))
        ds.Tables.Add(miTabla_1)
        marcaTendencia(DataGridView_1)
        ' Looking the table up by the Tag name returns the table just added. This is why iniFormu
        ' must set both Tags before this runs: a Nothing Tag makes ToString throw.
        dv_1 = ds.Tables(DataGridView_1.Tag.ToString()).DefaultView
        dv_1.AllowDelete = False
        dv_1.AllowNew = False
        DataGridView_1.DataSource = dv_1
        agregarEstiloDataGrid(DataGridView_1)


        miTabla_2 = New DataTable(DataGridView_2.Tag.ToString()) 'esto da igual que sea el nombre del grid
        miTabla_2.Columns.Add("SN", GetType(Boolean))
        miTabla_2.Columns.Add("Nombre", GetType(String))
        miTabla_2.Columns.Add("Tipo", GetType(String))
        ds.Tables.Add(miTabla_2)
        marcaTendencia(DataGridView_2)
        dv_2 = ds.Tables(DataGridView_2.Tag.ToString()).DefaultView
        dv_2.AllowDelete = False
        dv_2.AllowNew = False
        DataGridView_2.DataSource = dv_2
        agregarEstiloDataGrid(DataGridView_2)

        ' The two tables stay reachable through miTabla_1/miTabla_2 and the views, so dropping the
        ' DataSet reference loses nothing.
        ds = Nothing
    End Sub

    ''' <summary>
    ''' Assumes the column order created in actualizaGrid: 0 is the editable checkbox, 1 the
    ''' read-only name, 2 the read-only type. Only the checkbox column can be sorted, which reorders
    ''' the view but not miTabla_1.Rows, and the accept code reads miTabla_1.Rows by index.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        Dim laColumna As DataGridViewColumn
        Dim nCol As Integer = 0

        laColumna = Grid.Columns(nCol)
        laColumna.CellTemplate = New DataGridViewCheckBoxCell
        laColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        laColumna.SortMode = DataGridViewColumnSortMode.Automatic
        laColumna.ReadOnly = False
        laColumna.Width = 45

        nCol += 1
        laColumna = Grid.Columns(nCol)
        laColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        laColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        laColumna.SortMode = DataGridViewColumnSortMode.NotSortable
        laColumna.ReadOnly = True
        laColumna.Width = 125

        nCol += 1
        laColumna = Grid.Columns(nCol)
        laColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        laColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        laColumna.SortMode = DataGridViewColumnSortMode.NotSortable
        laColumna.ReadOnly = True
        laColumna.Width = 75

        agregarEstiloGrid_Titulos(Grid)
    End Sub

    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Dim nCol As Integer = 0

        ' The tick column header reads as export in mode 1 and as add in every other mode.
        Grid.Columns(nCol).HeaderText = (If(tipoUtilidad = 1, APLI_GENE_ITEM_EXPORTAR, APLI_GENE_ITEM_ANADIR)).ToUpperFirst()
        nCol += 1
        Grid.Columns(nCol).HeaderText = APLI_GENE_ITEM_NOMBRE.ToUpperFirst()
        nCol += 1
        Grid.Columns(nCol).HeaderText = APLI_GENE_ITEM_TIPO.ToUpperFirst()
    End Sub

    ''' <summary>
    ''' Re-evaluates whether Accept may proceed, enables BAceptar_1 to match and returns the same
    ''' value. Handlers call it after every selection change. Example: if X is chosen as a numeric
    ''' field and Y as a text field, mode 1 returns False and the button stays disabled.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim resultado As Boolean = bHayCambios

        If tipoUtilidad = 1 Then
            ' The inner And evaluates all three terms without short-circuiting, so the Nothing
            ' tests must stay in the outer If.
            resultado = If(misCampos Is Nothing Or miCampoX Is Nothing Or miCampoY Is Nothing, False, If(misCampos.Count > 0 And miCampoX.SoyNumerico And miCampoY.SoyNumerico, True, False))
        Else
            ' OrElse stops at the first failing test, so _miTabla.Tabla is only read when _miTabla
            ' exists. miTabla_2 exists once actualizaGrid has run in iniFormu.
            resultado = If(_miTabla Is Nothing OrElse _miTabla.Tabla.Rows.Count <= 0 OrElse miTabla_2.Rows.Count <= 0 OrElse _miTableAux Is Nothing, False, True)
        End If

        Me.BAceptar_1.Enabled = resultado

        Return resultado
    End Function

    ''' <summary>
    ''' Resets the wizard to step 1, with steps 2 and 3 disabled until a connection succeeds. Step 2
    ''' is offered only in mode 1 and step 3 only in mode 2. The later group boxes are moved onto
    ''' GroupBox1's location so changing step just swaps visibility.
    ''' </summary>
    Private Sub iniFormu()
        optPesta_1.Checked = True
        optPesta_2.Enabled = False
        optPesta_3.Enabled = False

        btnRellena.Enabled = False
        btnEnlaza.Enabled = False
        Select Case tipoUtilidad
            Case 1
                Me.Text = "Cargar capa desde tabla con coordenadas X e Y"
                optPesta_2.Visible = True
                optPesta_3.Visible = False
            Case 2
                Me.Text = "Enlazar tabla con la tabla original"
                optPesta_2.Visible = False
                optPesta_3.Visible = True
        End Select

        '*****************************ventanita 1
        Me.GroupBox1.Width = 570
        Me.GroupBox4.Location = New Point(118, 35)
        Me.GroupBox4.Visible = False
        Me.txt_Conexion.Enabled = False
        Me.txt_Conexion.Text = sCadenaconexion


        '*****************************ventanita 2
        Me.GroupBox2.Location = Me.GroupBox1.Location
        Me.GroupBox7.Location = Me.GroupBox1.Location

        Me.GroupBox2.Visible = False
        Me.GroupBox7.Visible = False
        Me.GroupBox5.Enabled = False
        Me.GroupBox6.Enabled = False
        Me.GroupBox8.Enabled = False
        Me.GroupBox9.Enabled = False

        ' Checking a radio button raises opt_Origen_CheckedChanged, which sets nTipoConex to 1 or
        ' 2 here.
        If bBDAConex Then
            opt_Origen_1.Checked = True
        Else
            opt_Origen_1.Enabled = False
            opt_Origen_2.Checked = True
        End If
        ' The Tags must be assigned before actualizaGrid, which uses them as DataTable names and
        ' lookup keys.
        Me.DataGridView_1.Tag = "Campos_1"                'para: generar de Excel
        Me.DataGridView_2.Tag = "Campos_2"

        actualizaGrid()
        bHayCambios = False
    End Sub

    ''' <summary>
    ''' Runs before each grid is bound, so the RowTemplate height and resize settings apply to the
    ''' rows created from the view.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ColumnHeadersHeight = 30
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False

            .RowTemplate.Resizable = DataGridViewTriState.False     'anulo que se puedan hacer mas grandes las filas
            .RowTemplate.Height = 18
            .RowsDefaultCellStyle.SelectionBackColor = Color.Goldenrod
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(&HFFECFFDD)
        End With
    End Sub

    ''' <summary>
    ''' Mode 1 accept. It loads the full data (an Excel sheet through _miTabla, or the txt_Select
    ''' query through the connection) and copies each grid tick into the matching misCampos item's
    ''' Visible flag. It then creates a point layer whose attributes are the ticked fields and adds
    ''' one point per row that has usable coordinates. It returns False without building anything
    ''' when there is no data table or when X/Y are missing or non-numeric.
    ''' </summary>
    Private Function salirCreaLaCapa() As Boolean
        Dim bSalir As Boolean
        Dim sCadCone As String
        Dim i As Integer

        Dim eraCampo As clsCampo
        Dim eraFila As DataRow
        Dim miTablaDestino As DataTable = Nothing
        Dim sNombreTabla As String

        ' For Excel the layer is named after the file; for other sources it is named after the
        ' connection's database.
        If nTipoConex = 4 Then                '********** es un Excel
            miTablaDestino = _miTabla.todaLaTabla(False, False)

            sNombreTabla = New clsArchivo(txtBuscar_0.Text, "", "", "").NombreArchivoExtension

        Else                                  '********** Se trata de una fuente
            sCadCone = txt_Select.Text

            '********** Valida la tabla deseada
            miTablaDestino = funADO.SacaTabla(miConexion, sCadCone)

            sNombreTabla = miConexion.Database
        End If

        If Not (miTablaDestino Is Nothing Or miCampoX Is Nothing Or miCampoY Is Nothing) Then
            If miCampoX.SoyNumerico And miCampoY.SoyNumerico Then
                Dim losCampos As New ArrayList
                Dim nCuenCamps As Integer = 0

                ' btnRellena_Click added row i of miTabla_1 and item i of misCampos in the same
                ' loop, so reading table rows by index keeps the pairing whatever the grid's sort
                ' order.
                For i = 0 To miTabla_1.Rows.Count - 1
                    eraFila = miTabla_1.Rows(i)
                    eraCampo = misCampos.Item(i)

                    bSalir = eraFila.Item("SN")
                    eraCampo.Visible = bSalir
                    If bSalir Then
                        nCuenCamps += 1
                        losCampos.Add(eraCampo)
                    End If
                Next
                Dim nCampos As Integer = nCuenCamps

                '********** Creo la capa
                _miCapa = creaCapaShape(funCapas.TipoFormas.Puntos, "Puntos desde " & sNombreTabla, losCampos)

                '********** Crea los puntos
                For i = 0 To miTablaDestino.Rows.Count - 1
                    Dim fila As DataRow = miTablaDestino.Rows(i)

                    If fila(miCampoX.Nombre) IsNot DBNull.Value And fila(miCampoY.Nombre) IsNot DBNull.Value Then
                        ' Rows with either coordinate at zero or below are skipped. For example, X
                        ' = -3.5 with Y = 40 produces no point.
                        If Val(fila(miCampoX.Nombre)) > 0 And Val(fila(miCampoY.Nombre)) > 0 Then
                            Dim fICoord As Single = CType(fila(miCampoX.Nombre), Single)
                            Dim fJCoord As Single = CType(fila(miCampoY.Nombre), Single)
                            ' Point ids are the 1-based source row positions, so skipped rows
                            ' leave gaps. If rows 0 and 2 are valid and row 1 is skipped, the ids
                            ' are 1 and 3.
                            Dim nIndex As Integer = i + 1
                            Dim elPunto As PointF = New PointF(fICoord, fJCoord)

                            Dim puntin As clsShapePunto = creaPunto(nIndex, elPunto)
                            ' Sized to the ticked-field count and filled in misCampos order, the
                            ' same order used to build losCampos, so each value lines up with its
                            ' layer field. With no ticked fields, the bound -1 gives an empty
                            ' array.
                            Dim losValores(nCampos - 1) As Object

                            '***************************** a los puntos los añado a la capa
                            nIndex = 0
                            For Each eraCampo In misCampos
                                If eraCampo.Visible Then
                                    losValores(nIndex) = fila(eraCampo.Nombre)
                                    nIndex += 1
                                End If
                            Next
                            _miCapa.Add(puntin, losValores)
                            puntin = Nothing
                        End If
                    End If
                Next
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Mode 2 accept. Each ticked row of miTabla_2 is paired by index with misCampos (the link
    ''' table's fields) and added to _miTabla through addCampo. A field that addCampo refuses is
    ''' unticked so that it is not copied. Values are then copied by position: target row n receives
    ''' joined row n, which requires _miTableAux to have at least as many rows as _miTabla.Tabla, in
    ''' the same order.
    ''' </summary>
    Private Function salirEnlazaLaTabla() As Boolean
        Dim bSalir As Boolean
        Dim i As Integer
        Dim eraCampo As clsCampo
        Dim eraFila As DataRow

        If _miTabla.Tabla.Rows.Count > 0 Then
            '********** Cargo los campos elegidos
            Dim nCuenCamps As Integer = 0
            For i = 0 To miTabla_2.Rows.Count - 1
                eraFila = miTabla_2.Rows(i)
                eraCampo = misCampos.Item(i)

                bSalir = eraFila.Item("SN")
                eraCampo.Visible = bSalir
                If bSalir Then
                    If _miTabla.addCampo(eraCampo) Then
                        nCuenCamps += 1
                    Else
                        eraCampo.Visible = False
                    End If
                End If
            Next
            ' Returns before touching any row when no field could be added, so the caller shows
            ' the error and the form stays open.
            If nCuenCamps = 0 Then Return False

            '********** Relleno los nuevos campos de la tabla existente   (no me fio solo del indice)
            Dim nFila As Integer = 0
            For Each miFila As DataRow In _miTabla.Tabla.Rows
                ' BeginEdit defers the row's change validation until every new column of that row
                ' has been assigned.
                miFila.BeginEdit()
                For Each eraCampo In misCampos
                    If eraCampo.Visible Then
                        miFila(eraCampo.Nombre) = _miTableAux.Rows(nFila).Item(eraCampo.Nombre)
                    End If
                Next
                miFila.EndEdit()
                nFila += 1
            Next
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The number getIndex derives from the button name picks the branch: 1 runs accept and
    ''' anything else runs cancel. On a refusal, bOtraVezNo is set so that the FormClosing raised by
    ''' the pending close is cancelled.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim miBoton As Button = CType(sender, Button)

        Dim nNumBoton As Integer = getIndex(miBoton.Name)
        Dim bSalir As Boolean = True

        ' Cleared first so an earlier refusal cannot block this attempt.
        bOtraVezNo = False
        If nNumBoton = 1 Then
            bSalir = DaButi()
            If bSalir Then
                If tipoUtilidad = 1 Then
                    bSalir = salirCreaLaCapa()
                    If Not bSalir Then
                        MessageBox.Show("La tabla no es correcta o no se han seleccionado los campos de las coordenadas X/Y", APLI_GENE_AVISO37, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        bOtraVezNo = True
                        Return
                    End If
                Else
                    bSalir = salirEnlazaLaTabla()
                    If Not bSalir Then
                        MessageBox.Show("La tabla no es correcta", APLI_GENE_AVISO37, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        bOtraVezNo = True
                        Return
                    End If
                End If
                ' This must be set before DialogResult. Setting DialogResult closes the modal form
                ' (under Mono at once), and FormClosing would otherwise send the close through the
                ' cancel path again.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                bOtraVezNo = True
                Return
            End If
        Else
            ' With pending changes the user is asked first. Yes re-enters as accept, No falls
            ' through to the Cancel result, and Cancel keeps the form open.
            If bHayCambios Then
                Dim eraRes As DialogResult = MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & APLI_GENE_AVISO80_1, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                If eraRes = Windows.Forms.DialogResult.Yes Then
                    ' On "Yes" to the confirmation, the accept path runs and sets the result
                    ' itself.
                    BAceptar_Click(BAceptar_1, e)
                    Return
                ElseIf eraRes = Windows.Forms.DialogResult.Cancel Then
                    bOtraVezNo = True
                    Return
                End If
            End If
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' The form is hidden, not disposed, so the caller can still read MiCapa or MiTabla.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Replaces any earlier connection with one built for the current source kind and opens it; any
    ''' exception leaves miConexion as Nothing. It then lists table or sheet names in both ComboBox1
    ''' (source) and ComboBox7 (link). Only when names are found does it enable the next step for
    ''' the current mode.
    ''' </summary>
    Private Sub btnConectar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConectar.Click
        Dim elBooleano As Boolean = False
        Dim elCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        btnConectar.Text = "Conectando"

        '************** Intenta conectar con la base de datos
        Try
            If miConexion IsNot Nothing Then miConexion.Dispose()
            miConexion = Nothing

            ' Case 4 builds nothing, so for Excel miConexion ends as Nothing and the sheet names
            ' are read from the workbook below.
            Select Case nTipoConex
                Case 1
                    miConexion = New OleDb.OleDbConnection(sCadenaconexion)
                Case 2
                    miConexion = funADO.creaConexion(txt_Rotulo_1.Text, txt_Rotulo_2.Text, txt_Rotulo_3.Text, txt_Rotulo_4.Text)
                Case 3
                    miConexion = funADO.creaConexion(txtBuscar_0.Text, 0, "")
                Case 4
            End Select

            miConexion.Open()
        Catch ex As Exception
            miConexion = Nothing
        End Try

        Me.ComboBox1.Items.Clear()
        Me.ComboBox7.Items.Clear()
        ' For Excel the failure message box is never shown. A workbook without sheets only updates
        ' lblAviso.
        If miConexion Is Nothing And Not nTipoConex = 4 Then
            MsgBox("No se ha podido conectar", MsgBoxStyle.Exclamation)
            lblAviso.Text = "No se ha establecido conexión"
        Else
            If nTipoConex = 4 Then
                Dim lhTitulos As List(Of String) = braraZo.funVarios.listaHojasExcel(New clsArchivo(txtBuscar_0.Text, "", "", ""))
                If lhTitulos IsNot Nothing Then
                    If lhTitulos.Count > 0 Then
                        For Each sHoja As String In lhTitulos
                            Me.ComboBox1.Items.Add(sHoja)
                            Me.ComboBox7.Items.Add(sHoja)
                        Next

                        elBooleano = True
                    End If
                End If
            Else
                MsgBox("La conexión se ha establecido con éxito", MsgBoxStyle.Information)
                txt_Conexion.Text = miConexion.ConnectionString

                '******************
                Dim elEsquema As New DataTable

                ' The fourth restriction value, "TABLE", limits the OleDb schema rows to ordinary
                ' tables, leaving out views and system tables.
                elEsquema = miConexion.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

                For Each eraFila As DataRow In elEsquema.Rows
                    Me.ComboBox1.Items.Add(eraFila.Item("TABLE_NAME").ToString)
                    Me.ComboBox7.Items.Add(eraFila.Item("TABLE_NAME").ToString)
                Next
                elBooleano = True
            End If

            If elBooleano Then
                If tipoUtilidad = 1 Then
                    optPesta_2.Enabled = True
                Else
                    optPesta_3.Enabled = True
                    GroupBox8.Enabled = True
                End If
                lblAviso.Text = "Conexión establecida con éxito"
            Else
                lblAviso.Text = "No se ha establecido conexión"
            End If
        End If

        btnConectar.Text = "Conectar"
        Me.Cursor = elCursor
    End Sub

    ''' <summary>
    ''' Left-joins the target table with the link table, using the key field picked in ComboBox4
    ''' (target) and ComboBox5 (link). It then lists every link-table field in miTabla_2, all ticked
    ''' by default. The button disables itself afterwards, and changing either key combo enables it
    ''' again.
    ''' </summary>
    Private Sub btnEnlaza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnlaza.Click
        Dim eraCursor As Cursor = Me.Cursor
        If Not ComboBox4.Text = "" And Not ComboBox5.Text = "" Then
            If _miTabla.Tabla.Rows.Count > 0 Then
                _miTableAux = JoinTables(_miTabla.Tabla, _miTablaLnk, ComboBox4.Text, ComboBox5.Text, "LEFT")
                If Not _miTableAux Is Nothing Then
                    If _miTableAux.Columns.Count > 0 Then
                        Me.Cursor = Cursors.WaitCursor
                        miTabla_2.Clear()

                        For Each eraCampo As clsCampo In misCampos
                            Dim miFila As DataRow = miTabla_2.NewRow()      'chekbox y descripcion del archivo
                            miFila.Item("SN") = True
                            miFila.Item("Nombre") = eraCampo.Nombre
                            ' Substring(7) drops the first seven characters of the type's text,
                            ' the "System." prefix.
                            miFila.Item("Tipo") = TipoOleDB2TipoSystem(eraCampo.TipoOleDB).ToString.Substring(7)
                            miTabla_2.Rows.Add(miFila)
                            miFila = Nothing
                        Next
                        GroupBox9.Enabled = True
                        DaButi()
                        Me.Cursor = eraCursor
                    End If
                End If
            End If
        End If
        btnEnlaza.Enabled = False
        DaButi()
    End Sub

    ''' <summary>
    ''' Loads the chosen source table's fields. For Excel these are the cloned fields of the sheet;
    ''' otherwise they come from FillSchema on the txt_Select query, which reads column metadata
    ''' only. Each field gets a misCampos entry, an item in both the X and Y combos and a ticked
    ''' grid row, all in one loop so their indexes match.
    ''' </summary>
    Private Sub btnRellena_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRellena.Click
        Dim eraCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        Me.ComboBox2.Items.Clear()
        Me.ComboBox3.Items.Clear()
        miTabla_1.Rows.Clear()
        misCampos = New List(Of clsCampo)

        If nTipoConex = 4 Then
            If ComboBox1.SelectedIndex >= 0 Then
                Dim nomPes As String = CType(ComboBox1.SelectedItem, String)
                Dim munArchi As New clsArchivo(txtBuscar_0.Text, "", "", "")
                munArchi.Nombre = nomPes
                _miTabla = New funGene.clsTabla(munArchi, 1)

                If _miTabla.Columnas > 0 Then
                    dv_1.AllowNew = True        'pq un data view no te deja insertar filas
                    For Each eraCampo As clsCampo In _miTabla.camposTabla(False)
                        Dim eraColum As clsCampo = eraCampo.clonaClase
                        misCampos.Add(eraColum)

                        ComboBox2.Items.Add(eraColum)
                        ComboBox3.Items.Add(eraColum)

                        Dim miFila As DataRow = miTabla_1.NewRow()

                        miFila.Item("SN") = True
                        miFila.Item("Nombre") = eraColum.Nombre
                        miFila.Item("Tipo") = TipoOleDB2TipoSystem(eraColum.TipoOleDB).ToString.Substring(7)

                        miTabla_1.Rows.Add(miFila)
                        miFila = Nothing
                        eraColum = Nothing
                    Next
                    dv_1.AllowNew = False        'pq un data view no te deja insertar filas
                End If
            End If
        Else
            Dim sComando As String = txt_Select.Text
            Dim miDataAdapt As New OleDb.OleDbDataAdapter(sComando, miConexion)
            Dim dt As New DataTable
            Dim eraColumna As clsCampo

            ' Errors from FillSchema are ignored. A failing query leaves dt with no columns, the
            ' grid stays empty and DaButi keeps Accept disabled.
            Try
                miDataAdapt.FillSchema(dt, SchemaType.Source)
            Catch ex As Exception
            End Try
            If Not dt Is Nothing Then
                If dt.Columns.Count > 0 Then
                    dv_1.AllowNew = True        'pq un data view no te deja insertar filas
                    For Each laColum As DataColumn In dt.Columns
                        eraColumna = New clsCampo(laColum)
                        misCampos.Add(eraColumna)

                        ComboBox2.Items.Add(eraColumna)
                        ComboBox3.Items.Add(eraColumna)

                        Dim miFila As DataRow = miTabla_1.NewRow()

                        miFila.Item("SN") = True
                        miFila.Item("Nombre") = eraColumna.Nombre
                        ' A DataColumn type prints its full name, so "System.Double" shows as
                        ' "Double".
                        miFila.Item("Tipo") = laColum.DataType.ToString.Substring(7)
                        miTabla_1.Rows.Add(miFila)

                        miFila = Nothing
                        eraColumna = Nothing
                    Next
                    dv_1.AllowNew = False        'pq un data view no te deja insertar filas
                End If
            End If
            dt = Nothing
            miDataAdapt = Nothing
        End If

        ' The field and coordinate steps open even when nothing loaded; Rellena stays off until
        ' another table is chosen in ComboBox1.
        GroupBox5.Enabled = True
        GroupBox6.Enabled = True
        btnRellena.Enabled = False
        DaButi()
        Me.Cursor = eraCursor
    End Sub

    ''' <summary>
    ''' The file filter follows the source kind: .mdb for option 3 and .xls otherwise. An empty
    ''' returned name leaves the previous path in place.
    ''' </summary>
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
        Dim eraArchivo As New clsArchivo
        Dim losTipos As String

        If nTipoConex = 3 Then
            losTipos = "Access (*.mdb)|*.mdb"
        Else
            losTipos = "Excel (*.xls)|*.xls"
        End If
        eraArchivo = CType(funGene.funGene.buscaArchivo(True, eraArchivo, APLI_GENE_AVISO103 & "...", losTipos, 1, False)(0), clsArchivo)

        If eraArchivo.NombreCompleto <> "" Then
            txtBuscar_0.Text = eraArchivo.NombreCompleto
        End If
    End Sub

    ''' <summary>
    ''' Picking a new source table disables the field steps and Accept until btnRellena_Click
    ''' reloads the fields. For OleDb it writes the query that btnRellena_Click and salirCreaLaCapa
    ''' run, for example "SELECT * FROM [Parcelas];" for a table named Parcelas.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        GroupBox5.Enabled = False
        GroupBox6.Enabled = False
        BAceptar_1.Enabled = False
        If Not ComboBox1.Text = "" Then
            btnRellena.Enabled = True

            If nTipoConex = 4 Then
                txt_Select.Text = "Variables encontradas en la Hoja " & ComboBox1.Text
            Else
                txt_Select.Text = "SELECT * FROM [" & ComboBox1.Text & "];"
            End If
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' The combo items are the clsCampo objects themselves, so the selection is the field;
        ' DaButi then re-checks that both coordinates are numeric.
        miCampoX = ComboBox2.SelectedItem
        DaButi()
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' Mirrors the X handler for the Y coordinate.
        miCampoY = ComboBox3.SelectedItem
        DaButi()
    End Sub

    ''' <summary>
    ''' Changing either key invalidates the listed join fields, so the field list and Accept are
    ''' disabled. Enlazar is re-enabled only when both keys are chosen.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged, ComboBox4.SelectedIndexChanged
        GroupBox9.Enabled = False
        BAceptar_1.Enabled = False
        btnEnlaza.Enabled = False
        If Not ComboBox4.Text = "" And Not ComboBox5.Text = "" Then
            btnEnlaza.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the chosen link table (a whole sheet for Excel, the schema of SELECT * otherwise, with
    ''' errors ignored). It clears any earlier join and rebuilds misCampos and ComboBox5 from the
    ''' link table's columns, in column order.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        Dim eraCursor As Cursor = Me.Cursor
        If ComboBox7.SelectedIndex >= 0 Then
            Me.Cursor = Cursors.WaitCursor

            '********** Creo la tabla de enlace
            _miTablaLnk = New DataTable("TablaEnlace")
            If nTipoConex = 4 Then
                Dim nomPes As String = CType(ComboBox7.SelectedItem, String)
                Dim munArchi As New clsArchivo(txtBuscar_0.Text, "", "", "")
                munArchi.Nombre = nomPes
                Dim miTabla As New funGene.clsTabla(munArchi, 1)

                If Not miTabla Is Nothing Then
                    If miTabla.Columnas > 0 Then
                        _miTablaLnk = miTabla.todaLaTabla(False, False)
                    End If
                End If
            Else
                '********** Se trata de una fuente
                Dim sComando As String = "SELECT * FROM [" & ComboBox7.Text & "];"
                Dim miDataAdapt As New OleDb.OleDbDataAdapter(sComando, miConexion)

                Try
                    miDataAdapt.FillSchema(_miTablaLnk, SchemaType.Source)
                Catch ex As Exception
                End Try
            End If

            ' The join result and the listed fields depended on the previous link table, so both
            ' are dropped here.
            ComboBox5.Items.Clear()     'del groupbox 12 (8)
            _miTableAux = Nothing
            miTabla_2.Clear()

            misCampos = New List(Of clsCampo)
            If Not _miTablaLnk Is Nothing Then
                If _miTablaLnk.Columns.Count > 0 Then
                    _miTablaLnk.TableName = "TablaEnlace"

                    For Each eraColumna As DataColumn In _miTablaLnk.Columns
                        '********** Relleno las listas de campos
                        Dim eraCampo As New clsCampo(eraColumna)
                        misCampos.Add(eraCampo)

                        ComboBox5.Items.Add(eraCampo)
                        eraCampo = Nothing
                    Next

                End If
            End If

            btnEnlaza.Enabled = False
            DaButi()
            Me.Cursor = eraCursor
        End If
    End Sub

    ''' <summary>
    ''' A pending refusal cancels this close once. A close that no button decided, such as the title
    ''' bar X, is cancelled and replayed through the Cancel button logic. That logic may prompt the
    ''' user and then set DialogResult, which closes again with bCerrarForm already True.
    ''' </summary>
    Private Sub frmHerramientas_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bOtraVezNo Then
            e.Cancel = True
            bOtraVezNo = False
        Else
            If Not bCerrarForm Then
                BAceptar_Click(BAceptar_0, New System.EventArgs)
                bOtraVezNo = False
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the library language, then centres the 680x380 window on the primary screen. On a
    ''' 1920x1080 screen that gives X = (1920-680)\2 = 620 and Y = (1080-380)\2 = 350. Only X and Y
    ''' are specified, so the zero width and height are ignored.
    ''' </summary>
    Private Sub frmHerramientas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        elToolTip = New ToolTip
        sIdioma = funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        Me.Size = New Size(680, 380)
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Height) \ 2, 0, 0, _
                     BoundsSpecified.X Or BoundsSpecified.Y)


        txtBuscar_0.ReadOnly = True
        txtBuscar_0.BackColor = SystemColors.Info

        ' iniFormu must precede DaButi because DaButi reads miTabla_2, which actualizaGrid
        ' creates.
        iniFormu()

        bMeMeto = True
        DaButi()
    End Sub

    Private Sub frmHerramientas_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If miConexion IsNot Nothing Then miConexion.Dispose()
        miConexion = Nothing
    End Sub

    ''' <summary>
    ''' The unchecked and checked buttons both raise this event, and only the checked one acts.
    ''' Options 1 and 2 show GroupBox3, which is editable only for 2. Options 3 and 4 show
    ''' GroupBox4, whose path txtBuscar_0 those options read.
    ''' </summary>
    Private Sub opt_Origen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_Origen_4.CheckedChanged, opt_Origen_3.CheckedChanged, opt_Origen_2.CheckedChanged, opt_Origen_1.CheckedChanged
        Dim miOpcion As RadioButton = CType(sender, RadioButton)
        If miOpcion.Name = "" Or Not miOpcion.Checked Then Exit Sub

        Dim nNumOpcion As Integer = getIndex(miOpcion.Name)

        nTipoConex = nNumOpcion
        Me.GroupBox7.Enabled = True
        Select Case nTipoConex
            Case 1
                Me.GroupBox4.Visible = False
                Me.GroupBox3.Visible = True
                Me.GroupBox3.Enabled = False
            Case 2
                Me.GroupBox4.Visible = False
                Me.GroupBox3.Visible = True
                Me.GroupBox3.Enabled = True
            Case 3
                Me.GroupBox3.Visible = False
                Me.GroupBox4.Visible = True
            Case 4
                Me.GroupBox3.Visible = False
                Me.GroupBox4.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Switches wizard steps by the number from the radio button name, and does nothing if the step
    ''' is already shown. Step 3 fills ComboBox4 with the target table's non-Sistema fields as join
    ''' key candidates.
    ''' </summary>
    Private Sub optPesta_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optPesta_1.CheckedChanged, optPesta_2.CheckedChanged, optPesta_3.CheckedChanged
        Dim miOpcion As RadioButton = CType(sender, RadioButton)
        If miOpcion.Name = "" Or Not miOpcion.Checked Then Exit Sub

        Dim nNumOpcion As Integer = getIndex(miOpcion.Name)

        Select Case nNumOpcion
            Case 1
                If Me.GroupBox1.Visible Then Exit Sub
                Me.GroupBox1.Visible = True
                Me.GroupBox2.Visible = False
                Me.GroupBox7.Visible = False
                '************************************************************ 
            Case 2
                If Me.GroupBox2.Visible Then Exit Sub
                Me.GroupBox1.Visible = False
                Me.GroupBox2.Visible = True
                Me.GroupBox7.Visible = False
                '************************************************************ 
            Case 3
                If Me.GroupBox7.Visible Then Exit Sub
                Me.GroupBox1.Visible = False
                Me.GroupBox2.Visible = False
                Me.GroupBox7.Visible = True
                ' The link step stays disabled until a target table has been supplied through
                ' MiTabla.
                Me.GroupBox7.Enabled = If(_miTabla Is Nothing, False, True)

                If Not _miTabla Is Nothing Then
                    Me.Label9.Text = _miTabla.Nombre
                    Me.ComboBox4.Items.Clear()
                    For Each eraCampo As clsCampo In _miTabla.misCampos
                        If Not eraCampo.Sistema Then Me.ComboBox4.Items.Add(eraCampo)
                    Next
                End If

        End Select
    End Sub

End Class
