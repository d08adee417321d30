' Shows a two-column table of storage volume (hm³) against level as an editable grid and as an XY
' chart, and lets the user edit the points through an Excel round trip. The form works on a copy
' of the caller's table: iniFormu binds it to the grid and generaGrafico turns its numeric rows
' into a line series and a point series on miGrafico. Export writes headers and rows to a new
' workbook. Import reads the sheet back, keeps only rows whose volume keeps rising, replaces the
' table, rebuilds the chart and then closes Excel. Accept or cancel sets DialogResult, closes
' Excel and hides the form so the caller can still read Tabla and HayCambios.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports funGene
Imports funGene.funDeclara
Imports funGene.funExtensiones
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funTopo
Imports funHidro.funDeclara
Imports funTrasero
Imports funTrasero.funDeclara
Imports funTrasero.funGraficos
Imports funGDI
Imports funGDI.funGDI
Imports braraZo

Public Class frmCurvaLlenado

    '===================================
#Region "Declaraciones"
    '===================================
    '===================================
#Region "Las mias"
    '===================================
    Private _titulo As String = ""

    ''' <summary>
    ''' Private copy of the caller's table, made in the constructor; grid, chart, export and import
    ''' all read or rewrite this copy.
    ''' </summary>
    Private _miTabla As DataTable

    ''' <summary>
    ''' Default view of _miTabla, sorted by volume; it is the grid's data source.
    ''' </summary>
    Private dv_1 As DataView = Nothing

    ''' <summary>
    ''' Chart object; generaGrafico replaces it on each call, and because the field is WithEvents
    ''' the Handles subscriptions below move to the new instance on each assignment.
    ''' </summary>
    Protected WithEvents miGrafico As funTrasero.clsGrafico

    ''' <summary>
    ''' Passed on as the second drawing flag; nothing in this class sets it to True.
    ''' </summary>
    Private bVerResto As Boolean = False

    ''' <summary>
    ''' Excel session shared by export, import and cerrarExcel; all three are Nothing whenever no
    ''' session is open.
    ''' </summary>
    Private oExcelApli As Excel.Application = Nothing
    Private oExcelLibro As Excel.Workbook = Nothing
    Private oExcelHoja As Excel.Worksheet = Nothing

    ''' <summary>
    ''' Row limit for the sheet: export caps data at one less than this so the header row still
    ''' fits, and import starts its upward search for the last filled row here.
    ''' </summary>
    Private Const ExcellTopeFilas As Int32 = 65536

    ''' <summary>
    ''' Gate for the Resize handler: redraws run only while this is True, so it stays False until
    ''' the chart exists and is turned off while the table is being rebuilt from Excel.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set by the buttons before the form is hidden, so FormClosing does not run the cancel path a
    ''' second time.
    ''' </summary>
    Private bCerrarForm As Boolean = False

    ''' <summary>
    ''' Read-only mode: the grid columns become read-only and the Excel tool panel stays hidden.
    ''' </summary>
    Private bSoloLeer As Boolean
    ''' <summary>
    ''' Set only after a successful Excel import, and reset when the form is initialised.
    ''' </summary>
    Private bHayCambios As Boolean

    Private elToolTip As ToolTip

    Private sIdioma As String = "es-ES"
#End Region
    '===================================
#End Region
    '===================================
#Region "Arranque"
    '===================================

    '===================================
    Private Sub Establecer_Idioma()
        '=======================================================================
        Try

            ' The leading ampersand turns the first letter into the button's keyboard mnemonic.
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            ' elToolTip must already exist here; the Load handler creates it before calling this
            ' method.
            elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            '  contenedor de recursos
            '
            Dim oResources As New System.Resources.ResourceManager(GetType(frmCurvaLlenado))

            ' The thread's UI culture has to be switched before GetString so the resource manager
            ' resolves the strings for sIdioma rather than for the system language.
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            ' Window caption is the localised resource title followed by the caller's title in
            ' parentheses, e.g. a resource title of "Curva" and a caller title of "Embalse 1"
            ' gives "Curva (Embalse 1)".
            Me.Text = oResources.GetString("titulo") & " (" & _titulo & ")"

            elToolTip.SetToolTip(btnHerra_1, oResources.GetString("tool_1"))
            elToolTip.SetToolTip(btnHerra_2, oResources.GetString("tool_2"))
            elToolTip.SetToolTip(btnHerra_3, oResources.GetString("tool_3"))

        Catch
            ' Any failure while loading the localised strings is handed to idiomaError with the
            ' requested culture name, and the remaining captions are left as they were.
            Call idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the caller learn whether an import changed the table; it can also be reset from
    ''' outside.
    ''' </summary>
    Public Property HayCambios As Boolean
        Get
            Return bHayCambios
        End Get
        Set(ByVal value As Boolean)
            bHayCambios = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the form's own copy, which holds any imported rows, so the caller reads the edited
    ''' curve from here after the dialog closes.
    ''' </summary>
    Public ReadOnly Property Tabla() As DataTable
        Get
            Return _miTabla
        End Get
    End Property
    '===================================
    Public Sub New(ByVal elTitulo As String, ByVal miTabla As DataTable, ByVal SoloLectura As Boolean)
        '===================================
        InitializeComponent()

        ' Copying the table keeps the caller's DataTable untouched: a cancelled dialog or a failed
        ' import never alters it.
        _titulo = elTitulo
        _miTabla = miTabla.Copy
        bSoloLeer = SoloLectura

    End Sub
    '===================================
    Public Function dibuja(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As Boolean
        '===================================
        '   nAncho y nalto son multiplos de A4

        miGrafico.dibuja(G, nAncho, nAlto)

        ' Empty branch; drawing onto an external Graphics produces the chart alone.
        If bVerResto Then

        End If

        ' Always reports success; any failure inside miGrafico.dibuja is not caught here.
        Return True
    End Function
    '===================================
    Public Function dibujar( _
       ByVal bRedibujaVista As Boolean, _
       ByVal bRedibujaEleGr As Boolean, _
       Optional ByVal bMeCuelo As Boolean = False, _
       Optional ByVal bResalte As Boolean = True _
    ) As Boolean
        '===================================
        Dim Lienzo As Drawing.Bitmap
        Dim g As Drawing.Graphics
        Dim miC As Cursor = Me.Cursor

        ' Skips drawing when the picture box covers fewer than 1000 pixels, for instance when the
        ' layout has shrunk it to almost nothing.
        If (picMapa.Width * picMapa.Height) >= 1000 Then

            Me.Cursor = Cursors.WaitCursor

            ' Draws into an off-screen bitmap of the picture box's size, which cierraLienzo then
            ' puts on the picture box, so the user never sees a half-drawn chart.
            Lienzo = New Drawing.Bitmap(picMapa.Width, picMapa.Height)

            g = funGDI.preparaLienzo(Lienzo, False)

            ' When no view redraw is requested the bitmap is still handed to the picture box, but
            ' nothing is painted into it.
            If bRedibujaVista Then
                g.Clear(picMapa.BackColor)

                ' The chart fills the whole bitmap rectangle from the origin.
                miGrafico.dibujarClase(g, _
                    New Rectangle(0, 0, picMapa.Width, picMapa.Height), _
                    bRedibujaVista, 0, 1)

            End If
            Call funGDI.cierraLienzo(picMapa, Lienzo, True)

            ' Restores whatever cursor was showing before the wait cursor.
            Me.Cursor = miC
        End If

    End Function
    '===================================
    Public Function generaImagen(ByVal nPintaEscala As Byte) As Drawing.Image
        '===================================
        Call dibujar(True, bVerResto, True)

        ' dibujar runs first so the chart's drawing is current before miGrafico builds the image
        ' at the requested scale.
        generaImagen = miGrafico.generaImagen(False, nPintaEscala)
    End Function
    '===================================
    Public Function refrescar( _
       Optional ByVal bRedibujaVista As Boolean = True, _
       Optional ByVal bRedibujaEleGr As Boolean = True _
    ) As Boolean
        '===================================
        refrescar = dibujar(bRedibujaVista, bVerResto)
    End Function
    '===================================
    Private Sub actualizaGrid()
        '===================================
        marcaTendencia(DataGridView_1)

        ' Binding goes through the table's DefaultView, so the sort and edit flags set below apply
        ' to the grid.
        dv_1 = _miTabla.DefaultView

        dv_1.AllowDelete = False
        If Not bSoloLeer Then
            dv_1.AllowEdit = False
        End If
        dv_1.AllowNew = False
        ' Grid rows are always ordered by the volume column; the table must contain a column with
        ' exactly this name or setting the sort throws.
        dv_1.Sort = "RESERVA_hm³"

        DataGridView_1.DataSource = dv_1

        ' Column styling needs the columns that the data binding has just generated, so it must
        ' come after DataSource is set.
        Call agregarEstiloGrid_Datos(DataGridView_1)
    End Sub
    '===================================
    Private Sub agregarEstiloGrid_Datos(ByVal Grid As DataGridView)
        '===================================

        Dim sP As String = Grid.Tag.ToString
        Dim oColu As DataGridViewColumn

        ' Assumes at least two bound columns, volume first and level second.
        oColu = Grid.Columns(0)
        With oColu
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Header-click sorting is turned off so the view keeps its volume order.
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .ReadOnly = bSoloLeer
            .Width = 90
        End With

        oColu = Grid.Columns(1)
        With oColu
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .ReadOnly = bSoloLeer
            .Width = 90
        End With

        ' Header captions are set last, after the widths and alignment.
        Call agregarEstiloGrid_Titulos(Grid)

    End Sub
    '===================================
    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        '===================================
        Dim sP As String = Grid.Tag.ToString

        ' The line break gives each header two lines, which is why marcaTendencia makes this
        ' grid's header 33 pixels high.
        DataGridView_1.Columns(0).HeaderText = ToUpperFirst(APLI_HIDRO_ITEM_RESERVA) & vbCrLf & "hm³"
        DataGridView_1.Columns(1).HeaderText = ToUpperFirst(APLI_HIDRO_ITEM_NIVEL) & vbCrLf & APLI_HIDRO_UNIS_MSNM

    End Sub
    '===================================
    Private Function cargaDatosEnExcell() As Boolean
        '===================================
        Const ColuDeco As Byte = 2
        Const FiliDeco As Byte = 1

        Dim aDatoBruto(,) As Object

        Dim M As Int32
        Dim nFilas As Int32

        Dim miC As Cursor = Me.Cursor
        Dim oRange As Excel.Range

        ' M is the number of rows exported, capped at ExcellTopeFilas - 1, e.g. 70000 rows gives
        ' 65535, which fill rows 2 to 65536 below the header.
        nFilas = _miTabla.Rows.Count
        M = fMin(nFilas, ExcellTopeFilas - 1)

        ' Gives an M-by-2 array with indexes 0 to M-1, one row per exported table row.
        ReDim aDatoBruto(M - FiliDeco, 1)

        cargaDatosEnExcell = False

        Me.Cursor = Cursors.WaitCursor

        ' Does nothing and returns False when no Excel session is open.
        If Not oExcelApli Is Nothing Then

            For nFila As Int32 = 0 To M - 1 Step 1

                Dim miFila As DataRow = _miTabla.Rows(nFila)

                ' A row whose two cells are both empty is exported as two blank cells.
                If (miFila(0).ToString = "" Or miFila(0) Is Nothing) And _
                    (miFila(1).ToString = "" Or miFila(1) Is Nothing) Then

                    aDatoBruto(nFila, 0) = ""
                    aDatoBruto(nFila, 1) = ""
                Else
                    ' Each cell is written as "" if it is DBNull, otherwise as its Single value
                    ' rounded to three decimals, e.g. 123.45678 becomes 123.457.
                    aDatoBruto(nFila, 0) = If(IsDBNull(miFila(0)), "", CObj(Math.Round(CSng(miFila(0)), 3)))
                    aDatoBruto(nFila, 1) = If(IsDBNull(miFila(1)), "", CObj(Math.Round(CSng(miFila(1)), 3)))
                End If
            Next

            ' Target block starts at A2, under the header row, and covers columns A and B; the
            ' whole array is assigned in one Value2 call, not cell by cell.
            oRange = oExcelHoja.Range(oExcelHoja.Cells(FiliDeco + 1, ColuDeco - 1), oExcelHoja.Cells(nFilas + FiliDeco, ColuDeco))
            oRange.Value2 = aDatoBruto

            Try
                ' The temporary Range is released straight away, and any error from the release is
                ' ignored.
                Marshal.ReleaseComObject(oRange)
                oRange = Nothing
            Catch ex As Exception
            End Try

            cargaDatosEnExcell = True
        End If

        Me.Cursor = miC
    End Function
    '===================================
    Private Sub cargaTitulosExcel()
        '===================================
        Const FiliDeco As Byte = 1
        Dim LF As Int32
        Dim oColor As Drawing.Color = Drawing.Color.FromArgb(222, 248, 206)

        ' Number formatting reaches only down to row 1000 of column B.
        LF = 1000

        ' Renames the first sheet of the new workbook that btnHerra_Click created.
        oExcelHoja.Name = "Medidas"

        With CType(oExcelHoja.Cells(FiliDeco, 1), Excel.Range)
            .Value2 = ToUpperFirst(APLI_HIDRO_ITEM_RESERVA) & vbLf & "hm³"
            .EntireColumn.ColumnWidth = 12.29
        End With

        With CType(oExcelHoja.Cells(FiliDeco, 2), Excel.Range)
            .Value2 = ToUpperFirst(APLI_HIDRO_ITEM_NIVEL) & vbLf & APLI_HIDRO_UNIS_MSNM
            .EntireColumn.ColumnWidth = 13.43
        End With

        With CType(oExcelHoja.Range(oExcelHoja.Cells(FiliDeco + 1, 2), oExcelHoja.Cells(LF, 2)), Excel.Range)
            .NumberFormat = "####0.0#"
        End With

        With CType(oExcelHoja.Cells(FiliDeco, 1), Excel.Range)
            .EntireRow.RowHeight = 26.25
            .EntireRow.Font.Bold = True
            .EntireRow.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            .EntireRow.VerticalAlignment = Excel.XlVAlign.xlVAlignJustify
        End With

        ' The header fill colour and medium border cover A1:E1, wider than the two data columns.
        With CType(oExcelHoja.Range(oExcelHoja.Cells(FiliDeco, 1), oExcelHoja.Cells(FiliDeco, 5)), Excel.Range)
            .Interior.Color = Drawing.ColorTranslator.ToOle(oColor)
            .BorderAround(Type.Missing, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Type.Missing)
        End With

    End Sub
    '===================================
    Public Sub cerrarExcel()
        '===================================
        Try
            ' A second call, or a call when Excel was never opened, does nothing.
            If Not oExcelApli Is Nothing Then
                ' Closes the active workbook repeatedly until Excel has none left, so workbooks
                ' the user opened in the same instance are closed too.
                Do While oExcelApli.ActiveWorkbook IsNot Nothing
                    ' Closing with False discards each workbook without a save prompt. Excel quits
                    ' before its objects are released.
                    CType(oExcelApli.ActiveWorkbook, Microsoft.Office.Interop.Excel._Workbook).Close(False)
                Loop
                oExcelApli.Quit()
                ' Worksheet, workbook and application are released in that order after Quit, and
                ' the fields are cleared so the next export starts a new session; any exception
                ' here is swallowed.
                Marshal.ReleaseComObject(oExcelHoja)
                Marshal.ReleaseComObject(oExcelLibro)
                Marshal.ReleaseComObject(oExcelApli)
                oExcelHoja = Nothing
                oExcelLibro = Nothing
                oExcelApli = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the chart from scratch: only rows whose two cells are both numeric are plotted, and
    ''' the axis limits are set from their extent.
    ''' </summary>
    Private Sub generaGrafico()
        '===================================
        Dim miFila As DataRow

        Dim oSerieXY As clsSerieDatosXY
        Dim oSerie As clsRepresentaSerie

        Dim nx(), ny() As Single

        Dim nDatos As Int32
        Dim nCont As Int32 = 0

        Dim jota As Single

        ' Limits start at the opposite extremes so the first accepted point sets both the minimum
        ' and the maximum.
        Dim LimMinX As Single = Single.MaxValue
        Dim LimMaxX As Single = Single.MinValue

        Dim LimMinY As Single = Single.MaxValue
        Dim LimMaxY As Single = Single.MinValue

        nDatos = _miTabla.Rows.Count

        ' A new chart object is created each time, so series from a previous import do not carry
        ' over.
        miGrafico = New funTrasero.clsGrafico
        miGrafico.TipoDeSeries = Tipo_Serie.XY
        miGrafico.Nombre = "CurvaLlenado"

        miGrafico.TituloGrafico.Texto = _titulo
        miGrafico.RotuloVertical = ToUpperFirst(APLI_HIDRO_ITEM_NIVEL) & " " & APLI_HIDRO_UNIS_MSNM
        miGrafico.RotuloHorizontal = ToUpperFirst(APLI_HIDRO_ITEM_RESERVA) & " " & "hm³"

        miGrafico.RemoveAll()

        oSerieXY = New clsSerieDatosXY
        oSerieXY.Nombre = "CurvaLlenado"

        Try
            ' Arrays are filled from index 1, so slot 0 stays unused; nDatos + 1 slots hold every
            ' row even if all of them are numeric.
            ReDim nx(nDatos), ny(nDatos)

            For Each miFila In _miTabla.Rows
                ' Rows with a non-numeric cell are skipped, e.g. a table of 12 rows with 2 blank
                ' ones gives nCont = 10.
                If IsNumeric(miFila(0)) And IsNumeric(miFila(1)) Then
                    nCont += 1
                    nx(nCont) = Math.Round(CSng(miFila(0)), 3)
                    ny(nCont) = Math.Round(CSng(miFila(1)), 3)

                    LimMinX = fMin(LimMinX, nx(nCont))
                    LimMaxX = fMax(LimMaxX, nx(nCont))

                    LimMinY = fMin(LimMinY, ny(nCont))
                    LimMaxY = fMax(LimMaxY, ny(nCont))
                End If
            Next
        Catch ex As Exception
        End Try

        ' With no numeric rows the chart keeps no series and the axis limits are not set.
        If nCont > 0 Then

            ' Trims the arrays to the points actually read, keeping the 1-based layout that
            ' insertarDatosVector receives.
            ReDim Preserve nx(nCont), ny(nCont)

            ' Both series below share this one data object and differ only in style.
            Call oSerieXY.insertarDatosVector(nx, ny, -1, -1)

            ' Maroon series drawn as lines.
            oSerie = New clsRepresentaSerie(oSerieXY)

            oSerie.TipoRepresentacion = Tipo_Representacion.Lineas
            oSerie.miColor = Color.Maroon
            oSerie.Grosor = 1
            oSerie.Visible = True
            oSerie.Tag = "Lineas"
            miGrafico.AddSerie(oSerie)
            oSerie = Nothing

            ' Blue points series; its "Puntos" tag is what queHeCazado searches for when
            ' hit-testing clicks.
            oSerie = New clsRepresentaSerie(oSerieXY)

            oSerie.TipoRepresentacion = Tipo_Representacion.Puntos
            oSerie.miColor = Color.Blue
            oSerie.Grosor = 3
            oSerie.Visible = True
            oSerie.Tag = "Puntos"
            miGrafico.AddSerie(oSerie)
            oSerie = Nothing

            ' The axis margin is 1% of the data range, e.g. volumes from 0 to 500 give jota = 5,
            ' so the limits are worked out from -5 and 505 before rounding.
            jota = (LimMaxX - LimMinX) / 100.0!
            miGrafico.EjeX.TopeZoom = False
            miGrafico.EjeX.EscalaFija = True
            ' The minimum uses mode 2 and the maximum mode 1 in redondeoPersonal, so the two ends
            ' of each axis are rounded differently.
            miGrafico.EjeX.ZoomMin = redondeoPersonal(jota, LimMinX - jota, 2)
            miGrafico.EjeX.ZoomMax = redondeoPersonal(jota, LimMaxX + jota, 1)

            jota = (LimMaxY - LimMinY) / 100.0!
            miGrafico.EjeY.TopeZoom = False
            miGrafico.EjeY.EscalaFija = True
            miGrafico.EjeY.ZoomMin = redondeoPersonal(jota, LimMinY - jota, 2)
            miGrafico.EjeY.ZoomMax = redondeoPersonal(jota, LimMaxY + jota, 1)

        End If

    End Sub
    '===================================
    Private Function redondeoPersonal(ByVal nRazon As Single, ByVal nnn As Single, ByVal nO As Byte) As Single
        '===================================
        Dim vv As Single = nRazon

        ' Picks the rounding step from the margin size: above 10 uses 100, above 1 uses 10, above
        ' 0.1 uses 2, e.g. a margin of 5 calls Ajusta with step 10.
        If vv > 10 Then
            redondeoPersonal = Ajusta(nO, nnn, 100)
        ElseIf vv > 1! Then
            redondeoPersonal = Ajusta(nO, nnn, 10)
        ElseIf vv > 0.1! Then
            redondeoPersonal = Ajusta(nO, nnn, 2)
        Else
            ' Margins of 0.1 or less, including a zero margin when every value is the same, are
            ' simply rounded to the nearest whole number.
            redondeoPersonal = Math.Round(nnn)
        End If
    End Function
    '===================================
    Public Function DaButi() As Boolean
        '===================================
        Dim bOk As Boolean = True

        ' The accept button is always enabled and the method always returns True, so accepting is
        ' never blocked.
        BAceptar_1.Enabled = bOk

        Return bOk
    End Function

    '===================================
    Private Sub iniFormu()
        '===================================
        DataGridView_1.Tag = "Curva"
        ' agregarEstiloGrid_Datos reads Grid.Tag, so the tag has to be set before this call.
        actualizaGrid()

        generaGrafico()

        ' The chart is created inside generaGrafico, so its drawing surface can only be attached
        ' after that call.
        miGrafico.Lienzo = picMapa

        ' Building the grid and chart is not counted as a user change.
        bHayCambios = False
    End Sub
    '===================================
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        '===================================
        With oGrid

            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ShowCellToolTips = False

            ' The main grid gets a 33-pixel header to fit its two-line captions; any other grid
            ' would get 20 pixels.
            .ColumnHeadersHeight = If(oGrid Is DataGridView_1, 33, 20)
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font, FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .RowHeadersVisible = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False

            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 18

            .RowsDefaultCellStyle.SelectionBackColor = oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = SystemColors.Window

            ' Alternating rows use a light tint so long tables are easier to read.
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 255, 236, 221)

        End With
    End Sub

    '===================================
    Private Function queHeCazado(ByVal pPunto As PointF) As String
        '===================================
        Dim oSerie As clsRepresentaSerie

        Dim nSeleccion As Int32 = -1
        Dim nDis As Double
        Dim nDistancia As Double

        ' Hit-test tolerance in pixels on each side of the click.
        Dim nProxi As Int32 = 5

        ' Only the points series is searched; if no series has that tag the result is an empty
        ' string.
        oSerie = buscaSeriePorTag(miGrafico, "Puntos")

        If Not oSerie Is Nothing Then
            Dim rMin As Single, rMax As Single, jMin As Single, jMax As Single
            Dim uMin As Single, uMax As Single, vMin As Single, vMax As Single
            Dim tP As PointF, oP As PointF

            Dim oSerdat As clsSerieDatosXY = CType(oSerie.SerieDatos, clsSerieDatosXY)

            ' The corners of a 10-by-10-pixel box around the click are converted to axis values
            ' below.
            Dim aP As PointF = New PointF(pPunto.X - nProxi, pPunto.Y - nProxi)
            Dim bP As PointF = New PointF(pPunto.X + nProxi, pPunto.Y + nProxi)

            rMin = miGrafico.EjeX.Valor(aP.X)
            jMin = miGrafico.EjeY.Valor(aP.Y)

            rMax = miGrafico.EjeX.Valor(bP.X)
            jMax = miGrafico.EjeY.Valor(bP.Y)

            ' Converting the corners can give values in the reverse order, because screen Y grows
            ' downward, so each pair is put back in min/max order.
            uMin = fMin(rMin, rMax)
            uMax = fMax(rMin, rMax)

            vMin = fMin(jMin, jMax)
            vMax = fMax(jMin, jMax)

            ' The click itself in data units, used as the reference point for distances.
            tP = New PointF(miGrafico.EjeX.Valor(pPunto.X), miGrafico.EjeY.Valor(pPunto.Y))

            nDis = Single.MaxValue

            For I As Int32 = 1 To oSerdat.NumeroDatos
                oP = oSerdat.valor(I)
                ' A point equal to PointF.Empty, i.e. volume 0 and level 0, is never matched.
                If oP <> PointF.Empty Then
                    If InterCerrado(uMin, oP.X, uMax) AndAlso _
                            InterCerrado(vMin, oP.Y, vMax) Then

                        nDistancia = distPuntoPunto(tP, oP)
                        ' A point at zero distance ends the search; otherwise the nearest point
                        ' inside the box wins, with distance measured in data units.
                        If nDistancia = 0 Then
                            nSeleccion = I
                            Exit For
                        ElseIf nDistancia < nDis Then
                            nDis = nDistancia
                            nSeleccion = I
                        End If
                    End If
                End If
            Next
            ' Series indexes start at 1, so 0 or -1 means no point fell inside the box.
            If nSeleccion > 0 Then
                oP = oSerdat.valor(nSeleccion)
                ' Text has the form "<volume> hm³ - <level> <unit>" for the point that was hit.
                Return oP.X.ToString & " hm³ - " & oP.Y.ToString & " " & APLI_HIDRO_UNIS_MSNM
            End If
        End If

        Return ""
    End Function

    '===================================
    Private Function sacarDatosDesdeExcel() As Boolean
        '===================================
        Dim aDatoBruto(,) As Object
        Dim I As Int32
        Dim oPoint As PointF
        Dim lDatos As List(Of PointF)
        Dim nFila As Int32
        Dim nFinDatos As Int32
        Dim b As Boolean
        Dim nX As Single
        Dim nY As Single
        Dim nX_1 As Single

        Dim nFallos As Int32 = 0
        Dim nToleraFallos As Int32 = 5
        Dim vDato As Object

        Dim miC As Cursor = Me.Cursor
        Dim oRange As Excel.Range

        lDatos = New List(Of PointF)

        sacarDatosDesdeExcel = False

        Me.Cursor = Cursors.WaitCursor

        ' Excel is hidden while the sheet is read and shown again at the end; it does nothing and
        ' returns False when no session is open.
        If Not oExcelApli Is Nothing Then
            oExcelApli.Visible = False

            ' Finds the last filled row in column B by going up from the bottom row of the sheet.
            oRange = CType(oExcelHoja.Cells(ExcellTopeFilas, 2), Excel.Range)
            nFinDatos = oRange.End(Excel.XlDirection.xlUp).Row
            oRange = CType(oExcelHoja.Range(oExcelHoja.Cells(2, 1), oExcelHoja.Cells(nFinDatos, 2)), Excel.Range)
            aDatoBruto = CType(oRange.Value2, Object(,))

            Try
                Marshal.ReleaseComObject(oRange)
                oRange = Nothing
            Catch ex As Exception
            End Try

            nFallos = 0

            ' Last accepted volume; starting at -1 means the first volume must be 0 or greater.
            nX_1 = -1

            ' Covers sheet rows 2 to nFinDatos, i.e. every data row under the header.
            For I = 1 To nFinDatos - 1

                b = True

                vDato = aDatoBruto(I, 1)
                If vDato IsNot Nothing AndAlso vDato IsNot "" AndAlso _
                        IsNumeric(vDato) Then

                    nY = CSng(vDato)
                    ' A volume is accepted only if it is strictly greater than the last accepted
                    ' one, e.g. 0, 5, 3, 8 keeps 0, 5 and 8 and rejects 3.
                    b = nY > nX_1
                Else
                    b = False
                End If

                vDato = aDatoBruto(I, 2)
                If vDato IsNot Nothing AndAlso vDato IsNot "" AndAlso _
                        IsNumeric(vDato) Then

                    nX = CSng(vDato)
                Else
                    b = False
                End If

                If b Then
                    Try
                        ' Points are stored as (volume, level), matching the table's column order.
                        lDatos.Add(New PointF(nY, nX))
                        nFallos = 0
                        nX_1 = nY
                    Catch ex As Exception
                        nFallos += 1
                    End Try
                Else
                    nFallos += 1
                End If

                ' Five rejected rows in a row end the scan; each accepted row resets the count, so
                ' scattered bad rows are skipped but a long run of them stops the import.
                If nFallos >= nToleraFallos Then
                    Exit For
                End If
            Next

            ' The table is replaced only when at least two points were read; otherwise the old
            ' rows stay and the method returns False.
            If lDatos.Count > 1 Then

                ' Turned off so Resize events during the rebuild do not redraw.
                bMeMeto = False
                ' Clearing and re-adding rows keeps the table's columns and its DefaultView
                ' binding, so the grid updates through the same view.
                _miTabla.Rows.Clear()

                For Each oPoint In lDatos
                    Dim nFila2 As DataRow = _miTabla.NewRow
                    nFila2.Item(0) = Math.Round(oPoint.X, 3)
                    nFila2.Item(1) = Math.Round(oPoint.Y, 3)
                    _miTabla.Rows.Add(nFila2)
                    nFila2 = Nothing
                Next

                ' Turned back on before returning, so Resize redraws work again.
                bMeMeto = True

                sacarDatosDesdeExcel = True
            End If

            ' Excel is made visible again here, even though the import button's handler closes it
            ' right after.
            oExcelApli.Visible = True
        End If

        Me.Cursor = miC

    End Function
#End Region
    '===================================
#Region "Aciones automáticas"

    '===================================
    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        '===================================
        Dim Control As Button = CType(sender, Button)

        ' getIndex on the button name chooses the branch: index 1 is accept, anything else cancel.
        Dim nUnIndez As Int32 = getIndex(Control.Name)

        Dim bSale As Boolean = True

        ' Accept continues only when DaButi returns True.
        If nUnIndez = 1 Then
            bSale = DaButi()
            If Not bSale Then
                Exit Sub
            End If
            ' Flag is set before hiding so the FormClosing handler does not treat the close as a
            ' cancel.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' Any open Excel session is closed whichever button was pressed.
        Call cerrarExcel()

        ' The form is hidden, not disposed, so the caller can still read Tabla and HayCambios.
        Me.Hide()
    End Sub
    '===================================
    Private Sub btnHerra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHerra_1.Click, btnHerra_2.Click, btnHerra_3.Click
        '===================================
        Dim Control As Button = CType(sender, Button)

        Dim nUnIndez As Int32

        Dim miC As Cursor = Me.Cursor
        Dim bTodoOk As Boolean

        ' A button without a name is ignored.
        If Control.Name = "" Then
            Exit Sub
        End If

        nUnIndez = getIndex(Control.Name)

        bTodoOk = False

        ' Index 1 exports to Excel, 2 imports back and closes Excel, and 3 only closes Excel.
        Select Case nUnIndez
            Case 1
                Me.Cursor = Cursors.WaitCursor
                Try
                    ' An existing Excel session is reused; any previous worksheet and workbook are
                    ' released before a new workbook is added.
                    If oExcelApli Is Nothing Then
                        oExcelApli = New Excel.Application
                    End If
                    If oExcelHoja IsNot Nothing AndAlso Marshal.IsComObject(oExcelHoja) Then Marshal.ReleaseComObject(oExcelHoja)
                    If oExcelLibro IsNot Nothing AndAlso Marshal.IsComObject(oExcelLibro) Then Marshal.ReleaseComObject(oExcelLibro)
                    ' The export always goes to a new workbook, and its first sheet is the one
                    ' cargaTitulosExcel and cargaDatosEnExcell fill.
                    oExcelLibro = oExcelApli.Workbooks.Add
                    oExcelHoja = CType(oExcelLibro.Sheets(1), Excel.Worksheet)

                    Dim A As Single = CSng(oExcelApli.Version.ToNumber)
                    Try
                        Call cargaTitulosExcel()

                        bTodoOk = cargaDatosEnExcell()

                        If bTodoOk Then
                            oExcelApli.Visible = True
                        End If
                    Catch ex As Exception
                        Call cerrarExcel()
                    End Try
                    If bTodoOk Then
                        oExcelApli.Visible = True
                    End If
                Catch ex As Exception
                    Call cerrarExcel()
                End Try
                Me.Cursor = miC
            ' Import runs only when Excel is open and visible, i.e. after a successful export;
            ' both import and close end by shutting Excel down.
            Case 2, 3
                If nUnIndez = 2 Then
                    If Not oExcelApli Is Nothing Then
                        If oExcelApli.Visible() Then
                            ' A successful import marks the form as changed and rebuilds the chart
                            ' from the new rows before redrawing; a failed one shows a warning and
                            ' leaves the table as it was.
                            If sacarDatosDesdeExcel() Then
                                bHayCambios = True
                                Call generaGrafico()
                                Call refrescar()
                            Else
                                MsgBox(APLI_GENE_AVISO88, MsgBoxStyle.Exclamation, APLI_GENE_ITEM_IMPORTACION)
                            End If
                        End If
                    End If
                End If

                ' Excel is closed after an import attempt too, so each edit needs a new export.
                Call cerrarExcel()

        End Select
    End Sub
    '===================================
    Private Sub frmCurvaLlenado_FormClosing( _
       ByVal sender As Object, _
       ByVal e As System.Windows.Forms.FormClosingEventArgs _
       ) Handles Me.FormClosing
        '===================================
        If Not bCerrarForm Then
            ' Closing the window without using the buttons takes the cancel path, which also shuts
            ' Excel down.
            Call BAceptar_Click(BAceptar_0, New EventArgs)
        End If
    End Sub

#End Region
    '===================================
#Region "Inicios"

    '===================================
    Private Sub frmCurvaLlenado_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '===================================
        elToolTip = New ToolTip

        ' The language comes from the shared library setting and is read before the localised
        ' captions are applied.
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria

        Call Establecer_Idioma()

        ' Checks whether Excel is registered under that name on the machine.
        Dim bExcellInstalado As Boolean = ComprobarAplicacion("Excel.Application")

        ' Excel tools appear only when the table is editable and Excel is available.
        panHerra.Visible = Not bSoloLeer And bExcellInstalado

        Me.MinimumSize = New Size(600, 400)
        ' Centres the form on the primary screen, changing only its location.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        ' Builds the grid and the chart; miGrafico exists only after this call.
        Call iniFormu()

        ' Resize redraws are allowed only from here on, once the chart exists.
        bMeMeto = True

        Call DaButi()

        ' The picture box is sized to its panel before the first draw so the chart fills the
        ' visible area.
        picMapa.Size = New Size(panMapa.Width, panMapa.Height)

        Call refrescar()

    End Sub
    '===================================
    Private Sub frmCurvaLlenado_Resize( _
       ByVal sender As Object, _
       ByVal e As System.EventArgs _
       ) Handles Me.Resize
        '===================================
        If Not bMeMeto Then Exit Sub

        ' Nothing is redrawn while the form is minimised.
        If Me.WindowState = FormWindowState.Minimized Then
        Else
            picMapa.Size = New Size(panMapa.Width, panMapa.Height)
            Call refrescar()
        End If
    End Sub

#End Region
    '===================================
#Region "Funciones graficas"

    '===================================
    Private Sub miGrafico_DibujaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miGrafico.dibujaLienzo
        '===================================
        Call dibujar(bRedibujaVista, bVerResto)
    End Sub
    '===================================
    Private Sub miGrafico_refrescaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miGrafico.refrescaLienzo
        '===================================
        Call refrescar(bRedibujaVista, bRedibujaEleGr)
    End Sub

    '===================================
    Private Sub picMapa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMapa.Click
        '=======================================================================

    End Sub
    '===================================
    Private Sub picMapa_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDoubleClick
        '=======================================================================
    End Sub
    '===================================
    Private Sub picMapa_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseUp
        '===================================
        Dim oPuntoColectado As Point

        oPuntoColectado.X = e.X
        oPuntoColectado.Y = e.Y

        ' A left click shows the nearest point's values as the picture box tooltip; an empty
        ' result clears the tooltip.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim sp As String = queHeCazado(oPuntoColectado)
            Call elToolTip.SetToolTip(picMapa, sp)
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then

        End If
    End Sub
    '===================================
    Private Sub picMapa_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMapa.Resize
        '===================================
    End Sub
#End Region
    '===================================
End Class
