' Dialog for viewing and editing the properties of a map layer: its name, scale range, legend
' symbols, label settings, raster transparency and precision, and image extents. The constructor
' builds a new layer object of the same concrete type from the one passed in, and the handlers
' write their changes into that object, which the caller reads back through MiCapa after the
' dialog returns. Load fills the controls according to the layer type and sets bMeMeto only at its
' end, so handlers fired while it fills controls leave the legend and label field untouched. The
' legend grid is rebuilt from MiLeyenda by actualizaGrid, with row n of laTablaLey standing for
' legend item n. For shape layers the attribute table is reloaded in the constructor and released
' in FormClosing, which lets the form close only after one of the two buttons has been pressed.
Imports funGene.funExtensiones

Public Class frmProCapa
    Inherits braraZo.ctlFormRelleno

#Region "Variables Generales"
    ''' <summary>
    ''' Layer being edited; built in the constructor from the caller's layer and returned by MiCapa.
    ''' </summary>
    Private _miCapa As clsCapa
    ''' <summary>
    ''' Attribute table taken from the caller's shape layer (esaCapa), not from the new layer;
    ''' Nothing for every other layer type, so code that touches it must first know the layer is a
    ''' shape.
    ''' </summary>
    Private _miTabla As funGene.clsTabla
    ''' <summary>
    ''' Legend rows in the same order as _miCapa.MiLeyenda; the grid handlers address both by the
    ''' same row index.
    ''' </summary>
    Private laTablaLey As DataTable
    Private dv_1 As DataView = Nothing
    ''' <summary>
    ''' False while frmProCapa_Load runs and True after it, so control events raised by Load do not
    ''' rebuild the legend or clear the label field.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set by either button; FormClosing cancels any close attempted before that.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private bTodoOK As Boolean = False
    ''' <summary>
    ''' Last accepted transparency, precision and shift values (0..255), used to restore the text
    ''' boxes when an out-of-range number is typed.
    ''' </summary>
    Private mAlfa As Byte
    Private mPrec As Byte
    Private mDesP As Byte
    ''' <summary>
    ''' Culture name for the resource strings; replaced in Load by IdiomaDeLaLibreria before
    ''' Establecer_Idioma runs.
    ''' </summary>
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Fills form captions from this form's resources in the culture sIdioma. The thread's UI
    ''' culture is set before the GetString calls so they resolve in that culture, and it stays
    ''' changed for the thread after the method returns. Any failure, such as an unknown culture
    ''' name, goes to idiomaError and leaves the captions after the failing line as they were.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Dim mResUsado As New Resources.ResourceManager(GetType(frmProCapa))
            BAceptar_1.Text = "&" + APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" + APLI_GENE_ITEM_CANCELAR
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            ' The title is the resource title followed by the layer name, so _miCapa must already
            ' be set by the constructor.
            Me.Text = mResUsado.GetString("titulo") + " " + _miCapa.Nombre
            Label1.Text = mResUsado.GetString("lab_1")
            Label2.Text = mResUsado.GetString("lab_2")
            lblRotulo_0.Text = mResUsado.GetString("rotu_0")

            Label3.Text = mResUsado.GetString("lab_3")
            Label4.Text = mResUsado.GetString("lab_4")
            Label5.Text = mResUsado.GetString("lab_5")
            Label6.Text = mResUsado.GetString("lab_6")
            Label7.Text = mResUsado.GetString("lab_7")
            Label9.Text = mResUsado.GetString("lab_9")
            grpMarco.Text = mResUsado.GetString("marco")
            lblHuso.Text = mResUsado.GetString("lblHuso")
            optDatos_0.Text = mResUsado.GetString("opDat_0")
            optDatos_1.Text = mResUsado.GetString("opDat_1")

            Label10.Text = mResUsado.GetString("lab_10")
            Label11.Text = mResUsado.GetString("lab_11")
            Label12.Text = mResUsado.GetString("lab_12")

            GroupBox3.Text = mResUsado.GetString("grup_3")
            optTipoDat_1.Text = mResUsado.GetString("opTip_1")
            optTipoDat_2.Text = mResUsado.GetString("opTip_2")
            optTipoDat_3.Text = mResUsado.GetString("opTip_3")
            optTipoDat_4.Text = mResUsado.GetString("opTip_4")
            chkAlfa.Text = mResUsado.GetString("chk_0")

            GroupBox4.Text = mResUsado.GetString("grup_4")
            CheckBox1.Text = mResUsado.GetString("chk_1")
            Label13.Text = mResUsado.GetString("lab_13")
            Label14.Text = mResUsado.GetString("lab_14")

            GroupBox_5.Text = mResUsado.GetString("utm")
            lblRotulo_11.Text = mResUsado.GetString("min")
            lblRotulo_12.Text = mResUsado.GetString("max")

        Catch
            idiomaError(sIdioma)
        End Try
    End Sub
    ''' <summary>
    ''' Edited layer for the caller to read once the dialog returns.
    ''' </summary>
    Public ReadOnly Property MiCapa() As clsCapa
        Get
            Return Me._miCapa
        End Get
    End Property

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Builds a new layer of the same concrete type from esaCapa through that type's constructor
    ''' (second argument False), so the form's edits land on _miCapa. Only shape layers get a table;
    ''' it is reloaded with DBFrecarga here and released with DBFdescarga in frmProCapa_FormClosing.
    ''' An unknown layer type leaves both fields Nothing.
    ''' </summary>
    Public Sub New(ByVal esaCapa As clsCapa)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Select Case esaCapa.Tipo_Capa
            Case TipoCapa.tipoShape
                Me._miCapa = New clsCapaShape(CType(esaCapa, clsCapaShape), False)
                Me._miTabla = esaCapa.TablaCapa
                CType(Me._miTabla, clsTablaDBF).DBFrecarga()
            Case TipoCapa.tipoDXF
                Me._miCapa = New clsCapaDxf(CType(esaCapa, clsCapaDxf), False)
                Me._miTabla = Nothing
            Case TipoCapa.tipoDirectorio
                Me._miCapa = New clsCapaDir(CType(esaCapa, clsCapaDir), False)
                Me._miTabla = Nothing
            Case TipoCapa.tipoRaster
                Me._miCapa = New clsCapaRaster(CType(esaCapa, clsCapaRaster), False)
                Me._miTabla = Nothing
            Case TipoCapa.tipoImagen
                Me._miCapa = New clsCapaImagen(CType(esaCapa, clsCapaImagen), False)
                Me._miTabla = Nothing
            Case Else
                Me._miCapa = Nothing
                Me._miTabla = Nothing
        End Select
    End Sub

#End Region

#Region "Funciones Privadas"

    ''' <summary>
    ''' Rebuilds laTablaLey and the grid from the current legend: one row per symbol, holding a
    ''' preview bitmap, the symbol's sIde as value and its sTexto as description. The table name
    ''' comes from DataGridView_1.Tag, which Load sets to "Leyenda" before any option change can
    ''' call this method. The view forbids adding and deleting rows, and agregarEstiloDataGrid makes
    ''' the columns unsortable, keeping grid row n tied to legend item n for CellDoubleClick and
    ''' CellEndEdit.
    ''' </summary>
    Private Sub actualizaGrid()
        'Declaramos las variables que alojarán las distintas columnas
        Dim dc_Val, dc_img, dc_Pri As DataColumn
        'Declaramos un objeto DataSet, utilizado para recibir los datos del origen de datos
        Dim ds_Cat As New DataSet("MiDataSet")
        'Creamos la columna que albergará las imágenes
        ' Bitmap (what creaImagen draws): Mono shows a column of that type as images.
        dc_img = New DataColumn("Simbolo", GetType(Bitmap))
        dc_Val = New DataColumn("Valor", GetType(String))
        'Creamos la columna que albergará el nombre de las categorías
        dc_Pri = New DataColumn("Descripcion", GetType(String))

        ' Column order Simbolo, Valor, Descripcion matters: agregarEstiloDataGrid styles by index
        ' 0, 1, 2, and the grid handlers treat column 0 as the symbol and column 2 as the editable
        ' text.
        laTablaLey = New DataTable(DataGridView_1.Tag.ToString)
        ' Agregamos las columnas a la tabla que se creó
        laTablaLey.Columns.Add(dc_img)
        ' Un Valor
        laTablaLey.Columns.Add(dc_Val)
        ' Y una Descripcion
        laTablaLey.Columns.Add(dc_Pri)

        ds_Cat.Tables.Add(laTablaLey)

        Dim nn As Integer
        Dim simbo As clsSimbolo
        Dim rowT As DataRow
        Dim imagen As Image
        ' An empty legend yields an empty table and grid.
        For nn = 0 To _miCapa.MiLeyenda.Count - 1
            simbo = CType(_miCapa.MiLeyenda(nn), clsSimbolo)
            rowT = laTablaLey.NewRow
            imagen = creaImagen(nn)

            rowT("Simbolo") = imagen
            rowT("Valor") = simbo.sIde
            rowT("Descripcion") = simbo.sTexto
            laTablaLey.Rows.Add(rowT)
        Next
        marcaTendencia(DataGridView_1)
        ' dv_1 is the default view of the table just built, so cell edits reach the laTablaLey
        ' rows that CellEndEdit reads back.
        dv_1 = ds_Cat.Tables(DataGridView_1.Tag.ToString).DefaultView
        dv_1.AllowDelete = False
        dv_1.AllowNew = False
        DataGridView_1.DataSource = dv_1
        agregarEstiloDataGrid(DataGridView_1)
        ds_Cat = Nothing
    End Sub
    ''' <summary>
    ''' Draws a 50 x 28 white preview of legend symbol nnn with the pen and brush that defineLapiz
    ''' and defineBrocha build for the layer's element type. Points go through pintaPunto at the
    ''' centre (25, 14); lines are a Bezier from (6, 16) to (38, 6) with control points (6, 6) and
    ''' (38, 16); polygons are a 38 x 16 rectangle at (6, 6), filled and outlined only when a brush
    ''' or pen exists. An invisible symbol leaves the picture blank white. The graphics object, pen
    ''' and brush are disposed here before pb.Image is returned.
    ''' </summary>
    Private Function creaImagen(ByVal nnn As Int32) As Image
        Dim MyPicWidth As Int32 = 50
        Dim MyPicHeight As Int32 = 28
        Dim pb As New PictureBox
        pb.Width = MyPicWidth
        pb.Height = MyPicHeight
        pb.BackColor = Color.White

        Dim simbo As clsSimbolo = CType(_miCapa.MiLeyenda(nnn), clsSimbolo)
        Dim laPluma As Pen = defineLapiz(simbo, _miCapa.Tipo_Elemento, False, 0)
        Dim laBrocha As Brush = defineBrocha(simbo, _miCapa.Tipo_Elemento, False, 0)
        Dim myGraph As Graphics = getGraphicsObject(pb)
        myGraph.Clear(pb.BackColor)

        If simbo.Visible Then
            Select Case _miCapa.Tipo_Elemento
                Case TipoFormas.Puntos
                    funGDI.funGDI.pintaPunto(myGraph, MyPicWidth \ 2, MyPicHeight \ 2, laPluma, laBrocha, simbo, 0)
                Case TipoFormas.Lineas
                    myGraph.DrawBezier(laPluma, 6, MyPicHeight - 12, 6, 6, MyPicWidth - 12, MyPicHeight - 12, MyPicWidth - 12, 6)
                Case TipoFormas.Poligonos
                    If laBrocha IsNot Nothing Then myGraph.FillRectangle(laBrocha, 6, 6, MyPicWidth - 12, MyPicHeight - 12)
                    If laPluma IsNot Nothing Then myGraph.DrawRectangle(laPluma, 6, 6, MyPicWidth - 12, MyPicHeight - 12)
            End Select
        End If

        myGraph.Dispose()
        If laPluma IsNot Nothing Then laPluma.Dispose()
        If laBrocha IsNot Nothing Then laBrocha.Dispose()
        Return pb.Image
    End Function

    ''' <summary>
    ''' Enables the OK button only when all four extent boxes hold text and the minimum is strictly
    ''' below the maximum on both axes, and returns that same result. Example: x 400000..450000 with
    ''' y 4400000..4450000 gives True; equal x values give False.
    ''' </summary>
    Public Function DaButi() As Boolean
        DaButi = Not (txtDatos_11.Text.Trim = "" OrElse txtDatos_12.Text.Trim = "" OrElse txtDatos_14.Text.Trim = "" OrElse txtDatos_15.Text.Trim = "")
        If DaButi Then
            Dim xLimMinUTM As Int32 = CInt(ToNumber(txtDatos_11.Text))
            Dim yLimMinUTM As Int32 = CInt(ToNumber(txtDatos_12.Text))
            Dim xLimMaxUTM As Int32 = CInt(ToNumber(txtDatos_14.Text))
            Dim yLimMaxUTM As Int32 = CInt(ToNumber(txtDatos_15.Text))
            DaButi = (xLimMinUTM < xLimMaxUTM And yLimMinUTM < yLimMaxUTM)
        End If
        BAceptar_1.Enabled = DaButi
    End Function

    ''' <summary>
    ''' Styles the three legend columns by position: column 0 shows the image, 60 wide and
    ''' read-only; column 1 the value, 95 wide and read-only; column 2 the description, 125 wide and
    ''' the only editable one. Every column is made unsortable so grid rows stay in legend order.
    ''' Nothing happens unless the grid's Tag equals DataGridView_1's Tag.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        Dim DGColum As DataGridViewColumn
        Select Case Grid.Tag.ToString()
            Case DataGridView_1.Tag.ToString
                DGColum = DataGridView_1.Columns.Item(0)
                DGColum.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                DGColum.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DGColum.SortMode = DataGridViewColumnSortMode.NotSortable
                DGColum.ReadOnly = True
                DGColum.Width = 60
                DGColum.CellTemplate = New DataGridViewImageCell


                DGColum = DataGridView_1.Columns.Item(1)
                DGColum.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                DGColum.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DGColum.SortMode = DataGridViewColumnSortMode.NotSortable
                DGColum.ReadOnly = True
                DGColum.Width = 95

                DGColum = DataGridView_1.Columns.Item(2)
                DGColum.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                DGColum.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DGColum.SortMode = DataGridViewColumnSortMode.NotSortable
                DGColum.ReadOnly = False
                DGColum.Width = 125
                agregarEstiloGrid_Titulos(Grid)
        End Select
    End Sub
    ''' <summary>
    ''' Header captions are set here as literal text rather than from the form's resources.
    ''' </summary>
    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Select Case Grid.Tag.ToString()
            Case DataGridView_1.Tag.ToString
                DataGridView_1.Columns.Item(0).HeaderText = "Símbolo"
                DataGridView_1.Columns.Item(1).HeaderText = "Valor"
                DataGridView_1.Columns.Item(2).HeaderText = "Descripción"
        End Select
    End Sub
    ''' <summary>
    ''' Applies the grid's look: single-cell selection, fixed header and row sizes, hidden row
    ''' headers and alternating row colours.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            'Encabezado
            .ColumnHeadersHeight = 25
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            ' Filas
            .RowHeadersVisible = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.False
            ' Rows are 35 pixels high to fit the 28-pixel previews drawn by creaImagen.
            .RowTemplate.Height = 35

            '*** FILA SELECCIONADA ***
            .RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 236, 255, 221)
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke

            ' Alternativas        
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        End With
    End Sub

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Both buttons share this handler; getIndex of the button name decides the result, 1 meaning
    ''' OK and any other value Cancel. The form is hidden, not closed, so the caller can still read
    ''' MiCapa; bCerrarForm is set first so that a later Close gets past FormClosing.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim Indice As Int32
        Dim Pulsado As Button
        Pulsado = CType(sender, Button)
        Indice = getIndex(Pulsado.Name)
        bCerrarForm = True
        If Indice = 1 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Only shape layers have a filter; frmConsulta works on the layer itself, and on OK the text
    ''' box shows the filter it left in FiltroTabla.
    ''' </summary>
    Private Sub btnHerramienta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHerramienta.Click
        If MiCapa.Tipo_Capa = TipoCapa.tipoShape Then
            Dim mZ As clsCapaShape = CType(_miCapa, clsCapaShape)
            Dim appConsult As New frmConsulta(mZ, 2)
            If appConsult.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                rchText.Text = mZ.FiltroTabla
            End If
            appConsult.Close()
            appConsult.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Hides the label panel that Label2_DoubleClick opens.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox4.Visible = False
    End Sub

    ''' <summary>
    ''' Writes the check state straight to the raster layer's RecalcularValores; Load sets this box
    ''' in its MDT raster branch, which raises this event with the layer's own value.
    ''' </summary>
    Private Sub chkAlfa_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAlfa.CheckedChanged
        CType(Me._miCapa, clsCapaRaster).RecalcularValores = chkAlfa.Checked
    End Sub

    ''' <summary>
    ''' After Load, toggling labels clears the chosen label field and the combo selection; turning
    ''' them on enables the field combo and font button and previews the layer's current label font
    ''' and colour, while turning them off hides the preview.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Dim b As Boolean
        If bMeMeto Then
            ComboBox2.SelectedIndex = -1
            _miCapa.LabelCampo = ""
            b = CheckBox1.Checked
            If b Then
                ComboBox2.Enabled = True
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
    ''' Opens a font dialog seeded with the layer's label font and colour; only OK writes the chosen
    ''' font and ARGB colour back to the layer and to the preview label.
    ''' </summary>
    Private Sub cmdBuscar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
        Dim fuente As New FontDialog()
        fuente.Font = _miCapa.LabelFuente
        fuente.Color = System.Drawing.Color.FromArgb(_miCapa.LabelColor)
        fuente.ShowColor = True
        fuente.AllowSimulations = True
        Dim result As DialogResult = fuente.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            _miCapa.LabelFuente = fuente.Font
            _miCapa.LabelColor = fuente.Color.ToArgb
            lblFuente.Font = fuente.Font
            lblFuente.ForeColor = fuente.Color
            lblFuente.Text = _miCapa.LabelFuente.Name
        End If
        fuente = Nothing
    End Sub

    ''' <summary>
    ''' Choosing a field collects its distinct values from the table through ValUnico. After Load,
    ''' the legend list is cleared in place and refilled with one default symbol per value, and the
    ''' field is stored in Campo; during Load only the grid is rebuilt from the existing legend. A
    ''' field with no values, or a cleared selection (CStr of no item is an empty string), changes
    ''' nothing.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim Campo As String = CStr(ComboBox1.SelectedItem)
        If Campo <> "" Then
            Dim aCol As ArrayList
            aCol = Me._miTabla.ValUnico(Campo, True)
            If aCol.Count > 0 Then
                If bMeMeto Then
                    Dim aleyen As ArrayList
                    aleyen = _miCapa.MiLeyenda
                    aleyen.Clear()

                    Dim Valor As String
                    Dim nn As Integer = 0
                    For Each Valor In aCol
                        ' Symbols are numbered from 0 in the order ValUnico returns; values A, B,
                        ' C give symbols 0, 1 and 2 carrying those values.
                        aleyen.Add(nuevoSimboloDefecto(nn, Valor, _miCapa.Tipo_Elemento))
                        nn = nn + 1
                    Next
                    _miCapa.Campo = Campo
                    _miCapa.MiLeyenda = aleyen
                    aleyen = Nothing
                End If
                actualizaGrid()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the selection stores an empty LabelCampo, since CStr of no item is an empty string.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim Campo As String = CStr(ComboBox2.SelectedItem)
        _miCapa.LabelCampo = Campo
    End Sub

    ''' <summary>
    ''' Double-clicking a symbol cell (column 0, below the header row whose index is -1) opens
    ''' frmSimbolo for that legend item after setting its Tipo from the layer's element type. On OK
    ''' the returned symbol replaces the item at the same index and a fresh preview goes into the
    ''' matching table row, which relies on table row and legend index being the same.
    ''' </summary>
    Private Sub DataGridView_1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellDoubleClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = 0 Then
            ' Si pinchamos la primera columna
            Dim mRow As Integer = e.RowIndex
            Dim oSimbolo As clsSimbolo = CType(Me._miCapa.MiLeyenda.Item(mRow), clsSimbolo)
            oSimbolo.Tipo = tipoForma2tipoSimbolo(_miCapa.Tipo_Elemento)
            Dim nuevoOb As New frmSimbolo(oSimbolo)
            If nuevoOb.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                oSimbolo = nuevoOb.MiSimbolo
                Me._miCapa.MiLeyenda.Item(mRow) = oSimbolo
                Dim imagen As Image = creaImagen(mRow)
                laTablaLey.Rows(mRow).Item(0) = imagen
            End If
            nuevoOb.Close()
            nuevoOb.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' After Load, an edit to the description column is copied into the matching symbol's sTexto;
    ''' the other columns are read-only.
    ''' </summary>
    Private Sub DataGridView_1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellEndEdit
        Dim nRow, nCol As Int32
        nRow = e.RowIndex
        nCol = e.ColumnIndex
        If bMeMeto AndAlso nCol = 2 Then
            Dim oSimbolo As clsSimbolo = CType(Me._miCapa.MiLeyenda.Item(nRow), clsSimbolo)
            oSimbolo.sTexto = laTablaLey.Rows(e.RowIndex).Item(e.ColumnIndex).ToString
            Me._miCapa.MiLeyenda.Item(nRow) = oSimbolo
        End If
    End Sub
    ''' <summary>
    ''' Any close attempted before a button sets bCerrarForm is cancelled. Once it is set, a shape
    ''' layer's table is released with DBFdescarga, pairing with the DBFrecarga in the constructor.
    ''' </summary>
    Private Sub frmProCapa_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bCerrarForm AndAlso _miCapa.Tipo_Capa = TipoCapa.tipoShape Then CType(Me._miTabla, clsTablaDBF).DBFdescarga()
        e.Cancel = Not (bCerrarForm)
    End Sub

    ''' <summary>
    ''' Fills the form from _miCapa. Order matters: the culture is chosen before captions are
    ''' loaded, the grid Tag is set before the option buttons are checked (checking them calls
    ''' actualizaGrid), and bMeMeto is set only at the end so the events raised here do not reset
    ''' the legend or label field.
    ''' </summary>
    Private Sub frmProCapa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Size = New Size(607, 415)

        sIdioma = IdiomaDeLaLibreria()
        Establecer_Idioma()


        ' The query button, filter box, panel and legend grid are usable only for shape layers.
        Dim bCapaShape As Boolean = _miCapa.Tipo_Capa = TipoCapa.tipoShape
        'Control del Label para desactivar el popup.
        btnHerramienta.Visible = bCapaShape
        rchText.ReadOnly = True
        rchText.Enabled = bCapaShape
        CtlPanelRelleno1.Enabled = bCapaShape
        DataGridView_1.Tag = "Leyenda"
        DataGridView_1.Visible = bCapaShape
        GroupBox2.Visible = False
        GroupBox_5.Visible = False
        Dim bCapRas As Boolean = _miCapa.Tipo_Capa = TipoCapa.tipoRaster
        ' A directory layer counts only when it holds raster layers; AndAlso keeps the clsCapaDir
        ' cast from running unless the layer is a directory.
        Dim bCapDir As Boolean = _miCapa.Tipo_Capa = TipoCapa.tipoDirectorio AndAlso CType(_miCapa, clsCapaDir).TipoCapasEnDir = TipoCapa.tipoRaster
        If bCapRas Or bCapDir Then
            ' GroupBox1 is placed 12 pixels above picAceptar.
            GroupBox1.Top = picAceptar.Top - (GroupBox1.Height + 12)
            GroupBox1.Visible = True
            '
            If _miCapa.Tipo_Capa = TipoCapa.tipoRaster Then
                mAlfa = CType(_miCapa, clsCapaRaster).Transparencia
                mPrec = CType(_miCapa, clsCapaRaster).Precision
                ' MDT rasters also get GroupBox2, placed right of GroupBox1, with the
                ' recalculation, shift and colour-shift settings.
                If CType(_miCapa, clsCapaRaster).TipoImagen = clsCapaRaster.TipoRaster.MDT Then
                    GroupBox1.Left = CtlPanelRelleno1.Left + 2
                    GroupBox2.Top = GroupBox1.Top
                    GroupBox2.Left = GroupBox1.Left + GroupBox1.Width
                    GroupBox2.Visible = True
                    chkAlfa.Checked = CType(_miCapa, clsCapaRaster).RecalcularValores
                    mDesP = CType(_miCapa, clsCapaRaster).Desplazamiento
                    txtDespla.Text = mDesP.ToString
                    ' Stored values 1, 2 and 3 select optTipoDat_2, _3 and _4, anything else
                    ' optTipoDat_1; optTipoDat_CheckedChanged stores getIndex minus 1, so both
                    ' places must keep the same numbering. Checking a button here raises that
                    ' handler, which writes to the layer even during Load.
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
                mAlfa = CType(_miCapa, clsCapaDir).Transparencia
                mPrec = CType(_miCapa, clsCapaDir).Precision
            End If
            '
            txtAlfa.Text = mAlfa.ToString
            txtRed.Text = mPrec.ToString
        Else
            GroupBox1.Visible = False
        End If
        ' Image layers replace the panel with the UTM extent boxes, and DaButi sets the OK
        ' button's initial state from them.
        If _miCapa.Tipo_Capa = TipoCapa.tipoImagen Then
            GroupBox_5.Left = CtlPanelRelleno1.Left
            GroupBox_5.Top = CtlPanelRelleno1.Top + 35
            GroupBox_5.Visible = True
            txtDatos_11.Text = _miCapa.xMin.ToString
            txtDatos_12.Text = _miCapa.yMin.ToString
            txtDatos_14.Text = _miCapa.xMax.ToString
            txtDatos_15.Text = _miCapa.yMax.ToString
            CtlPanelRelleno1.Visible = False
            DaButi()
        End If
        GroupBox4.Left = CtlPanelRelleno1.Left + Label7.Left
        GroupBox4.Top = DataGridView_1.Top + 15
        GroupBox4.Visible = False

        Label8.Text = _miCapa.Archivo.NombreCompleto
        txtDatos_0.Text = _miCapa.Nombre
        txtDatos_1.Text = _miCapa.Tipo_Capa.ToString
        txtDatos_2.Text = _miCapa.Tipo_Elemento.ToString
        txtDatos_3.Text = CStr(_miCapa.EscalaMinima)
        txtDatos_4.Text = CStr(_miCapa.EscalaMaxima)
        If _miCapa.Tipo_Capa = TipoCapa.tipoShape Then rchText.Text = CType(_miCapa, clsCapaShape).FiltroTabla
        ' lblMarco_11, lblMarco_12, lblMarco_21, lblMarco_22 pueden venir con 2 códigos de huso 1 y 2
        lblMarco_11.Text = _miCapa.xMax.ToString
        lblMarco_12.Text = _miCapa.yMax.ToString
        lblMarco_21.Text = _miCapa.xMin.ToString
        lblMarco_22.Text = _miCapa.yMin.ToString
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ' Field lists come only from an open table; without one the single-symbol option is
        ' forced.
        If _miTabla IsNot Nothing AndAlso _miTabla.Abierta Then
            Dim camp As funGene.clsCampo
            For Each camp In _miTabla.camposTabla(False)
                ComboBox1.Items.Add(camp.Nombre)
                ComboBox2.Items.Add(camp.Nombre)
            Next
            ' A layer with no classification field starts on the single-symbol option.
            optDatos_0.Checked = (_miCapa.Campo = "")
        Else
            optDatos_0.Checked = True
        End If
        ' Checking an option raises optDatos_CheckedChanged, which builds the legend grid; with
        ' bMeMeto still False it does not reset the legend.
        optDatos_1.Checked = Not (optDatos_0.Checked)
        If optDatos_1.Checked Then
            ' Selecting the stored field raises ComboBox1_SelectedIndexChanged, which at this
            ' point only rebuilds the grid.
            ComboBox1.SelectedItem = _miCapa.Campo
        Else
            ComboBox1.SelectedIndex = -1
        End If
        If _miCapa.Tipo_Capa = TipoCapa.tipoShape Then
            lblNumEles.Text = APLI_SAPOS_ITEM_ELEMENTOS + ": " + _miCapa.Count().ToString
        Else
            lblNumEles.Text = ""
        End If

        ' An empty LabelCampo means labels are off. The CheckBox1 handler ignores this change
        ' because bMeMeto is still False, so the font preview is filled here instead.
        CheckBox1.Checked = Not (_miCapa.LabelCampo = "")
        If CheckBox1.Checked Then
            ComboBox2.SelectedItem = _miCapa.LabelCampo
            lblFuente.Font = _miCapa.LabelFuente
            lblFuente.ForeColor = Color.FromArgb(_miCapa.LabelColor)
            lblFuente.Text = _miCapa.LabelFuente.Name
            txtDatos_5.Text = _miCapa.LabelEscala.ToString
        Else
            ComboBox2.SelectedIndex = -1
            lblFuente.Text = ""
            txtDatos_5.Text = ""
        End If
        ' From here on, handlers may change the legend and label settings.
        bMeMeto = True
    End Sub

    Private Sub Label2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label2.Click
    End Sub
    ''' <summary>
    ''' Opens the label panel and syncs its controls' enabled state with CheckBox1.
    ''' </summary>
    Private Sub Label2_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Label2.DoubleClick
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
    ''' Keeps the two classification options exclusive by hand and ignores the event raised for the
    ''' button being unchecked. Index 0 (single symbol) resets the legend, after Load, to one
    ''' default symbol with no value, clears Campo and rebuilds the grid. Index 1 only unchecks the
    ''' other option; the grid is rebuilt when a field is chosen. The field combo is cleared first,
    ''' and it, its label and grid editing are enabled only for index 1.
    ''' </summary>
    Private Sub optDatos_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDatos_1.CheckedChanged, optDatos_0.CheckedChanged
        Dim Indice As Int32
        Dim Pulsado As RadioButton
        Pulsado = CType(sender, RadioButton)
        If Pulsado.Name = "" Or (Not (Pulsado.Checked)) Then Exit Sub
        Indice = getIndex(Pulsado.Name)
        ComboBox1.SelectedIndex = -1
        If Indice = 0 Then
            optDatos_1.Checked = False
            If bMeMeto Then
                Dim aleyen As ArrayList = _miCapa.MiLeyenda
                aleyen.Clear()
                aleyen.Add(nuevoSimboloDefecto(0, "", _miCapa.Tipo_Elemento))
                _miCapa.Campo = ""
                _miCapa.MiLeyenda = aleyen
                aleyen = Nothing
            End If
            actualizaGrid()
        Else
            optDatos_0.Checked = False
        End If
        Label7.Enabled = optDatos_1.Checked
        ComboBox1.Enabled = optDatos_1.Checked
        DataGridView_1.ReadOnly = Not (optDatos_1.Checked)
    End Sub

    ''' <summary>
    ''' Keeps only the clicked colour-shift option checked within GroupBox3 and stores getIndex of
    ''' its name minus 1 as the raster's DesplazamientoColor.
    ''' </summary>
    Private Sub optTipoDat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoDat_4.CheckedChanged, optTipoDat_3.CheckedChanged, optTipoDat_2.CheckedChanged, optTipoDat_1.CheckedChanged
        Dim Indice As Int32
        Dim Pulsado As RadioButton = CType(sender, RadioButton)
        If Pulsado.Name = "" Or Not (Pulsado.Checked) Then Exit Sub
        Indice = getIndex(Pulsado.Name)
        For Each elcontrol As Control In GroupBox3.Controls
            If TypeOf elcontrol Is RadioButton And elcontrol IsNot Pulsado Then
                CType(elcontrol, RadioButton).Checked = False
            End If
        Next
        CType(_miCapa, clsCapaRaster).DesplazamientoColor = CByte(Indice - 1)

    End Sub

    ''' <summary>
    ''' Track bars only mirror into the text boxes; the TextChanged handlers then check and store
    ''' the value.
    ''' </summary>
    Private Sub tbarAlfa_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbarAlfa.Scroll
        txtAlfa.Text = CStr(tbarAlfa.Value)
    End Sub

    Private Sub tbarDespla_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbarDespla.Scroll
        txtDespla.Text = CStr(tbarDespla.Value)
    End Sub

    Private Sub tbarRed_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbarRed.Scroll
        txtRed.Text = CStr(tbarRed.Value)
    End Sub
    ''' <summary>
    ''' The name is written to the layer when the box loses focus.
    ''' </summary>
    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDatos_0.LostFocus
        _miCapa.Nombre = txtDatos_0.Text
    End Sub

    ''' <summary>
    ''' Non-numeric text reads as 0 through Val and becomes 100; the minimum scale is kept within
    ''' 100..100000, e.g. 50 becomes 100 and 250000 becomes 100000.
    ''' </summary>
    Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDatos_3.LostFocus
        If Val(txtDatos_3.Text) < 100 Then txtDatos_3.Text = "100"
        If Val(txtDatos_3.Text) > 100000 Then txtDatos_3.Text = "100000"
        _miCapa.EscalaMinima = CType(txtDatos_3.Text, Integer)
    End Sub

    ''' <summary>
    ''' The maximum scale is kept within 10000..100000000; e.g. 5000 becomes 10000.
    ''' </summary>
    Private Sub txtDatos_4_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDatos_4.LostFocus
        If Val(txtDatos_4.Text) < 10000 Then txtDatos_4.Text = "10000"
        If Val(txtDatos_4.Text) > 100000000 Then txtDatos_4.Text = "100000000"
        _miCapa.EscalaMaxima = CType(txtDatos_4.Text, Integer)
    End Sub
    Private Sub txtDatos_5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_5.TextChanged
    End Sub

    ''' <summary>
    ''' Numeric text is bounded with fMax and fMin to 1000..1000000 and stored as LabelEscala, e.g.
    ''' 500 becomes 1000; anything else empties the box and stores 0.
    ''' </summary>
    Private Sub txtDatos_5_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDatos_5.LostFocus
        Dim valor As String = txtDatos_5.Text.Trim
        Dim vInt As Int32
        If IsNumeric(valor) Then
            vInt = fMax(1000, fMin(CInt(valor), 1000000))
            valor = vInt.ToString
            _miCapa.LabelEscala = vInt
        Else
            valor = ""
            _miCapa.LabelEscala = 0
        End If
        txtDatos_5.Text = valor
    End Sub

    ''' <summary>
    ''' All numeric fields share the key filter from limitaTeclas with the numbers, decimal and
    ''' minus restriction.
    ''' </summary>
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_3.KeyPress, txtDatos_4.KeyPress, txtDatos_5.KeyPress, txtDatos_15.KeyPress, txtDatos_12.KeyPress, txtDatos_14.KeyPress, txtDatos_11.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos, "")
    End Sub
    ''' <summary>
    ''' Clamps an extent box when it loses focus: indices 11 and 14 (x) to 100000..999999, 12 and 15
    ''' (y) to 1000000..9999999, then stores it in the matching layer extent. Example: 50000 typed
    ''' as x minimum becomes 100000. An empty box is left empty, and DaButi then keeps OK disabled.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDatos_11.LostFocus, txtDatos_12.LostFocus, txtDatos_14.LostFocus, txtDatos_15.LostFocus
        Dim Indice As Int32
        Dim Pulsado As TextBox
        Dim nnn As Int32
        Pulsado = CType(sender, TextBox)
        Indice = getIndex(Pulsado.Name)
        If Pulsado.Text.Trim <> "" Then
            nnn = CInt(ToNumber(Pulsado.Text))
            If Indice = 11 Or Indice = 14 Then
                nnn = fMax(100000, fMin(nnn, 999999))
            Else
                nnn = fMax(1000000, fMin(nnn, 9999999))
            End If
            Pulsado.Text = nnn.ToString
            Select Case Indice
                Case 11
                    _miCapa.xMin = nnn
                Case 12
                    _miCapa.yMin = nnn
                Case 14
                    _miCapa.xMax = nnn
                Case 15
                    _miCapa.yMax = nnn
            End Select
        End If
        DaButi()
    End Sub
    ''' <summary>
    ''' Only digits and backspace (ChrW(8)) are kept; every other key is replaced by ChrW(0).
    ''' </summary>
    Private Sub txtKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlfa.KeyPress, txtDespla.KeyPress, txtRed.KeyPress
        If Char.IsNumber(e.KeyChar) Or e.KeyChar = ChrW(8) Then
        Else
            e.KeyChar = ChrW(0)
        End If

    End Sub

    ''' <summary>
    ''' A value 0..255 moves the track bar and becomes the new transparency on the raster or
    ''' directory layer; an out-of-range number puts back the last accepted value, which raises this
    ''' handler once more with valid text. Text that Convert.ToInt32 cannot parse, such as an empty
    ''' box, throws inside the Try and leaves everything unchanged.
    ''' </summary>
    Private Sub txtAlfa_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlfa.TextChanged
        Try
            If System.Convert.ToInt32(txtAlfa.Text) >= 0 And System.Convert.ToInt32(txtAlfa.Text) <= 255 Then
                tbarAlfa.Value = System.Convert.ToInt32(txtAlfa.Text)
                mAlfa = CByte(tbarAlfa.Value)
                If _miCapa.Tipo_Capa = TipoCapa.tipoRaster Then
                    CType(_miCapa, clsCapaRaster).Transparencia = mAlfa
                Else
                    CType(_miCapa, clsCapaDir).Transparencia = mAlfa
                End If
            Else
                txtAlfa.Text = mAlfa.ToString
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same 0..255 check as txtAlfa_TextChanged, storing the shift on the raster layer.
    ''' </summary>
    Private Sub txtDespla_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDespla.TextChanged
        Try
            If System.Convert.ToInt32(txtDespla.Text) >= 0 And System.Convert.ToInt32(txtDespla.Text) <= 255 Then
                tbarDespla.Value = System.Convert.ToInt32(txtDespla.Text)
                mDesP = CByte(tbarDespla.Value)
                CType(_miCapa, clsCapaRaster).Desplazamiento = mDesP
            Else
                txtDespla.Text = mDesP.ToString
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same 0..255 check, storing precision on the raster layer or, for any other layer type, on
    ''' the directory layer.
    ''' </summary>
    Private Sub txtRed_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRed.TextChanged
        Try
            If System.Convert.ToInt32(txtRed.Text) >= 0 And System.Convert.ToInt32(txtRed.Text) <= 255 Then
                tbarRed.Value = System.Convert.ToInt32(txtRed.Text)
                mPrec = CByte(tbarRed.Value)
                If _miCapa.Tipo_Capa = TipoCapa.tipoRaster Then
                    CType(_miCapa, clsCapaRaster).Precision = mPrec
                Else
                    CType(_miCapa, clsCapaDir).Precision = mPrec
                End If
            Else
                txtRed.Text = mPrec.ToString
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
