' Supports a graph layer editor. It styles read-only grids from a table's field definitions and
' adds a mandatory conduction arc between an element and the node it refers to. It fills combo
' boxes with graph elements or time series filtered by an option code, clamps form values, opens
' the conductions database and builds toolbar buttons for node and arc types. It also runs the
' graph calculations and shows their output. State is shared through module fields: misTablasGrafo
' keeps the last ecological result, fGrafoSalida is the output window reused until disposed, and
' lasHerramientas is the toolbar. Within this module only ejecutaCalculoGrafo assigns
' misTablasGrafo and lasHerramientas, so it must run before ejecutaMostrarResumen has tables to
' show and before the close handler can bring the toolbar view forward.
Imports System.Windows.Forms
Imports System.Drawing
Imports VB = Microsoft.VisualBasic

Imports funGDI.funRelleno
Imports funGene.funExtensiones
Imports funGene.funMates
Imports funGene.funDeclara

Imports funTrasero
Imports funTrasero.funDeclara

Imports braraZo.funSerieGene
Imports braraZo.funTablasWF
Imports braraZo

Imports funHidro
Imports funHidro.funGrafoEco
Imports funHidro.funGrafoMuni

Imports funGene

Partial Public Module funGrafos

    ''' <summary>
    ''' Result tables of the last ecological calculation. ejecutaMostrarResumen shows them again.
    ''' The field is Nothing until a calculation returns tables, and it is cleared at the start of
    ''' every ecological run.
    ''' </summary>
    Friend misTablasGrafo As clsGrafoSalida
    ''' <summary>
    ''' Declared WithEvents so that the window's MeHeCerrado event reaches fGrafoSalida_MeHeCerrado.
    ''' The same instance is reused until that handler disposes it.
    ''' </summary>
    Friend WithEvents fGrafoSalida As frmGrafoSalida
    ''' <summary>
    ''' Toolbar form assigned in ejecutaCalculoGrafo. Its view owns the output window and is brought
    ''' to the front when that window closes.
    ''' </summary>
    Friend lasHerramientas As frmHerraGrafo
    Public sTxt_1 As String = "Aportaciones"
    Public sTxt_2 As String = "Demandas"
    Public sTxt_3 As String = "Calibraciones"
    Public sTxt_4 As String = "Evaporación"

    Public sCampo1 As String = "Intervalo"
    Public sCampo2 As String = "Fecha"

    ''' <summary>
    ''' First combo entry when cargaCombo is called with bPendiente. Its value of -1 marks an
    ''' element that has not been assigned yet.
    ''' </summary>
    Dim oAccPen As New funGene.funDeclara.vTipoDuplo(-1, "Pendiente de asignación")
    ''' <summary>
    ''' Entry with value 0 that cargaCombo adds when bNinguno is set, so the user can choose no
    ''' element at all.
    ''' </summary>
    Dim oAccNor As New funGene.funDeclara.vTipoDuplo(0, "Ninguno")

    ''' <summary>
    ''' Created lazily by conectaBD_Tubos on its first call and reused by every later call.
    ''' </summary>
    Public miConexionBD_Tubos As clsConexBD
    ''' <summary>
    ''' Database file for the connection. After a successful connect it is replaced by the file the
    ''' connection reports.
    ''' </summary>
    Public archiConducciones As New clsArchivo

    Friend Const EXT_ECO As String = "eco"
    Friend Const EXT_XML As String = "g_xml"

    ' The highest element type number (arc types, from 100, lie above the node types), so a
    ' graph keeps one default font for every type.
    Friend numEleMasAlto As Integer = [Enum].GetValues(GetType(TipoArcos)).Cast(Of Integer)().Max()

    ''' <summary>
    ''' Closes and disposes the output window, then brings the toolbar's view forward. This relies
    ''' on lasHerramientas having been set by ejecutaCalculoGrafo. Because the window is disposed,
    ''' the next display builds a new instance.
    ''' </summary>
    Private Sub fGrafoSalida_MeHeCerrado() Handles fGrafoSalida.MeHeCerrado
        fGrafoSalida.Close()
        fGrafoSalida.Dispose()
        lasHerramientas.vistaAlFrente()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's table style from the field definitions of its clsTabla. It first sets
    ''' read-only display options, then adds one column style for each DataTable column that has a
    ''' matching field, and finally fits all column widths.
    ''' </summary>
    Public Sub agregarEstiloGrid(ByRef Grid As ctlDataGrid)
        Dim miTabla As clsTabla = Grid.TablaEx
        Dim nombreTabla As String = miTabla.Nombre

        With Grid
            ' Existing styles are cleared first, so calling this again replaces the style instead
            ' of adding a second one for the same table.
            CType(Grid, System.Windows.Forms.DataGrid).TableStyles.Clear()

            CType(Grid, System.Windows.Forms.DataGrid).CaptionVisible = False
            CType(Grid, System.Windows.Forms.DataGrid).AllowNavigation = False
            .AllowColResize = False
            .AllowRowResize = False
            .AllowSelect = False
            CType(Grid, System.Windows.Forms.DataGrid).AllowSorting = False
            CType(Grid, System.Windows.Forms.DataGrid).AlternatingBackColor = Color.FromArgb(255, 224, 255, 224)
            .MultiSelect = False
            CType(Grid, System.Windows.Forms.DataGrid).PreferredRowHeight = 20
            CType(Grid, System.Windows.Forms.DataGrid).ReadOnly = True
            CType(Grid, System.Windows.Forms.DataGrid).RowHeaderWidth = 25
            CType(Grid, System.Windows.Forms.DataGrid).ColumnHeadersVisible = True
            .NumFilasTitulo = 2
            .HayColSel = False
        End With

        ' The style is built with the table's name so that the grid can pair it with that table.
        Dim GridStyle As New ctlDataGridTableStyle(CType(Grid, System.Windows.Forms.DataGrid), nombreTabla)
        Dim nVal As Integer

        Dim miDataTable As DataTable = Grid.Tabla
        nVal = 0
        ' Columns whose name has no field in the table are skipped and get no column style. nVal
        ' counts every column, matched or not.
        For Each miColumna As DataColumn In miDataTable.Columns
            Dim miCampo As braraZo.clsCampoGrid = CType(miTabla.buscaCampo(miColumna.ColumnName), braraZo.clsCampoGrid)
            If miCampo IsNot Nothing Then

                Dim ts1 As ctlDataGridTextBoxColumn
                ' Fields flagged as null become separator columns. All others become plain text
                ' columns.
                If miCampo.SoyNulo Then
                    ts1 = New ctlDataGridSeparadorColumn(GridStyle, miColumna.ColumnName)
                Else
                    ts1 = New ctlDataGridTextBoxColumn(GridStyle, miColumna.ColumnName)
                End If

                With ts1
                    .Alignment = miCampo.Alineacion
                    .HeaderText = miCampo.Titulo

                    ' Numeric display format. With decimals and no format of its own the field
                    ' uses "#0.000", so 2.5 shows as 2.500. A format set on the field takes
                    ' precedence. With zero decimals "#0" rounds to a whole number, so 12.7 shows
                    ' as 13. Non-numeric fields keep the default format.
                    If miCampo.SoyNumerico Then
                        If miCampo.Decimales > 0 Then
                            If miCampo.MiFormato = "" Then
                                CType(ts1, System.Windows.Forms.DataGridTextBoxColumn).Format = "#0.000"
                            Else
                                CType(ts1, System.Windows.Forms.DataGridTextBoxColumn).Format = miCampo.MiFormato
                            End If
                        Else
                            CType(ts1, System.Windows.Forms.DataGridTextBoxColumn).Format = "#0"
                        End If
                    End If

                    CType(ts1, System.Windows.Forms.DataGridTextBoxColumn).ReadOnly = True
                    .Resaltada = miCampo.Resaltado
                    .Visible = miCampo.Visible

                    .AutoSize = miCampo.AutoSize
                    ' The field's width is applied after AutoSize, and AjustaAnchoTodas then
                    ' adjusts all columns at the end.
                    .Width = miCampo.Ancho

                End With

                GridStyle.GridColumnStyles.Add(ts1)
                ts1 = Nothing
            End If
            nVal += 1
        Next

        CType(Grid, System.Windows.Forms.DataGrid).TableStyles.Add(GridStyle)


        ' Ajuste de columnas ----------------------------------------------
        Grid.AjustaAnchoTodas()
    End Sub

    ''' <summary>
    ''' Adds a mandatory conduction arc between miEle and its related node. NodoRelacionado is
    ''' 1-based, so it is read from the layer at index nRelacionado - 1: a value of 3 reads item 2.
    ''' The function returns True only when an arc was added. It returns False when there is no
    ''' relation (zero or negative), when the item is not a node, or when a matching arc already
    ''' exists.
    ''' </summary>
    Public Function añadeConduccionAux(ByVal eseGrafo As clsCapaGrafo, ByVal miEle As clsGrafoEle) As Boolean
        Dim Resultado As Boolean = False
        Dim nRelacionado As Integer = miEle.NodoRelacionado
        If nRelacionado > 0 Then
            Dim miTipoArco As funGrafos.TipoArcos

            If miEle.TipoNodo = TipoNodos.Sondeo Then
                ' For a borehole, the arc runs from the related node to the element, and buscaArco
                ' checks that exact pair to avoid a duplicate.
                Dim miGeoElemento As clsGeoRectangulo = eseGrafo.Item(nRelacionado - 1)
                If miGeoElemento IsNot Nothing Then
                    If TypeOf miGeoElemento Is clsGrafoEleNodo Then
                        Dim elNodo As clsGrafoEleNodo = miGeoElemento
                        Dim miArco As clsGrafoEleArco

                        Dim miSimbolo As funGDI.clsSimbolo

                        If eseGrafo.buscaArco(elNodo, miEle) Is Nothing Then
                            miTipoArco = TipoArcos.Conduccion_obligatoria
                            ' The symbol is chosen from the arc type and the related node's type,
                            ' not from miEle's type.
                            miSimbolo = queSimboloArco(eseGrafo, miTipoArco, elNodo.TipoNodo)

                            miArco = New clsGrafoEleArco(miTipoArco, miSimbolo, elNodo, miEle, True)
                            miSimbolo = Nothing
                            eseGrafo.Add(miArco, False)
                            ' This branch runs only for boreholes, so the comparison always yields
                            ' True and the arc is visible.
                            miArco.Visible = (miEle.TipoNodo = TipoNodos.Sondeo)
                            miArco = Nothing

                            Resultado = True
                        End If
                    End If
                End If
            Else
                ' Every other element type gets an arc from the element to its node. The existence
                ' check uses only the element, so any auxiliary arc already attached to it blocks
                ' a new one.
                If eseGrafo.buscaArcoAux(miEle) Is Nothing Then
                    Dim miGeoElemento As clsGeoRectangulo = eseGrafo.Item(nRelacionado - 1)
                    If miGeoElemento IsNot Nothing Then
                        If TypeOf miGeoElemento Is clsGrafoEleNodo Then
                            Dim elNodo As clsGrafoEleNodo = miGeoElemento
                            Dim miArco As clsGrafoEleArco

                            miTipoArco = TipoArcos.Conduccion_obligatoria
                            Dim miSimbolo As funGDI.clsSimbolo = queSimboloArco(eseGrafo, miTipoArco, elNodo.TipoNodo)

                            miArco = New clsGrafoEleArco(miTipoArco, miSimbolo, miEle, elNodo, True)
                            miSimbolo = Nothing
                            eseGrafo.Add(miArco, False)
                            ' Only contribution and evaporation elements show this arc. For every
                            ' other type the arc is added but hidden.
                            miArco.Visible = ((miEle.TipoNodo = TipoNodos.Aportacion) Or (miEle.TipoNodo = TipoNodos.Evaporacion))
                            miArco = Nothing

                            Resultado = True
                        End If
                    End If
                End If
            End If
        End If

        Return Resultado
    End Function

    ''' <summary>
    ''' Linear search that returns the first series with the given IDE, so with duplicates the
    ''' earliest one wins. It returns Nothing when none matches.
    ''' </summary>
    Public Function buscaSeriePorIDE(ByVal nIDE As Integer, ByVal misSeries As List(Of funTrasero.clsSerieDatosTempo)) As funTrasero.clsSerieDatosTempo
        For Each miSerieTempo As funTrasero.clsSerieDatosTempo In misSeries
            If nIDE = miSerieTempo.IDE Then
                Return miSerieTempo
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Same search, but the series type must also match. A series with the right IDE and another
    ''' type is skipped.
    ''' </summary>
    Public Function buscaSeriePorIDE(ByVal nIDE As Integer, ByVal eseTipo As Tipo_Serie_Temporal, ByVal misSeries As List(Of funTrasero.clsSerieDatosTempo)) As funTrasero.clsSerieDatosTempo
        For Each miSerieTempo As funTrasero.clsSerieDatosTempo In misSeries
            If (miSerieTempo.IDE = nIDE AndAlso miSerieTempo.TipoSerieTemporal = eseTipo) Then
                Return miSerieTempo
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Refills the combo with the layer's elements that pass the filter selected by nOpc. Each
    ''' accepted element is added as a pair of its IDE and text, after the optional "pending" (-1)
    ''' and "none" (0) entries.
    ''' </summary>
    Public Sub cargaCombo(ByVal miCombo As ComboBox, ByVal eseGrafo As clsCapaGrafo, ByVal _miEle As clsGrafoEle, ByVal nOpc As Integer, ByVal bNoRepe As Boolean, ByVal bPendiente As Boolean, ByVal bNinguno As Boolean)
        ' bCumple is assigned only inside the Case branches. It starts False, so an nOpc with no
        ' matching Case adds no elements.
        Dim bCumple As Boolean
        miCombo.Items.Clear()

        If bPendiente Then
            miCombo.Items.Add(oAccPen)
        End If

        If bNinguno Then
            miCombo.Items.Add(oAccNor)
        End If

        For Each miEle As clsGrafoEle In eseGrafo.Enumera
            Select Case nOpc
                Case 0
                    bCumple = True
                Case 1
                    ' Option 1 accepts every point except final nodes. Lines are cast to arcs and
                    ' accepted only when soyNoObligada is true.
                    If miEle.TipoBase = TipoFormas.Puntos Then
                        bCumple = Not (miEle.TipoNodo = TipoNodos.Nodo_final)
                    Else
                        bCumple = CType(miEle, clsGrafoEleArco).soyNoObligada
                    End If

                Case 10
                    bCumple = (miEle.TipoBase = TipoFormas.Puntos)
                ' Producer filter. For a valve the earlier result is overridden: the valve is
                ' accepted only if it is not the end of an arc. Option 110 also drops aquifers
                ' from whatever was accepted.
                Case 11, 110
                    ' Elementos productores
                    If miEle.TipoBase = TipoFormas.Puntos Then
                        bCumple = CType(miEle, clsGrafoEleNodo).soyProduccion Or (miEle.TipoNodo = TipoNodos.Nodo_final)
                        If miEle.TipoNodo = TipoNodos.Valvula Then
                            bCumple = Not (miEle.soyElementoFinArco)
                        End If

                        If nOpc = 110 And bCumple Then
                            bCumple = Not (miEle.TipoNodo = TipoNodos.Acuifero)
                        End If

                    Else
                        bCumple = False
                    End If
                Case 12
                    If miEle.TipoBase = TipoFormas.Puntos Then
                        bCumple = Not (miEle.TipoNodo = TipoNodos.Aportacion) And Not (miEle.TipoNodo = TipoNodos.Evaporacion) And Not (miEle.TipoNodo = TipoNodos.Sondeo)
                    Else
                        bCumple = False
                    End If
                Case 14
                    If miEle.TipoBase = TipoFormas.Puntos Then
                        bCumple = CType(miEle, clsGrafoEleNodo).soyProduccion
                    Else
                        bCumple = False
                    End If
                Case 15
                    ' Elementos consumidores
                    If miEle.TipoBase = TipoFormas.Puntos Then
                        ' Consumer filter. A valve is accepted only if it does not start an arc,
                        ' whatever the first test gave.
                        bCumple = CType(miEle, clsGrafoEleNodo).soyProduccion Or (miEle.TipoNodo = TipoNodos.Central_hidroelectrica) Or (miEle.TipoNodo = TipoNodos.Sondeo)
                        If miEle.TipoNodo = TipoNodos.Valvula Then
                            bCumple = Not (miEle.soyElementoIniArco)
                        End If
                    Else
                        bCumple = False
                    End If
                Case 16
                    If miEle.TipoBase = TipoFormas.Puntos Then
                        bCumple = CType(miEle, clsGrafoEleNodo).soyDemanda
                    Else
                        bCumple = False
                    End If
                Case 17
                    If miEle.TipoBase = TipoFormas.Puntos Then
                        ' Accepts points that are not final nodes, demands, contributions or
                        ' valves.
                        bCumple = Not (miEle.TipoNodo = TipoNodos.Nodo_final) And Not CType(miEle, clsGrafoEleNodo).soyDemanda() And Not (miEle.TipoNodo = TipoNodos.Aportacion) And Not (miEle.TipoNodo = TipoNodos.Valvula)
                    Else
                        bCumple = False
                    End If
                Case 18
                    If miEle.TipoBase = TipoFormas.Puntos Then
                        bCumple = (CType(miEle, clsGrafoEleNodo).TipoNodo = TipoNodos.Acuifero)
                    Else
                        bCumple = False
                    End If
                Case 19
                    If miEle.TipoBase = TipoFormas.Puntos Then
                        bCumple = (CType(miEle, clsGrafoEleNodo).TipoNodo = TipoNodos.Caudal_ecologico)
                    Else
                        bCumple = False
                    End If
                Case 20
                    bCumple = (miEle.TipoBase = TipoFormas.Lineas)
                Case 21
                    ' Options 21 and 22 test TipoArco directly, without first checking that the
                    ' element is a line.
                    bCumple = (miEle.TipoArco = TipoArcos.Conduccion)

                Case 22
                    ' Arcos (conduccion y toma) que sirven para transportar agua
                    bCumple = (miEle.TipoArco = TipoArcos.Conduccion) Or (miEle.TipoArco = TipoArcos.Toma)
                Case 30
                    If miEle.TipoBase = TipoFormas.Puntos Then
                        bCumple = CType(miEle, clsGrafoEleNodo).soyAlmacen()
                    Else
                        bCumple = False
                    End If
                Case 31
                    If miEle.TipoBase = TipoFormas.Puntos Then
                        bCumple = (miEle.TipoNodo = TipoNodos.Humedal) Or (miEle.TipoNodo = TipoNodos.Presa)
                    Else
                        bCumple = False
                    End If
                Case 32
                    If miEle.TipoBase = TipoFormas.Puntos Then
                        bCumple = (miEle.TipoNodo = TipoNodos.Acuifero)
                    Else
                        bCumple = False
                    End If
            End Select

            ' With bNoRepe the element being edited is excluded by reference, so it cannot be
            ' chosen as its own partner.
            If bNoRepe Then
                If miEle Is _miEle Then
                    bCumple = False
                End If

            End If

            If bCumple Then
                miCombo.Items.Add(New funGene.funDeclara.vTipoDuplo(miEle.IDE, miEle.Texto))
            End If

        Next
    End Sub

    ''' <summary>
    ''' Fills the combo with time series instead of elements. The first entry, holding no series,
    ''' stands for "pending". nOpc selects both the source list (calibration series or ordinary
    ''' ones) and the type and unit filter.
    ''' </summary>
    Public Sub cargaCombo(ByVal miCombo As ComboBox, ByVal eseGrafo As clsCapaGrafo, ByVal nOpc As Integer)
        Dim mivTipoDuploObjeto As vTipoDuploObjeto
        Dim misSeriesTempo As List(Of clsSerieDatosTempo)
        Dim miSerieTempo As clsSerieDatosTempo

        miCombo.Items.Clear()
        miCombo.Items.Add(New vTipoDuploObjeto(Nothing, "Pendiente de asignación"))

        ' Para la tipología de series temporales que sean afluencia de caudal ordinario o extraordinario de un rio 
        If nOpc = eTipoSerieHidrica.calibracion Then
            misSeriesTempo = eseGrafo.SeriesCalibracion
        Else
            misSeriesTempo = eseGrafo.SeriesTemporales
        End If

        If misSeriesTempo IsNot Nothing Then
            If misSeriesTempo.Count > 0 Then
                For Each miSerieTempo In misSeriesTempo
                    ' Starts from an entry with empty text. An entry is added only when a Case
                    ' replaces it, so unmatched options, and series whose name is empty, add
                    ' nothing.
                    mivTipoDuploObjeto = New vTipoDuploObjeto(Nothing, "")

                    Select Case nOpc
                        Case 0  ' que sea del tipo invernadero (utilizado para la tubería)
                            ' que tenga unidades de hm3
                            If miSerieTempo.TipoSerieTemporal = 41 AndAlso miSerieTempo.Unidades = "hm3" Then
                                mivTipoDuploObjeto = New vTipoDuploObjeto(miSerieTempo, miSerieTempo.Nombre)
                            End If

                        Case 1  ' que sean salidas agrarias u urbanas
                            If miSerieTempo.TipoSerieTemporal = 41 Then
                                mivTipoDuploObjeto = New vTipoDuploObjeto(miSerieTempo, miSerieTempo.Nombre)
                            End If
                        Case 2
                            If miSerieTempo.TipoSerieTemporal = 23 Then
                                mivTipoDuploObjeto = New vTipoDuploObjeto(miSerieTempo, miSerieTempo.Nombre)
                            End If
                        Case 3  ' series temporales periodicas que se usaran como evaporacion media
                            If miSerieTempo.TipoSerieTemporal = 42 Then
                                mivTipoDuploObjeto = New vTipoDuploObjeto(miSerieTempo, miSerieTempo.Nombre)
                            End If
                        ' Option 11 accepts every series in the list, whatever its type or units.
                        Case 11 ' afluencias o perdidas a ero que serviran para calibrar el acuifero
                            mivTipoDuploObjeto = New vTipoDuploObjeto(miSerieTempo, miSerieTempo.Nombre)
                        Case 21 ' series de precipitacion
                            If miSerieTempo.TipoSerieTemporal = 41 AndAlso miSerieTempo.Unidades = "mm" Then
                                mivTipoDuploObjeto = New vTipoDuploObjeto(miSerieTempo, miSerieTempo.Nombre)
                            End If
                        Case 22 ' series de extraccion de aguas subterraneas
                            If miSerieTempo.TipoSerieTemporal = 41 AndAlso miSerieTempo.Unidades = "m3/h" Then
                                mivTipoDuploObjeto = New vTipoDuploObjeto(miSerieTempo, miSerieTempo.Nombre)
                            End If
                    End Select

                    If mivTipoDuploObjeto.sCadena <> "" Then
                        miCombo.Items.Add(mivTipoDuploObjeto)
                    End If

                Next
            End If
        End If
    End Sub

#Region " Control de variables en el formulario "

    ''' <summary>
    ''' Clamps a typed value according to a key equal to nFormu * 100 + nVari, so form 0 and
    ''' variable 18 give 18. Only keys 17, 18 and 19 are bounded: 17 to the range 0.1 to 10^10, 18
    ''' to 0 to 1000, and 19 to 0 to 10^10. For example "1500" under key 18 returns "1000". Empty
    ''' input and any other key return the text unchanged.
    ''' </summary>
    Public Function controlValorCampo(ByVal nFormu As Integer, ByVal nVari As Integer, ByVal sValor As String) As String
        Dim nValor As Single
        Dim nCodi As Integer
        Dim sSalida As String

        nCodi = nFormu * 100 + nVari
        ' The text is parsed before the empty check, but the parsed number is used only by the
        ' clamping cases.
        nValor = sValor.ToNumber

        sSalida = sValor

        If sValor <> "" Then
            Select Case nCodi
                Case 17
                    sSalida = fMax(Of Double)(0.1, fMin(Of Single)(nValor, 10 ^ 10)).ToString
                Case 18
                    sSalida = fMax(Of Single)(0, fMin(Of Single)(nValor, 1000)).ToString
                Case 19
                    sSalida = fMax(Of Single)(0, fMin(Of Single)(nValor, 10 ^ 10)).ToString
            End Select
        End If

        Return sSalida
    End Function

#End Region

#Region " Funciones para conexiones a bases de datos "

    ''' <summary>
    ''' Creates the conductions connection the first time it is needed. Every call then attempts to
    ''' connect. It returns True on success and stores the file the connection actually uses in
    ''' archiConducciones.
    ''' </summary>
    Public Function conectaBD_Tubos() As Boolean
        Dim bCumple As Boolean = False

        ' An existing connection is kept as it is, so later changes to archiConducciones do not
        ' affect it.
        If miConexionBD_Tubos Is Nothing Then
            ' With no file name, this falls back to Conducciones.mdb under oDirDatos.PathBarra.
            If archiConducciones.NombreCompleto = "" Then
                archiConducciones = New clsArchivo(oDirDatos.PathBarra & "Conducciones.mdb", "", "", "")
            End If

            miConexionBD_Tubos = New clsConexBD(archiConducciones, "admin", "")
        End If

        If belroNor.belroNor.conectaBD(miConexionBD_Tubos) Then
            archiConducciones = miConexionBD_Tubos.FicheroMDB

            bCumple = True
        End If

        Return bCumple
    End Function

#End Region

#Region " Funciones para el formulario de botones "

    ''' <summary>
    ''' Builds a toolbar button for an arc type. A template arc of that type is stored in Tag so the
    ''' click handler knows what to create, and its text becomes the tooltip.
    ''' </summary>
    Public Function creaBotonArco(ByVal nIndex As Integer, ByVal miTipo As TipoArcos, ByVal ToolTip As ToolTip) As ctlBotonPer
        Dim mifArco As New clsGrafoEleArco(miTipo)
        Dim miBoton As ctlBotonPer = creaBoton(nIndex, ToolTip)

        miBoton.BackgroundImage = queImagen(miTipo)
        miBoton.Tag = mifArco

        ToolTip.SetToolTip(miBoton, mifArco.ToString)

        Return miBoton
    End Function

    ''' <summary>
    ''' Node counterpart of creaBotonArco, with a template node stored in Tag.
    ''' </summary>
    Public Function creaBotonNodo(ByVal nIndex As Integer, ByVal miTipo As TipoNodos, ByVal ToolTip As ToolTip) As ctlBotonPer
        Dim mifNodo As New clsGrafoEleNodo(miTipo)
        Dim miBoton As ctlBotonPer = creaBoton(nIndex, ToolTip)

        miBoton.BackgroundImage = queImagen(miTipo)
        miBoton.Tag = mifNodo

        ToolTip.SetToolTip(miBoton, mifNodo.ToString)

        Return miBoton
    End Function

    ''' <summary>
    ''' Shared button setup: a 30 by 30 square named and indexed by nIndex, with its image centred
    ''' and no gradient.
    ''' </summary>
    Private Function creaBoton(ByVal nIndex As Integer, ByVal ToolTip As ToolTip) As ctlBotonPer
        Dim miBoton As New ctlBotonPer

        With miBoton
            .Name = "ctlBoton_" & nIndex
            .Text = ""
            .SetBounds(0, 0, 30, 30)
            .Visible = True
            .TabStop = True
            .Index = nIndex

            .BackgroundImageLayout = ImageLayout.Center
            .Gradiente = tipoGradiente.Ninguno

        End With

        Return miBoton
    End Function

#End Region

#Region " Funciones para funciones de grafos "

    ''' <summary>
    ''' Creates a default graph layer that holds both lines and points.
    ''' </summary>
    Public Function creaCapaGrafo(ByVal nombreCapa As String) As clsCapaGrafo
        Return nuevaCapaDefecto(TipoCapa.tipoGrafo, nombreCapa, TipoFormas.Lineas_Puntos)
    End Function

    ''' <summary>
    ''' For an ecological graph it runs the calculation under a wait cursor, keeps the result tables
    ''' and loads them into the output window, showing it if hidden. Municipal graphs are passed to
    ''' funGrafoMuni. The toolbar is stored first, because the close handler and the window owner
    ''' depend on it.
    ''' </summary>
    Public Function ejecutaCalculoGrafo(ByVal laBarraHerra As frmHerraGrafo, ByVal _miCapaGrafo As clsCapaGrafo, ByVal nOpcion As TipoGrafo) As Boolean
        Dim CursorActual As Cursor

        CursorActual = Cursor.Current
        lasHerramientas = laBarraHerra

        Select Case nOpcion
            Case TipoGrafo.Ecologico
                Cursor.Current = Cursors.WaitCursor

                ' The old result is cleared before calculating, so a run that returns Nothing
                ' leaves no stale tables for ejecutaMostrarResumen.
                misTablasGrafo = Nothing
                misTablasGrafo = funGrafoEco.CALCULA(_miCapaGrafo, 0)

                Cursor.Current = CursorActual

                If misTablasGrafo IsNot Nothing Then
                    ' A window is fetched only when none exists or the previous one was disposed
                    ' by the close handler. Otherwise the open window is refreshed in place.
                    If (fGrafoSalida Is Nothing OrElse fGrafoSalida.IsDisposed) Then
                        fGrafoSalida = frmGrafoSalida.Instance
                    End If

                    fGrafoSalida.Tablas(misTablasGrafo)

                    If Not fGrafoSalida.Visible Then
                        ' Shown with the toolbar's view as owner, so it stays above that view.
                        fGrafoSalida.Show(lasHerramientas.Vista)
                    End If
                End If

            Case TipoGrafo.Municipal

                funGrafoMuni.ejecutaCOPULA_2(lasHerramientas, _miCapaGrafo)

        End Select
    End Function

    ''' <summary>
    ''' Acts only on a non-null municipal layer, passing it to funGrafoMuni.infoCOPULA_2 with True.
    ''' Other layer types do nothing.
    ''' </summary>
    Public Function ejecutaConducciones(ByVal _miVista As Form, ByVal _miCapaGrafo As clsCapaGrafo, ByVal nOpcion As TipoGrafo) As Boolean

        If (_miCapaGrafo IsNot Nothing) Then
            If _miCapaGrafo.Tipo_Grafo = TipoGrafo.Municipal Then
                funGrafoMuni.infoCOPULA_2(_miCapaGrafo, True)
            End If
        End If
    End Function

    ''' <summary>
    ''' Shows the last calculation's tables again, or displays a notice when no calculation has
    ''' produced any.
    ''' </summary>
    Public Function ejecutaMostrarResumen(ByVal _miVista As Form, ByVal _miCapaGrafo As clsCapaGrafo, ByVal nOpcion As TipoGrafo) As Boolean
        If misTablasGrafo IsNot Nothing Then
            If (fGrafoSalida Is Nothing OrElse fGrafoSalida.IsDisposed) Then
                fGrafoSalida = frmGrafoSalida.Instance
                ' _miVista becomes the owner only when a new window instance is fetched. An
                ' existing window keeps its previous owner.
                _miVista.AddOwnedForm(fGrafoSalida)
            End If

            fGrafoSalida.Tablas(misTablasGrafo)
            fGrafoSalida.Show()
        Else
            MessageBox.Show("No hay resultados que mostrar hasta que no se ejecute el modelo", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If
    End Function

#End Region

End Module
