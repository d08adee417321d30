' Windows Forms dialog that edits the filling curve of a graph node, relating volume to height or
' elevation either through three coefficients A, B and C (plotted as V = A·H^B + C·H) or through a
' table of H/V pairs edited in a grid. The Load event reads the node's values into fields, builds
' the DataTable behind the grid, and generaGrafico rebuilds a clsGrafico that is drawn into
' picMapa through an offscreen bitmap. Every edit path (coefficient boxes, spin buttons and timer,
' grid cells, context menu, Excel import) ends by setting bHayCambios, calling DaButi to enable
' Accept and regenerating the chart, while the bMeMeto flag keeps event handlers quiet during
' loading and programmatic changes. The three Excel fields form one COM session that cerrarExcel
' quits and releases, and Accept or Cancel only hides the form, so its read-only properties can
' still be read.
Imports System.Globalization
Imports System.Threading
Imports System.Reflection
Imports System.Resources
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop

Imports funGene.funMisce
Imports funGene.funExtensiones
Imports funGene.funCadenas
Imports funGene.funMates
Imports funGene.funTopo
Imports funGene.funDeclara

Imports funGDI.funGDI
Imports funHidro.funDeclara

Imports funTrasero
Imports funTrasero.funGraficos
Imports funTrasero.funDeclara
Imports funTrasero.sitProg
Imports brimeTec.funGrafos
Imports braraZo.funParaDataGridView
Imports funGene.funValidaTeclas


Public Class frmCurvaLlenadoGrafo
    ''' <summary>
    ''' Shared across the application: Instance reuses this form until it has been disposed, so that
    ''' path never creates a second live copy.
    ''' </summary>
    Private Shared ChildInstance As frmCurvaLlenadoGrafo = Nothing

    ''' <summary>
    ''' Graph layer and node being edited; in this form _miElemento supplies the title text, the
    ''' Variable values and the initial point list, and is only read.
    ''' </summary>
    Private _miGrafo As clsCapaGrafo
    Private _miElemento As clsGrafoEle
    ''' <summary>
    ''' When True, iniFormu disables panCen so the data controls cannot be edited.
    ''' </summary>
    Private bSoloLectura As Boolean
    ''' <summary>
    ''' Curve coefficients used by generaGrafico as V = nAAA·H^nBBB + nCCC·H; sacaDatosDesdeText
    ''' keeps them in step with txtDatos_0..2 and txtDatos_17..19.
    ''' </summary>
    Private nAAA, nBBB, nCCC As Single

    ''' <summary>
    ''' _miTabla holds the Orden/H/V rows bound to DataGridView_1 through dv_1, which sorts by
    ''' Orden; rows are added and removed by code, not through the grid's own new-row line or delete
    ''' key.
    ''' </summary>
    Private _miTabla As DataTable
    Private dv_1 As DataView = Nothing
    ''' <summary>
    ''' Declared WithEvents so that each new clsGrafico assigned in generaGrafico has its
    ''' dibujaLienzo and refrescaLienzo events routed to this form's handlers.
    ''' </summary>
    Protected WithEvents miGrafico As clsGrafico
    Private bVerResto As Boolean = False

    ''' <summary>
    ''' Percentage step for each coefficient's spin buttons, index-matched to txtInc_0..2; set to 10
    ''' in Load and kept within 1..100 by txtInc_LostFocus.
    ''' </summary>
    Private aIncr(2) As Integer
    ''' <summary>
    ''' Maps the spin-button index, taken from the button name, to the editable coefficient box that
    ''' it changes.
    ''' </summary>
    Private oControlTexto(2) As TextBox
    ''' <summary>
    ''' numControl is the index of the spin pair last pressed; nFactor is +1 for up and -1 for down
    ''' and is read by Timer1_Tick for the repeated steps while the button is held.
    ''' </summary>
    Private numControl, nFactor As Integer

    ''' <summary>
    ''' Drag state for moving picParametros by its title label: the mouse position inside the label
    ''' when pressed and the clamped new location.
    ''' </summary>
    Private bMuevePanta As Boolean
    Private nRatonX, nRatonY, nFormuX, nFormuY, eY As Integer

    ''' <summary>
    ''' One Excel session shared by export, import and close; oExcelApli being Nothing means no
    ''' session is open.
    ''' </summary>
    Private oExcelApli As Excel.Application = Nothing
    Private oExcelLibro As Excel.Workbook = Nothing
    Private oExcelHoja As Excel.Worksheet = Nothing
    ''' <summary>
    ''' Row cap for export and the starting cell from which import searches upward for the last
    ''' filled row of column B.
    ''' </summary>
    Private Const ExcellTopeFilas As Integer = 65536

    ''' <summary>
    ''' bMeMeto gates the grid and text-box handlers (False during loading and programmatic edits);
    ''' bCerrarForm lets FormClosing proceed once a button has decided to close; bOtraVezNo makes
    ''' FormClosing cancel after a refused close.
    ''' </summary>
    Private bMeMeto, bCerrarForm, bOtraVezNo As Boolean
    ''' <summary>
    ''' Set by every edit path and cleared at the end of iniFormu; DaButi starts from it to decide
    ''' whether Accept is enabled.
    ''' </summary>
    Private bHayCambios As Boolean
    ''' <summary>
    ''' Cell text captured in CellBeginEdit and compared in CellEndEdit to tell whether the user
    ''' changed the value.
    ''' </summary>
    Private sTexto As String

    Private elToolTip As ToolTip

    ''' <summary>
    ''' Full height of picParametros, restored after a drag; it is also the height used to keep the
    ''' panel inside panMapa while dragging.
    ''' </summary>
    Private Const picParametros_Height As Integer = 108

    ''' <summary>
    ''' Culture name used for resource strings; Load replaces it with IdiomaDeLaLibreria before
    ''' Establecer_Idioma runs.
    ''' </summary>
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Working copy of the node's H/V points, filled by iniFormu and replaced wholesale by a
    ''' successful Excel import.
    ''' </summary>
    Private misValores As New List(Of PointF)

    ''' <summary>
    ''' Coefficient A as last applied by sacaDatosDesdeText or loaded from the node.
    ''' </summary>
    Public ReadOnly Property A() As Single
        Get
            Return nAAA
        End Get
    End Property
    Public ReadOnly Property B() As Single
        Get
            Return nBBB
        End Get
    End Property
    Public ReadOnly Property C() As Single
        Get
            Return nCCC
        End Get
    End Property

    ''' <summary>
    ''' True when the equation option is selected instead of the point table.
    ''' </summary>
    Public ReadOnly Property ConEcuacion() As Boolean
        Get
            Return optCurva_1.Checked
        End Get
    End Property
    ''' <summary>
    ''' True when the first height option is chosen, for which the H column and axis are titled as
    ''' height in metres instead of elevation.
    ''' </summary>
    Public ReadOnly Property SobreLaBase() As Boolean
        Get
            Return optAltura_1.Checked
        End Get
    End Property
    ''' <summary>
    ''' Returns the list itself, not a copy. Grid edits change only _miTabla; this list changes only
    ''' through iniFormu and a successful Excel import, which swaps in a new list.
    ''' </summary>
    Public ReadOnly Property LosValores() As List(Of PointF)
        Get
            Return misValores
        End Get
    End Property

    ''' <summary>
    ''' Only stores the arguments; filling the controls waits for the Load event, which runs
    ''' iniFormu.
    ''' </summary>
    Public Sub New(ByVal eseGrafo As clsCapaGrafo, ByVal eseElemento As clsGrafoEleNodo, _
                   ByVal bSoloLectura As Boolean)
        MyBase.New()
        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        Me._miGrafo = eseGrafo
        Me._miElemento = eseElemento
        Me.bSoloLectura = bSoloLectura
    End Sub

    ''' <summary>
    ''' Creates a new form only when none exists or the previous one was disposed; when an existing
    ''' form is returned, the arguments passed here are not applied to it, and BringToFront raises
    ''' it if already shown.
    ''' </summary>
    Public Shared Function Instance(ByVal eseGrafo As clsCapaGrafo, ByVal eseElemento As clsGrafoEleNodo, ByVal bSoloLectura As Boolean) As frmCurvaLlenadoGrafo
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmCurvaLlenadoGrafo(eseGrafo, eseElemento, bSoloLectura)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    ''' <summary>
    ''' Switches the thread's UI culture to sIdioma before reading localized strings from the form's
    ''' resources; any failure is reported through idiomaError instead of propagating. When called
    ''' from Load the grid has no DataSource yet, so the column titles are skipped here and set
    ''' later by agregarEstiloDataGrid.
    ''' </summary>
    Private Sub Establecer_Idioma()
        'Establece el Idioma correcto
        Try
            Dim MIRM As New ResourceManager(GetType(frmCurvaLlenadoGrafo))
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)
            ' The window title combines the localized caption with the node's text.
            Me.Text = MIRM.GetString("titulo") & " - " & _miElemento.Texto

            btnAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            btnAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(btnAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(btnAceptar_0, APLI_GENE_ITEM_CANCELAR)

            mnuPopInc_0.Text = MIRM.GetString("mnu_24")
            mnuPopInc_1.Text = MIRM.GetString("mnu_25")

            mnuHerExc_0.Text = MIRM.GetString("mnu_32")
            mnuHerExc_1.Text = MIRM.GetString("mnu_33")
            mnuHerExc_2.Text = MIRM.GetString("mnu_34")

            If DataGridView_1.DataSource IsNot Nothing Then
                agregarEstiloGrid_Titulos(DataGridView_1)
            End If

        Catch
            idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the current chart into a caller-supplied Graphics at the given size, for export; the
    ''' result is always True.
    ''' </summary>
    Public Function dibuja(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As Boolean
        '---------------------------------------------------------------
        'Dibuja un gráfico para su exportación
        '---------------------------------------------------------------
        miGrafico.dibuja(G, nAncho, nAlto)
        If bVerResto Then
        End If
        Return True
    End Function
    ''' <summary>
    ''' Renders the chart into a fresh bitmap the size of picMapa and hands it to cierraLienzo,
    ''' which shows it in the picture box, so the visible image changes in one step; the previous
    ''' cursor is restored afterwards.
    ''' </summary>
    Public Function dibujar(ByVal bRedibujaVista As Boolean, _
                            ByVal bRedibujaEleGr As Boolean, _
                            Optional ByVal bMeCuelo As Boolean = False, _
                            Optional ByVal bResalte As Boolean = True) As Boolean
        '-----------------------------------------------------------------------------------
        'Si el área a dibujar es muy grande, luego tarda más de lo necesario
        '------------------------------------------------------------------------------------
        Dim G As Graphics
        Dim miMapaDeBits As Bitmap
        Dim eCursor As Cursor = Me.Cursor

        ' Tiny canvases are skipped: a 40×20 box (800 px²) is not drawn, a 40×30 box (1200 px²)
        ' is.
        If picMapa.Width * picMapa.Height < 1000 Then
            Exit Function
        End If
        Me.Cursor = Cursors.WaitCursor

        miMapaDeBits = New Bitmap(picMapa.Width, picMapa.Height)
        G = preparaLienzo(miMapaDeBits, False)

        ' Only when bRedibujaVista is True is the bitmap cleared to the background colour and the
        ' series drawn; otherwise the bitmap goes to cierraLienzo as preparaLienzo left it.
        If bRedibujaVista Then
            G.Clear(picMapa.BackColor)
            miGrafico.dibujarClase(G, New Rectangle(0, 0, picMapa.Width, picMapa.Height), bRedibujaVista, 0, 1)
        End If

        cierraLienzo(picMapa, miMapaDeBits, True)
        Me.Cursor = eCursor

    End Function
    ''' <summary>
    ''' Forces a full redraw before asking the chart for its image, so the image matches the current
    ''' data.
    ''' </summary>
    Public Function generaImagen(ByVal nPintaEscala As Byte) As Image
        '-----------------------------------------------------------------------------------------------
        'Genera una imagen del dibujo con todas las capas activas. Sólo se usa para la impresión
        '-----------------------------------------------------------------------------------------------
        dibujar(True, bVerResto, True)
        Return miGrafico.generaImagen(False, nPintaEscala)
    End Function
    ''' <summary>
    ''' Redraw entry point used by resize, panel expansion, generaGrafico and the chart's
    ''' refrescaLienzo event; it forwards to dibujar.
    ''' </summary>
    Public Function refrescar(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean
        Return dibujar(bRedibujaVista, bVerResto)
    End Function


    ''' <summary>
    ''' Builds a fresh DataTable named after the grid's Tag (iniFormu sets the Tag first) with the
    ''' columns Orden, H and V in that order, which agregarEstiloDataGrid and cargaDatosEnExcell
    ''' address by position. The grid is bound to the table's default view, sorted by Orden.
    ''' </summary>
    Private Sub actualizaGrid()
        '----------------------------------------------------------------------------
        'Propiedades del Grid de datos
        '----------------------------------------------------------------------------
        Dim MiDataSet As New DataSet("MiDataSet")
        _miTabla = New DataTable(DataGridView_1.Tag.ToString)
        _miTabla.Columns.Add("Orden", GetType(Integer))
        _miTabla.Columns.Add("H", GetType(Single))
        _miTabla.Columns.Add("V", GetType(Single))
        MiDataSet.Tables.Add(_miTabla)

        ' Grid appearance is applied before binding.
        marcaTendencia(DataGridView_1)

        dv_1 = MiDataSet.Tables(DataGridView_1.Tag.ToString).DefaultView
        ' The grid's own new-row line and delete are switched off; rows come and go only through
        ' cargaTablaPuntos, validar_KeyDown and mnuPopInc_Click.
        dv_1.AllowDelete = False
        dv_1.AllowNew = False
        dv_1.Sort = "Orden"

        DataGridView_1.DataSource = dv_1
        agregarEstiloDataGrid(DataGridView_1)

        ' Only the local reference is dropped; the table stays reachable through _miTabla and
        ' dv_1.
        MiDataSet = Nothing
    End Sub
    ''' <summary>
    ''' Styles the three bound columns by position: Orden is hidden and read-only, H and V are
    ''' editable and unsortable. The format ####0.0# shows one or two decimals, so 3 displays as 3.0
    ''' and 2.456 as 2.46.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        '------------------------------------------------------------------------------------------
        'Propiedades de cada una de las columnas del Grid
        '------------------------------------------------------------------------------------------
        Dim col As DataGridViewColumn
        Dim nColumna As Integer

        nColumna = 0

        'Identificador
        col = Grid.Columns(nColumna)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = True
        col.Width = col.MinimumWidth
        ' Orden stays in the table to keep the row order but is not shown.
        col.Visible = False
        'H
        nColumna = nColumna + 1
        col = Grid.Columns(nColumna)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        col.DefaultCellStyle.Format = "####0.0#"
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = False
        col.Width = 80
        'V
        nColumna = nColumna + 1
        col = Grid.Columns(nColumna)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        col.DefaultCellStyle.Format = "####0.0#"
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = False
        col.Width = 80

        agregarEstiloGrid_Titulos(Grid)
    End Sub
    ''' <summary>
    ''' Sets header texts from the current height option; a call made before the grid has its three
    ''' columns returns without effect.
    ''' </summary>
    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        '------------------------------------------------------------------------------------------
        'Llamado desde el evento correspondiente, o desde la rutina de carga
        '------------------------------------------------------------------------------------------
        Dim nColumna As Integer
        Dim sTexto As String

        If Grid.Columns.Count < 3 Then
            Exit Sub
        End If

        nColumna = 0

        'Identificador
        Grid.Columns.Item(nColumna).HeaderText = ""
        'H
        If optAltura_1.Checked Then
            sTexto = APLI_HIDRO_ITEM_ALTURA.ToUpperFirst & vbCrLf & "m"
        Else
            sTexto = APLI_HIDRO_ITEM_COTA.ToUpperFirst & vbCrLf & APLI_HIDRO_UNIS_MSNM
        End If

        nColumna = nColumna + 1
        Grid.Columns.Item(nColumna).HeaderText = sTexto
        'V
        nColumna = nColumna + 1
        ' The V column is titled in hm³ whichever option is active.
        Grid.Columns.Item(nColumna).HeaderText = APLI_HIDRO_ITEM_VOLUMEN.ToUpperFirst & vbCrLf & "hm³"

    End Sub
    ''' <summary>
    ''' Writes the table's H and V values to A2:B(n+1) of the open sheet with one Value2 assignment
    ''' of a two-dimensional array, which takes a single interop call instead of one per cell.
    ''' Returns False without writing when no Excel session exists.
    ''' </summary>
    Private Function cargaDatosEnExcell() As Boolean
        '------------------------------------------------------------------------------------------------
        'Carga los datos de la ventana en Excell
        '------------------------------------------------------------------------------------------------
        Dim ValoresCeldas(,) As Object
        Dim nFilas As Integer
        Dim rgCeldas As Excel.Range
        Dim result As Boolean
        Dim eRow As DataRow
        Dim eCursor As Cursor = Me.Cursor

        '' Carga de la tabla
        '------------------------------------------------------------------------------

        nFilas = _miTabla.Rows.Count
        ' At most 65535 data rows are sent because row 1 holds the titles, so the last possible
        ' row is 65536.
        nFilas = fMin(nFilas, ExcellTopeFilas - 1)
        ReDim ValoresCeldas(0 To nFilas - 1, 0 To 1)

        result = False

        Me.Cursor = Cursors.WaitCursor
        If oExcelApli IsNot Nothing Then
            For nfila As Integer = 0 To nFilas - 1
                eRow = _miTabla.Rows(nfila)
                '---------------------------------------------------------------------------
                'HAY QUE TENER EN CUENTA QUE EXISTEN CEROS, QUE NO SON NADA.
                '---------------------------------------------------------------------------
                If Not (eRow(1).ToString = "" Or eRow(1) Is Nothing) And Not (eRow(2).ToString = "" Or eRow(2) Is Nothing) Then
                    ' Values go out rounded to three decimals, e.g. 12.34567 becomes 12.346.
                    ValoresCeldas(nfila, 0) = Math.Round(CType(eRow(1), Single), 3)
                    ValoresCeldas(nfila, 1) = Math.Round(CType(eRow(2), Single), 3)
                Else
                    '------------------------------------------------------------------
                    'Hay que borrar todos los datos
                    '------------------------------------------------------------------
                    ValoresCeldas(nfila, 0) = ""
                    ValoresCeldas(nfila, 1) = ""
                End If
            Next
            ' Example: 10 table rows fill A2:B11.
            rgCeldas = oExcelHoja.Range(oExcelHoja.Cells(2, 1), oExcelHoja.Cells(nFilas + 1, 2))

            rgCeldas.Value2 = ValoresCeldas

            Try
                ' The range's COM reference is released at once; a failure here is ignored because
                ' the data are already written.
                Marshal.ReleaseComObject(rgCeldas)
                rgCeldas = Nothing
            Catch ex As Exception
            End Try

            result = True
        End If
        Me.Cursor = eCursor
        Return result
    End Function
    ''' <summary>
    ''' Appends one table row per point of misValores, numbering Orden from 1, then runs validaDatos
    ''' so the rows follow its increasing-value rules. Existing rows are kept, so a reload must
    ''' clear the table first, as sacarDatosDesdeExcel does.
    ''' </summary>
    Private Function cargaTablaPuntos() As Boolean
        '--------------------------------------------------
        'Carga los puntos del DataTable de la clase
        '--------------------------------------------------
        Dim eRow As DataRow
        Dim nPto As Integer

        nPto = 0
        dv_1.AllowNew = True
        For Each eVal As PointF In misValores
            nPto = nPto + 1
            eRow = _miTabla.NewRow
            eRow("Orden") = nPto
            eRow("H") = eVal.X
            eRow("V") = eVal.Y
            _miTabla.Rows.Add(eRow)
            eRow = Nothing
        Next
        dv_1.AllowNew = False
        validaDatos()

    End Function
    ''' <summary>
    ''' Prepares the sheet before cargaDatosEnExcell fills it: renames it, copies the grid's H and V
    ''' header texts into A1 and B1, and gives rows 2 to 1000 of both columns the grid's numeric
    ''' format. Requires oExcelHoja to be set.
    ''' </summary>
    Private Sub cargaTitulosExcel()
        '---------------------------------------------------------------
        'Carga los valores por defecto en pantalla
        '----------------------------------------------------------------
        Dim eColor As Color = Color.FromArgb(222, 248, 206)
        Dim eCelda As Excel.Range
        Dim nnn As Integer = 1000

        oExcelHoja.Name = "ParejasValores"
        '-----------
        eCelda = oExcelHoja.Cells(1, 1)
        eCelda.Value2 = DataGridView_1.Columns.Item(1).HeaderText
        eCelda.EntireColumn.ColumnWidth = 14
        eCelda = oExcelHoja.Range(oExcelHoja.Cells(2, 1), oExcelHoja.Cells(nnn, 1))
        eCelda.NumberFormat = "####0.0#"

        eCelda = oExcelHoja.Cells(1, 2)
        eCelda.Value2 = DataGridView_1.Columns.Item(2).HeaderText
        eCelda.EntireColumn.ColumnWidth = 14
        eCelda = oExcelHoja.Range(oExcelHoja.Cells(2, 2), oExcelHoja.Cells(nnn, 2))
        eCelda.NumberFormat = "####0.0#"

        '--------Titulo y tamaño de cabecera
        eCelda = oExcelHoja.Cells(1, 1)
        eCelda.EntireRow.RowHeight = 32
        eCelda.EntireRow.Font.Bold = True
        eCelda.EntireRow.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
        eCelda.EntireRow.VerticalAlignment = Excel.XlVAlign.xlVAlignJustify

        eCelda = oExcelHoja.Range(oExcelHoja.Cells(1, 1), oExcelHoja.Cells(1, 2))
        ' Excel takes colours as OLE values, hence the ColorTranslator conversion.
        eCelda.Interior.Color = ColorTranslator.ToOle(eColor)
        eCelda.BorderAround(Type.Missing, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Type.Missing)

    End Sub
    ''' <summary>
    ''' Ends the Excel session: closes the active workbook without saving, quits the application,
    ''' releases the sheet, workbook and application COM objects and clears the three fields, so
    ''' later checks of oExcelApli see no session. Any error is swallowed, since this runs while the
    ''' form is closing and after each import or close command.
    ''' </summary>
    Public Sub cerrarExcel()
        Try
            If oExcelApli IsNot Nothing Then
                If oExcelApli.ActiveWorkbook IsNot Nothing Then
                    oExcelApli.ActiveWorkbook.Close(False)
                End If
                oExcelApli.Quit()
                Marshal.ReleaseComObject(oExcelHoja)
                Marshal.ReleaseComObject(oExcelLibro)
                Marshal.ReleaseComObject(oExcelApli)

                oExcelHoja = Nothing
                oExcelLibro = Nothing
                oExcelApli = Nothing
            End If
        Catch ex As Exception
            '' En cualquier caso
        End Try
    End Sub
    ''' <summary>
    ''' Decides whether Accept is allowed and enables btnAceptar_1 to match. The answer starts from
    ''' bHayCambios and is forced to False when the point table is in use with fewer than two rows,
    ''' or when the chart is missing or has no series. Example: points mode, changes made, one row
    ''' gives False.
    ''' </summary>
    Public Function DaButi() As Boolean
        DaButi = bHayCambios
        ' OrElse stops before miGrafico.Count is read when the left part is already True, which
        ' covers miGrafico being Nothing.
        If (optCurva_2.Checked And _miTabla.Rows.Count < 2) Or miGrafico Is Nothing OrElse miGrafico.Count = 0 Then
            DaButi = False
        End If
        btnAceptar_1.Enabled = DaButi
    End Function
    ''' <summary>
    ''' Rebuilds the chart from scratch on every call: a new clsGrafico with axis titles, one data
    ''' series and one or two representations of it, then fixed axis ranges and a redraw. In
    ''' equation mode the curve is sampled from the coefficients; in points mode it comes from the
    ''' table rows.
    ''' </summary>
    Private Sub generaGrafico()
        '-----------------------------------------------------------------------
        'Relación de objetos:
        ' Gráfico ==> SerieDatos ==> Series (gráficamente)

        'Inicializar a Cero las escalas máximas y mínimas
        '-----------------------------------------------------------------------
        Dim sTitulo As String
        Dim eSerie As clsSerieDatosXY
        Dim lsFechasEje() As Single
        Dim lsValoresEje As Single()
        Dim nPasosHoriz, nPasosVeert As Single
        Dim eRepre As clsRepresentaSerie
        Dim nFila, nSerieDatos As Integer
        Dim Val1 As Single = Single.MaxValue, Val2 As Single = Single.MinValue
        Dim Coty1 As Single = Single.MaxValue, Coty2 As Single = Single.MinValue

        ' Assigning the WithEvents field detaches the previous chart's events and attaches this
        ' one's.
        miGrafico = New clsGrafico With {.TipoDeSeries = Tipo_Serie.XY, .Nombre = "CurvaLlenado"}
        miGrafico.TituloGrafico.Texto = Me.Text


        ' Volume is labelled in m³ for the equation and in hm³ for the table.
        If optCurva_1.Checked Then
            sTitulo = APLI_HIDRO_ITEM_VOLUMEN.ToUpperFirst & " (m³)"
        Else
            sTitulo = APLI_HIDRO_ITEM_VOLUMEN.ToUpperFirst & " (hm³)"
        End If
        miGrafico.RotuloVertical = sTitulo

        ' Horizontal label: height in m for the equation or when optAltura_1 is set, elevation
        ' otherwise.
        If optCurva_1.Checked Or optAltura_1.Checked Then
            sTitulo = APLI_HIDRO_ITEM_ALTURA.ToUpperFirst & " (m)"
        Else
            sTitulo = APLI_HIDRO_ITEM_COTA.ToUpperFirst & " (" & APLI_HIDRO_UNIS_MSNM & ")"
        End If
        miGrafico.RotuloHorizontal = sTitulo

        miGrafico.RemoveAll()

        eSerie = New clsSerieDatosXY
        eSerie.Nombre = "CurvaLlenado"

        ' Samples H = 0, 5, 10 … 400, which is 81 points filling indices 0 to 80 exactly. Example
        ' with A = 2, B = 1.5, C = 0 at H = 100: V = 2·100^1.5 = 2000. Any arithmetic or array
        ' failure leaves nSerieDatos at 0, so no series is added.
        If optCurva_1.Checked Then
            nFila = 80
            Try
                ReDim lsFechasEje(0 To nFila)
                ReDim lsValoresEje(0 To nFila)
                nSerieDatos = 0
                nFila = 0
                Do
                    lsFechasEje(nSerieDatos) = nFila
                    ' Rounded to three decimals; the minimum and maximum of both axes are tracked
                    ' to size the axes afterwards.
                    lsValoresEje(nSerieDatos) = Math.Round(nAAA * (lsFechasEje(nSerieDatos) ^ (nBBB)) + nCCC * lsFechasEje(nSerieDatos), 3)
                    Val1 = fMin(Val1, lsFechasEje(nSerieDatos))
                    Val2 = fMax(Val2, lsFechasEje(nSerieDatos))
                    Coty1 = fMin(Coty1, lsValoresEje(nSerieDatos))
                    Coty2 = fMax(Coty2, lsValoresEje(nSerieDatos))

                    nSerieDatos = nSerieDatos + 1
                    nFila = nFila + 5
                Loop Until nFila > 400
            Catch ex As Exception
                nSerieDatos = 0
            End Try

        Else
            ' Arrays get one slot per row plus one; only rows whose first two cells are numeric
            ' are counted and copied, rounded to three decimals.
            nFila = _miTabla.Rows.Count
            Try
                ReDim lsFechasEje(0 To nFila)
                ReDim lsValoresEje(0 To nFila)
                nSerieDatos = 0
                For Each eRow As DataRow In _miTabla.Rows
                    If IsNumeric(eRow(0)) And IsNumeric(eRow(1)) Then
                        nSerieDatos = nSerieDatos + 1
                        lsFechasEje(nSerieDatos) = Math.Round(CType(eRow(1), Single), 3)
                        lsValoresEje(nSerieDatos) = Math.Round(CType(eRow(2), Single), 3)
                        Val1 = fMin(Val1, lsFechasEje(nSerieDatos))
                        Val2 = fMax(Val2, lsFechasEje(nSerieDatos))
                        Coty1 = fMin(Coty1, lsValoresEje(nSerieDatos))
                        Coty2 = fMax(Coty2, lsValoresEje(nSerieDatos))

                    End If
                Next
            Catch ex As Exception
                nSerieDatos = 0
            End Try
        End If

        ' With no usable data the chart keeps no series, which also makes DaButi refuse Accept.
        If nSerieDatos > 0 Then
            ' Arrays are resized to upper bound nSerieDatos before insertarDatosVector receives
            ' them.
            ReDim Preserve lsFechasEje(0 To nSerieDatos)
            ReDim Preserve lsValoresEje(0 To nSerieDatos)
            eSerie.insertarDatosVector(lsFechasEje, lsValoresEje, -1, -1, False)

            ' The equation is drawn as one blue line; the table as a maroon line plus 5-pixel blue
            ' points tagged Puntos, the tag queHeCazado looks for when hit-testing.
            If optCurva_1.Checked Then
                eRepre = New clsRepresentaSerie(eSerie)
                eRepre.TipoRepresentacion = Tipo_Representacion.Lineas
                eRepre.miColor = Color.Blue
                eRepre.Grosor = 1
                eRepre.Visible = True
                eRepre.Tag = "Lineas"
                miGrafico.AddSerie(eRepre)
                eRepre = Nothing
            Else
                eRepre = New clsRepresentaSerie(eSerie)
                eRepre.TipoRepresentacion = Tipo_Representacion.Lineas
                eRepre.miColor = Color.Maroon
                eRepre.Grosor = 1
                eRepre.Visible = True
                eRepre.Tag = "Lineas"
                miGrafico.AddSerie(eRepre)
                eRepre = Nothing

                eRepre = New clsRepresentaSerie(eSerie)
                eRepre.TipoRepresentacion = Tipo_Representacion.Puntos
                eRepre.miColor = Color.Blue
                eRepre.Grosor = 5
                eRepre.Visible = True
                eRepre.Tag = "Puntos"
                miGrafico.AddSerie(eRepre)
                eRepre = Nothing
            End If

            ' Both axes start at 0 and end at the largest value plus 1% of the value span, rounded
            ' by redondeoPersonal. Example: H from 0 to 400 gives a step of 4 and a candidate end
            ' of 404, passed as redondeoPersonal(4, 404, 1).
            nPasosHoriz = (Val2 - Val1) / 100
            miGrafico.EjeX.TopeZoom = False
            miGrafico.EjeX.EscalaFija = True
            miGrafico.EjeX.ZoomMin = 0
            miGrafico.EjeX.ZoomMax = redondeoPersonal(nPasosHoriz, Val2 + nPasosHoriz, 1)


            nPasosVeert = (Coty2 - Coty1) / 100
            miGrafico.EjeY.TopeZoom = False
            miGrafico.EjeY.EscalaFija = True
            miGrafico.EjeY.ZoomMin = 0
            miGrafico.EjeY.ZoomMax = redondeoPersonal(nPasosVeert, Coty2 + nPasosVeert, 1)

            miGrafico.bordeInferior = 50

        End If

        ' Draws the rebuilt chart straight away.
        refrescar()


    End Sub
    ''' <summary>
    ''' True when both H and V of the given table row are numeric; a new empty row (DBNull cells)
    ''' fails, so validar_KeyDown does not append another row after it.
    ''' </summary>
    Private Function hagoChequeoFila(ByVal nFila As Integer) As Boolean
        Dim result As Boolean
        result = False
        If IsNumeric(_miTabla.Rows(nFila).Item("H")) AndAlso IsNumeric(_miTabla.Rows(nFila).Item("V")) Then
            result = True
        End If

        Return result
    End Function
    ''' <summary>
    ''' Loads the node's data into the form and builds grid and chart. It runs from Load while
    ''' bMeMeto is still False, so the CheckedChanged and TextChanged handlers fired by the
    ''' assignments below return early without flagging changes or regenerating.
    ''' </summary>
    Private Sub iniFormu()
        '-------------------------------------------------------------------------------------------------------
        'Carga de datos en pantalla, Posiciones iniciales
        '-------------------------------------------------------------------------------------------------------
        Dim eVal As PointF
        '-------------------
        'Llegan las variables
        '-------------------
        nAAA = _miElemento.Variable(11)
        nBBB = _miElemento.Variable(12)
        nCCC = _miElemento.Variable(13)

        nAAA = CSng(controlValorCampo(0, 17, nAAA.ToString).ToNumber)
        nBBB = CSng(controlValorCampo(0, 18, nBBB.ToString).ToNumber)
        nCCC = CSng(controlValorCampo(0, 19, nCCC.ToString).ToNumber)

        'Me lo apropio
        misValores.Clear()
        For Each eVal In _miElemento.EstosSonMisValores
            misValores.Add(eVal)
        Next

        '-----------------------------------------------------------------------
        'Carga los controles del formulario
        '-----------------------------------------------------------------------
        optCurva_1.Checked = (_miElemento.Variable(0) = 1)
        optCurva_2.Checked = Not (_miElemento.Variable(0) = 1)

        ' Equation mode shows the coefficient panel and the floating picParametros box; points
        ' mode shows the grid with its context menu and the height option group.
        ' optCurva_CheckedChanged applies the same layout later.
        If optCurva_1.Checked Then
            '----------------------------
            'Ecuación
            '----------------------------
            panParam.Height = 210
            panEcuacion.Visible = True
            grpAltura.Visible = False
            DataGridView_1.Visible = False
            picParametros.Visible = True
        Else
            '----------------------------
            'Puntos
            '----------------------------
            panParam.Height = 65
            panEcuacion.Visible = False
            grpAltura.Visible = True
            DataGridView_1.Visible = True
            picParametros.Visible = False
            DataGridView_1.ContextMenuStrip = Me.mnuPop
        End If

        ' The read-only boxes 17 to 19 mirror the editable boxes 0 to 2.
        txtDatos_17.Text = nAAA.ToString
        txtDatos_18.Text = nBBB.ToString
        txtDatos_19.Text = nCCC.ToString

        txtDatos_0.Text = nAAA.ToString
        txtDatos_1.Text = nBBB.ToString
        txtDatos_2.Text = nCCC.ToString

        ' Variable 10 equal to 1 selects optAltura_1.
        optAltura_1.Checked = (_miElemento.Variable(10) = 1)
        optAltura_2.Checked = Not (_miElemento.Variable(10) = 1)
        ' Order matters: the Tag names the table in actualizaGrid, the table must exist before
        ' cargaTablaPuntos fills it, and the chart is built from the filled table before it
        ' receives picMapa as its canvas.
        Me.DataGridView_1.Tag = "ListadoPuntos"
        actualizaGrid()
        cargaTablaPuntos()
        '---------------------
        'No hay valores de defecto
        '---------------------
        generaGrafico()
        miGrafico.Lienzo = picMapa

        ' Read-only mode disables the whole central panel.
        Me.panCen.Enabled = Not bSoloLectura
        ' Cleared last so the initial load counts as no change and Accept starts disabled.
        bHayCambios = False

    End Sub
    ''' <summary>
    ''' Fixed look for the grid: single-cell selection, fixed header height and row size, no
    ''' resizing or column reordering, and alternating row colours.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        '---------------------------------------------------------
        'Situa al grid con las características que gusten
        '---------------------------------------------------------
        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ColumnHeadersHeight = 35
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20

            .RowsDefaultCellStyle.SelectionBackColor = Color.Goldenrod
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 236, 255, 221)
        End With
    End Sub
    ''' <summary>
    ''' Hit test for the point series: returns "H unit / V unit" for the chart point nearest the
    ''' click within a 10-pixel square, or an empty string when there is no Puntos series (equation
    ''' mode) or no point inside the square.
    ''' </summary>
    Private Function queHeCazado(ByVal pPunto As PointF) As String
        Dim eSerie As clsRepresentaSerie
        Dim eSerieDatos As clsSerieDatosXY
        Dim iPos, nCiclos, nPuntoCazado As Integer
        Dim nDist, nDistMin As Double
        Dim eP As PointF
        Dim eMst, eMsy As Single
        Dim eMex, eMey As Single
        Dim EjeXMin, EjeXMax, EjeYMin, EjeYMax As Single
        Dim PtoN As PointF
        Dim PtoE As PointF
        Dim sUniMaxAltu As String
        Dim sUniMaxVolu As String

        ' Half side of the search square in pixels: a click at (120, 80) searches from (115, 75)
        ' to (125, 85).
        nCiclos = 5
        nPuntoCazado = -1

        eSerie = buscaSeriePorTag(miGrafico, "Puntos")
        If eSerie IsNot Nothing Then
            eSerieDatos = CType(eSerie.SerieDatos, clsSerieDatosXY)
            '------------------------------------------------------------------------------------------------------------------------
            'Consta de cuatro vertices
            '------------------------------------------------------------------------------------------------------------------------
            PtoN = New PointF(pPunto.X - nCiclos, pPunto.Y - nCiclos)
            PtoE = New PointF(pPunto.X + nCiclos, pPunto.Y + nCiclos)
            '-----------------------------------------
            'Paso sus valores a coordenadas Model
            '-----------------------------------------
            eMst = miGrafico.EjeX.Valor(PtoN.X)
            eMsy = miGrafico.EjeY.Valor(PtoN.Y)
            eMex = miGrafico.EjeX.Valor(PtoE.X)
            eMey = miGrafico.EjeY.Valor(PtoE.Y)

            EjeXMin = fMin(eMst, eMex)
            EjeXMax = fMax(eMst, eMex)
            EjeYMin = fMin(eMsy, eMey)
            EjeYMax = fMax(eMsy, eMey)

            ' Distances are measured from the data position of the first corner, PtoN.
            eP = New PointF(eMst, eMsy)

            nDistMin = Single.MaxValue
            ' Points are scanned from 1 to NumeroDatos; an exact match ends the scan, otherwise
            ' the smallest distance inside the square wins.
            For iPos = 1 To eSerieDatos.NumeroDatos
                Dim eVal As PointF = eSerieDatos.valor(iPos)
                If eVal <> Nothing AndAlso InterCerrado(EjeXMin, eVal.X, EjeXMax) AndAlso InterCerrado(EjeYMin, eVal.Y, EjeYMax) Then
                    nDist = distPuntoPunto(eP, eVal)
                    If nDist = 0 Then
                        nPuntoCazado = iPos
                        Exit For
                    ElseIf nDist < nDistMin Then
                        nDistMin = nDist
                        nPuntoCazado = iPos
                    End If
                End If
            Next

            If nPuntoCazado > 0 Then
                With eSerieDatos.valor(nPuntoCazado)
                    ' Units follow the same choices as the axis labels: m or elevation units for
                    ' H, m³ or hm³ for V.
                    sUniMaxAltu = If(optCurva_1.Checked Or optAltura_1.Checked, "m", APLI_HIDRO_UNIS_MSNM)
                    sUniMaxVolu = If(optCurva_1.Checked, "m³", "hm³")

                    Return .X.ToString & " " & sUniMaxAltu & " / " & .Y.ToString & " " & sUniMaxVolu
                End With
            End If
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Picks a rounding granularity for an axis end from the step nRazon: steps up to 0.1 round nnn
    ''' to an integer, steps up to 1 call ajusta with 2, and larger steps use 10 raised to the digit
    ''' count of the step's integer part. Example: step 4 gives 10, step 250 gives 1000. If that
    ''' fails, nnn is returned unchanged.
    ''' </summary>
    Private Function redondeoPersonal(ByVal nRazon As Single, ByVal nnn As Single, ByVal nO As Byte) As Single
        Dim nDiezales As Integer
        Dim nRdo As Single

        Select Case nRazon
            Case Is <= 0.1
                Return Math.Round(nnn)
            Case Is <= 1
                Return ajusta(nO, CInt(nnn), 2)
        End Select

        Try
            Dim cad As String = Int(nRazon).ToString
            nDiezales = cad.Length
            nRdo = ajusta(nO, CInt(nnn), CInt(10 ^ nDiezales))
        Catch ex As Exception
            nRdo = nnn
        End Try
        Return nRdo
    End Function
    ''' <summary>
    ''' Applies a typed coefficient: index 0, 1 or 2 selects A, B or C, the text is checked by
    ''' controlValorCampo as field 17 + index, and the result goes to the field and to both the
    ''' editable and the read-only box. Then changes are flagged, Accept is re-evaluated and the
    ''' chart rebuilt.
    ''' </summary>
    Private Sub sacaDatosDesdeText(ByVal nIndex As Integer, ByVal sTexto As String)
        Dim nRdo As Single

        If sTexto = "" Then
            nRdo = 0
        End If

        '-----------------------
        'txtDatos va de 0 a 2
        'controlValorCampo funciona de 17 al 19
        '-----------------------
        Dim nnn As Integer = nIndex
        ' Example: index 1 (txtDatos_1) is validated as field 18.
        nnn = nIndex + 17
        nRdo = CSng(controlValorCampo(0, nnn, sTexto).ToNumber)

        Select Case nIndex
            Case 0
                nAAA = nRdo
                txtDatos_0.Text = nRdo.ToString
                txtDatos_17.Text = nRdo.ToString
            Case 1
                nBBB = nRdo
                txtDatos_1.Text = nRdo.ToString
                txtDatos_18.Text = nRdo.ToString
            Case 2
                nCCC = nRdo
                txtDatos_2.Text = nRdo.ToString
                txtDatos_19.Text = nRdo.ToString
        End Select

        bHayCambios = True
        DaButi()

        generaGrafico()

    End Sub
    ''' <summary>
    ''' Reads H/V pairs from columns A and B of the open sheet into a new list and, when at least
    ''' two pairs qualify, replaces misValores and reloads the table. Excel is hidden while reading
    ''' and shown again afterwards. Returns False when no session exists or too few pairs qualify.
    ''' </summary>
    Private Function sacarDatosDesdeExcel() As Boolean
        Dim ValoresCeldas(,) As Object
        Dim nFilas As Integer
        Dim rgCeldas As Excel.Range
        Dim bAgregaPunto As Boolean
        Dim nPunto, nFilasVacia, nCiclos As Integer
        Dim eValorExc As Object
        Dim eCursor As Cursor = Me.Cursor
        Dim eValsExcel As List(Of PointF)
        Dim nPrevio, eValH, eValV As Single

        nCiclos = 5
        eValsExcel = New List(Of PointF)
        sacarDatosDesdeExcel = False

        Me.Cursor = Cursors.WaitCursor
        If oExcelApli IsNot Nothing Then
            oExcelApli.Visible = False

            '' Averiguo número de filas
            '-----------------------------------------------------------------
            rgCeldas = oExcelHoja.Cells(ExcellTopeFilas, 2)

            nFilas = rgCeldas.End(Excel.XlDirection.xlUp).Row
            rgCeldas = oExcelHoja.Range(oExcelHoja.Cells(2, 1), oExcelHoja.Cells(nFilas, 2))
            ' Value2 of a multi-cell range returns a 1-based two-dimensional array, hence row
            ' indices from 1 and columns 1 and 2.
            ValoresCeldas = rgCeldas.Value2
            Try
                Marshal.ReleaseComObject(rgCeldas)
                rgCeldas = Nothing
            Catch ex As Exception
            End Try
            nFilasVacia = 0         ' Nº filas vacias consecutivas (Criterio finValores)
            nPrevio = -1
            ' nPunto 1 is sheet row 2, so nFilas - 1 array rows cover sheet rows 2 to nFilas.
            For nPunto = 1 To nFilas - 1
                bAgregaPunto = True

                '----------------------------------------------------------------------------------------------------------
                'Si fila tal está vacia ó son ceros en los dos valores ó no son numeros --> No se mete
                '----------------------------------------------------------------------------------------------------------
                eValorExc = ValoresCeldas(nPunto, 1)
                ' A row is taken only when both cells are numeric and H is strictly greater than
                ' the last accepted H (starting from -1, so H = 0 may come first). Example: H
                ' values 0, 10, 10, 20 keep 0, 10 and 20.
                If eValorExc Is Nothing OrElse eValorExc Is "" OrElse Not IsNumeric(eValorExc) Then
                    bAgregaPunto = False
                Else
                    eValH = CType(eValorExc, Single)
                    bAgregaPunto = eValH > nPrevio
                    '-----------------------------------------------------------------------------------
                End If
                eValorExc = ValoresCeldas(nPunto, 2)
                If eValorExc Is Nothing OrElse eValorExc Is "" OrElse Not IsNumeric(eValorExc) Then
                    bAgregaPunto = False
                Else
                    eValV = CType(eValorExc, Single)
                End If
                '----------------------------------------------------------------------------
                'A añadir
                '----------------------------------------------------------------------------
                If bAgregaPunto Then
                    Try
                        eValsExcel.Add(New PointF(eValH, eValV))
                        nFilasVacia = 0
                        nPrevio = eValH
                    Catch ex As Exception
                        nFilasVacia = nFilasVacia + 1
                    End Try
                Else
                    ' Si el Id o la secuencia están vacíos
                    nFilasVacia = nFilasVacia + 1
                End If
                ' Five rejected rows in a row end the scan, so data after a gap of five or more
                ' lines are not read.
                If nFilasVacia >= nCiclos Then Exit For

            Next

            ' misValores is replaced by a new list, so a list obtained earlier through LosValores
            ' no longer follows it. The table's old rows are cleared, so the grid holds only
            ' the imported points.
            If eValsExcel.Count > 1 Then
                misValores = eValsExcel
                _miTabla.Rows.Clear()
                cargaTablaPuntos()
                sacarDatosDesdeExcel = True
            End If

            oExcelApli.Visible = True
        End If
        Me.Cursor = eCursor

        Return sacarDatosDesdeExcel

    End Function
    ''' <summary>
    ''' Normalises every table row in physical order: renumbers Orden from 1, turns non-numeric H or
    ''' V into 0, and raises each value to at least the previous row's value plus 0.01, with the
    ''' first row at least 0. Example: H 5, 3, 8 becomes 5, 5.01, 8, and V 2, 2, 1 becomes 2, 2.01,
    ''' 2.02.
    ''' </summary>
    Private Sub validaDatos()
        Dim eRow As DataRow
        Dim nAcumH, nAcumV, nValH, nValV As Single
        Dim nPunto As Integer
        '-------------------------------
        'Que los números estén en doble.
        'con dos decimales
        'Que no esten vacios
        '--------------------------------

        nAcumH = 0      'Que sean todos positivos
        nAcumV = 0
        nValH = 0
        nValV = 0
        nPunto = 0

        For Each eRow In _miTabla.Rows
            nPunto = nPunto + 1
            ' Renumbering in table order keeps the Orden-sorted view in the table's order, which
            ' mnuPopInc_Click relies on when it inserts at a table position.
            eRow("Orden") = nPunto
            If IsNumeric(eRow("H")) Then
                nValH = CType(eRow("H"), Single)
            Else
                nValH = 0
            End If
            nValH = fMax(nAcumH, nValH)
            If IsNumeric(eRow("V")) Then
                nValV = CType(eRow("V"), Single)
            Else
                nValV = 0
            End If
            nValV = fMax(nAcumV, nValV)

            eRow("H") = nValH
            eRow("V") = nValV

            nAcumH = nValH + 0.01
            nAcumV = nValV + 0.01

        Next
    End Sub
    ''' <summary>
    ''' Moves the current grid cell for Enter, Up and Down and returns True when the key was
    ''' handled, so callers can suppress the grid's own move. Enter goes from H to V on the same
    ''' row, and from V to H of the next row while one exists.
    ''' </summary>
    Private Function validar_KeyDown(ByVal nFila As Integer, ByVal nColu As Integer, ByVal tecla As Keys, ByVal bDesdeEdit As Boolean) As Boolean
        Dim bRdo As Boolean = False
        Dim nColuInicio As Integer = nColu
        Dim eRowt As DataRow

        Select Case tecla
            Case Keys.Return
                If nColu = 1 Then
                    nColu = 2
                Else
                    '----------------------
                    'V -> H
                    '----------------------
                    If nColu = 2 AndAlso nFila < DataGridView_1.Rows.Count - 1 Then
                        nColu = 1
                        nFila = nFila + 1
                    End If
                End If
                bRdo = True


            Case Keys.Down
                nFila = nFila + 1
                bRdo = True

            Case Keys.Up
                nFila = nFila - 1
                bRdo = True

        End Select

        ' A new row is appended only when the last row is complete; validaDatos then fills it from
        ' the row above, e.g. a last row of H 10, V 3 gives a new row 10.01, 3.01, and the cursor
        ' moves to its H cell.
        If tecla = Keys.Return And nColuInicio = 2 And nFila = DataGridView_1.Rows.Count - 1 Then
            '----------------------------------
            'Agrego filas solo si se pulsa Enter
            '----------------------------------
            If hagoChequeoFila(nFila) Then
                eRowt = _miTabla.NewRow
                _miTabla.Rows.Add(eRowt)
                eRowt = Nothing

                '-------------------------------------
                'Llamada a evaluación de todos los datos
                'una vez añadida una fila
                '-------------------------------------
                validaDatos()
                nColu = 1       'Para que funcione la secuencia de entrada de datos por filas
                nFila = nFila + 1
            End If
        End If

        If bRdo Then
            ' When called from an ended edit and landing on a V cell above the last row, an Up key
            ' is queued before the explicit move to the target cell.
            If nColu = 2 And nFila < DataGridView_1.Rows.Count - 1 And bDesdeEdit Then
                System.Windows.Forms.SendKeys.Send("{up}")
            End If
            activaCelda(DataGridView_1, nFila, nColu)
        End If
        Return bRdo
    End Function
    ''' <summary>
    ''' Restricts typing in the H and V editors to decimal-number keys; the Orden column is skipped.
    ''' The owning grid comes from the Tag set in DataGridView_EditingControlShowing.
    ''' </summary>
    Private Sub validar_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim oControl As DataGridViewTextBoxEditingControl
        Dim cGrid As DataGridView
        Dim nFila, nColu As Integer

        oControl = CType(sender, DataGridViewTextBoxEditingControl)
        cGrid = CType(oControl.Tag, DataGridView)
        nFila = cGrid.CurrentCell.RowIndex
        nColu = cGrid.CurrentCell.ColumnIndex
        If nColu > 0 Then
            e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
        End If

    End Sub

#Region "Controles del formulario"

    ''' <summary>
    ''' Shared handler for both buttons, told apart by the index in the name: 1 accepts, 0 cancels.
    ''' Accept closes with OK only when DaButi allows it; Cancel with pending changes asks
    ''' Yes/No/Cancel, where Yes reruns this handler as Accept, Cancel keeps the form open and No
    ''' discards. A closing path closes Excel and hides the form instead of disposing it.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar_1.Click, btnAceptar_0.Click
        Dim nIndex As Integer
        Dim bCerrar As Boolean
        Dim msgResult As DialogResult
        Dim b1 As Button = CType(sender, Button)

        nIndex = getIndex(b1.Name)
        bCerrar = True
        ' Reset on each click so an earlier refusal does not block a later close.
        bOtraVezNo = False

        If nIndex = 1 Then
            bCerrar = DaButi()
            ' bCerrarForm is set before DialogResult so that FormClosing lets any close it
            ' triggers go through.
            If bCerrar Then
                bCerrarForm = True
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                ' A refused Accept leaves bOtraVezNo set so FormClosing cancels the pending close.
                bOtraVezNo = True
                Exit Sub
            End If
        Else
            If bHayCambios Then
                msgResult = MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & APLI_GENE_AVISO80_1, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                If msgResult = DialogResult.Yes Then
                    btnAceptar_Click(btnAceptar_1, e)
                    Exit Sub
                ElseIf msgResult = DialogResult.Cancel Then
                    '----------------------------------------------------------
                    'No me cierro
                    '----------------------------------------------------------
                    bOtraVezNo = True
                    Exit Sub
                End If
            End If
            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        cerrarExcel()
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Steps the coefficient selected by numControl (set on MouseDown) up by aIncr percent of its
    ''' absolute value, e.g. 200 with 10 % becomes 220; a value of 0 stays 0. The new text reaches
    ''' the coefficient through txtDatos_TextChanged when bMeMeto is True.
    ''' </summary>
    Private Sub btnArriba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArriba_2.Click, btnArriba_1.Click, btnArriba_0.Click
        Dim nVal As Single
        Dim txt1 As TextBox = oControlTexto(numControl)

        nVal = If(IsNumeric(txt1.Text), CType(txt1.Text, Single), 0)
        txt1.Text = fFormatoLimitado(nVal + (Math.Abs(nVal) * aIncr(numControl)) / 100, 5, True)

    End Sub
    ''' <summary>
    ''' Records which coefficient and direction Timer1 should step and starts the 300 ms repeat
    ''' while the button is held.
    ''' </summary>
    Private Sub btnArriba_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnArriba_0.MouseDown, btnArriba_1.MouseDown, btnArriba_2.MouseDown
        Dim nIndex As Integer
        Dim b1 As Button = CType(sender, Button)

        nIndex = getIndex(b1.Name)
        numControl = nIndex
        nFactor = 1
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Releasing the button stops the repeat.
    ''' </summary>
    Private Sub btnArriba_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnArriba_0.MouseUp, btnArriba_1.MouseUp, btnArriba_2.MouseUp
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Counterpart of btnArriba_Click: 200 with 10 % becomes 180.
    ''' </summary>
    Private Sub btnAbajo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbajo_2.Click, btnAbajo_1.Click, btnAbajo_0.Click
        Dim nVal As Single
        Dim txt1 As TextBox = oControlTexto(numControl)

        nVal = If(IsNumeric(txt1.Text), CType(txt1.Text, Single), 0)
        txt1.Text = fFormatoLimitado(nVal - (Math.Abs(nVal) * aIncr(numControl)) / 100, 5, True)
    End Sub
    Private Sub btnAbajo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnAbajo_0.MouseDown, btnAbajo_1.MouseDown, btnAbajo_2.MouseDown
        Dim nIndex As Integer
        Dim b1 As Button = CType(sender, Button)

        nIndex = getIndex(b1.Name)
        numControl = nIndex
        nFactor = -1
        Timer1.Enabled = True
    End Sub
    Private Sub btnAbajo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnAbajo_0.MouseUp, btnAbajo_1.MouseUp, btnAbajo_2.MouseUp
        Timer1.Enabled = False
    End Sub
    ''' <summary>
    ''' Toggles the data panel between 26 px, with parameters and grid hidden, and 200 px, with them
    ''' shown according to the curve mode; the Static flag keeps the state between clicks and starts
    ''' expanded.
    ''' </summary>
    Private Sub btnExpand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExpand.Click
        Static bEstaExpandido As Boolean = True

        If bEstaExpandido Then
            btnExpand.BackgroundImage = My.Resources.navigate_right
            panDatos.Width = 26
            panParam.Visible = False
            DataGridView_1.Visible = False
        Else
            btnExpand.BackgroundImage = My.Resources.navigate_left
            panDatos.Width = 200
            panParam.Visible = Me.optCurva_1.Checked
            DataGridView_1.Visible = optCurva_2.Checked
        End If

        '----------------------
        'Chacho para que el dibujo no se cree de golpe
        '----------------------
        picMapa.Size = New Size(panMapa.Width, panMapa.Height)
        refrescar()
        bEstaExpandido = Not bEstaExpandido

    End Sub
    ''' <summary>
    ''' Remembers the cell's text before editing so CellEndEdit can tell whether it changed; ignored
    ''' while bMeMeto is False.
    ''' </summary>
    Private Sub DataGridView_1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView_1.CellBeginEdit
        Dim nColu As Integer
        Dim nRowt As Integer

        If bMeMeto = False Then
            Exit Sub
        End If

        nRowt = e.RowIndex
        nColu = e.ColumnIndex
        sTexto = _miTabla.Rows(nRowt).Item(nColu).ToString
    End Sub
    ''' <summary>
    ''' After an edit, a changed value is clamped to 0..10000 for H or 0..1000000 for V, stored,
    ''' normalised by validaDatos and charted; e.g. 12000 typed in H is stored as 10000. Changed or
    ''' not, the cursor then moves as if Enter had been pressed.
    ''' </summary>
    Private Sub DataGridView_1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellEndEdit
        Dim nColu As Integer
        Dim nRowt As Integer
        Dim cValue As String
        Dim nMaxim As Integer
        Dim nValor As Single
        Dim cGrid As DataGridView = CType(sender, DataGridView)
        Dim bCambioElValor As Boolean

        nRowt = e.RowIndex
        nColu = e.ColumnIndex
        nMaxim = If(nColu = 1, 10000, 1000000)
        bCambioElValor = False

        If bMeMeto Then
            cValue = _miTabla.Rows(nRowt).Item(nColu).ToString

            If cValue <> sTexto Then
                nValor = fMax(0, fMin(CSng(cValue.ToNumber), CSng(nMaxim)))
                ' The value is written as formatted text, which the Single column converts on
                ' assignment.
                _miTabla.Rows(nRowt).Item(nColu) = fFormatoLimitado(nValor, 5, True)
                validaDatos()
                bCambioElValor = True
                bHayCambios = True
                DaButi()
                generaGrafico()

            Else
                bCambioElValor = True
            End If
            If bCambioElValor Then
                validar_KeyDown(nRowt, nColu, Keys.Enter, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The editing TextBox is reused between edits, so the handler is removed before being added to
    ''' keep exactly one subscription; Tag carries the grid for validar_KeyPress.
    ''' </summary>
    Private Sub DataGridView_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView_1.EditingControlShowing
        Dim Validar As TextBox

        Validar = CType(e.Control, TextBox)
        Validar.Tag = sender
        RemoveHandler Validar.KeyPress, AddressOf validar_KeyPress
        AddHandler Validar.KeyPress, AddressOf validar_KeyPress
    End Sub
    ''' <summary>
    ''' Marks the key handled when validar_KeyDown moved the cell, so the grid does not move it a
    ''' second time.
    ''' </summary>
    Private Sub DataGridView_1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView_1.KeyDown
        Dim nFila, nColu As Integer
        Dim cGrid As DataGridView = CType(sender, DataGridView)

        If cGrid.CurrentCell Is Nothing Then
            Exit Sub
        End If

        nFila = cGrid.CurrentCell.RowIndex
        nColu = cGrid.CurrentCell.ColumnIndex
        If validar_KeyDown(nFila, nColu, e.KeyCode, False) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Header cells with a value are passed to pintaCabecera; body cells keep the default painting.
    ''' </summary>
    Private Sub DataGridView_1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        If e.Value Is Nothing Then
            Exit Sub
        Else
            If e.RowIndex = -1 Then
                e = pintaCabecera(e, Me.Font)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A close not started by a button, such as the title-bar close box, runs the Cancel logic,
    ''' which hides the form itself or keeps it open, and this close is cancelled either way.
    ''' </summary>
    Private Sub frmCurvaLlenadoGrafo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bOtraVezNo Then
            e.Cancel = True
        ElseIf Not bCerrarForm Then
            btnAceptar_Click(btnAceptar_0, New EventArgs)
            e.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' Prepares the form in order: the tooltip before Establecer_Idioma uses it, the position
    ''' centred on the primary screen, Excel menu items shown only when the Excel automation class
    ''' is available, increment boxes at 10 %, then iniFormu loads the data. bMeMeto is set only
    ''' afterwards so the handlers ignore the loading.
    ''' </summary>
    Private Sub frmCurvaLlenadoGrafo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim nIndex As Integer
        Dim bHayExcel As Boolean

        elToolTip = New ToolTip

        sIdioma = IdiomaDeLaLibreria

        Establecer_Idioma()

        ' Only the location is applied, so the zero width and height are ignored. Example: a 600
        ' px wide form on a 1920 px screen gets left 660.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        picMapa.Size = New Size(panMapa.Width, panMapa.Height)

        bHayExcel = ComprobarAplicacion("Excel.Application")
        ToolStripSeparator1.Visible = bHayExcel
        mnuHerExc_0.Visible = bHayExcel
        mnuHerExc_1.Visible = bHayExcel
        mnuHerExc_2.Visible = bHayExcel

        txtDatos_17.ReadOnly = True
        txtDatos_17.BackColor = SystemColors.Info
        txtDatos_18.ReadOnly = True
        txtDatos_18.BackColor = SystemColors.Info
        txtDatos_19.ReadOnly = True
        txtDatos_19.BackColor = SystemColors.Info


        '--------------------------------------------
        'Los controles numericos
        '--------------------------------------------
        For nIndex = 0 To Me.aIncr.GetUpperBound(0)
            aIncr(nIndex) = 10
        Next
        txtInc_0.MaxLength = 3
        txtInc_1.MaxLength = 3
        txtInc_2.MaxLength = 3
        txtInc_0.Text = aIncr(0).ToString
        txtInc_1.Text = aIncr(1).ToString
        txtInc_2.Text = aIncr(2).ToString

        oControlTexto(0) = txtDatos_0
        oControlTexto(1) = txtDatos_1
        oControlTexto(2) = txtDatos_2
        numControl = 0

        ' Timer1 drives the repeat while a spin button is held.
        Timer1.Interval = 300
        Timer1.Enabled = False

        '----------------------------
        'El puntazo flotante
        '----------------------------
        iniFormu()
        bMeMeto = True

        DaButi()
    End Sub
    ''' <summary>
    ''' Resizes the canvas to panMapa and redraws, except before Load has finished or while
    ''' minimised.
    ''' </summary>
    Private Sub frmCurvaLlenadoGrafo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        '---------------------------------------------------------
        'Caramba, me ha pasado abuena
        '---------------------------------------------------------
        If Not bMeMeto Then
            Exit Sub
        ElseIf Me.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If
        picMapa.Size = New Size(panMapa.Width, panMapa.Height)
        refrescar()
    End Sub

    Private Sub lblTitulo_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitulo_2.Click

    End Sub

    ''' <summary>
    ''' Starts dragging picParametros: shrinks it to its title bar, hides its title buttons and
    ''' records where in the label the mouse was pressed.
    ''' </summary>
    Private Sub lblTitulo_2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_2.MouseDown
        '--------------------------------------------------------------
        'Cuando seleccionan el titulo
        '--------------------------------------------------------------
        If e.Button = Windows.Forms.MouseButtons.Left Then
            '-----------------------------------------------
            picParametros.Height = picTitulo_2.Height + 2

            btnTitulo_11.Visible = False
            btnTitulo_12.Visible = False

            bMuevePanta = True
            nRatonX = e.X
            nRatonY = e.Y
        End If
    End Sub
    ''' <summary>
    ''' Moves the panel by the mouse displacement, clamped inside panMapa. Example: panMapa 600 wide
    ''' and a panel 200 wide keep the left edge within 0 to 400. The vertical limit uses the full
    ''' height 108 so the panel still fits once restored.
    ''' </summary>
    Private Sub lblTitulo_2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_2.MouseMove
        '--------------------------------------------------------------
        'Ya está fuera de la ventana
        '--------------------------------------------------------------
        If bMuevePanta Then
            nFormuX = fMax(0, fMin(picParametros.Left - nRatonX + e.X, panMapa.Width - picParametros.Width))
            nFormuY = fMax(0, fMin(picParametros.Top - nRatonY + e.Y, panMapa.Height - picParametros_Height))
            picParametros.Location = New Point(nFormuX, nFormuY)

        End If

    End Sub
    ''' <summary>
    ''' Ends the drag and restores the full height; btnTitulo_12 stays hidden.
    ''' </summary>
    Private Sub lblTitulo_2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_2.MouseUp
        picParametros.Height = picParametros_Height
        btnTitulo_11.Visible = True
        btnTitulo_12.Visible = False
        bMuevePanta = False
    End Sub
    ''' <summary>
    ''' Redraw requested by the chart itself.
    ''' </summary>
    Private Sub miGrafico_DibujaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miGrafico.dibujaLienzo
        '-----------------------------------------------------------------------------------------------------------------------------
        'Aquí sólo debo redibujar
        '-----------------------------------------------------------------------------------------------------------------------------
        dibujar(bRedibujaVista, bVerResto)
    End Sub
    Private Sub miGrafico_refrescaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miGrafico.refrescaLienzo
        refrescar(bRedibujaVista, bRedibujaEleGr)
    End Sub

    ''' <summary>
    ''' Enables Delete only when a cell of an existing row is current and selected, while Insert is
    ''' always enabled. Export is enabled when no workbook is open, import and close only when one
    ''' is.
    ''' </summary>
    Private Sub mnuPop_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuPop.Opening
        Dim bActivado, bHayExceleandoEnEl As Boolean

        bActivado = CBool(If(DataGridView_1.Rows.Count < 1 OrElse DataGridView_1.CurrentCell Is Nothing, 0, If(DataGridView_1.CurrentCell.RowIndex < 0, 0, If(DataGridView_1.SelectedCells.Count <= 0, 0, 1))))

        mnuPopInc_0.Enabled = bActivado
        mnuPopInc_1.Enabled = True

        '----------------------------------------------------------
        'Excel o no. Mostrar u ocultar controles
        '----------------------------------------------------------
        bHayExceleandoEnEl = bHayExcel
        ToolStripSeparator1.Visible = bHayExceleandoEnEl
        mnuHerExc_0.Visible = bHayExceleandoEnEl
        mnuHerExc_1.Visible = bHayExceleandoEnEl
        mnuHerExc_2.Visible = bHayExceleandoEnEl

        If bHayExceleandoEnEl Then
            bActivado = If(oExcelApli Is Nothing OrElse oExcelApli.ActiveWorkbook Is Nothing, True, False)
            mnuHerExc_0.Enabled = bActivado
            mnuHerExc_1.Enabled = Not bActivado
            mnuHerExc_2.Enabled = Not bActivado
        End If
    End Sub
    ''' <summary>
    ''' Excel menu by index: 0 exports to a new workbook, 1 imports from the open sheet, 2 only
    ''' closes. Import and close both end by closing Excel, so an import works on the sheet left
    ''' open by an earlier export.
    ''' </summary>
    Private Sub mnuHerExc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHerExc_0.Click, mnuHerExc_1.Click, mnuHerExc_2.Click
        Dim bMeQuedo As Boolean
        Dim nIndex As Integer
        Dim b1 As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        nIndex = getIndex(b1.Name)
        bMeQuedo = False
        Dim eCursor As Cursor = Cursor

        Select Case nIndex
            Case 0          '-- Exportar
                Me.Cursor = Cursors.WaitCursor
                Dim nVersionExcel As Single

                Try
                    '----------------------------------------------------
                    'Averiguo la versión de Excell instalado. Veo si es 2003 o 2007
                    '----------------------------------------------------
                    If oExcelApli Is Nothing Then
                        ' An existing Excel session is reused; each export adds a new workbook and
                        ' writes to its first sheet.
                        oExcelApli = New Excel.Application
                    End If
                    oExcelLibro = oExcelApli.Workbooks.Add
                    oExcelHoja = oExcelLibro.Sheets(1)

                    nVersionExcel = CSng(oExcelApli.Version.ToNumber)

                    ' Titles are written before data; a failure in either closes Excel, and Excel
                    ' is shown only when the data were written.
                    Try
                        cargaTitulosExcel()
                        bMeQuedo = cargaDatosEnExcell()
                        If bMeQuedo Then
                            oExcelApli.Visible = True
                        End If
                    Catch ex As Exception
                        cerrarExcel()
                    End Try
                    If bMeQuedo Then
                        oExcelApli.Visible = True
                    End If
                Catch ex As Exception
                    cerrarExcel()
                End Try
                Me.Cursor = eCursor
                Exit Select

            Case 1, 2
                If nIndex = 1 Then
                    '---
                    ' Importar
                    '---
                    If oExcelApli IsNot Nothing AndAlso oExcelApli.Visible Then
                        If sacarDatosDesdeExcel() Then
                            bHayCambios = True
                            DaButi()
                            generaGrafico()
                        Else
                            MsgBox(APLI_GENE_AVISO88, MsgBoxStyle.Exclamation, APLI_GENE_ITEM_IMPORTACION)
                        End If
                    End If
                End If
                cerrarExcel()

        End Select

    End Sub

    ''' <summary>
    ''' Context-menu Delete (index 0) and Insert (index 1) for the point table. The field bMeMeto is
    ''' cleared during the change so the grid edit handlers ignore it; the local bMeMeto only tells
    ''' whether Insert found a valid position. After a change the table is normalised, the cursor
    ''' restored, and the change flagged and charted.
    ''' </summary>
    Private Sub mnuPopInc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopInc_0.Click, mnuPopInc_1.Click
        Dim b1 As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim nIndex, nRow, nColu As Integer
        Dim nNext, nActu, nMedio As Single
        Dim bEmbobado, bMeMeto As Boolean
        Dim eRow As DataRow

        nIndex = getIndex(b1.Name)
        nRow = -1
        nColu = -1
        bEmbobado = False
        bMeMeto = False

        If Not DataGridView_1.Rows.Count <= 0 AndAlso DataGridView_1.CurrentCell IsNot Nothing Then
            nRow = DataGridView_1.CurrentCell.RowIndex
            nColu = DataGridView_1.CurrentCell.ColumnIndex
        End If
        Me.bMeMeto = False
        Select Case nIndex
            Case 0
                '--------------------------------------------------
                'Borrar
                '--------------------------------------------------
                If Not DataGridView_1.Rows.Count <= 0 And nRow >= 0 Then
                    Dim nOrden As Integer
                    '---------------------------------------------------------------------------------
                    'Borro pero no está del todo correcto. Hay que esperar un ratejo y después pasar
                    'foco a la linea de arriba
                    '---------------------------------------------------------------------------------
                    nOrden = CType(DataGridView_1.Rows(nRow).Cells.Item("Orden").Value, Integer)
                    eRow = _miTabla.Select("Orden = " & nOrden.ToString)(0)
                    _miTabla.Rows.Remove(eRow)
                    bEmbobado = True
                End If

            Case 1
                '--------------------------------------------------
                'Agregar. Justo debajo
                '--------------------------------------------------
                If DataGridView_1.Rows.Count = 0 OrElse nRow <= 0 Then
                    nMedio = 0
                    nRow = 0
                    bMeMeto = True
                Else
                    nNext = CType(DataGridView_1.Rows(nRow - 1).Cells.Item("H").Value, Single)
                    nActu = CType(DataGridView_1.Rows(nRow).Cells.Item("H").Value, Single)
                    nMedio = Math.Round((nNext + nActu) / 2, 2)

                    If InterAbierto(nNext, nMedio, nActu) Then
                        bMeMeto = True
                    End If
                End If
                If bMeMeto Then
                    dv_1.AllowNew = True
                    eRow = _miTabla.NewRow
                    eRow("H") = nMedio
                    ' V starts at 0 and validaDatos raises it above the previous row's V when
                    ' there is one.
                    eRow("V") = 0
                    _miTabla.Rows.InsertAt(eRow, nRow)
                    dv_1.AllowNew = False
                    bEmbobado = True
                End If

        End Select
        Me.bMeMeto = True
        If bEmbobado Then
            '-------------------------------------
            'Llamada a evaluación de todos los datos
            'una vez añadida una fila
            '-------------------------------------
            validaDatos()
            activaCelda(DataGridView_1, nRow, nColu)

            bHayCambios = True
            '----------------------
            DaButi()
            generaGrafico()
        End If
    End Sub

    ''' <summary>
    ''' Reacts only to the option that became checked, since unchecking the other option fires the
    ''' same event. After loading, it retitles the H column and rebuilds the chart.
    ''' </summary>
    Private Sub optAltura_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAltura_2.CheckedChanged, optAltura_1.CheckedChanged
        Dim nIndex As Integer
        Dim b1 As RadioButton = CType(sender, RadioButton)

        If b1.Name = "" Or Not b1.Checked Then Exit Sub

        '------------------------------------------------------------------------------------
        nIndex = getIndex(b1.Name)

        If bMeMeto Then
            If DataGridView_1.DataSource IsNot Nothing Then
                agregarEstiloGrid_Titulos(DataGridView_1)
            End If

            bHayCambios = True
            DaButi()
            generaGrafico()
        End If

    End Sub

    ''' <summary>
    ''' Switches the layout between equation and point modes as iniFormu does, attaching the context
    ''' menu to the grid only in points mode, then flags the change and rebuilds the chart.
    ''' </summary>
    Private Sub optCurva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCurva_1.CheckedChanged, optCurva_2.CheckedChanged
        Dim nIndex As Integer
        Dim b1 As RadioButton = CType(sender, RadioButton)

        If b1.Name = "" Or Not b1.Checked Then Exit Sub

        '------------------------------------------------------------------------------------
        nIndex = getIndex(b1.Name)

        If bMeMeto Then

            DataGridView_1.ContextMenuStrip = Nothing
            If optCurva_1.Checked Then
                '----------------------------
                'Ecuación
                '----------------------------
                panParam.Height = 210
                panEcuacion.Visible = True
                grpAltura.Visible = False
                DataGridView_1.Visible = False
                picParametros.Visible = True
            Else
                '----------------------------
                'Puntos
                '----------------------------
                panParam.Height = 65
                panEcuacion.Visible = False
                grpAltura.Visible = True
                DataGridView_1.Visible = True
                picParametros.Visible = False
                DataGridView_1.ContextMenuStrip = mnuPop
            End If
            bHayCambios = True
            DaButi()
            generaGrafico()
        End If
    End Sub

    Private Sub picMapa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMapa.Click

    End Sub
    Private Sub picMapa_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDoubleClick

    End Sub
    ''' <summary>
    ''' A left click shows the hit-tested point as the canvas tooltip; an empty result clears it.
    ''' </summary>
    Private Sub picMapa_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseUp
        Dim ePunto As Point
        Dim sTexto As String

        ePunto.X = e.X
        ePunto.Y = e.Y
        If e.Button = Windows.Forms.MouseButtons.Left Then
            sTexto = queHeCazado(ePunto)
            elToolTip.SetToolTip(picMapa, sTexto)
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
        End If
    End Sub
    Private Sub picMapa_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMapa.Resize

    End Sub

    Private Sub txtDatos_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_0.GotFocus, txtDatos_1.GotFocus, txtDatos_2.GotFocus

    End Sub
    ''' <summary>
    ''' Enter applies the typed coefficient at once and re-enables bMeMeto, which typing had
    ''' cleared.
    ''' </summary>
    Private Sub txtDatos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_0.KeyDown, txtDatos_1.KeyDown, txtDatos_2.KeyDown
        '-----------------------------------------------------------------------------------------------------
        'Acepta introducción de valores o paso a la siguiente casilla
        '-----------------------------------------------------------------------------------------------------
        If e.KeyCode = Keys.Enter Then
            bMeMeto = True
            Dim b1 As TextBox = CType(sender, TextBox)
            Dim nIndex As Integer

            nIndex = getIndex(b1.Name)
            sacaDatosDesdeText(nIndex, b1.Text)

        End If

    End Sub
    ''' <summary>
    ''' Typing a printable character (code 32 or more) clears bMeMeto so TextChanged does not apply
    ''' each keystroke; the value is applied on Enter or LostFocus. Control keys such as Backspace
    ''' (8) skip the filter.
    ''' </summary>
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_0.KeyPress, txtDatos_1.KeyPress, txtDatos_2.KeyPress
        Dim b1 As TextBox = CType(sender, TextBox)
        Dim nIndex, nKeyCode As Integer

        nIndex = getIndex(b1.Name)
        '------------------------------------------------------
        nKeyCode = AscW(e.KeyChar)
        If nKeyCode >= 32 Then
            bMeMeto = False      'Localiza que haya cambiado el valor del texto. No me importa Activar flag bHayCambios
            e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
        End If

    End Sub
    ''' <summary>
    ''' On leaving a coefficient box, an empty box becomes 0 and the value is applied only if it
    ''' differs from the stored coefficient.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus, txtDatos_1.LostFocus, txtDatos_2.LostFocus
        Dim bSeguir As Boolean
        Dim b1 As TextBox = CType(sender, TextBox)
        Dim nIndex As Integer


        bMeMeto = True

        nIndex = getIndex(b1.Name)
        bSeguir = False

        ' With bMeMeto already True, this assignment also raises txtDatos_TextChanged, which
        ' applies the 0.
        If b1.Text = "" Then b1.Text = "0"

        Select Case nIndex
            Case 0
                bSeguir = Not nAAA = b1.Text.ToNumber
            Case 1
                bSeguir = Not nBBB = b1.Text.ToNumber
            Case 2
                bSeguir = Not nCCC = b1.Text.ToNumber
        End Select

        If bSeguir Then
            sacaDatosDesdeText(nIndex, b1.Text)
        End If

    End Sub
    ''' <summary>
    ''' Applies text set by code, such as the spin buttons and the timer, once bMeMeto is True;
    ''' typing clears bMeMeto, so keystrokes do not come through here.
    ''' </summary>
    Private Sub txtDatos_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.TextChanged, txtDatos_1.TextChanged, txtDatos_2.TextChanged
        Dim b1 As TextBox = CType(sender, TextBox)
        Dim nIndex As Integer

        If bMeMeto Then
            nIndex = getIndex(b1.Name)
            sacaDatosDesdeText(nIndex, b1.Text)
        End If

    End Sub

    Private Sub txtInc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInc_0.KeyPress, txtInc_1.KeyPress, txtInc_2.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub
    ''' <summary>
    ''' Clamps the increment to 1..100 percent and stores it for the matching coefficient: 250
    ''' becomes 100, empty or non-numeric text becomes 1.
    ''' </summary>
    Private Sub txtInc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInc_0.LostFocus, txtInc_1.LostFocus, txtInc_2.LostFocus
        Dim b1 As TextBox = CType(sender, TextBox)
        Dim nIndex, nVal As Integer
        nIndex = getIndex(b1.Name)

        nVal = If(IsNumeric(b1.Text), CType(b1.Text, Integer), 0)
        nVal = fMax(1, fMin(nVal, 100))
        b1.Text = CStr(nVal)

        aIncr(nIndex) = nVal

    End Sub
    Private Sub txtInc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInc_0.TextChanged, txtInc_1.TextChanged, txtInc_2.TextChanged
    End Sub
#End Region

    ''' <summary>
    ''' Repeats the step while a spin button is held, multiplying by 1 ± aIncr/100 each tick, so the
    ''' steps compound: 200 at 10 % up gives 220, then 242.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim nVal As Single
        Dim txt1 As TextBox = oControlTexto(numControl)

        nVal = If(IsNumeric(txt1.Text), CType(txt1.Text, Single), 0)
        txt1.Text = fFormatoLimitado(CSng(nVal * (1 + (nFactor * aIncr(numControl)) / 100)), 5, True)
    End Sub

End Class
