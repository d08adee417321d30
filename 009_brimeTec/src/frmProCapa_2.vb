' A dialog that shows and edits the properties of one map layer: its name, scale range, source
' file, bounding frame, legend and labels, plus raster transparency, precision and shift settings
' or image corner coordinates depending on the layer type. The constructor builds a new layer
' object of the matching class from the passed layer and, for shape layers, reloads its attribute
' table. Load then localizes captions and fills the controls through iniFormu, and only afterwards
' sets bMeMeto, so handlers fired while filling do not rebuild the legend or count as edits. Each
' later edit writes straight into the layer exposed by MiCapa, sets bHayCambios and calls DaButi
' to refresh the accept button. Closing goes through btnAceptar_Click, which sets DialogResult and
' hides the form, while FormClosing uses bCerrarForm and bOtraVezNo to route or refuse closes and
' unloads the shape table when a close is allowed.
Imports funGene.funMates
Imports funGene.funExtensiones
Imports funGene.funMisce
Imports funGene.funDeclara

Imports funGDI
Imports funGDI.funRelleno

''' <summary>
''' Muestra las propiedades de una capa
''' </summary>
''' <remarks></remarks>
Public Class frmProCapa_2
    ''' <summary>
    ''' Layer object built in the constructor from the passed layer; every handler edits it directly
    ''' and callers can read it back through MiCapa.
    ''' </summary>
    Private _miCapa As clsCapa
    ReadOnly Property MiCapa As clsCapa
        Get
            Return _miCapa
        End Get
    End Property
    ''' <summary>
    ''' Attribute table of the layer, set only for shape layers and Nothing for all other types;
    ''' code that reads it either checks for Nothing or is reachable only when the field combos were
    ''' filled from an open table.
    ''' </summary>
    Private _miTabla As funGene.clsTabla
    ''' <summary>
    ''' Legend table rebuilt by actualizaGrid; its rows follow MiLeyenda index by index, and the
    ''' grid handlers rely on that to map a grid row back to its symbol.
    ''' </summary>
    Private laTablaLey As DataTable
    ''' <summary>
    ''' Default view of the legend table bound to the grid; it stays Nothing until actualizaGrid
    ''' first runs, which btnDatos_Click checks before navigating.
    ''' </summary>
    Private dv_1 As DataView = Nothing
    Private sMensaje_1 As String

    ''' <summary>
    ''' Last accepted transparency value; mAlfa, mPrec and mDesP each hold the last valid 0 to 255
    ''' value so the TextChanged handlers can restore it when out-of-range text is typed.
    ''' </summary>
    Private mAlfa As Byte
    Private mPrec As Byte
    Private mDesP As Byte
    ''' <summary>
    ''' False during construction and iniFormu, and true once Load has filled the controls; handlers
    ''' test it so that values set by code do not replace the legend or count as user changes.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set by btnAceptar_Click just before hiding; FormClosing lets a close proceed without
    ''' rerouting only when this is true.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Set when accept is refused or the save prompt is cancelled; FormClosing refuses exactly one
    ''' close because of it and then clears it.
    ''' </summary>
    Private bOtraVezNo As Boolean = False

    ''' <summary>
    ''' Recoge si se han hecho cambios, porque así, solo, activa el botón aceptar.
    ''' Así, cuando cierre, no hay que preguntar si guarde cambios.
    ''' Se puede hacer porque todos los cambios efectúan las modificaciones "al ome", es decir, no hay opción de cancelar.
    ''' </summary>
    ''' <remarks></remarks>
    Private bHayCambios As Boolean

    Private elToolTip As ToolTip

    ''' <summary>
    ''' Default culture name, overwritten in Load with the library language before Establecer_Idioma
    ''' runs.
    ''' </summary>
    Dim sIdioma As String = "es-ES"

    ''' <summary>
    ''' Sets the two button captions from shared item constants, then switches the current thread's
    ''' UI culture so every ResourceManager lookup returns that language's text; any exception, such
    ''' as an unknown culture name, is passed to idiomaError. The title also needs _miCapa, so this
    ''' must run after the constructor set it.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            ' The leading ampersand makes the first letter an Alt access key.
            btnAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            btnAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(btnAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(btnAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim resources = New System.Resources.ResourceManager(GetType(frmProCapa_2))
            ' Must come before the GetString calls, because lookups without an explicit culture
            ' use CurrentUICulture; the change stays on the UI thread after the method returns.
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)

            Me.Text = resources.GetString("titulo") & " " & _miCapa.Nombre


            lblTitulo_1.Text = resources.GetString("lab_1")
            lblTitulo_2.Text = resources.GetString("lab_2")
            lblRotulo_0.Text = resources.GetString("rotu_0")

            Label3.Text = resources.GetString("lab_3")
            Label4.Text = resources.GetString("lab_4")
            Label5.Text = resources.GetString("lab_5")
            Label6.Text = resources.GetString("lab_6")
            Label7.Text = resources.GetString("lab_7")
            Label9.Text = resources.GetString("lab_9")

            grpMarco.Text = resources.GetString("marco")
            lblHuso.Text = resources.GetString("lblHuso")

            optDatos_0.Text = resources.GetString("opDat_0")
            optDatos_1.Text = resources.GetString("opDat_1")
            Label10.Text = resources.GetString("lab_10")
            Label11.Text = resources.GetString("lab_11")
            Label12.Text = resources.GetString("lab_12")

            GroupBox3.Text = resources.GetString("grup_3")
            optTipoDat_1.Text = resources.GetString("opTip_1")
            optTipoDat_2.Text = resources.GetString("opTip_2")
            optTipoDat_3.Text = resources.GetString("opTip_3")
            optTipoDat_4.Text = resources.GetString("opTip_4")
            chkAlfa.Text = resources.GetString("chk_0")

            GroupBox4.Text = resources.GetString("grup_4")
            CheckBox1.Text = resources.GetString("chk_1")
            Label13.Text = resources.GetString("lab_13")
            Label14.Text = resources.GetString("lab_14")

            GroupBox_5.Text = resources.GetString("utm")
            lblRotulo_11.Text = resources.GetString("min")
            lblRotulo_12.Text = resources.GetString("max")

            elToolTip.SetToolTip(btnHerramienta, resources.GetString("lab_9"))
            elToolTip.SetToolTip(btnCrearInfo, APLI_GENE_ITEM_ACEPTAR)

            ' Kept for the confirmation shown in btnCrearInfo_Click.
            sMensaje_1 = resources.GetString("sMsg_1")

        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the concrete layer class from Tipo_Capa and builds the form's layer from the passed
    ''' one; only shape layers keep a table, and its DBFrecarga here is paired with DBFdescarga in
    ''' FormClosing. An unknown type leaves _miCapa as Nothing.
    ''' </summary>
    Public Sub New(ByVal esaCapa As clsCapa)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Select Case esaCapa.Tipo_Capa
            Case funCapas.TipoCapa.tipoShape
                _miCapa = New clsCapaShape(esaCapa, False)
                _miTabla = esaCapa.TablaCapa
                ' Assumes a shape layer's table is a clsTablaDBF; FormClosing makes the same cast.
                CType(_miTabla, clsTablaDBF).DBFrecarga()
            Case funCapas.TipoCapa.tipoDXF
                _miCapa = New clsCapaDxf(esaCapa, False)
                _miTabla = Nothing
            Case funCapas.TipoCapa.tipoDirectorio
                _miCapa = New clsCapaDir(esaCapa, False)
                _miTabla = Nothing
            Case funCapas.TipoCapa.tipoRaster
                _miCapa = New clsCapaRaster(esaCapa, False)
                _miTabla = Nothing
            Case funCapas.TipoCapa.tipoImagen
                _miCapa = New clsCapaImagen(esaCapa, False)
                _miTabla = Nothing
            Case Else
                _miCapa = Nothing
                _miTabla = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Actualiza el grid con la tabla Leyenda
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub actualizaGrid()
        ' Rebuilds the legend table from MiLeyenda on every call: one row per symbol with a 50 by
        ' 28 image on white, the symbol's sIde as value and its sTexto as description. The default
        ' view is bound without add or delete and then styled. The navigation panel appears only
        ' with more than five symbols, so three symbols hide it while eight show it and select row
        ' 0, column 1.
        Dim DS As New DataSet("MiDataSet")                                          'dataset que contendra todo
        Dim Descrip As DataColumn                                                   'columna 3
        Dim valor As DataColumn                                                     'columna 2
        Dim Simbolo As DataColumn                                                   'columna 1

        'dado que grid se servira desde esta tabla sera nombrada para que se sepa 
        'sobre que grid atua 
        ' Bitmap (what creaImagen draws): Mono shows a column of that type as images, and one of
        ' type Image as text.
        Simbolo = New DataColumn("Simbolo", GetType(Bitmap))                        'columna 1 campo simbolo
        valor = New DataColumn("Valor", GetType(String))                            'columna 2 campo valor
        Descrip = New DataColumn("Descripcion", GetType(String))                    'columna 3 campo descripcion directorio

        'DataTable de la leyenda
        laTablaLey = New DataTable(DataGridView_1.Tag.ToString)


        laTablaLey.Columns.Add(Simbolo)
        laTablaLey.Columns.Add(valor)
        laTablaLey.Columns.Add(Descrip)

        DS.Tables.Add(laTablaLey)

        Dim i As funGDI.clsSimbolo
        Dim fila As DataRow
        Dim imagen As Image

        For jota As Integer = 0 To _miCapa.MiLeyenda.Count - 1
            i = _miCapa.MiLeyenda.Item(jota)
            fila = laTablaLey.NewRow
            imagen = creaImagen(i, _miCapa.Tipo_Elemento, 50, 28, Color.White)
            fila.Item("Simbolo") = imagen
            fila.Item("Valor") = i.sIde
            fila.Item("Descripcion") = i.sTexto
            laTablaLey.Rows.Add(fila)
        Next

        ' Appearance is set before binding so the row template height and styles apply to the rows
        ' the binding creates.
        marcaTendencia(DataGridView_1)
        dv_1 = DS.Tables(DataGridView_1.Tag.ToString).DefaultView
        dv_1.AllowDelete = False
        dv_1.AllowNew = False
        DataGridView_1.DataSource = dv_1
        ' Styling must follow the DataSource assignment, because the columns exist only after the
        ' grid generates them from the view.
        agregarEstiloDataGrid(DataGridView_1)

        If _miCapa.MiLeyenda.Count > 5 Then
            panBotones_1.Visible = True
            ' Needs at least one row, which the count above five guarantees.
            DataGridView_1.CurrentCell = DataGridView_1.Rows(0).Cells(1)
        Else
            panBotones_1.Visible = False
        End If

        ' Drops only the local reference; the table and view stay alive through the grid's
        ' binding.
        DS = Nothing
    End Sub

    ''' <summary>
    ''' Acts only when the grid's Tag matches DataGridView_1's; sets alignments, widths of 60, 95
    ''' and 150 and disables sorting so grid rows keep the legend order. Symbol and value are
    ''' read-only and only the description is editable, which is the column CellEndEdit writes back.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        Dim oCol As DataGridViewColumn
        Dim cual As String = Grid.Tag.ToString

        If cual = DataGridView_1.Tag.ToString Then
            With DataGridView_1
                oCol = .Columns(0)
                oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                oCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                oCol.SortMode = DataGridViewColumnSortMode.NotSortable

                oCol.ReadOnly = True
                oCol.Width = 60
                ' Image cells make column 0 draw the bitmaps stored by actualizaGrid.
                oCol.CellTemplate = New DataGridViewImageCell

                oCol = .Columns(1)
                oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                oCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                oCol.SortMode = DataGridViewColumnSortMode.NotSortable

                oCol.ReadOnly = True

                oCol.Width = 95

                oCol = .Columns(2)
                oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                oCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                oCol.SortMode = DataGridViewColumnSortMode.NotSortable

                oCol.ReadOnly = False

                oCol.Width = 150

                agregarEstiloGrid_Titulos(Grid)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Header captions are fixed text, not read from the resource file like the other captions.
    ''' </summary>
    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Dim cual As String = Grid.Tag.ToString
        If cual = DataGridView_1.Tag.ToString Then
            DataGridView_1.Columns(0).HeaderText = "Símbolo"
            DataGridView_1.Columns(1).HeaderText = "Valor"
            DataGridView_1.Columns(2).HeaderText = "Descripción"
        End If

    End Sub

    ''' <summary>
    ''' Decides whether accept is allowed and enables the button to match, returning the same value
    ''' so btnAceptar_Click can refuse to close. Image layers need all four corner boxes filled with
    ''' minimums strictly below maximums; for example xi 200000 with xf 150000 gives False, and so
    ''' do equal values. Every other type depends only on bHayCambios.
    ''' </summary>
    Public Function DaButi() As Boolean
        If _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoImagen Then
            DaButi = txtDatos_11.Text.Trim <> "" AndAlso txtDatos_12.Text.Trim <> "" AndAlso txtDatos_14.Text.Trim <> "" AndAlso txtDatos_15.Text.Trim <> ""
            If DaButi Then
                Dim xi As Integer = CInt(ToNumber(txtDatos_11.Text))
                Dim yi As Integer = CInt(ToNumber(txtDatos_12.Text))
                Dim xf As Integer = CInt(ToNumber(txtDatos_14.Text))
                Dim yf As Integer = CInt(ToNumber(txtDatos_15.Text))

                ' The empty Then branch keeps True; only a failed ordering turns the result off.
                If xi < xf And yi < yf Then
                Else
                    DaButi = False
                End If
            End If
        Else
            DaButi = bHayCambios
        End If
        btnAceptar_1.Enabled = DaButi
    End Function

    ''' <summary>
    ''' Shows the 1-based position and row count, so position 0 of 8 rows gives 1, the preposition
    ''' text, then 8. It writes only after Load and while the navigation panel is visible; otherwise
    ''' the label is left as it was.
    ''' </summary>
    Private Sub escribeEnReg(ByVal cm As CurrencyManager)
        If bMeMeto And panBotones_1.Visible Then
            If DataGridView_1.CurrentCell IsNot Nothing AndAlso DataGridView_1.CurrentCell.RowIndex >= 0 Then
                lblRegistros.Text = (cm.Position + 1).ToString & " " & APLI_GENE_ITEM_PREPOSI_DE & " " & cm.Count.ToString
            Else
                lblRegistros.Text = ""
            End If
        End If
    End Sub


    ''' <summary>
    ''' Fills every control from _miCapa and shows or positions the groups by layer type relative to
    ''' panPropis_2. It runs while bMeMeto is false, so the change handlers fired by the values set
    ''' here skip legend resets, and it clears bHayCambios at the end.
    ''' </summary>
    Private Sub iniFormu()
        Dim shap As Boolean = _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoShape
        btnHerramienta.Visible = shap          'para aplicar filtros mediante sql
        rchText.Enabled = shap
        panPropis_2.Enabled = shap             'eventos ligados al grid y tabla asi como las herramientas
        ' Must be set before actualizaGrid, which names the DataTable after it, and before the
        ' styling methods that compare against it.
        DataGridView_1.Tag = "Leyenda"                            'la grid esta Tageada con el nombre Leyenda
        DataGridView_1.Visible = shap

        GroupBox2.Visible = False
        GroupBox_5.Visible = False

        ' The raster group is shown for raster layers and for directories whose layers are raster;
        ' the directory cast is reached only through AndAlso after its type test.
        If _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoRaster Or _
            (_miCapa.Tipo_Capa = funCapas.TipoCapa.tipoDirectorio AndAlso CType(_miCapa, clsCapaDir).TipoCapasEnDir = funCapas.TipoCapa.tipoRaster) Then

            GroupBox1.Top = panPropis_2.Top + lblNumEles.Top
            GroupBox1.Visible = True

            'sólo si es una ráster
            If _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoRaster Then

                mAlfa = CType(_miCapa, clsCapaRaster).Transparencia
                mPrec = CType(_miCapa, clsCapaRaster).Precision

                ' Elevation-model rasters also get the shift group beside the raster group.
                If CType(_miCapa, clsCapaRaster).TipoImagen = clsCapaRaster.TipoRaster.MDT Then
                    GroupBox1.Left = panPropis_2.Left + 20
                    GroupBox2.Top = GroupBox1.Top
                    GroupBox2.Left = GroupBox1.Left + GroupBox1.Width
                    GroupBox2.Visible = True

                    chkAlfa.Checked = CType(_miCapa, clsCapaRaster).RecalcularValores
                    mDesP = CType(_miCapa, clsCapaRaster).Desplazamiento
                    txtDespla.Text = mDesP.ToString

                    ' DesplazamientoColor values 1, 2 and 3 select options 2, 3 and 4, and any
                    ' other value selects option 1; optTipoDat_CheckedChanged writes back index
                    ' minus one, so a stored 2 selects optTipoDat_3 and writing back gives 3 - 1 =
                    ' 2.
                    Select Case CType(_miCapa, clsCapaRaster).DesplazamientoColor
                        Case 1
                            optTipoDat_2.Checked = True
                        Case 2
                            optTipoDat_3.Checked = True
                        Case 3
                            optTipoDat_4.Checked = True
                        Case Else
                            optTipoDat_1.Checked = True
                    End Select
                End If
            Else
                With CType(_miCapa, clsCapaDir)
                    mAlfa = .Transparencia
                    mPrec = .Precision
                End With
            End If
            ' Setting the text fires the TextChanged handler, which moves the track bar and writes
            ' the value back to the layer.
            txtAlfa.Text = mAlfa.ToString
            txtRed.Text = mPrec.ToString

        Else
            GroupBox1.Visible = False
        End If

        ' Image layers edit their bounds through the corner boxes, which txtDatos_LostFocus clamps
        ' and stores.
        If _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoImagen Then
            GroupBox_5.Left = panPropis_2.Left + 15
            GroupBox_5.Top = panPropis_2.Top + 35
            GroupBox_5.Visible = True

            txtDatos_11.Text = _miCapa.xMin.ToString
            txtDatos_12.Text = _miCapa.yMin.ToString
            txtDatos_14.Text = _miCapa.xMax.ToString
            txtDatos_15.Text = _miCapa.yMax.ToString
        End If

        GroupBox4.Left = panPropis_2.Left + Label7.Left
        GroupBox4.Top = DataGridView_1.Top + 15
        GroupBox4.Visible = False            'busqueda por texto


        Label8.Text = _miCapa.Archivo.NombreCompleto
        elToolTip.SetToolTip(Label8, _miCapa.Archivo.NombreCompleto)
        txtDatos_0.Text = _miCapa.Nombre
        ' Type and element kind are shown as enum names in boxes that Load makes read-only.
        txtDatos_1.Text = _miCapa.Tipo_Capa.ToString
        txtDatos_2.Text = _miCapa.Tipo_Elemento.ToString
        txtDatos_3.Text = _miCapa.EscalaMinima
        txtDatos_4.Text = _miCapa.EscalaMaxima

        If _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoShape Then
            rchText.Text = CType(_miCapa, clsCapaShape).FiltroTabla
        End If

        'marco
        lblMarco_11.Text = _miCapa.xMax.ToString
        ' The first frame pair shows the maximum corner and the second the minimum corner.
        lblMarco_12.Text = _miCapa.yMax.ToString
        lblMarco_21.Text = _miCapa.xMin.ToString
        lblMarco_22.Text = _miCapa.yMin.ToString

        'botones del grid (oculto todos)
        panBotones_1.Visible = False

        'elimino todos los elementos 
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()

        'lleno los combos con los campos de la tabla
        If _miTabla IsNot Nothing AndAlso _miTabla.Abierta Then
            For Each s As funGene.clsCampo In _miTabla.camposTabla(False)
                ComboBox1.Items.Add(s.Nombre)
                ComboBox2.Items.Add(s.Nombre)
            Next


            ' An empty CAMPO means a single-value legend; a layer without an open table is always
            ' forced to that mode.
            optDatos_0.Checked = _miCapa.CAMPO = ""
        Else
            optDatos_0.Checked = True               'no se podra seleccionar los otros dos 0 y 1
        End If
        ' Setting these fires optDatos_CheckedChanged; with bMeMeto false the single-value branch
        ' keeps the legend but still builds the grid.
        optDatos_1.Checked = Not optDatos_0.Checked

        If optDatos_1.Checked Then
            ' Selecting the field fires ComboBox1_SelectedIndexChanged, which with bMeMeto false
            ' keeps the legend, rebuilds the grid and sets bHayCambios, cleared again at the end
            ' of this method.
            ComboBox1.SelectedItem = _miCapa.CAMPO
        Else
            ' Index -1 leaves SelectedItem as Nothing, which the combo handler's empty test
            ' ignores.
            ComboBox1.SelectedIndex = -1
        End If

        'numero de elementos
        If _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoShape Then
            lblNumEles.Text = APLI_SAPOS_ITEM_ELEMENTOS & ": " & _miCapa.Count.ToString
        Else
            lblNumEles.Text = ""
        End If

        'labels
        CheckBox1.Checked = Not (_miCapa.LabelCampo = "")
        If CheckBox1.Checked Then
            ComboBox2.SelectedItem = _miCapa.LabelCampo
            'label que muestra la fuente
            lblFuente.Font = _miCapa.LabelFuente
            lblFuente.ForeColor = Color.FromArgb(_miCapa.LabelColor)
            lblFuente.Text = _miCapa.LabelFuente.Name
            txtDatos_5.Text = _miCapa.LabelEscala.ToString
        Else
            ComboBox2.SelectedIndex = -1
            lblFuente.Text = ""
            txtDatos_5.Text = ""
        End If

        ' Cleared after all fills so accept starts disabled for non-image layers until a real edit
        ' is made.
        bHayCambios = False

    End Sub

    ''' <summary>
    ''' Shared grid appearance: single-cell selection, fixed 25 pixel header and rows, hidden row
    ''' headers, and alternating row colors.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid
            .Font = Font                                                                       'hereda el tipo de la fuente

            .SelectionMode = DataGridViewSelectionMode.CellSelect                              'selecciona celdas sueltas
            .MultiSelect = False                                                               'no permite multiseleccion

            'cabeceras
            .ColumnHeadersHeight = 25                                                          'altura de la cabecera
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing 'evita se pueda modificar

            'filas
            .RowHeadersVisible = False                                                         'evita se vea la columna de las cabeceras de fila
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .AllowUserToResizeRows = False                                                     'evita se puedan modificar las dimensiones de las filas
            .AllowUserToOrderColumns = False

            .RowTemplate.Resizable = DataGridViewTriState.False                                'propiedades de las filas
            .RowTemplate.Height = 25

            ' Alpha 255 keeps the selection color fully opaque.
            .RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 236, 255, 221)    'fondo seleccion de celdas
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black                             'texto de las celdas seleccionadas
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        End With
    End Sub

    ''' <summary>
    ''' Shared by accept (index 1) and cancel (index 0), told apart by getIndex on the button name.
    ''' Accept runs DaButi and, if refused, sets bOtraVezNo and keeps the form open. Cancel with
    ''' changes asks first: Yes re-enters as accept, No cancels, and Cancel keeps the form open.
    ''' Both closing paths set bCerrarForm and DialogResult and then hide the form.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As System.EventArgs) Handles btnAceptar_1.Click, btnAceptar_0.Click
        Dim rdo As Boolean
        Dim cb As Button = sender
        Dim i As Integer = getIndex(cb.Name)

        rdo = True
        ' Reset so a refusal left from an earlier click cannot block this one.
        bOtraVezNo = False

        If i = 1 Then
            rdo = DaButi()

            If rdo Then
                bCerrarForm = True
                ' With bCerrarForm already true, the close that a modal DialogResult starts passes
                ' through FormClosing unchanged.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                bOtraVezNo = True
                Exit Sub
            End If
        Else
            If bHayCambios Then
                ' Answering Yes saves through the accept path, No discards and Cancel stays in the
                ' dialog.
                Dim resp = MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & APLI_GENE_AVISO80_1, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                If resp = System.Windows.Forms.DialogResult.Yes Then
                    ' Exiting right after keeps the accept result from being overwritten by the
                    ' cancel result below.
                    btnAceptar_Click(btnAceptar_1, e)
                    Exit Sub
                ElseIf resp = System.Windows.Forms.DialogResult.Cancel Then
                    bOtraVezNo = True
                    Exit Sub
                End If
            End If

            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If


        ' Hiding rather than disposing keeps the form and its MiCapa readable by the caller.
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Asks for confirmation with the localized message and, on OK, passes the edited layer to
    ''' creaInfoCapa; this does not count as a layer change.
    ''' </summary>
    Private Sub btnCrearInfo_Click(sender As Object, e As System.EventArgs) Handles btnCrearInfo.Click
        If _miCapa IsNot Nothing Then
            Dim result = MessageBox.Show(sMensaje_1, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            If result = System.Windows.Forms.DialogResult.OK Then
                creaInfoCapa(_miCapa)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Navigation buttons 11 to 14 go to the first, previous, next and last legend row through the
    ''' view's CurrencyManager, clamped at the ends: previous from position 0 stays 0, and next from
    ''' position 7 of 8 stays 7. The counter label is then refreshed.
    ''' </summary>
    Private Sub btnDatos_Click(sender As Object, e As System.EventArgs) Handles btnDatos_14.Click, btnDatos_13.Click, btnDatos_12.Click, btnDatos_11.Click
        Dim cm As CurrencyManager
        Dim nPos As Integer
        Dim nBoton As Integer
        Dim nPosNueva As Integer = 0

        If dv_1 IsNot Nothing Then
            Dim cb As Button = sender
            nBoton = getIndex(cb.Name)
            ' Using the grid's own BindingContext for the same view makes the position change move
            ' the grid's current row.
            cm = CType(DataGridView_1.BindingContext(dv_1), CurrencyManager)
            nPos = cm.Position

            Select Case nBoton
                Case 11
                    nPosNueva = 0
                Case 12
                    nPosNueva = fMax(0, nPos - 1)
                Case 13
                    nPosNueva = fMin(nPos + 1, cm.Count - 1)
                Case 14
                    nPosNueva = cm.Count - 1
            End Select

            cm.Position = nPosNueva

            escribeEnReg(cm)
        End If

    End Sub

    ''' <summary>
    ''' Shape layers only: opens the query form on the layer and, on OK, stores its filter text on
    ''' the layer and shows it; the query form is closed and disposed either way.
    ''' </summary>
    Private Sub btnHerramienta_Click(sender As Object, e As System.EventArgs) Handles btnHerramienta.Click
        If _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoShape Then
            Dim chota = New frmConsulta_2(_miCapa, 2)
            If chota.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                CType(_miCapa, clsCapaShape).FiltroTabla = chota.TextoFiltro
                rchText.Text = CType(_miCapa, clsCapaShape).FiltroTabla
                If bMeMeto Then
                    bHayCambios = True
                    DaButi()
                End If
            End If
            chota.Close()
            chota.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Hides the label options group and counts the label settings as a change.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As System.EventArgs) Handles Button3.Click
        GroupBox4.Visible = False
        bHayCambios = True
        DaButi()
    End Sub

    ''' <summary>
    ''' After Load, turning labels on or off first clears the label field, so the user must pick a
    ''' field again; on enables the combo and previews the layer's current font and color, and off
    ''' leaves the field empty, which iniFormu later reads as labels off.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        'tiene labels
        If bMeMeto Then
            ' Index -1 fires ComboBox2's handler, which stores Nothing before the next line stores
            ' an empty string.
            ComboBox2.SelectedIndex = -1
            _miCapa.LabelCampo = ""

            If CheckBox1.Checked Then
                ComboBox2.Enabled = True
                'label que muestra la fuente
                lblFuente.Font = _miCapa.LabelFuente
                lblFuente.ForeColor = Color.FromArgb(_miCapa.LabelColor)
                lblFuente.Text = _miCapa.LabelFuente.Name
            Else
                ComboBox2.Enabled = False
                lblFuente.Text = ""
            End If
            cmdBuscar_0.Enabled = ComboBox2.Enabled
            Label13.Enabled = ComboBox2.Enabled
            lblFuente.Visible = ComboBox2.Enabled
        End If
    End Sub

    ''' <summary>
    ''' Only raster layers carry RecalcularValores; the type test keeps directory layers from being
    ''' cast.
    ''' </summary>
    Private Sub chkAlfa_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkAlfa.CheckedChanged
        If TypeOf (_miCapa) Is clsCapaRaster Then
            CType(_miCapa, clsCapaRaster).RecalcularValores = chkAlfa.Checked
            If bMeMeto Then
                bHayCambios = True
                DaButi()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a font dialog seeded with the layer's label font and color; on OK both are stored on
    ''' the layer, the color as an ARGB integer, and previewed in lblFuente, while Cancel leaves
    ''' them unchanged.
    ''' </summary>
    Private Sub cmdBuscar_0_Click(sender As Object, e As System.EventArgs) Handles cmdBuscar_0.Click
        Dim fuente_1 As New FontDialog
        fuente_1.Font = _miCapa.LabelFuente
        fuente_1.Color = Color.FromArgb(_miCapa.LabelColor)
        fuente_1.ShowColor = True
        fuente_1.AllowSimulations = True
        Dim r As DialogResult = fuente_1.ShowDialog

        If r = System.Windows.Forms.DialogResult.OK Then

            'label que muestra la fuente
            _miCapa.LabelFuente = fuente_1.Font
            _miCapa.LabelColor = fuente_1.Color.ToArgb
            lblFuente.Font = fuente_1.Font
            lblFuente.ForeColor = fuente_1.Color
            lblFuente.Text = _miCapa.LabelFuente.Name

        End If
        fuente_1 = Nothing

    End Sub

    ''' <summary>
    ''' Selecting a field reads its unique values through ValUnico and, after Load, replaces the
    ''' legend with one default symbol per value numbered from 0, stores the field in CAMPO and
    ''' rebuilds the grid. For values A, B and C that gives symbols 0, 1 and 2, three grid rows and
    ''' a hidden navigation panel. An empty selection or a field with no values changes nothing.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        Dim sCampo As String = ComboBox1.SelectedItem
        If sCampo <> "" Then
            Dim DatosUnicos As ArrayList = _miTabla.ValUnico(sCampo, True)
            If DatosUnicos.Count > 0 Then
                Dim laLey As ArrayList
                If bMeMeto Then
                    laLey = _miCapa.MiLeyenda
                    ' The list returned by MiLeyenda is cleared and refilled, then assigned back
                    ' so the layer receives the new legend.
                    laLey.Clear()
                    Dim item As Integer = 0
                    For Each s As String In DatosUnicos
                        laLey.Add(funCapas.nuevoSimboloDefecto(item, s, _miCapa.Tipo_Elemento))
                        item = item + 1
                    Next
                    _miCapa.CAMPO = sCampo
                    _miCapa.MiLeyenda = laLey
                    laLey = Nothing
                End If
                actualizaGrid()
                bHayCambios = True
                DaButi()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stores the chosen label field; index -1 stores Nothing.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim sCampo As String = ComboBox2.SelectedItem
        _miCapa.LabelCampo = sCampo
    End Sub

    ''' <summary>
    ''' Double-clicking a symbol cell sets the symbol's type from the element kind and opens the
    ''' symbol editor; on OK the returned symbol replaces the one at the same MiLeyenda index and
    ''' its image is redrawn into the table. The row index can be used as the legend index because
    ''' rows are built in legend order and sorting is disabled.
    ''' </summary>
    Private Sub DataGridView_1_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellDoubleClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = 0 Then                           'cuando clica sobre la 1º columna
            'la leyenda
            Dim indiceLey As Integer = e.RowIndex                                   'recoje el indice de la fila en la que has clicado
            Dim ley As funGDI.clsSimbolo = _miCapa.MiLeyenda.Item(indiceLey)
            ley.Tipo = tipoForma2tipoSimbolo(_miCapa.Tipo_Elemento)
            Dim laT As Image

            Dim opcion As New frmSimbolo(ley)
            If opcion.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ley = opcion.MiSimbolo
                _miCapa.MiLeyenda.Item(indiceLey) = ley
                laT = creaImagen(ley, _miCapa.Tipo_Elemento, 50, 28, Color.White)
                ' Changing the bound DataTable cell updates the grid through the binding.
                laTablaLey.Rows(e.RowIndex).Item(e.ColumnIndex) = laT
                bHayCambios = True
                DaButi()
            End If
            opcion.Close()
            opcion.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' After Load, an edited description (column 2) is copied back into the symbol's sTexto and
    ''' counts as a change.
    ''' </summary>
    Private Sub DataGridView_1_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellEndEdit
        Dim nFil As Integer = e.RowIndex

        Dim nCol As Integer = e.ColumnIndex

        If bMeMeto AndAlso nCol = 2 Then
            Dim ley As funGDI.clsSimbolo = _miCapa.MiLeyenda.Item(nFil)
            ley.sTexto = laTablaLey.Rows(e.RowIndex).Item(e.ColumnIndex).ToString
            _miCapa.MiLeyenda.Item(nFil) = ley
            bHayCambios = True
            DaButi()
        End If
    End Sub

    ''' <summary>
    ''' Header cells (row -1) that carry a value go through pintaCabecera with the form's font; data
    ''' cells keep the default painting.
    ''' </summary>
    Private Sub DataGridView_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        If e.Value Is Nothing Then Exit Sub

        If e.RowIndex = -1 Then                                                     'cabecera
            e = braraZo.funParaDataGridView.pintaCabecera(e, Font)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the counter on each current-cell change; escribeEnReg itself checks bMeMeto and
    ''' panel visibility.
    ''' </summary>
    Private Sub DataGridView_1_CurrentCellChanged(sender As Object, e As System.EventArgs) Handles DataGridView_1.CurrentCellChanged
        Dim cm As CurrencyManager = CType(DataGridView_1.BindingContext(dv_1), CurrencyManager)
        escribeEnReg(cm)
    End Sub

    ''' <summary>
    ''' A close not started by the buttons, such as the title-bar X, goes through the cancel path,
    ''' which may ask to save. That path sets DialogResult and hides the form, and this close itself
    ''' is cancelled. When bOtraVezNo is set, that one close is refused.
    ''' </summary>
    Private Sub frmHerramientas_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bOtraVezNo Then
            bOtraVezNo = False
            e.Cancel = True
        Else
            If bCerrarForm = False Then
                btnAceptar_Click(btnAceptar_0, New EventArgs)
                ' Clears any refusal the prompt's Cancel answer set, because this close is already
                ' being cancelled and the next real close must not be refused.
                bOtraVezNo = False
                e.Cancel = True
            End If
        End If

        ' The table is unloaded only when the close really goes ahead, pairing the reload done in
        ' the constructor.
        If e.Cancel = False Then
            If _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoShape Then
                CType(_miTabla, clsTablaDBF).DBFdescarga()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates the tooltip first because Establecer_Idioma and iniFormu use it, then localizes,
    ''' sizes the form to 730 by 500, centers it on the primary screen and makes the info fields
    ''' read-only before filling.
    ''' </summary>
    Private Sub frmHerramientas_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        elToolTip = New ToolTip

        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        Me.Size = New Size(730, 500)
        ' For a 1920 by 1080 screen this gives (1920 - 730) \ 2 = 595 and (1080 - 500) \ 2 = 290;
        ' the zero width and height are ignored because only the location is specified.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        txtDatos_1.ReadOnly = True
        txtDatos_1.BackColor = SystemColors.Info
        txtDatos_2.ReadOnly = True
        txtDatos_2.BackColor = SystemColors.Info
        rchText.ReadOnly = True
        rchText.BackColor = SystemColors.Info

        iniFormu()
        ' Set only after iniFormu so that its programmatic fills are not treated as edits.
        bMeMeto = True

        ' Sets the initial button state, disabled for non-image layers because iniFormu cleared
        ' bHayCambios.
        DaButi()

    End Sub

    Private Sub lblTitulo_2_Click(sender As Object, e As System.EventArgs) Handles lblTitulo_2.Click
    End Sub

    ''' <summary>
    ''' Double-clicking this title shows the label options group and enables the font controls only
    ''' when labels are on.
    ''' </summary>
    Private Sub lblTitulo_2_DoubleClick(sender As Object, e As System.EventArgs) Handles lblTitulo_2.DoubleClick
        GroupBox4.Visible = True
        If CheckBox1.Checked Then
            ComboBox2.Enabled = True
        Else
            ComboBox2.Enabled = False
        End If
        cmdBuscar_0.Enabled = ComboBox2.Enabled
        Label13.Enabled = ComboBox2.Enabled
        lblFuente.Visible = ComboBox2.Enabled
    End Sub

    ''' <summary>
    ''' Acts only on the option becoming checked. Option 0 (single value), after Load, replaces the
    ''' legend with one default symbol with an empty value, clears CAMPO and rebuilds the grid;
    ''' option 1 waits for a field choice. In both cases the field combo and grid editing follow
    ''' option 1.
    ''' </summary>
    Private Sub optDatos_CheckedChanged(sender As Object, e As System.EventArgs) Handles optDatos_0.CheckedChanged, optDatos_1.CheckedChanged
        Dim radioBoton As RadioButton = sender
        Dim cual As String = radioBoton.Name
        Dim aux As Integer

        ' The unchecked event of the other option is ignored, so each switch is processed once.
        If cual = "" Or radioBoton.Checked = False Then Exit Sub

        aux = getIndex(cual)

        panBotones_1.Visible = False

        ' Clearing the combo means choosing the same field again still fires its handler.
        ComboBox1.SelectedIndex = -1

        If aux = 0 Then
            optDatos_1.Checked = False
            If bMeMeto Then
                Dim laLey = _miCapa.MiLeyenda
                laLey.Clear()
                laLey.Add(funCapas.nuevoSimboloDefecto(0, "", _miCapa.Tipo_Elemento))
                _miCapa.CAMPO = ""
                _miCapa.MiLeyenda = laLey
                laLey = Nothing
            End If
            actualizaGrid()
        Else
            optDatos_0.Checked = False
        End If

        Label7.Enabled = optDatos_1.Checked
        ComboBox1.Enabled = optDatos_1.Checked
        DataGridView_1.ReadOnly = Not optDatos_1.Checked


        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If
    End Sub
    ''' <summary>
    ''' Acts only on the option becoming checked: clears every other radio button in GroupBox3 and
    ''' stores index minus one as DesplazamientoColor, so optTipoDat_4 stores 3. The cast relies on
    ''' these options being shown only for elevation-model rasters.
    ''' </summary>
    Private Sub optTipoDat_CheckedChanged(sender As Object, e As System.EventArgs) Handles optTipoDat_1.CheckedChanged, optTipoDat_2.CheckedChanged, optTipoDat_3.CheckedChanged, optTipoDat_4.CheckedChanged
        Dim radioBoton As RadioButton = sender
        Dim cual As String = radioBoton.Name
        Dim aux As Integer

        If cual = "" Or radioBoton.Checked = False Then Exit Sub
        aux = getIndex(cual)

        For Each c As Control In GroupBox3.Controls
            If TypeOf (c) Is RadioButton And Not c Is radioBoton Then CType(c, RadioButton).Checked = False
        Next

        CType(_miCapa, clsCapaRaster).DesplazamientoColor = CByte(aux - 1)

        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If
    End Sub

    ''' <summary>
    ''' The track bars only mirror their value into the text box; the TextChanged handlers validate
    ''' it and write it to the layer.
    ''' </summary>
    Private Sub tbarAlfa_Scroll(sender As System.Object, e As System.EventArgs) Handles tbarAlfa.Scroll
        txtAlfa.Text = tbarAlfa.Value
    End Sub

    Private Sub tbarDespla_Scroll(sender As System.Object, e As System.EventArgs) Handles tbarDespla.Scroll
        txtDespla.Text = tbarDespla.Value
    End Sub

    Private Sub tbarRed_Scroll(sender As System.Object, e As System.EventArgs) Handles tbarRed.Scroll
        txtRed.Text = tbarRed.Value
    End Sub

    ''' <summary>
    ''' The name is committed when the box loses focus, not on each keystroke.
    ''' </summary>
    Private Sub txtDatos_0_LostFocus(sender As Object, e As System.EventArgs) Handles txtDatos_0.LostFocus
        _miCapa.Nombre = txtDatos_0.Text

        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If
    End Sub

    ''' <summary>
    ''' The minimum scale is clamped to 100 through 100000 before storing, so 50 becomes 100, 250000
    ''' becomes 100000, and empty text (Val gives 0) becomes 100.
    ''' </summary>
    Private Sub txtDatos_3_LostFocus(sender As Object, e As System.EventArgs) Handles txtDatos_3.LostFocus
        If Val(txtDatos_3.Text) < 100 Then txtDatos_3.Text = "100"
        If Val(txtDatos_3.Text) > 100000 Then txtDatos_3.Text = "100000"

        _miCapa.EscalaMinima = CInt(txtDatos_3.Text)

        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If
    End Sub

    ''' <summary>
    ''' The maximum scale is clamped to 10000 through 100000000 before storing, so 5000 becomes
    ''' 10000.
    ''' </summary>
    Private Sub txtDatos_4_LostFocus(sender As Object, e As System.EventArgs) Handles txtDatos_4.LostFocus
        If Val(txtDatos_4.Text) < 10000 Then txtDatos_4.Text = "10000"
        If Val(txtDatos_4.Text) > 100000000 Then txtDatos_4.Text = "100000000"

        _miCapa.EscalaMaxima = CInt(txtDatos_4.Text)
        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If
    End Sub

    Private Sub txtDatos_5_TextChanged(sender As Object, e As System.EventArgs) Handles txtDatos_5.TextChanged
    End Sub

    ''' <summary>
    ''' A numeric label scale is clamped to 1000 through 1000000, so 500 becomes 1000; empty or
    ''' non-numeric text clears the box and stores 0. This edit does not touch bHayCambios.
    ''' </summary>
    Private Sub txtDatos_5_LostFocus(sender As Object, e As System.EventArgs) Handles txtDatos_5.LostFocus
        Dim sTe As String
        Dim nIde As Integer

        sTe = txtDatos_5.Text.Trim
        If IsNumeric(sTe) Then
            nIde = fMax(1000, fMin(CInt(sTe), 1000000))
            sTe = nIde.ToString
            _miCapa.LabelEscala = nIde
        Else
            sTe = ""
            _miCapa.LabelEscala = 0
        End If
        txtDatos_5.Text = sTe
    End Sub

    ''' <summary>
    ''' Control characters below 32, such as backspace, pass unchanged; every other key goes through
    ''' limitaTeclas restricted to digits.
    ''' </summary>
    Private Sub txtDatos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_4.KeyPress, txtDatos_5.KeyPress, txtDatos_3.KeyPress, txtDatos_15.KeyPress, txtDatos_14.KeyPress, txtDatos_12.KeyPress, txtDatos_11.KeyPress
        Dim keyCode As Integer = AscW(e.KeyChar)

        If keyCode >= 32 Then
            e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
        End If
    End Sub

    ''' <summary>
    ''' X corner boxes (11, 14) are clamped to six digits, 100000 to 999999, and Y boxes (12, 15) to
    ''' seven digits, 1000000 to 9999999; 50000 typed in txtDatos_11 becomes 100000. The result is
    ''' stored in the layer bounds and DaButi then checks min below max. Empty text changes nothing.
    ''' </summary>
    Private Sub txtDatos_LostFocus(sender As Object, e As System.EventArgs) Handles txtDatos_15.LostFocus, txtDatos_14.LostFocus, txtDatos_12.LostFocus, txtDatos_11.LostFocus
        With CType(sender, TextBox)
            Dim aux As Integer
            Dim cual As Integer = getIndex(.Name)

            If .Text.Trim <> "" Then
                aux = CInt(ToNumber(.Text))
                If cual = 11 Or cual = 14 Then
                    aux = fMax(100000, fMin(aux, 999999))
                Else
                    aux = fMax(1000000, fMin(aux, 9999999))
                End If
                .Text = aux.ToString

                Select Case cual
                    Case 11
                        _miCapa.xMin = aux
                    Case 12
                        _miCapa.yMin = aux
                    Case 14
                        _miCapa.xMax = aux
                    Case 15
                        _miCapa.yMax = aux
                End Select
                bHayCambios = True
                DaButi()
            End If
        End With

    End Sub

    Private Sub txtKeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlfa.KeyPress, txtRed.KeyPress, txtDespla.KeyPress
        Dim keyCode As Integer = AscW(e.KeyChar)

        If keyCode >= 32 Then
            e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
        End If
    End Sub

    ''' <summary>
    ''' A value from 0 to 255 moves the track bar, becomes the last valid mAlfa and is written as
    ''' Transparencia to the raster or directory layer. An out-of-range value such as 300 restores
    ''' the last valid text, which re-enters this handler with a valid value. Empty or non-numeric
    ''' text throws inside Convert and is swallowed, leaving everything unchanged.
    ''' </summary>
    Private Sub txtAlfa_TextChanged(sender As Object, e As System.EventArgs) Handles txtAlfa.TextChanged
        Try
            If Convert.ToInt32(txtAlfa.Text) >= 0 And Convert.ToInt32(txtAlfa.Text) <= 255 Then
                tbarAlfa.Value = Convert.ToInt32(txtAlfa.Text)
                mAlfa = CByte(tbarAlfa.Value)
                If _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoRaster Then
                    CType(_miCapa, clsCapaRaster).Transparencia = mAlfa
                Else
                    CType(_miCapa, clsCapaDir).Transparencia = mAlfa
                End If
            Else
                'valor incorrecto, poner el último valor válido
                txtAlfa.Text = mAlfa.ToString
            End If

            If bMeMeto Then
                bHayCambios = True
                DaButi()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same rules as txtAlfa_TextChanged for the shift value, written only to raster layers since
    ''' the shift group is shown only for them.
    ''' </summary>
    Private Sub txtDespla_TextChanged(sender As Object, e As System.EventArgs) Handles txtDespla.TextChanged
        Try
            If Convert.ToInt32(txtDespla.Text) >= 0 And Convert.ToInt32(txtDespla.Text) <= 255 Then
                tbarDespla.Value = Convert.ToInt32(txtDespla.Text)
                mDesP = CByte(tbarDespla.Value)
                CType(_miCapa, clsCapaRaster).Desplazamiento = mDesP
            Else
                'valor incorrecto, poner el último valor válido
                txtDespla.Text = mDesP.ToString
            End If

            If bMeMeto Then
                bHayCambios = True
                DaButi()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same rules as txtAlfa_TextChanged for precision, written to the raster or directory layer.
    ''' </summary>
    Private Sub txtRed_TextChanged(sender As Object, e As System.EventArgs) Handles txtRed.TextChanged
        Try
            If Convert.ToInt32(txtRed.Text) >= 0 And Convert.ToInt32(txtRed.Text) <= 255 Then
                tbarRed.Value = Convert.ToInt32(txtRed.Text)
                mPrec = CByte(tbarRed.Value)
                If _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoRaster Then
                    CType(_miCapa, clsCapaRaster).Precision = mPrec
                Else
                    CType(_miCapa, clsCapaDir).Precision = mPrec
                End If
            Else
                'valor incorrecto, poner el último valor válido
                txtRed.Text = mPrec.ToString
            End If

            If bMeMeto Then
                bHayCambios = True
                DaButi()
            End If

        Catch ex As Exception

        End Try


    End Sub

End Class
