' Dialog that compares one time series with other series of the same time step, for three modes
' selected by nOpc: 5 (one regression per series), 6 (a single regression over all series) and 7
' (point completion from one series). Load fills the checked list with candidate series and builds
' a one-table DataSet whose columns depend on the mode. Date changes, the chkDatos_1 box or
' cmdAccion run llenaTabla, which regroups the input series over the rounded date range into
' _laSerieOut and fills the grid from the comparison routine. DaButi then decides whether Aceptar
' is enabled. The caller reads SerieOut, the dates, LaLista and the public coefficient arrays
' after the dialog closes.
Imports funGene.funDeclara
Imports funGene.funCadenas
Imports funGene.funCtrl
Imports funGene.funEstadis
Imports funGene.funMisce
Imports funGene.funMates
Imports funGene.funTiempo
Imports funGene.funExtensiones
Imports funCad = funGene.funCadenas ' alias
Imports System.Globalization
Imports System.Threading
Imports System.Resources


Public Class frmCompRegSim

    ''' <summary>
    ''' Opcion becomes nOpc and picks the mode (5, 6 or 7); it must be set here because Load,
    ''' Establecer_Idioma and crearDataSet all branch on it.
    ''' </summary>
    Public Sub New(ByVal Opcion As Byte, ByVal eseProyecto As ITratamientoTempo, _
                   ByVal esaSerie As clsSerieDatosTempo, ByVal listaSeries As ArrayList)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        nOpc = Opcion

        _miProyecto = eseProyecto
        _laSerieIn = esaSerie
        ' The output starts as the same object as the input, so SerieOut, FechaInicio and
        ' FechaFinal return the input series until llenaTabla or Aceptar regroups it.
        _laSerieOut = esaSerie
        _listaSerie = listaSeries

    End Sub

    ''' <summary>
    ''' Exposes the state of chkDatos_2 to the caller; nothing on this form reads it.
    ''' </summary>
    Public ReadOnly Property SinNegativos() As Boolean
        Get
            SinNegativos = chkDatos_2.Checked
        End Get
    End Property

    ''' <summary>
    ''' The list of checked series objects from the last llenaTabla that had at least one item
    ''' checked. It is Nothing until then.
    ''' </summary>
    Public ReadOnly Property LaLista() As ArrayList
        Get
            LaLista = esaLista
        End Get
    End Property
    ''' <summary>
    ''' Filled by llenaTabla and read by the caller, with a layout that depends on the mode. In mode
    ''' 5 they are indexed 1..NN per series (R2, B, AA). In mode 6, B(1) is the value shown in
    ''' lblDato_6 and B(2..NN+1) hold the per-series values, while AA is sized to the output series'
    ''' data count.
    ''' </summary>
    Public B(), AA(), R2() As Single
    ''' <summary>
    ''' Mode 5 only: ORD(i) is the 1-based position in esaLista of the series shown in grid row i,
    ''' so rows come out in the order the comparison routine sets.
    ''' </summary>
    Public ORD() As Integer
    ''' <summary>
    ''' Both date properties come from _laSerieOut, so after Aceptar they are the rounded bounds
    ''' used for the regrouping.
    ''' </summary>
    Public ReadOnly Property FechaInicio() As Date
        Get
            FechaInicio = _laSerieOut.FechaInicio
        End Get
    End Property

    Public ReadOnly Property FechaFinal() As Date
        Get
            FechaFinal = _laSerieOut.FechaFinal
        End Get
    End Property

    Public ReadOnly Property SerieOut() As clsSerieDatosTempo
        Get
            SerieOut = _laSerieOut
        End Get
    End Property

    ''' <summary>
    ''' Loads all captions from the form's resources in the library language. The grid header
    ''' strings sRotu1..4 are replaced here too, so this must run before agregarEstiloDataGrid
    ''' builds the column headers.
    ''' </summary>
    Private Sub Establecer_Idioma()

        Try
            With Me
                BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
                BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
                lblFecha_1.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
                lblFecha_2.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst
                btnSel_1.Text = APLI_GENE_ITEM_SELEC_TODO
                btnSel_0.Text = APLI_GENE_ITEM_SELEC_NADA


                Dim sTitulo As String
                Dim miResource As New ResourceManager(GetType(frmCompRegSim))
                ' The UI culture is switched before any GetString call, so every lookup resolves
                ' in IdiomaDeLaLibreria.
                Thread.CurrentThread.CurrentUICulture = New CultureInfo(IdiomaDeLaLibreria)

                ' The window title depends on the mode; any value outside 5..7 leaves the title
                ' empty.
                Select Case nOpc
                    Case 5 : sTitulo = miResource.GetString("titulo5")
                    Case 6 : sTitulo = miResource.GetString("titulo6")
                    Case 7 : sTitulo = miResource.GetString("titulo7")
                    Case Else : sTitulo = ""
                End Select

                .Text = sTitulo
                .lblRotulo_0.Text = miResource.GetString("rotulo0")
                .lblRotulo_1.Text = miResource.GetString("rotulo1")
                .lblRotulo_2.Text = miResource.GetString("rotulo2")
                .lblRotulo_3.Text = miResource.GetString("rotulo3")
                .lblRotulo_4.Text = miResource.GetString("rotulo4")
                .lblRotulo_6.Text = miResource.GetString("rotulo6")

                sRotu1 = miResource.GetString("rotu1")
                sRotu2 = miResource.GetString("rotu2")
                sRotu3 = miResource.GetString("rotu3")
                sRotu4 = miResource.GetString("rotu4")

                ' Mode 7 uses a different first note from modes 5 and 6.
                If nOpc <> 7 Then
                    .lblNota_1.Text = miResource.GetString("nota1_1")
                Else
                    .lblNota_1.Text = miResource.GetString("nota1_3")
                End If

                .lblNota_2.Text = miResource.GetString("nota2")
                .GroupBox1.Text = miResource.GetString("grupo1")
                .chkDatos_1.Text = miResource.GetString("chk1")
                .chkDatos_2.Text = miResource.GetString("chk2")

                .GroupBox2.Text = miResource.GetString("grupo2")
            End With

        Catch
            ' If any lookup fails, captions set before the failure stay, the later ones keep their
            ' designer text, and idiomaError handles the report.
            idiomaError(IdiomaDeLaLibreria)

        End Try
    End Sub


#Region "DataSet"
    ''' <summary>
    ''' Hold the single table "Series" that DataGrid_1 is bound to; llenaTabla clears and refills
    ''' this same table instead of replacing it, so the binding stays valid.
    ''' </summary>
    Private miDataSet As DataSet = Nothing
    Private miTablaSeries As DataTable = Nothing

    ''' <summary>
    ''' Builds the table schema for the current mode: 7 columns for mode 5, 2 for mode 6 and 4 for
    ''' mode 7. The column names must match the mapping names used in agregarEstiloDataGrid and the
    ''' Item keys written in llenaTabla.
    ''' </summary>
    Private Sub crearDataSet()

        ' creación de la estructura de la tabla del DataSet
        miDataSet = New DataSet("MiDataSet")
        ' The table is named after the grid's Tag, so Load must assign DataGrid_1.Tag before
        ' calling this; the binding in actualizaTabla looks the table up by the same name.
        miTablaSeries = New DataTable(DataGrid_1.Tag.ToString)
        Dim column As DataColumn

        Select Case nOpc
            Case 5 'Regresión lineal
                ' Columnas de la tabla
                ' 1.- Columna Serie 
                column = New DataColumn("Serie", GetType(String))
                miTablaSeries.Columns.Add(column)
                column = Nothing

                ' 2.- Columna R2
                column = New DataColumn("R2", GetType(Single))
                miTablaSeries.Columns.Add(column)
                column = Nothing

                ' 3.- Columna b
                column = New DataColumn("b", GetType(Single))
                miTablaSeries.Columns.Add(column)
                column = Nothing

                ' 4.- Columna a
                column = New DataColumn("a", GetType(Single))
                miTablaSeries.Columns.Add(column)
                column = Nothing

                ' 5.- Columna Datos comun
                column = New DataColumn("Dat_comun", GetType(Integer))
                miTablaSeries.Columns.Add(column)
                column = Nothing

                ' 6.- Columna Datos comple
                column = New DataColumn("Dat_comple", GetType(Integer))
                miTablaSeries.Columns.Add(column)
                column = Nothing

                ' 7.- Columna Datos_res
                column = New DataColumn("Dat_res", GetType(Integer))
                miTablaSeries.Columns.Add(column)
                column = Nothing

            Case 6 'Regresión múltiple
                ' Columnas de la tabla
                ' 1.- Columna Serie 
                column = New DataColumn("Serie", GetType(String))
                miTablaSeries.Columns.Add(column)
                column = Nothing

                ' 2.- Columna b
                column = New DataColumn("b", GetType(Single))
                miTablaSeries.Columns.Add(column)
                column = Nothing

            Case 7 'Completado puntual
                ' Columnas de la tabla
                ' 1.- Columna Serie 
                column = New DataColumn("Serie", GetType(String))
                miTablaSeries.Columns.Add(column)
                column = Nothing

                ' 2.- Columna Datos comun
                column = New DataColumn("Dat_comun", GetType(Integer))
                miTablaSeries.Columns.Add(column)
                column = Nothing

                ' 3.- Columna Datos comple
                column = New DataColumn("Dat_comple", GetType(Integer))
                miTablaSeries.Columns.Add(column)
                column = Nothing

                ' 4.- Columna Datos_res
                column = New DataColumn("Dat_res", GetType(Integer))
                miTablaSeries.Columns.Add(column)
                column = Nothing
        End Select

        ' Incorporación de la tabla al DataSet
        miDataSet.Tables.Add(miTablaSeries)

    End Sub

#End Region


#Region "DataBind"
    ''' <summary>
    ''' Binds the grid to the DataSet table whose name is in the grid's Tag, then applies the column
    ''' styles. Binding must come first, since the table style maps onto that table name.
    ''' </summary>
    Private Sub actualizaTabla(ByVal Grid As braraZo.ctlDataGrid)

        '--------------------------------------------------------------------------------
        ' DataBinding
        '  * Inicialmente el DataGrid está asociado al DataSet. 
        '  * Llamamos al primer método que asocia los datos a las columnas
        '  * mediante ColumnStyle.MappingName = "nombre de la propiedad"
        '  * Finalmente llamamos al segundo método que asocia las tablas al estilo de columnas de datos
        '--------------------------------------------------------------------------------
        Dim nombreTabla As String = CType(Grid.Tag, String)
        Grid.SetDataBinding(miDataSet, nombreTabla)
        agregarEstiloDataGrid(Grid)

    End Sub

    ''' <summary>
    ''' Resets the grid's look and adds one table style, with one text column per data column of the
    ''' current mode. Each column is read-only. Numeric coefficients are formatted "0.000", and
    ''' headers come from the localized sRotu strings.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As braraZo.ctlDataGrid)

        '--------------------------------------------------------------------------------
        ' Style DataGrid
        ' Asocia una columna (DataGridTextBoxColumn) con un campo de la tabla del DataSet
        '--------------------------------------------------------------------------------
        Dim miEstilo As braraZo.ctlDataGridTextBoxColumn
        Dim col As DataColumn
        Dim ts As braraZo.ctlDataGridTableStyle
        Dim dt As DataTable
        ' The style is keyed by this name. If it is not DataGrid_1's Tag, an empty style with no
        ' columns is still added.
        Dim sNomTabla As String = Grid.Tag.ToString

        ' Buscar la tabla correspondiente
        dt = miTablaSeries

        ' Limpiamos los estilos del grid
        With Grid
            ' TableStyles is cleared first so that calling this again does not stack duplicate
            ' styles for the same table.
            With CType(Grid, DataGrid)
                .TableStyles.Clear()
                .CaptionVisible = False                 'Mostrar título del grid
                .AllowNavigation = False
            End With
            .AllowColResize = False
            .AllowRowResize = False
            .AllowSelect = False

            CType(Grid, DataGrid).AllowSorting = False
            CType(Grid, DataGrid).AlternatingBackColor = Color.FromArgb(255, 236, 255, 221)
            .MultiSelect = False
            CType(Grid, DataGrid).PreferredRowHeight = 16
            CType(Grid, DataGrid).ReadOnly = True
            CType(Grid, DataGrid).RowHeaderWidth = 15
            CType(Grid, DataGrid).ColumnHeadersVisible = True   'Mostrar cabeceras con nombre de campos
            ' The two header rows let CortaCadena split the longer localized headers onto a second
            ' line.
            .NumFilasTitulo = 2                                 'Dos filas para cabeceras
            .HayColSel = False
            .Titulo_Color1 = Color.LightSeaGreen
            .Titulo_Color2 = Color.FromArgb(255, 221, 236, 254)
            CType(Grid, DataGrid).HeaderForeColor = Color.DarkBlue
        End With

        ' A table style only applies when its mapping name equals the bound table name, here taken
        ' from the Tag.
        ts = New braraZo.ctlDataGridTableStyle(Grid, sNomTabla)
        With ts

        End With

        ' Columns are added in the same order crearDataSet created them for each mode, so the
        ' visible order matches the schema.
        If sNomTabla = DataGrid_1.Tag.ToString Then

            Select Case nOpc

                Case 5   'Regresión lineal

                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 2.- Establece la columna 'Serie' 
                    col = dt.Columns("Serie")

                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Left
                        ' Only this column is left-aligned and 110 wide, because it holds the
                        ' series name; the count columns are 75 and the coefficient columns 60.
                        .HeaderText = CortaCadena(sRotu1, 12, 100, "|")
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        .Width = 110
                    End With
                    ts.GridColumnStyles.Add(miEstilo)

                    miEstilo = Nothing

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 3.- Establece la columna 'R2'
                    col = dt.Columns("R2")

                    ' Añade columna
                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Right
                        .HeaderText = "R²"
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        CType(miEstilo, DataGridTextBoxColumn).Format = "0.000"
                        .Width = 60
                    End With

                    ts.GridColumnStyles.Add(miEstilo)
                    miEstilo = Nothing

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 4.- Establece la columna 'b'
                    col = dt.Columns("b")

                    ' Añade columna
                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Right
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        CType(miEstilo, DataGridTextBoxColumn).Format = "0.000"
                        .Width = 60
                    End With

                    ts.GridColumnStyles.Add(miEstilo)
                    miEstilo = Nothing

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 5.- Establece la columna 'a'
                    col = dt.Columns("a")

                    ' Añade columna
                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Right
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        CType(miEstilo, DataGridTextBoxColumn).Format = "0.000"
                        .Width = 60
                    End With

                    ts.GridColumnStyles.Add(miEstilo)
                    miEstilo = Nothing

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 6.- Establece la columna 'Dat_comun'
                    col = dt.Columns("Dat_comun")

                    ' Añade columna
                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Right
                        .HeaderText = CortaCadena(sRotu2, 12, 100, "|")
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        .Width = 75
                    End With

                    ts.GridColumnStyles.Add(miEstilo)
                    miEstilo = Nothing


                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 7.- Establece la columna 'Dat_comple'
                    col = dt.Columns("Dat_comple")

                    ' Añade columna
                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Right
                        .HeaderText = CortaCadena(sRotu3, 12, 100, "|")
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        .Width = 75
                    End With
                    ts.GridColumnStyles.Add(miEstilo)
                    miEstilo = Nothing

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 8.- Establece la columna 'Dat_res'
                    col = dt.Columns("Dat_res")

                    ' Añade columna
                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Right
                        .HeaderText = CortaCadena(sRotu4, 12, 100, "|")
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        .Width = 75
                    End With
                    ts.GridColumnStyles.Add(miEstilo)
                    miEstilo = Nothing

                ' Mode 6 shows only the series name and its coefficient, matching the two columns
                ' created for it.
                Case 6   'Regresión multiple
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 2.- Establece la columna 'Serie' 
                    col = dt.Columns("Serie")

                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Left
                        .HeaderText = CortaCadena(sRotu1, 12, 100, "|")
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        .Width = 110
                    End With
                    ts.GridColumnStyles.Add(miEstilo)
                    miEstilo = Nothing

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 4.- Establece la columna 'b'
                    col = dt.Columns("b")

                    ' Añade columna
                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Right
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        CType(miEstilo, DataGridTextBoxColumn).Format = "0.000"
                        .Width = 60
                    End With

                    ts.GridColumnStyles.Add(miEstilo)
                    miEstilo = Nothing

                ' Mode 7 has no coefficient columns; its single row holds counts only.
                Case 7
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 2.- Establece la columna 'Serie' 
                    col = dt.Columns("Serie")

                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Left
                        .HeaderText = CortaCadena(sRotu1, 12, 100, "|")
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        .Width = 110
                    End With
                    ts.GridColumnStyles.Add(miEstilo)
                    miEstilo = Nothing

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 6.- Establece la columna 'Dat_comun'
                    col = dt.Columns("Dat_comun")

                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Right
                        .HeaderText = CortaCadena(sRotu2, 12, 100, "|")
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        .Width = 75
                    End With

                    ts.GridColumnStyles.Add(miEstilo)
                    miEstilo = Nothing


                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 7.- Establece la columna 'Dat_comple'
                    col = dt.Columns("Dat_comple")

                    ' Añade columna
                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Right
                        .HeaderText = CortaCadena(sRotu3, 12, 100, "|")
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        .Width = 75
                    End With
                    ts.GridColumnStyles.Add(miEstilo)
                    miEstilo = Nothing

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' 8.- Establece la columna 'Dat_res'
                    col = dt.Columns("Dat_res")

                    ' Añade columna
                    miEstilo = New braraZo.ctlDataGridTextBoxColumn(ts, col.ColumnName)
                    With miEstilo
                        .Alignment = HorizontalAlignment.Right
                        .HeaderText = CortaCadena(sRotu4, 12, 100, "|")
                        CType(miEstilo, DataGridTextBoxColumn).ReadOnly = True
                        .Width = 75
                    End With
                    ts.GridColumnStyles.Add(miEstilo)
                    miEstilo = Nothing
            End Select
        End If
        ' The style is added after all column styles are in place, so the grid picks up the full
        ' layout at once.
        Grid.TableStyles.Add(ts)

    End Sub
#End Region

#Region "Variables a nivel de clase"
    ''' <summary>
    ''' Stays False through Load, so the ValueChanged events raised when Load sets MinDate, MaxDate
    ''' and Value do not run llenaTabla before the table exists.
    ''' </summary>
    Private bMeMeto As Boolean  'Para eventos de edición
    ''' <summary>
    ''' Set by both button paths. FormClosing uses it to tell a close through Aceptar or Cancel from
    ''' a close through the window frame.
    ''' </summary>
    Private bCerrarForm As Boolean
    ''' <summary>
    ''' Defaults to mode 5, but the constructor always overwrites it.
    ''' </summary>
    Private nOpc As Byte = 5
    ''' <summary>
    ''' Default grid headers, used only if Establecer_Idioma does not replace them.
    ''' </summary>
    Private sRotu1 As String = "Series que completan"
    Private sRotu2 As String = "Datos comunes"
    Private sRotu3 As String = "Datos completados"
    Private sRotu4 As String = "Datos que quedan"

    Private _miProyecto As ITratamientoTempo
    Private _laSerieIn As clsSerieDatosTempo
    ''' <summary>
    ''' The regrouped series over the chosen dates; the caller reads it through SerieOut.
    ''' </summary>
    Private _laSerieOut As clsSerieDatosTempo = Nothing
    Private _listaSerie As ArrayList
    ''' <summary>
    ''' Rebuilt on every llenaTabla with checked items, so it always reflects the checks at the last
    ''' table fill, not the current ones.
    ''' </summary>
    Private esaLista As ArrayList
#End Region

#Region "Procedimientos que usan las clases"

    ''' <summary>
    ''' Enables Aceptar and shows lblNota_2 only when every condition holds. The start date must be
    ''' before the end date, nOpc must pass the InterCerrado check against 5 and 7, the table must
    ''' have rows, candidate series must exist, at least one series must be checked, and lblDato_4
    ''' must show a positive count. It returns the same flag.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim nButi As Boolean
        Dim i As Integer

        nButi = True
        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then nButi = False
        ' Each later test runs only while nButi is still True, so the first failing condition
        ' decides the result.
        If nButi Then If Not InterCerrado(5, nOpc, 7) Then nButi = False
        If nButi Then If miTablaSeries Is Nothing OrElse _
            miTablaSeries.Rows.Count <= 0 Then nButi = False
        If nButi Then If _listaSerie Is Nothing OrElse _
                 _listaSerie.Count <= 0 Then nButi = False

        ' Checking or unchecking items only reruns this check, not llenaTabla. The table rows,
        ' which this function requires, reflect the checks at the last fill.
        If nButi Then If ListBox1.CheckedIndices.Count <= 0 Then nButi = False
        ' Mode 7 compares against a single series. This pruning runs even when validation has
        ' already failed: with items 2 and 5 checked, item 2 is kept and every item after it is
        ' unchecked.
        If nOpc = 7 Then
            If ListBox1.CheckedIndices.Count > 1 Then
                Dim nPri As Integer
                For i = 0 To ListBox1.Items.Count - 1
                    If ListBox1.GetItemChecked(i) Then
                        nPri = i
                        Exit For
                    End If
                Next i
                For i = nPri + 1 To ListBox1.Items.Count - 1
                    ListBox1.SetItemCheckState(i, CheckState.Unchecked)
                Next i
            End If
        End If
        If nButi Then
            ' lblDato_4 holds the count set by llenaTabla: the sum of completed data in mode 5, or
            ' nDatos in modes 6 and 7. It is cleared to "" at the start of each fill, so a failed
            ' comparison leaves Aceptar disabled.
            If lblDato_4.Text = "" OrElse Not (lblDato_4.Text.ToNumber > 0) Then
                nButi = False
            End If
        End If
        BAceptar_1.Enabled = nButi
        lblNota_2.Visible = nButi
        DaButi = nButi
    End Function

#End Region

#Region "Procedimientos de rutina del sistema NO tocar"
    ''' <summary>
    ''' Shared handler for both buttons. Index 1 accepts: it validates, regroups the series over the
    ''' rounded dates and returns OK. Any other index returns Cancel. Both paths set bCerrarForm and
    ''' hide the form rather than closing it.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim nIndex As Integer
        Dim Boton As Button = CType(sender, Button)
        Dim nButi As Boolean
        Dim d0, d1 As Date

        ' The button index comes from its name through getIndex; 1 is Aceptar, as the branch
        ' comment says.
        nIndex = getIndex(Boton.Name)
        nButi = True

        d0 = DateTimePicker_1.Value
        d1 = DateTimePicker_2.Value

        If nIndex = 1 Then      'Aceptar
            nButi = DaButi()
            ' Repeats the date-order test from DaButi, but here it also warns the user.
            If d0 >= d1 Then
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                nButi = False
            End If
            ' Leaving through SAL_0 skips Me.Hide, so a failed validation keeps the dialog open
            ' for correction.
            If nButi = False Then GoTo SAL_0

            ' The start is rounded with the True flag and the end with False, the same pairing the
            ' date pickers and llenaTabla use.
            d0 = redondeaFecha(d0, _laSerieIn.TratamientoTemporal, True)
            d1 = redondeaFecha(d1, _laSerieIn.TratamientoTemporal, False)

            ' Regrouping again on accept means _laSerieOut always matches the final dates, even if
            ' the last llenaTabla skipped the regroup because the end was not after the start.
            _laSerieOut = funSeries.agrupaSerie(_laSerieIn, d0, d1, _laSerieIn.TratamientoTemporal, _laSerieIn.Intervalo)
            bCerrarForm = True
            DialogResult = Windows.Forms.DialogResult.OK
        Else    'Cancelar
            bCerrarForm = True
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' The form is hidden, not disposed, so the caller can still read SerieOut, LaLista and the
        ' public arrays.
        Me.Hide()
SAL_0:

    End Sub

    ''' <summary>
    ''' Index 1 checks every listed series and the other button unchecks them all. In mode 7 the
    ''' select-all button is disabled in Load, and DaButi would leave only the first item checked
    ''' anyway.
    ''' </summary>
    Private Sub btnSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnSel_1.Click, btnSel_0.Click
        Dim nTodo As CheckState
        Dim i As Integer
        Dim nIndex As Integer

        Dim Boton As Button = CType(sender, Button)
        nIndex = getIndex(Boton.Name)

        If nIndex = 1 Then
            nTodo = System.Windows.Forms.CheckState.Checked
        Else
            nTodo = System.Windows.Forms.CheckState.Unchecked
        End If
        For i = 0 To ListBox1.Items.Count - 1
            ListBox1.SetItemCheckState(i, nTodo)
        Next i

        ' Only the button state is refreshed; the table is not refilled until a date change,
        ' chkDatos_1 or cmdAccion.
        DaButi()

    End Sub

    ''' <summary>
    ''' In mode 5 this box's inverse is passed to comparaSerieConSeriesSim, so toggling it
    ''' recomputes the table.
    ''' </summary>
    Private Sub chkDatos_1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDatos_1.CheckedChanged
        llenaTabla()
    End Sub

    Private Sub cmdAccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccion.Click
        llenaTabla()
    End Sub

    ''' <summary>
    ''' Sets the grid tooltip to the series name of the current row. Only column 0 gives text; any
    ''' other column clears the tooltip.
    ''' </summary>
    Private Sub DataGrid_1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles DataGrid_1.CurrentCellChanged

        'Hay que añadir un tooltip al grid con ayuda para ver contenido de la celda
        ' en el caso que el texto sobresalga

        Dim sTexto As String
        Dim nFila As Integer
        Dim nCol As Integer

        nFila = DataGrid_1.CurrentCell.RowNumber
        nCol = DataGrid_1.CurrentCell.ColumnNumber

        If nFila >= 0 And nCol = 0 Then
            'Es posible que provoque error el utilizar un evento en el que estamos
            'cambiando el valor sobre el que estamos trabajando (quizás por eso comentaba
            'que más valdría utilizar el evento click)
            sTexto = DataGrid_1.Item(nFila, nCol).ToString
        Else
            sTexto = ""
        End If

        ToolTip1.SetToolTip(DataGrid_1, sTexto)


    End Sub

    ''' <summary>
    ''' Shows the text of the clicked cell as the grid tooltip. Clicks on headers or empty areas, or
    ''' any exception while reading the cell, give an empty tooltip.
    ''' </summary>
    Private Sub DataGrid_1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles DataGrid_1.MouseClick
        'Hay que añadir un tooltip al grid con ayuda para ver contenido de la celda
        ' en el caso que el texto sobresalga

        Dim sTexto As String = ""
        Dim hti As DataGrid.HitTestInfo

        Try
            ' *** Test the current screen coordinate to determine the row number.
            hti = Me.DataGrid_1.HitTest(e.X, e.Y)

            ' *** See if this is actually a row
            If hti.Type = DataGrid.HitTestType.Cell Then
                sTexto = DataGrid_1.Item(hti.Row, hti.Column).ToString
            End If
        Catch ex As Exception
            ' *** Out of range display an empty tooltip
            sTexto = ""
        End Try

        ' *** Set the tooltip
        ToolTip1.SetToolTip(DataGrid_1, sTexto)

    End Sub
    Private Sub DataGrid_1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles DataGrid_1.MouseMove
        'Hay que añadir un tooltip al grid con ayuda para ver contenido de la celda
        ' en el caso que el texto sobresalga

    End Sub

    ''' <summary>
    ''' When a date picker loses focus, its value is rounded to the series' time step: index 1 is
    ''' the start and uses True, the other is the end. Then the bad-data count and the table are
    ''' refreshed.
    ''' </summary>
    Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus
        Dim esaFecha As Date
        Dim nIndex As Integer
        Dim Campo As DateTimePicker = CType(sender, DateTimePicker)

        nIndex = getIndex(Campo.Name)
        esaFecha = Campo.Value

        ' Assigning a rounded value raises ValueChanged, which after Load also runs llenaTabla, so
        ' the table can be refilled twice for one edit.
        Campo.Value = redondeaFecha(esaFecha, _laSerieIn.TratamientoTemporal, ((nIndex = 1)))

        ' Counts the bad values of the input series between the two picker dates; this replaces
        ' the whole-series count shown at Load.
        lblDato_2.Text = _
            _laSerieIn.obtenerNumeroDatosMalos(DateTimePicker_1.Value, DateTimePicker_2.Value).ToString

        llenaTabla()

    End Sub

    ''' <summary>
    ''' Live refresh while the dates change, active only after Load sets bMeMeto. llenaTabla rounds
    ''' the dates itself, so unrounded picker values are handled there.
    ''' </summary>
    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles DateTimePicker_1.ValueChanged, DateTimePicker_2.ValueChanged
        If bMeMeto Then

            lblDato_2.Text = _
                _laSerieIn.obtenerNumeroDatosMalos(DateTimePicker_1.Value, DateTimePicker_2.Value).ToString

            llenaTabla()
        End If
    End Sub

    ''' <summary>
    ''' Closing through the window frame runs the Cancel path, so the caller gets DialogResult
    ''' Cancel instead of an unset result.
    ''' </summary>
    Private Sub frmCompRegSim_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bCerrarForm = False Then
            BAceptar_Click(BAceptar_0, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Prepares the dialog for the mode: language, position, the visible formula picture and
    ''' labels, date limits, the candidate list, and the grid schema and binding. It enables live
    ''' refresh last and finishes with the first DaButi check.
    ''' </summary>
    Private Sub frmCompRegSim_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim d0, d1 As Date

        ' The pickers allow the union of the project's and the series' date spans.
        d0 = fMin(_miProyecto.FechaInicio, _laSerieIn.FechaInicio)
        d1 = fMax(_miProyecto.FechaFinal, _laSerieIn.FechaFinal)

        Establecer_Idioma()

        With Me
            ' Only the location is changed (BoundsSpecified.Location), centering the form on the
            ' primary screen while the zero width and height are ignored.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - .Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - .Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With

        ' All three formula pictures share picFormu_5's place, and only the one for the current
        ' mode is shown.
        picFormu_6.Location = picFormu_5.Location
        picFormu_7.Location = picFormu_5.Location

        picFormu_5.Visible = (nOpc = 5)
        picFormu_6.Visible = (nOpc = 6)
        picFormu_7.Visible = (nOpc = 7)

        lblRotulo_5.Visible = (nOpc = 6)
        lblDato_5.Visible = (nOpc = 6)
        lblRotulo_6.Visible = (nOpc = 6)
        lblDato_6.Visible = (nOpc = 6)

        ' Select-all is disabled in mode 7 because only one series can be compared there.
        btnSel_1.Enabled = (nOpc <> 7)

        Select Case nOpc
            Case 5 'Regresión lineal
            Case 6 'Regresión múltiple
                chkDatos_1.Visible = False
                chkDatos_1.Top = 35

            Case 7
                chkDatos_1.Visible = False
                chkDatos_1.Top = 35
        End Select

        txtDatos_0.ReadOnly = True

        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        ' The display format follows the series' time treatment, matching the rounding applied in
        ' the date handlers.
        DateTimePicker_1.CustomFormat = formatoFecha(_laSerieIn.TratamientoTemporal)
        DateTimePicker_1.MinDate = d0
        DateTimePicker_1.MaxDate = d1
        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_laSerieIn.TratamientoTemporal)
        DateTimePicker_2.MinDate = d0
        DateTimePicker_2.MaxDate = d1
        ' The pickers start on the input series' own span, which is always within the
        ' MinDate..MaxDate union set above.
        DateTimePicker_1.Value = _laSerieIn.FechaInicio
        DateTimePicker_2.Value = _laSerieIn.FechaFinal

        txtDatos_0.Text = _laSerieIn.Nombre
        ' The initial bad-data count covers the whole series; after the first date edit it covers
        ' only the chosen range.
        lblDato_2.Text = (_laSerieIn.NumeroDatos - _laSerieIn.NumeroDatosBuenos).ToString

        ListBox1.Items.Clear()
        ' Candidates are every other series in the list, compared by reference, that has the same
        ' TratamientoTemporal. Each is wrapped with its name for display, and llenaTabla later
        ' takes the series back from oDato. Every item starts unchecked.
        If Not _laSerieIn Is Nothing AndAlso _
           Not _listaSerie Is Nothing AndAlso _
           _listaSerie.Count > 0 Then

            Dim esaSerie As clsSerieDatosTempo
            For Each esaSerie In _listaSerie
                If esaSerie IsNot _laSerieIn AndAlso esaSerie.TratamientoTemporal = _laSerieIn.TratamientoTemporal Then
                    ListBox1.Items.Add(New vTipoDuploObjeto(esaSerie, esaSerie.Nombre), False)
                End If
            Next
        End If

        ToolTip1.SetToolTip(DataGrid_1, "")
        DataGrid_1.CaptionVisible = False
        ' The Tag must be set before crearDataSet and actualizaTabla, which both use it as the
        ' table name.
        DataGrid_1.Tag = "Series"

        crearDataSet()
        actualizaTabla(DataGrid_1)

        cmdAccion.Enabled = True

        ' Set only after all picker values are assigned, so the ValueChanged events raised above
        ' did not touch the table.
        bMeMeto = True

        ' With nothing checked and an empty table, this first check always leaves Aceptar
        ' disabled.
        DaButi()

    End Sub

    ''' <summary>
    ''' Kept as a handler so the Aceptar state, and the single-check rule in mode 7, follow the
    ''' user's checks.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        DaButi()
    End Sub
#End Region

    ''' <summary>
    ''' Recomputes the grid for the current dates and checked series. It clears the table and result
    ''' labels, regroups _laSerieOut when the dates changed, and collects the checked series into
    ''' esaLista. It then runs the mode's comparison routine and writes one row per series (modes 5
    ''' and 6) or one row (mode 7), and ends by rechecking DaButi.
    ''' </summary>
    Private Sub llenaTabla()
        ' para rellenar la Tabla y el dataGrid

        Static dDesde As Date
        ' Static, so they keep the rounded dates from the previous call across calls; the regroup
        ' is skipped when both pickers still hold those values.
        Static dHasta As Date
        Dim i As Integer
        Dim nDatos, NN As Integer
        Dim nPFA, nPFS As Single
        Dim nComun, nResto As Integer
        Dim vItem As vTipoDuploObjeto

        ' Everything is cleared first, so an empty selection or a failed comparison leaves an
        ' empty grid and an empty lblDato_4, which disables Aceptar.
        miTablaSeries.Clear()
        lblDato_4.Text = ""
        lblDato_5.Text = ""
        lblDato_6.Text = ""
        If ListBox1.CheckedIndices.Count > 0 Then

            ' The raw picker values are compared with the stored rounded ones. Because LostFocus
            ' rounds the pickers, they usually match after an edit ends.
            If dDesde <> DateTimePicker_1.Value Or dHasta <> DateTimePicker_2.Value Then
                dDesde = redondeaFecha(DateTimePicker_1.Value, _laSerieIn.TratamientoTemporal, True)
                dHasta = redondeaFecha(DateTimePicker_2.Value, _laSerieIn.TratamientoTemporal, False)
                ' If the rounded end is not after the start, _laSerieOut keeps its previous value,
                ' which is the input series on the first call.
                If dHasta > dDesde Then
                    _laSerieOut = funSeries.agrupaSerie(_laSerieIn, dDesde, dHasta, _laSerieIn.TratamientoTemporal, _laSerieIn.Intervalo)
                End If
            End If

            ' Series are collected in list order, so position k in esaLista is the k-th checked
            ' item; mode 5 relies on this through ORD.
            esaLista = New ArrayList
            For Each i In ListBox1.CheckedIndices
                vItem = DirectCast(ListBox1.Items(i), vTipoDuploObjeto)
                esaLista.Add(vItem.oDato)
            Next
            Dim fila As DataRow
            ' NN sizes the per-series arrays below, and nDatosOut sizes AA in mode 6.
            NN = esaLista.Count
            Dim nDatosOut As Integer = _laSerieOut.NumeroDatos

            Select Case nOpc
                Case 5
                    ' These arrays run 0..NN but only 1..NN are used, so a row index i matches the
                    ' 1-based series positions in ORD.
                    ReDim B(NN), AA(NN), R2(NN), ORD(NN)
                    Dim nDatosN0(NN), nDatosN1(NN), nDatosN3(NN) As Integer
                    ' The inverse of chkDatos_1 is passed as a flag; when the routine returns
                    ' False, no rows are added and the labels stay empty.
                    If comparaSerieConSeriesSim(_laSerieOut, esaLista, Not chkDatos_1.Checked, ORD, R2, B, AA, nDatosN0, nDatosN1, nDatosN3) Then

                        Dim nDatComu As Integer = 0
                        For i = 1 To NN
                            fila = miTablaSeries.NewRow
                            With fila
                                ' ORD(i) is 1-based, hence the -1 for the 0-based ArrayList. For
                                ' example, with ORD = (_,3,1,2), row 1 shows the third checked
                                ' series and that series' R2, B and AA.
                                .Item("Serie") = CType(esaLista.Item(ORD(i) - 1), clsSerieDatosTempo).Nombre
                                .Item("R2") = R2(ORD(i))
                                .Item("b") = B(ORD(i))
                                .Item("a") = AA(ORD(i))
                                .Item("Dat_comun") = nDatosN0(ORD(i))
                                .Item("Dat_comple") = nDatosN1(ORD(i))
                                .Item("Dat_res") = nDatosN3(ORD(i))
                            End With

                            miTablaSeries.Rows.Add(fila)
                            fila = Nothing
                            ' Sums the per-series completed counts over all rows; for counts 10, 4
                            ' and 0 the label shows 14.
                            nDatComu = nDatComu + nDatosN1(ORD(i))
                        Next

                        lblDato_4.Text = nDatComu.ToString

                    End If

                Case 6
                    ' B has NN+2 slots because slot 1 is the single value shown in lblDato_6 and
                    ' slots 2..NN+1 are the per-series values. AA takes one slot per data item of
                    ' the output series.
                    ReDim B(NN + 1), AA(nDatosOut)
                    If comparaSerieConSeriesMul(_laSerieOut, esaLista, AA, nPFA, nPFS, B, nDatos) Then
                        lblDato_4.Text = nDatos.ToString
                        lblDato_5.Text = Format(nPFS, "0.000")
                        ' lblDato_5 shows nPFS and lblDato_6 shows B(1); nPFA is computed but not
                        ' displayed.
                        lblDato_6.Text = Format(B(1), "0.000")
                        For i = 1 To NN
                            fila = miTablaSeries.NewRow
                            With fila
                                .Item("Serie") = CType(esaLista.Item(i - 1), clsSerieDatosTempo).Nombre
                                ' Series i (1-based) takes B(i+1); with two series, rows use B(2)
                                ' and B(3).
                                .Item("b") = B(i + 1)
                            End With

                            miTablaSeries.Rows.Add(fila)
                            fila = Nothing
                        Next

                    End If
                Case 7
                    ' Only the first checked series is used; DaButi already unchecks any others in
                    ' this mode.
                    If comparaSerieConSerie(_laSerieOut, CType(esaLista(0), clsSerieDatosTempo), nComun, nDatos, nResto) Then
                        lblDato_4.Text = nDatos.ToString

                        ' Columnas de la tabla
                        ' 1.- Columna Serie 
                        ' 2.- Columna Datos comun
                        ' 3.- Columna Datos comple
                        ' 4.- Columna Datos_res

                        fila = miTablaSeries.NewRow
                        ' The single row reports the three counts returned by the comparison:
                        ' common data, completed data and remaining data.
                        fila.Item("Serie") = CType(esaLista.Item(0), clsSerieDatosTempo).Nombre
                        fila.Item("Dat_comun") = nComun
                        fila.Item("Dat_comple") = nDatos
                        fila.Item("Dat_res") = nResto

                        miTablaSeries.Rows.Add(fila)
                        fila = Nothing

                    End If

            End Select
        End If
        ' Under Mono the grid makes no row for the first one added to an empty table (option 7 adds
        ' only one) and its paint fails; refreshing the binding makes the grid build its rows.
        CType(DataGrid_1.BindingContext(miDataSet, DataGrid_1.Tag.ToString), CurrencyManager).Refresh()

        ' The Aceptar state is recomputed from the new table and lblDato_4 after every fill.
        DaButi()

    End Sub

End Class
