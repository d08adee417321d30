' Holds a water-management graph layer: nodes and arcs kept both in their own lists and together
' in aElementos, one text label per element, counts per node and arc type, temporal and
' calibration data series, pump curves and default fonts per element type. Add and Remove keep the
' three element lists, the label list and the type counts in step, and recompute the layer bounds
' after each change. reordenaElementos renumbers IDEs to match list positions and rewrites every
' cross-reference, after which Item can index directly. For g_xml files, ficheroCapaLee resets the
' layer with iniciaClase and fills it through deSerializaMe, and ficheroCapaEscribe writes it
' through serializaMe using the same element paths. Drawing, hit-testing, selection and visibility
' all walk these same lists, with numSelectos and numVisibles tracking selection and visibility
' counts.
Imports funGDI.funGDI
Imports funGene.funConver
Imports funGene.funCadenas
Imports funGene.funGene
Imports funGene.funExtensiones
Imports funTrasero.funTrasero
Imports funTrasero.funDeclara
Imports funGene.funMisce
Imports braraZo.funVarios

Imports funGene
Imports funGDI
Imports funTrasero
Imports funGrafos
Imports funCapas
Imports belroNor

Imports System.Xml

Partial Public Class clsCapaGrafo
    Inherits clsCapa
    Implements IConElementos
    Implements IFuentesDatos
    Private nTipoGrafo As TipoGrafo                         'Municipal/Agricola/Industrial/Ecológico
    Private aArcos As System.Collections.ArrayList          'Lista de arcos
    Private aNodos As System.Collections.ArrayList          'Lista de nodos
    ''' <summary>
    ''' Every element in the order it was added. aArcos and aNodos hold the same objects split by
    ''' kind, and aGraficosTxt keeps one label per element at the same position, which Remove relies
    ''' on when it deletes the label by the element's index.
    ''' </summary>
    Private aElementos As ArrayList                         'Lista de elementos
    ''' <summary>
    ''' Indexed by the numeric value of a node type or arc type. iniciaClase sizes it with an upper
    ''' bound of funGrafos.numEleMasAlto, and both serializaMe and deSerializaMe address slots by
    ''' that type number.
    ''' </summary>
    Private aFuentes() As clsFontSerializable         'Fuentes de defecto escritura
    Private _fechaInicio As Date
    Private _fechaFinal As Date
    Private _tratamientoTemp As Tratamiento_Temporal ''Anual/Mensual/Diario/Horario
    Private _numInter As Integer
    Private _formatoFecha As String ''Formato de fecha asociado

    Private misSeriesTemp As List(Of clsSerieDatosTempo) 'Listado de series temporales
    Private misSeriesCali As List(Of clsSerieDatosTempo) 'Listado de series de calibracion
    ''' <summary>
    ''' These three counts change only in AddSerieTempo, RemoveSerieTemp, iniciaSeries, iniciaClase,
    ''' copiaClase and deSerializaMe. SeriesTemporales returns the list itself, so a series added
    ''' straight into that list is not counted here.
    ''' </summary>
    Private numSerAport As Integer                 ' de aportación
    Private numSerDeman As Integer                 ' de demanda
    Private numSerEvapo As Integer                 ' de evaporación

    Private misCurvasBomba As clsListadoCurvas 'curvas caracteristicas pluvio/caudal de las bombas
    Private misCurvasRendi As clsListadoCurvas 'curvas de rendimiento 

    Private sUnidad As String       'Hm3/d Cualquier otra
    Private nTamEsc As Integer
    Private aSolutos As List(Of String)    'Solutos de interés(Sulfato, cloruros, etc)

    ''' <summary>
    ''' True after reordenaElementos has set each element's IDE to its position in aElementos plus
    ''' one. While it is true, Item indexes aElementos directly and asignaIDE returns Count + 1.
    ''' Remove and RemoveElementos set it back to False.
    ''' </summary>
    Private bEstoyOrdenado As Boolean      'Índice de los elementos != indicador interno
    Private bHayNodoFinal As Boolean
    Private bDibujoDescar As Boolean
    Private bDibujoFiltra As Boolean
    Private nVerTextos As Byte

    ''' <summary>
    ''' One count per node type, raised in Add and lowered in Remove according to TipoNodo, and
    ''' reported by TotalSegunTipo. Nodo_final has no counter; bHayNodoFinal tracks it instead.
    ''' </summary>
    Private nApo As Integer
    Private nEva As Integer
    Private nNud As Integer
    Private nEmb As Integer
    Private nAcu As Integer
    Private nHum As Integer
    Private nDem As Integer
    Private nRie As Integer
    Private nUrb As Integer
    Private nInd As Integer
    Private nEco As Integer
    Private nHid As Integer
    Private nDep As Integer
    Private nDpt As Integer
    Private nPtr As Integer
    Private nArq As Integer
    Private nVal As Integer
    Private nSon As Integer
    Private nMan As Integer
    ''' <summary>
    ''' Arc-type counts, kept the same way as the node counts above, in Add, Remove, RemoveElementos
    ''' and copiaClase.
    ''' </summary>
    Private nTom As Integer
    Private nTec As Integer
    Private nCon As Integer
    Private nCoR As Integer
    Private nCoB As Integer
    Private nDeN As Integer

    ''' <summary>
    ''' When positive, asignaIDE hands out consecutive IDEs to auxiliary elements starting from it.
    ''' For example, 40 gives IDE 41 and advances to 41, so the next auxiliary element gets 42.
    ''' deSerializaMe sets it to 0 once the elements are loaded.
    ''' </summary>
    Public numUltimoEle As Integer
    ''' <summary>
    ''' One clsGrafiTexto per element, in the same order as aElementos, each tagged with its
    ''' element. SelectObjectAt reads these entries as clsGrafiInfo.
    ''' </summary>
    Private aGraficosTxt As System.Collections.ArrayList

    ''' <summary>
    ''' The label last hit by SelectObjectAt. When no element is close enough, identifica passes
    ''' back its IDE.
    ''' </summary>
    Private miGrafiActivo As clsGrafiInfo

    Protected numSelectos As Integer           'Cuantos hay seleccionados
    Protected numVisibles As Integer           'Cuantos hay visibles

    Public bGrafoChequeado As Boolean

    ''' <summary>
    ''' Written into every saved file. On reading, a file without a version tag is treated as
    ''' "5.0.0".
    ''' </summary>
    Private Shared VERSION_ACTUAL_GRAFOS As String = "5.2.1"
    ''' <summary>
    ''' The two default solutes set by iniciaClase. deSerializaMe also falls back to them when a
    ''' file lists no solutes.
    ''' </summary>
    Public Shared SOLUTO_1 As String = "SO4"
    Public Shared SOLUTO_2 As String = "Cl"

#Region "Properties"
    ''' Implementación de  la interfaz funTrasero.funDeclara.ITratamientoTempo
    Public Property FechaFinal() As Date Implements ITratamientoTempo.FechaFinal
        Get
            Return _fechaFinal
        End Get
        Set(ByVal value As Date)
            ' A date outside 1900-01-01 to 2100-01-01 is ignored and the previous value stays.
            ' deSerializaMe sets dates through this setter, so out-of-range file dates keep the
            ' defaults from iniciaClase.
            If InterCerrado(New Date(1900, 1, 1), value, New Date(2100, 1, 1)) Then _fechaFinal = value
        End Set
    End Property

    Public Property FechaInicio() As Date Implements ITratamientoTempo.FechaInicio
        Get
            Return _fechaInicio
        End Get
        Set(ByVal value As Date)
            If InterCerrado(New Date(1900, 1, 1), value, New Date(2100, 1, 1)) Then _fechaInicio = value
        End Set
    End Property

    Public Property FormatoFecha() As String Implements ITratamientoTempo.FormatoFecha
        Get
            Return _formatoFecha
        End Get
        Set(ByVal value As String)
            Try
                ' The format is kept only if formatting the current time with it and converting
                ' the result to a Date raises no exception. Otherwise the exception is swallowed
                ' and the previous format stays.
                Dim fecha1 As Date = Format(Now, value)
                _formatoFecha = value
            Catch ex As Exception

            End Try
        End Set
    End Property

    Public Property Intervalo() As Integer Implements ITratamientoTempo.Intervalo
        Get
            Return _numInter
        End Get
        Set(ByVal value As Integer)
            _numInter = value
            ' Clamped to the range 1 to 30 through fMax and fMin: 0 becomes 1 and 45 becomes 30.
            _numInter = fMax(1, fMin(value, 30))
        End Set
    End Property

    Public Property TratamientoTemporal() As Tratamiento_Temporal Implements ITratamientoTempo.TratamientoTemporal
        Get
            Return _tratamientoTemp
        End Get
        Set(ByVal value As Tratamiento_Temporal)
            _tratamientoTemp = value
        End Set
    End Property

    Public Function fechaUltimoDato() As Date Implements IFuentesDatos.fechaUltimoDato
        ' Delegates to the module-level function of the same name, passing this layer as the
        ' ITratamientoTempo that supplies the dates and interval.
        Return funTrasero.funTrasero.fechaUltimoDato(CType(Me, ITratamientoTempo))
    End Function

    Public ReadOnly Property SeriesTemporales() As List(Of clsSerieDatosTempo) Implements IFuentesDatos.SeriesTemporales
        Get
            ' Returns the list itself. Adding to it or removing from it directly bypasses
            ' numSerAport, numSerDeman and numSerEvapo.
            Return misSeriesTemp
        End Get
    End Property

    Public ReadOnly Property SeriesCalibracion() As List(Of clsSerieDatosTempo) Implements IFuentesDatos.SeriesCalibracion
        Get
            Return misSeriesCali
        End Get
    End Property

    Public Function AddSerieTempo(ByVal esaSerie As clsSerieDatosTempo) As Boolean Implements IFuentesDatos.AddSerie
        ' Only aportación, evapotranspiración and demanda series are accepted. Any other type
        ' returns False and nothing is stored. Each accepted series raises the counter of its
        ' type, which numeroSeriesPorTipo then reports.
        If esaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Aportaciones Or esaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Evapotranspiración Or esaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Demandas Then
            misSeriesTemp.Add(esaSerie)
            If esaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Aportaciones Then numSerAport += 1
            If esaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Evapotranspiración Then numSerEvapo += 1
            If esaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Demandas Then numSerDeman += 1

            Return True
        End If
        Return False
    End Function

    Public Function AddSerieCali(ByVal esaSerie As clsSerieDatosTempo) As Boolean Implements IFuentesDatos.AddSerieCali
        ' Calibration series are accepted with no type check and have no per-type counter.
        misSeriesCali.Add(esaSerie)
        Return True
    End Function

    Public Function IndexSerCali(ByVal nIDE As Integer) As clsSerieDatosTempo Implements IFuentesDatos.IndexSerCali
        ' IDEs are not renumbered when a series is removed, so an IDE may exceed the number of
        ' calibration series. An IDE that no series holds returns Nothing.
        If InterCerrado(1, nIDE, misSeriesCali.Count) Then
            ' Fast path while IDEs still match positions: IDE 3 is looked for first at index 2.
            If misSeriesCali.Item(nIDE - 1).IDE = nIDE Then Return misSeriesCali.Item(nIDE - 1)
        End If
        ' Otherwise a linear scan finds the series wherever removals have moved it.
        For Each esaSerie As clsSerieDatosTempo In misSeriesCali
            If esaSerie.IDE = nIDE Then
                Return esaSerie
            End If
        Next
        Return Nothing
    End Function

    Public Function IndexSerTempo(ByVal TipoSer As funTrasero.funDeclara.Tipo_Serie_Temporal, ByVal nIDE As Integer) As funTrasero.clsSerieDatosTempo Implements IFuentesDatos.IndexSerTempo
        ' Both type and IDE must match, since ultimoIDESegunTipo numbers IDEs per type. The first
        ' series that matches is returned, or Nothing if none does.
        For Each esaSerie As clsSerieDatosTempo In misSeriesTemp
            If esaSerie.TipoSerieTemporal = TipoSer AndAlso esaSerie.IDE = nIDE Then
                Return esaSerie
            End If
        Next
        Return Nothing
    End Function

    Public Sub iniciaSeries() Implements IFuentesDatos.iniciaSeries
        ' Both lists are replaced by new empty lists. A caller still holding an old list through
        ' SeriesTemporales or SeriesCalibracion keeps its old contents.
        misSeriesTemp = New List(Of clsSerieDatosTempo)
        misSeriesCali = New List(Of clsSerieDatosTempo)
        numSerAport = 0
        numSerDeman = 0
        numSerEvapo = 0
    End Sub

    Public Function numeroSeriesPorTipo(ByVal eseTipo As funTrasero.funDeclara.Tipo_Serie_Temporal) As Integer Implements IFuentesDatos.numeroSeriesPorTipo
        ' Returns the running counter for the type. Any other type gives 0.
        Select Case eseTipo
            Case Tipo_Serie_Temporal.Aportaciones
                Return numSerAport
            Case Tipo_Serie_Temporal.Demandas
                Return numSerDeman
            Case Tipo_Serie_Temporal.Evapotranspiración
                Return numSerEvapo
            Case Else
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Devuelve todas las series temporales de la capa, segun opcion
    ''' </summary>
    ''' <param name="nOpc">Num de opcion</param>
    ''' <returns>Listado de series</returns>
    ''' <remarks>Opciones disponibles:
    ''' <para>0 - solo aportaciones en hm3</para>
    ''' <para>1 - todas las aportaciones</para>
    ''' <para>2 - todas las evaporaciones</para>
    ''' <para>3 - todas las demandas</para></remarks>
    Public Function SeriesTemporalesSegunTipo(ByVal nOpc As Byte) As System.Collections.Generic.List(Of clsSerieDatosTempo)
        ' Option 12 is not listed in the summary: it returns aportaciones and evapotranspiración
        ' series together. Any other option returns an empty list. Option 0 also requires Unidades
        ' to equal "hm3".
        Dim lasSeries As New List(Of clsSerieDatosTempo)
        For Each laSerie As funTrasero.clsSerieDatosTempo In misSeriesTemp
            Select Case nOpc
                Case 0
                    If laSerie.TipoSerieTemporal = funTrasero.funDeclara.Tipo_Serie_Temporal.Aportaciones AndAlso laSerie.Unidades = "hm3" Then lasSeries.Add(laSerie)
                Case 1
                    If laSerie.TipoSerieTemporal = funTrasero.funDeclara.Tipo_Serie_Temporal.Aportaciones Then lasSeries.Add(laSerie)
                Case 2
                    If laSerie.TipoSerieTemporal = funTrasero.funDeclara.Tipo_Serie_Temporal.Evapotranspiración Then lasSeries.Add(laSerie)
                Case 3
                    If laSerie.TipoSerieTemporal = funTrasero.funDeclara.Tipo_Serie_Temporal.Demandas Then lasSeries.Add(laSerie)
                Case 12
                    If laSerie.TipoSerieTemporal = funTrasero.funDeclara.Tipo_Serie_Temporal.Aportaciones Or laSerie.TipoSerieTemporal = funTrasero.funDeclara.Tipo_Serie_Temporal.Evapotranspiración Then lasSeries.Add(laSerie)
            End Select
        Next
        Return lasSeries
    End Function

    Public Function RemoveSerieTemp(ByVal esaSerie As clsSerieDatosTempo) As Boolean Implements IFuentesDatos.RemoveSerieTemp
        ' The series is found with IndexOf. Its type counter is lowered only when it was actually
        ' in the list, so removing it twice does not push the count below the real number.
        If misSeriesTemp.IndexOf(esaSerie) >= 0 Then
            misSeriesTemp.Remove(esaSerie)
            If esaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Aportaciones Then numSerAport -= 1
            If esaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Evapotranspiración Then numSerEvapo -= 1
            If esaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Demandas Then numSerDeman -= 1
            Return True
        End If
        Return False
    End Function
    Public Function RemoveSerieCali(ByVal esaSerie As clsSerieDatosTempo) As Boolean Implements IFuentesDatos.RemoveSerieCali
        If misSeriesCali.IndexOf(esaSerie) >= 0 Then
            misSeriesCali.Remove(esaSerie)
            Return True
        End If
        Return False
    End Function

    Public Function ultimoIDESegunTipo() As Integer Implements IFuentesDatos.ultimoIDESegunTipo
        ' This parameterless overload scans only the calibration series and returns their highest
        ' IDE, or 0 when there are none.
        Dim nMaxID As Integer = 0
        For Each laSerie As clsSerieDatosTempo In misSeriesCali
            nMaxID = fMax(nMaxID, laSerie.IDE)
        Next
        Return nMaxID
    End Function

    Public Function ultimoIDESegunTipo(ByVal eseTipo As Tipo_Serie_Temporal) As Integer Implements IFuentesDatos.ultimoIDESegunTipo
        ' Returns the highest IDE among temporal series of the given type, or 0 when there are
        ' none.
        Dim nMaxID As Integer = 0
        For Each laSerie As clsSerieDatosTempo In misSeriesTemp
            If laSerie.TipoSerieTemporal = eseTipo Then
                nMaxID = fMax(nMaxID, laSerie.IDE)
            End If
        Next
        Return nMaxID
    End Function

    ''' <summary>
    ''' Devuelve el ultimo indic de la capa para el tipo solicitado
    ''' </summary>
    ''' <param name="eseTipo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ultimoOrdenSegunTipo(ByVal eseTipo As TipoNodos) As Integer
        ' Returns the highest Orden among nodes of the type, or 0. Add numbers Orden over all
        ' nodes regardless of type, so the values for one type can have gaps.
        Dim nMax As Integer = 0
        For Each elNodo As clsGrafoEleNodo In aNodos
            If elNodo.TipoNodo = eseTipo Then nMax = fMax(nMax, elNodo.Orden)
        Next
        Return nMax
    End Function

    Public Function ultimoOrdenSegunTipo(ByVal eseTipo As TipoArcos) As Integer
        ' Same as the node overload, but over arcs. Orden there also counts every arc.
        Dim nMax As Integer = 0
        For Each elArco As clsGrafoEleArco In aArcos
            If elArco.TipoArco = eseTipo Then nMax = fMax(nMax, elArco.Orden)
        Next
        Return nMax
    End Function

    ''' <summary>Curvas caracteristicas </summary>
    Public Property CurvasBomba() As clsListadoCurvas
        Get
            Return misCurvasBomba
        End Get
        Set(ByVal value As clsListadoCurvas)
            misCurvasBomba = value
        End Set
    End Property

    Public Property CurvasRendimiento() As clsListadoCurvas
        Get
            Return misCurvasRendi
        End Get
        Set(ByVal value As clsListadoCurvas)
            misCurvasRendi = value
        End Set
    End Property

    Public Overrides Function Count() As Integer Implements IConElementos.Count
        ' Counts every element, nodes and arcs together, in aElementos.
        Return aElementos.Count
    End Function

    Public Property EstoyOrdenado() As Boolean
        Get
            Return bEstoyOrdenado
        End Get
        Set(ByVal value As Boolean)
            bEstoyOrdenado = value
        End Set
    End Property

    Public Property FuentesDefecto() As clsFontSerializable()
        Get
            ' Returns the array itself, indexed by element type number. Changing a font here
            ' changes the layer's defaults.
            Return aFuentes
        End Get
        Set(ByVal value As clsFontSerializable())
            aFuentes = value
        End Set
    End Property

    Public ReadOnly Property grafiActivo() As clsGrafiInfo
        Get
            Return miGrafiActivo
        End Get
    End Property

    Public ReadOnly Property hayNodoFinal() As Boolean
        Get
            Return bHayNodoFinal
        End Get
    End Property

    Public Property PintoDescargas() As Boolean
        Get
            Return bDibujoDescar
        End Get
        Set(ByVal value As Boolean)
            bDibujoDescar = value
        End Set
    End Property

    Public Property PintoFiltraciones() As Boolean
        Get
            Return bDibujoFiltra
        End Get
        Set(ByVal value As Boolean)
            bDibujoFiltra = value
        End Set
    End Property

    Public Property Solutos() As Collections.Generic.List(Of String)
        Get
            Return aSolutos
        End Get
        Set(ByVal value As Collections.Generic.List(Of String))
            aSolutos = value
        End Set
    End Property

    Public Overrides Function TablaCapa() As clsTabla
        Return miTabla
    End Function

    Public Property TamEscala() As Integer
      Get
        Return nTamEsc
      End Get
      Set(ByVal Value As Integer)
        ' Clamped to the range 1000 to 500000: 200 becomes 1000. The value sets text sizing in
        ' dibujar, the hit tolerance in identifica and the padding in ReBound.
        nTamEsc = fMax(1000, fMin(Value, 500000))
      End Set
    End Property

    Public Property Tipo_Grafo() As TipoGrafo
      Get
        Return nTipoGrafo
      End Get
      Set(ByVal Value As TipoGrafo)
        nTipoGrafo = Value
      End Set
    End Property

    Public Property Unidad() As String
      Get
        Return sUnidad
      End Get
      Set(ByVal Value As String)
        sUnidad = Value
      End Set
    End Property

    Public Property VerTextosElementos() As Byte
      Get
        Return nVerTextos
      End Get
      Set(ByVal Value As Byte)
        ' Only 1, 2 or 3 are accepted, and any other value is ignored. dibujar turns element texts
        ' off when the value is 3.
        If InterCerrado(1, Value, 3) Then nVerTextos = Value

      End Set
    End Property
#End Region

#Region "Constructores"
    '' Constructor por defecto
    Sub New()
        MyBase.New()
        ' iniciaClase, called next, sets these same unit and scale values again and resets
        ' everything else.
        sUnidad = "hm3"
        nTamEsc = 50000
        bGrafoChequeado = False
        iniciaClase()
    End Sub

    ''Crea un nuevo gráfo de 0 con un nombre
    Sub New(ByVal nombreCapa As String)
        Me.New()
        ' Runs after iniciaClase has set the default name "Nuevo grafo", so the given name
        ' replaces it.
        Me.Nombre = nombreCapa
        Me.Tipo_Capa = TipoCapa.tipoGrafo
    End Sub

    ''Creador de gráfos a partir de otro
    Sub New(ByVal miCapaOri As clsCapaGrafo, bClonaCapa As Boolean)
        Me.New(miCapaOri.Nombre)
        ' Copies the base layer fields and then the graph's own fields. Elements, labels, fonts,
        ' series and curves become new objects attached to this layer.
        copiaClase(CType(miCapaOri, clsCapa), bClonaCapa)
    End Sub

    ''crea un nuevo grafo a partir de la info de un archivo
    Sub New(ByVal eseArchi As clsArchivo)
        Me.New()
        ' If the file name is empty or reading fails, iniciaClase runs again. A read that failed
        ' halfway therefore leaves a fresh empty graph instead of partial data.
        If eseArchi.NombreArchivo <> "" Then
            If ficheroCapaLee(eseArchi) Then
                Exit Sub
            End If
        End If
        iniciaClase()
    End Sub

    Public Overloads Sub copiaClase(ByVal capaOri As clsCapa, bClonaElementos As Boolean)
        ' First the one-argument copiaClase for the base layer fields, then the graph overload.
        ' The cast means capaOri must really be a clsCapaGrafo.
        copiaClase(capaOri)
        copiaClase(CType(capaOri, clsCapaGrafo), bClonaElementos)
    End Sub

    Public Overloads Sub copiaClase(ByVal capaOri As clsCapaGrafo, bClonaElementos As Boolean)
        Me.nTipoGrafo = capaOri.nTipoGrafo
        Me.aArcos = New System.Collections.ArrayList
        Me.aNodos = New System.Collections.ArrayList
        Me.aElementos = New ArrayList
        Dim miGrafiTxt As clsGrafiTexto
        Dim miArco As clsGrafoEleArco
        Dim miNodo As clsGrafoEleNodo
        Dim i As Integer
        ' Each element is rebuilt through its copy constructor and attached to this layer through
        ' TuDeQuienEres, keeping the source order in aElementos. Any element that is not an arc is
        ' taken to be a node.
        For Each miElemento As clsGrafoEle In capaOri.aElementos
            If TypeOf miElemento Is clsGrafoEleArco Then
                miArco = New clsGrafoEleArco(CType(miElemento, clsGrafoEleArco))
                miArco.TuDeQuienEres = Me
                Me.aArcos.Add(miArco)
                Me.aElementos.Add(miArco)
                miArco = Nothing
            Else
                miNodo = New clsGrafoEleNodo(CType(miElemento, clsGrafoEleNodo))
                miNodo.TuDeQuienEres = Me
                Me.aNodos.Add(miNodo)
                Me.aElementos.Add(miNodo)
                miNodo = Nothing
            End If
        Next
        Me.aGraficosTxt = New System.Collections.ArrayList
        For Each miTxt As clsGrafiTexto In capaOri.aGraficosTxt
            miGrafiTxt = New clsGrafiTexto(miTxt)
            Me.aGraficosTxt.Add(miGrafiTxt)
        Next
        ' The font array takes the source's upper bound, and each font is cloned so the two layers
        ' do not share font objects.
        ReDim Me.aFuentes(capaOri.aFuentes.GetUpperBound(0))
        For i = 0 To capaOri.aFuentes.GetUpperBound(0)
            Me.aFuentes(i) = capaOri.aFuentes(i).clonaClase
        Next
        Me._fechaInicio = capaOri._fechaInicio
        Me._fechaFinal = capaOri._fechaFinal
        Me._tratamientoTemp = capaOri._tratamientoTemp
        Me._numInter = capaOri._numInter
        Me._formatoFecha = capaOri._formatoFecha
        ' The series are cloned one by one. The type counters are then copied rather than
        ' recounted, so they match only if the source's counters were right.
        Me.misSeriesTemp = New List(Of clsSerieDatosTempo)
        For Each serieOri As clsSerieDatosTempo In capaOri.misSeriesTemp
            Me.misSeriesTemp.Add(CType(serieOri.clonaClase, clsSerieDatosTempo))
        Next
        Me.misSeriesCali = New List(Of clsSerieDatosTempo)
        For Each serieOri As clsSerieDatosTempo In capaOri.misSeriesCali
            Me.misSeriesCali.Add(CType(serieOri.clonaClase, clsSerieDatosTempo))
        Next
        Me.numSerAport = capaOri.numSerAport
        Me.numSerDeman = capaOri.numSerDeman
        Me.numSerEvapo = capaOri.numSerEvapo
        ' The curve lists are cloned, so calculaCurvas on one layer leaves the other untouched.
        Me.misCurvasBomba = capaOri.misCurvasBomba.clonaClase
        Me.misCurvasRendi = capaOri.misCurvasRendi.clonaClase
        Me.sUnidad = capaOri.sUnidad
        Me.nTamEsc = capaOri.nTamEsc
        Me.aSolutos = New List(Of String)
        For Each elSol As String In capaOri.aSolutos
            Me.aSolutos.Add(elSol)
        Next

        Me.bEstoyOrdenado = capaOri.bEstoyOrdenado
        Me.bHayNodoFinal = capaOri.bHayNodoFinal
        Me.bDibujoDescar = capaOri.bDibujoDescar
        Me.bDibujoFiltra = capaOri.bDibujoFiltra
        Me.nVerTextos = capaOri.nVerTextos

        Me.nApo = capaOri.nApo
        Me.nNud = capaOri.nNud
        Me.nEmb = capaOri.nEmb
        Me.nAcu = capaOri.nAcu
        Me.nRie = capaOri.nRie
        Me.nUrb = capaOri.nUrb
        Me.nInd = capaOri.nInd
        Me.nEco = capaOri.nEco
        Me.nHid = capaOri.nHid
        Me.nDem = capaOri.nDem
        Me.nDep = capaOri.nDep
        Me.nDpt = capaOri.nDpt
        Me.nPtr = capaOri.nPtr
        Me.nArq = capaOri.nArq
        Me.nVal = capaOri.nVal
        Me.nSon = capaOri.nSon
        Me.nMan = capaOri.nMan
        Me.nEva = capaOri.nEva
        Me.nHum = capaOri.nHum
        Me.nTom = capaOri.nTom
        Me.nCon = capaOri.nCon
        Me.nCoB = capaOri.nCoB
        Me.nTec = capaOri.nTec
        Me.nCoR = capaOri.nCoR
        Me.nDeN = capaOri.nDeN
        ' The active label is shared with the source, not cloned. Selection and visibility counts
        ' are carried over as they are.
        Me.miGrafiActivo = capaOri.miGrafiActivo
        Me.numSelectos = capaOri.numSelectos
        Me.numVisibles = capaOri.numVisibles
    End Sub

    Private Sub iniciaClase()
        ' Resets every graph field to an empty default state. Constructors use it, and
        ' ficheroCapaLee calls it before loading a g_xml file, so a new field needs a default here
        ' as well as a line in copiaClase.
        MyBase.iniciaClase()
        Me.Nombre = "Nuevo grafo"
        Me.Descripcion = "Gestión hídrica"
        Me.Filtro = "Gestion hídrica (*.g_xml)|*.g_xml"
        Me.ExtensionPorDefecto = "g_xml"
        Me.Tipo_Capa = TipoCapa.tipoGrafo
        Me.nTipoGrafo = TipoGrafo.Ecologico
        Me.aArcos = New System.Collections.ArrayList
        Me.aNodos = New System.Collections.ArrayList
        Me.aElementos = New ArrayList
        Me.aGraficosTxt = New System.Collections.ArrayList
        ' One default font per element type number, from 0 up to numEleMasAlto.
        ReDim Me.aFuentes(funGrafos.numEleMasAlto)
        For i As Integer = 0 To Me.aFuentes.GetUpperBound(0)
            Me.aFuentes(i) = New clsFontSerializable
        Next
        Me._fechaInicio = New Date(1950, 1, 1)
        ' _fechaFinal is set directly to the current time, without passing through the 1900–2100
        ' check in the setter.
        Me._fechaFinal = Now
        Me._tratamientoTemp = Tratamiento_Temporal.Anual
        Me._numInter = 1
        ' The date format is derived from the default annual treatment, so it stays consistent
        ' with it.
        Me._formatoFecha = funTrasero.funTrasero.formatoFecha(Me._tratamientoTemp)
        Me.misSeriesTemp = New List(Of clsSerieDatosTempo)
        Me.misSeriesCali = New List(Of clsSerieDatosTempo)
        Me.numSerAport = 0
        Me.numSerDeman = 0
        Me.numSerEvapo = 0
        ' The two curve lists get IDEs 1 and 2 and fixed display names.
        Me.misCurvasBomba = New clsListadoCurvas With {.IDE = 1, .Nombre = "Curvas características"}
        Me.misCurvasRendi = New clsListadoCurvas With {.IDE = 2, .Nombre = "Curvas de rendimiento"}
        Me.sUnidad = "hm3"
        Me.nTamEsc = 50000
        Me.aSolutos = New Collections.Generic.List(Of String)
        Me.aSolutos.Add(SOLUTO_1)
        Me.aSolutos.Add(SOLUTO_2)
        Me.bEstoyOrdenado = False
        Me.bHayNodoFinal = False
        Me.bDibujoDescar = False
        Me.bDibujoFiltra = False
        Me.nVerTextos = 1
        Me.nApo = 0
        Me.nNud = 0
        Me.nEmb = 0
        Me.nAcu = 0
        Me.nDep = 0
        Me.nDpt = 0
        Me.nDem = 0
        Me.nRie = 0
        Me.nUrb = 0
        Me.nInd = 0
        Me.nEco = 0
        Me.nHid = 0
        Me.nPtr = 0
        Me.nArq = 0
        Me.nVal = 0
        Me.nSon = 0
        Me.nMan = 0
        Me.nTom = 0
        Me.nCon = 0
        Me.nCoB = 0
        Me.nTec = 0
        Me.nCoR = 0
        Me.nDeN = 0
        Me.nEva = 0
        Me.nHum = 0
        Me.numSelectos = 0
        Me.numVisibles = 0
        bGrafoChequeado = False
    End Sub
#End Region

#Region "Propias de grafos"
    Public Function ActivaTxt(ByVal eseEle As clsGrafoEle, ByVal bMeSeVe As Boolean, ByVal nXX As Single, ByVal nYY As Single, ByVal nXmin As Single, ByVal nYmin As Single, ByVal nWW As Single, ByVal nHH As Single) As Boolean
        Dim esGrafiTxt As clsGrafiTexto = Nothing
        Dim lExiste As Boolean = False
        ' Finds the label whose tagged element has the same Nombre string instance; Is compares
        ' references, not text. On a match it updates visibility, tag, text and position, with
        ' xMax and yMax taken from the width and height. For example, xMin 10 and nWW 5 give xMax
        ' 15.
        For Each esGrafiTxt In Me.aGraficosTxt
            If CType(esGrafiTxt.Tag, clsGrafoEle).Nombre Is eseEle.Nombre Then
                lExiste = True
                Exit For
            End If
        Next
        ' lExiste decides whether a match was found. After a full loop without a match, esGrafiTxt
        ' still holds the last label, so it cannot decide this on its own.
        If Not esGrafiTxt Is Nothing And lExiste Then
            esGrafiTxt.Visible = bMeSeVe
            esGrafiTxt.Tag = eseEle
            esGrafiTxt.Texto = eseEle.Texto
            esGrafiTxt.X = nXX
            esGrafiTxt.Y = nYY
            esGrafiTxt.xMin = nXmin
            esGrafiTxt.yMin = nYmin
            esGrafiTxt.xMax = esGrafiTxt.xMin + nWW
            esGrafiTxt.yMax = esGrafiTxt.yMin + nHH
        End If
    End Function
    ''' <summary>Shows or hides the element's label, leaving its text and place as they are.</summary>
    Public Function ActivaTxt(ByVal eseEle As clsGrafoEle, ByVal bMeSeVe As Boolean) As Boolean
        ' Stops at the first matching label and returns True. Returns False when no label's
        ' element has that same Nombre instance.
        For Each esGrafiTxt As clsGrafiTexto In Me.aGraficosTxt
            If CType(esGrafiTxt.Tag, clsGrafoEle).Nombre Is eseEle.Nombre Then
                esGrafiTxt.Visible = bMeSeVe
                Return True
            End If
        Next
        Return False
    End Function

    Public Overloads Function Add(ByVal eseElemento As clsGrafoEle, ByVal AddCondAux As Boolean) As Boolean
        Dim eseArco As clsGrafoEleArco
        Dim eseNodo As clsGrafoEleNodo
        ' Index is counted per element kind: one more than the highest Index among elements with
        ' the same TipoEle. Existing 1, 2 and 5 give 6. The same number becomes the element's
        ' visible text.
        Dim miIndex As Integer = ultimoIndex(eseElemento.TipoEle)
        Dim miIDE As Integer
        ' A positive IDE supplied by the caller, such as one read from a file, is kept. Otherwise
        ' asignaIDE chooses one.
        If eseElemento.IDE > 0 Then
            miIDE = eseElemento.IDE
        Else
            miIDE = asignaIDE(eseElemento)
        End If
        eseElemento.IDE = miIDE
        eseElemento.Index = miIndex
        eseElemento.Visible = True
        eseElemento.Seleccionado = False
        eseElemento.TextoElemento.Texto = miIndex
        eseElemento.TuDeQuienEres = Me
        If eseElemento.TuDeQuienEres Is Nothing Then Stop
        Me.aElementos.Add(eseElemento)

        ' The label starts hidden at the element's centre and is tagged with the element.
        ' Appending it here keeps it at the same position as the element in aElementos.
        Dim miGrafiTxt As New clsGrafiTexto(CInt(eseElemento.xMed), CInt(eseElemento.yMed), eseElemento.Texto, New Font("Arial", 11), System.Drawing.Color.Black, funGDI.AlineacionesTexto.CC, 0)
        miGrafiTxt.Visible = False
        miGrafiTxt.Tag = eseElemento
        Me.aGraficosTxt.Add(miGrafiTxt)

        Dim nNuevoOrden As Integer
        If TypeOf eseElemento Is clsGrafoEleArco Then
            eseArco = CType(eseElemento, clsGrafoEleArco)
            ' Orden is the arc's place among all arcs, so the third arc added gets 3 whatever its
            ' type.
            nNuevoOrden = aArcos.Count + 1
            eseArco.Orden = nNuevoOrden
            Me.aArcos.Add(eseArco)
            ' Arc types without a case here have no counter.
            Select Case eseArco.TipoArco
                Case TipoArcos.Toma
                    nTom += 1
                Case TipoArcos.Conduccion
                    nCon += 1
                Case TipoArcos.Conduccion_obligatoria
                    nCoB += 1
                Case TipoArcos.Descarga_natural
                    nDeN += 1
                Case TipoArcos.Conduccion_rio
                    nCoR += 1
                Case TipoArcos.Toma_ecologica
                    nTec += 1
            End Select
        Else
            eseNodo = CType(eseElemento, clsGrafoEleNodo)
            ' Same numbering for nodes: the fifth node added gets Orden 5.
            nNuevoOrden = aNodos.Count + 1
            eseNodo.Orden = nNuevoOrden
            Me.aNodos.Add(eseNodo)
            Select Case eseNodo.TipoNodo
                Case TipoNodos.Aportacion
                    nApo += 1
                Case TipoNodos.Evaporacion
                    nEva += 1
                Case TipoNodos.Nodo
                    nNud += 1
                Case TipoNodos.Presa
                    nEmb += 1
                Case TipoNodos.Acuifero
                    nAcu += 1
                Case TipoNodos.Humedal
                    nHum += 1
                Case TipoNodos.Demanda
                    nDem += 1
                Case TipoNodos.Demanda_agricola
                    nRie += 1
                Case TipoNodos.Demanda_urbana
                    nUrb += 1
                Case TipoNodos.Demanda_industrial
                    nInd += 1
                Case TipoNodos.Caudal_ecologico
                    nEco += 1
                Case TipoNodos.Central_hidroelectrica
                    nHid += 1
                Case TipoNodos.Depuradora
                    nDep += 1
                Case TipoNodos.Deposito
                    nDpt += 1
                Case TipoNodos.Planta_tratamiento
                    nPtr += 1
                Case TipoNodos.Arqueta
                    nArq += 1
                Case TipoNodos.Valvula
                    nVal += 1
                Case TipoNodos.Sondeo
                    nSon += 1
                Case TipoNodos.Manantial
                    nMan += 1
            End Select
            ' Nodo_final is not counted. The flag records it, and NodoFinal() and TotalSegunTipo
            ' read that flag.
            Select Case eseNodo.TipoNodo
                Case TipoNodos.Nodo_final
                    bHayNodoFinal = True
            End Select
        End If
        If AddCondAux Then
            ' Lets funGrafos attach auxiliary conductions for the element. deSerializaMe passes
            ' False and adds them all only after renumbering.
            funGrafos.añadeConduccionAux(Me, eseElemento)
        End If
        ' Recomputes the layer bounds on every add, which costs one pass over all elements.
        Me.ReBound()
        eseArco = Nothing
        eseNodo = Nothing
        eseElemento = Nothing
    End Function

    Private Function asignaIDE(ByVal miEle As clsGrafoEle) As Integer
        Dim miIde As Integer = 0
        ' While the layer is in order, the next IDE is simply Count + 1. That keeps IDEs equal to
        ' positions plus one, as Item relies on.
        If bEstoyOrdenado = True Then
            Return (aElementos.Count + 1)
        End If

        ' Auxiliary elements draw consecutive IDEs from numUltimoEle when it is set, without
        ' scanning the elements.
        If numUltimoEle > 0 Then
            If miEle.Auxiliar Then
                miIde = numUltimoEle
                numUltimoEle = numUltimoEle + 1
                Return (miIde + 1)
            End If
        End If
        ' Otherwise the new IDE is one above the highest in use. IDEs 1, 4 and 7 give 8, and an
        ' empty layer gives 1.
        For Each esEle As clsGrafoEle In aElementos
            miIde = fMax(miIde, esEle.IDE)
        Next
        Return (miIde + 1)
    End Function

    Public Function buscaArco(ByVal eseEle As clsGrafoEle, ByRef nPos As Integer) As clsGrafoEleArco
        Dim eseArco As clsGrafoEleArco
        ' A resumable search. It starts at nPos and, on a hit, moves nPos just past that arc.
        ' Calling it again with the same variable returns the next arc touching the element: hits
        ' at positions 2 and 7 leave nPos at 3, then 8, and Nothing marks the end.
        For posi As Integer = nPos To ListaArcos.Count - 1
            eseArco = CType(ListaArcos.Item(posi), clsGrafoEleArco)
            If eseArco.ElementoInicial = eseEle.IDE Or eseArco.ElementoFinal = eseEle.IDE Then
                nPos = posi + 1
                Return eseArco
            End If
        Next
        Return Nothing
    End Function

    Public Function buscaArco(ByVal eseNodoIni As clsGrafoEleNodo, ByVal eseNodoFin As clsGrafoEleNodo) As clsGrafoEleArco
        For Each eseArco As clsGrafoEleArco In ListaArcos()
            ' Direction matters: the arc must start at eseNodoIni and end at eseNodoFin. The
            ' reverse arc is not returned.
            If eseArco.ElementoInicial = eseNodoIni.IDE And eseArco.ElementoFinal = eseNodoFin.IDE Then
                Return eseArco
            End If
        Next
        Return Nothing
    End Function

    Public Function buscaArcoAux(ByVal eseEle As clsGrafoEle) As clsGrafoEleArco
        For Each eseArco As clsGrafoEleArco In ListaArcos()
            ' Returns the first obligatory conduction that leaves the element, or Nothing.
            ' Conductions that arrive at it are ignored, unlike buscaArcosAux.
            If eseArco.TipoArco = TipoArcos.Conduccion_obligatoria Then
                If eseArco.ElementoInicial = eseEle.IDE Then
                    Return eseArco
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Devuelve todas las conducciones obligatorias que salen o llegan al elemento.
    ''' </summary>
    ''' <param name="eseEle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function buscaArcosAux(ByVal eseEle As clsGrafoEle) As List(Of clsGrafoEleArco)
        Dim eseArco As clsGrafoEleArco
        Dim resultado As New List(Of clsGrafoEleArco)
        For Each eseArco In ListaArcos()
            If eseArco.TipoArco = TipoArcos.Conduccion_obligatoria Then
                If (eseArco.ElementoInicial = eseEle.IDE) Or (eseArco.ElementoFinal = eseEle.IDE) Then
                    resultado.Add(eseArco)
                End If
            End If
        Next
        Return resultado
    End Function

    Public Function buscaPorIndex(ByVal eseEle As clsGrafoEle) As clsGrafoEle
        ' Matches on Nombre by value, not on Index. It returns the first element in this layer
        ' whose name equals the given element's name.
        For Each eseElem As clsGrafoEle In Me.aElementos
            If eseEle.Nombre = eseElem.Nombre Then
                Return eseElem
            End If
        Next
        Return Nothing
    End Function

    Public Function buscaPorIndex(ByVal eseTipo As TipoNodos, ByVal nIndex As Integer) As clsGrafoEleNodo
        ' Both type and per-type Index must match.
        For Each eseElem As clsGrafoEleNodo In Me.aNodos
            If eseElem.TipoNodo = eseTipo AndAlso eseElem.Index = nIndex Then
                Return eseElem
            End If
        Next
        Return Nothing
    End Function

    Public Function buscaPorIndex(ByVal eseTipo As TipoArcos, ByVal nIndex As Integer) As clsGrafoEleArco
        For Each eseElem As clsGrafoEleArco In Me.aArcos
            If eseElem.TipoArco = eseTipo AndAlso eseElem.Index = nIndex Then
                Return eseElem
            End If
        Next
        Return Nothing
    End Function

    Public Sub calculaCurvas()
        '' Curvas caracteristicas
        Dim laCurva As clsCurvaBomba
        ' Each curve is recomputed and then written back at slot IDE − 1. Curve IDEs therefore
        ' need to be their 1-based positions in the list.
        For i As Integer = misCurvasBomba.countCurvas - 1 To 0 Step -1
            laCurva = misCurvasBomba.LasCurvas(i)
            calculaCurvaCaracteristicaBomba(laCurva)
            misCurvasBomba.sustituyeCurva(laCurva.IDE - 1, laCurva)
        Next
        '' Curvas de rendimiento
        For i As Integer = misCurvasRendi.countCurvas - 1 To 0 Step -1
            laCurva = misCurvasRendi.LasCurvas(i)
            calculaCurvaRendimientoBomba(laCurva)
            misCurvasRendi.sustituyeCurva(laCurva.IDE - 1, laCurva)
        Next
    End Sub

    Public Function cuentaVisibles() As Integer Implements IConElementos.cuentaVisibles
        ' Counts Visible flags afresh on each call, independent of the numVisibles counter.
        Dim con As Integer = 0
        For Each eseEle As clsGrafoEle In aElementos
            If eseEle.Visible Then con += 1
        Next
        Return con
    End Function

    ''' <summary>
    ''' De serializacion XML: *COMPATIBILIDAD_VERSIONES*
    ''' </summary>
    ''' <param name="nVersion"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function deSerializaCapa(ByVal nVersion As Integer, cabecera As String, doc As System.Xml.XmlDocument) As Boolean
        ' Reads nothing and reports success. Loading goes through ficheroCapaLee and deSerializaMe
        ' instead.
        Return True
    End Function

    Private Function deSerializaMe(ByVal nVersionApli As Integer, ByVal cabecera As String, doc As System.Xml.XmlDocument) As Boolean
        ' Reads the graph from doc under the cabecera prefix. A missing type, date, element count,
        ' series count or curve block raises an exception; the Catch at the end turns it into
        ' False. Other missing tags leave the defaults set by iniciaClase.
        Dim miResultado As Boolean = False
        Dim miCabecera As String = cabecera
        Dim miNodo As System.Xml.XmlNode
        Dim miElem As clsGrafoEle
        Dim miArco As clsGrafoEleArco
        Dim miNodo2 As clsGrafoEleNodo
        Dim faltan As Integer
        Dim miTipoSeTeRi As funTrasero.funDeclara.Tipo_Serie_Temporal
        Dim miSerieCali As funTrasero.clsSerieDatosTempo
        Dim miSeTeIndex As Integer
        Dim i As Integer, ii As Integer
        Dim nCadena As String
        Dim sUnidades As String
        Dim aCadenas As ArrayList
        Try
            Dim sVersion As String
            miNodo = doc.SelectSingleNode(miCabecera & "version")
            ' The version text becomes the integer from numVersion, which each element and curve
            ' reader receives.
            If miNodo IsNot Nothing Then sVersion = miNodo.InnerXml Else sVersion = "5.0.0"
            Dim nVersionDefi As Integer = funGene.funMisce.numVersion(sVersion)
            miNodo = doc.SelectSingleNode(miCabecera & "id")
            If miNodo IsNot Nothing Then IDE = CInt(miNodo.InnerXml)
            miNodo = doc.SelectSingleNode(miCabecera & "nombre")
            If miNodo IsNot Nothing Then Nombre = miNodo.InnerText

            miNodo = doc.SelectSingleNode(miCabecera & "descripcion")
            If miNodo IsNot Nothing Then Descripcion = miNodo.InnerText
            miNodo = doc.SelectSingleNode(miCabecera & "tipo")
            If miNodo IsNot Nothing Then
                Tipo_Grafo = CType(CInt(miNodo.InnerXml), funCapas.TipoGrafo)
            Else : Throw New Exception(APLI_GENE_AVISO34)
            End If
            miNodo = doc.SelectSingleNode(miCabecera & "unidad")
            If miNodo IsNot Nothing Then Unidad = miNodo.InnerText


            miNodo = doc.SelectSingleNode(miCabecera & "tratamientoTemporal/fechaInicio")
            If miNodo IsNot Nothing Then
                ' Dates are read by character position as dd/MM/yyyy, so day and month need two
                ' digits: "05/03/1998" gives day 5, month 3, year 1998. sVersion is reused here
                ' only as a scratch string.
                sVersion = miNodo.InnerXml : FechaInicio = New Date(CInt(sVersion.Substring(6, 4)), CInt(sVersion.Substring(3, 2)), CInt(sVersion.Substring(0, 2)))
            Else
                Throw New Exception(APLI_GENE_AVISO34)
            End If

            miNodo = doc.SelectSingleNode(miCabecera & "tratamientoTemporal/fechaFinal")
            If miNodo IsNot Nothing Then
                sVersion = miNodo.InnerXml : FechaFinal = New Date(CInt(sVersion.Substring(6, 4)), CInt(sVersion.Substring(3, 2)), CInt(sVersion.Substring(0, 2)))
            Else
                Throw New Exception(APLI_GENE_AVISO34)
            End If

            miNodo = doc.SelectSingleNode(miCabecera & "tratamientoTemporal/tratamientoTemporal")
            ' These go through the property setters, so the interval is clamped to 1–30 and a date
            ' format that will not parse is ignored.
            If miNodo IsNot Nothing Then TratamientoTemporal = CType(CInt(miNodo.InnerXml), funTrasero.funDeclara.Tratamiento_Temporal)

            miNodo = doc.SelectSingleNode(miCabecera & "tratamientoTemporal/intervalo")
            If miNodo IsNot Nothing Then Intervalo = CInt(miNodo.InnerXml)

            miNodo = doc.SelectSingleNode(miCabecera & "tratamientoTemporal/formatoFecha")
            If miNodo IsNot Nothing Then FormatoFecha = miNodo.InnerXml

            ' A Municipal graph is always treated as monthly, whatever the file says, and its date
            ' format is recomputed to match.
            If Me.Tipo_Grafo = TipoGrafo.Municipal Then
                Me._tratamientoTemp = Tratamiento_Temporal.Mensual
                Me._formatoFecha = funTrasero.funTrasero.formatoFecha(Me._tratamientoTemp)
            End If

            miNodo = doc.SelectSingleNode(miCabecera & "marcoCapa/xMin")
            If miNodo IsNot Nothing Then xMin = CSng(ToNumber(miNodo.InnerXml.ToString))
            miNodo = doc.SelectSingleNode(miCabecera & "marcoCapa/yMin")
            If miNodo IsNot Nothing Then yMin = CSng(ToNumber(miNodo.InnerXml.ToString))
            miNodo = doc.SelectSingleNode(miCabecera & "marcoCapa/xMax")
            If miNodo IsNot Nothing Then xMax = CSng(ToNumber(miNodo.InnerXml.ToString))
            miNodo = doc.SelectSingleNode(miCabecera & "marcoCapa/yMax")
            If miNodo IsNot Nothing Then yMax = CSng(ToNumber(miNodo.InnerXml.ToString))

            miNodo = doc.SelectSingleNode(miCabecera & "pintarDescargas")
            ' Accepts "1" or "true" in any case, and serializaMe writes "1" or "0". Any other text
            ' counts as False.
            If miNodo IsNot Nothing Then nCadena = miNodo.InnerXml : Me.PintoDescargas = (nCadena = "1" Or nCadena.ToLower = "true")
            miNodo = doc.SelectSingleNode(miCabecera & "pintarFiltraciones")
            If miNodo IsNot Nothing Then nCadena = miNodo.InnerXml : Me.PintoFiltraciones = (nCadena = "1" Or nCadena.ToLower = "true")

            miNodo = doc.SelectSingleNode(miCabecera & "verTextos")
            If miNodo IsNot Nothing Then Me.VerTextosElementos = CByte(miNodo.InnerXml)

            miNodo = doc.SelectSingleNode(miCabecera & "tamEscala")
            If miNodo IsNot Nothing Then Me.TamEscala = CInt(miNodo.InnerXml)

            Dim nNumTipos As Integer
            Dim nTipo As Integer
            ' Each font entry names the type number whose aFuentes slot it fills. An entry without
            ' that tag falls into slot 0. A type number above numEleMasAlto raises an index error
            ' and fails the whole load.
            miNodo = doc.SelectSingleNode(cabecera & "FuentesDefecto/Nodos/numTiposNodos")
            nNumTipos = 0 : If miNodo IsNot Nothing Then nNumTipos = CInt(miNodo.InnerXml)
            For i = 1 To nNumTipos
                nCadena = cabecera & "FuentesDefecto/Nodos/FuentesNodos_" & i.ToString & "/"
                miNodo = doc.SelectSingleNode(nCadena & "tipoNodo")
                nTipo = 0 : If miNodo IsNot Nothing Then nTipo = CInt(miNodo.InnerXml)
                miNodo = doc.SelectSingleNode(nCadena & "nombre")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Name = miNodo.InnerXml
                miNodo = doc.SelectSingleNode(nCadena & "size")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Size = CSng(miNodo.InnerXml)
                miNodo = doc.SelectSingleNode(nCadena & "estilo")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Style = CType(CInt(miNodo.InnerXml), Drawing.FontStyle)
                miNodo = doc.SelectSingleNode(nCadena & "colorA")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Color.A = CByte(miNodo.InnerXml)
                miNodo = doc.SelectSingleNode(nCadena & "colorR")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Color.R = CByte(miNodo.InnerXml)
                miNodo = doc.SelectSingleNode(nCadena & "colorG")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Color.G = CByte(miNodo.InnerXml)
                miNodo = doc.SelectSingleNode(nCadena & "colorB")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Color.B = CByte(miNodo.InnerXml)
            Next
            miNodo = doc.SelectSingleNode(cabecera & "FuentesDefecto/Arcos/numTiposArcos")
            nNumTipos = 0 : If miNodo IsNot Nothing Then nNumTipos = CInt(miNodo.InnerXml)
            For i = 1 To nNumTipos
                nCadena = cabecera & "FuentesDefecto/Arcos/FuentesArcos_" & i.ToString & "/"
                miNodo = doc.SelectSingleNode(nCadena & "tipoArco")
                nTipo = 0 : If miNodo IsNot Nothing Then nTipo = CInt(miNodo.InnerXml)
                miNodo = doc.SelectSingleNode(nCadena & "nombre")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Name = miNodo.InnerXml
                miNodo = doc.SelectSingleNode(nCadena & "size")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Size = CSng(miNodo.InnerXml)
                miNodo = doc.SelectSingleNode(nCadena & "estilo")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Style = CType(CInt(miNodo.InnerXml), Drawing.FontStyle)
                miNodo = doc.SelectSingleNode(nCadena & "colorA")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Color.A = CByte(miNodo.InnerXml)
                miNodo = doc.SelectSingleNode(nCadena & "colorR")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Color.R = CByte(miNodo.InnerXml)
                miNodo = doc.SelectSingleNode(nCadena & "colorG")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Color.G = CByte(miNodo.InnerXml)
                miNodo = doc.SelectSingleNode(nCadena & "colorB")
                If miNodo IsNot Nothing Then Me.aFuentes(nTipo).Color.B = CByte(miNodo.InnerXml)
            Next
            Dim ntipoNodoOArco As Integer
            miNodo = doc.SelectSingleNode(miCabecera & "elementos/numero")
            ' A missing element count ends in a null-reference exception, so the load fails.
            faltan = CInt(miNodo.InnerXml)
            For i = 1 To faltan
                miNodo = doc.SelectSingleNode(miCabecera & "elementos/elemento_" & i.ToString & "/tipoElemento")
                If miNodo IsNot Nothing Then
                    ntipoNodoOArco = CInt(miNodo.InnerXml)
                    Dim tipoNodo As TipoNodos
                    Dim tipoArco As TipoArcos
                    ' Type codes below 100 are node types and codes of 100 or more are arc types.
                    ' Codes that funGrafos rejects are skipped without error.
                    If ntipoNodoOArco < 100 Then
                        tipoNodo = CType(ntipoNodoOArco, TipoNodos)
                        If funGrafos.tipoNodoValido(tipoNodo) = True Then
                            miElem = New clsGrafoEleNodo(tipoNodo)
                            If CType(miElem, clsGrafoEleNodo).DeSerializaXML(Me, nVersionDefi, miCabecera & "elementos/elemento_" & i.ToString & "/", doc) Then
                                ' Auxiliary elements stored in the file are dropped here. The loop
                                ' at the end rebuilds them after renumbering, which is also why
                                ' Add is called without auxiliary conductions.
                                If Not miElem.Auxiliar Then Me.Add(miElem, False)
                            End If
                        End If
                    Else
                        tipoArco = CType(ntipoNodoOArco, TipoArcos)
                        If funGrafos.tipoArcoValido(tipoArco) Then
                            miElem = New clsGrafoEleArco(tipoArco)
                            If CType(miElem, clsGrafoEleArco).DeSerializaXML(Me, nVersionDefi, miCabecera & "elementos/elemento_" & i.ToString & "/", doc) Then
                                If Not miElem.Auxiliar Then Me.Add(miElem, False)
                            End If
                        End If
                    End If
                End If
            Next
            ' Reset so that asignaIDE numbers later elements by scanning, not from a stale
            ' counter.
            numUltimoEle = 0
            miNodo = doc.SelectSingleNode(miCabecera & "series/numero")
            faltan = CInt(miNodo.InnerXml)
            ' One slot per series. Temporal and calibration entries fill it one after another, so
            ' series/numero must be at least the sum of both list counts.
            Dim splits(faltan - 1) As clsSerieDatosTempo
            miSeTeIndex = 0
            ''Las series temporales
            miNodo = doc.SelectSingleNode(miCabecera & "series/listaSeriesTemporales/numero")
            faltan = CInt(miNodo.InnerXml)
            For i = 1 To faltan
                ' A series entry missing any field is skipped: its slot stays empty, and
                ' miSeTeIndex still advances, so every later series keeps its data column.
                Try
                    miNodo = doc.SelectSingleNode(miCabecera & "series/listaSeriesTemporales/serieTempo_" & i.ToString & "/nombre")
                    sVersion = miNodo.InnerText
                    miNodo = doc.SelectSingleNode(miCabecera & "series/listaSeriesTemporales/serieTempo_" & i.ToString & "/orden")
                    ntipoNodoOArco = CInt(miNodo.InnerXml)
                    miNodo = doc.SelectSingleNode(miCabecera & "series/listaSeriesTemporales/serieTempo_" & i.ToString & "/campo")
                    nCadena = miNodo.InnerXml
                    miNodo = doc.SelectSingleNode(miCabecera & "series/listaSeriesTemporales/serieTempo_" & i.ToString & "/tipo")
                    miTipoSeTeRi = CType(CInt(miNodo.InnerXml), funTrasero.funDeclara.Tipo_Serie_Temporal)
                    miNodo = doc.SelectSingleNode(miCabecera & "series/listaSeriesTemporales/serieTempo_" & i.ToString & "/unidades")
                    sUnidades = miNodo.InnerText
                    ' orden becomes the IDE, and campo, such as "ST1" or "CL2", is kept in Tag to
                    ' pick the destination list later.
                    splits(miSeTeIndex) = New funTrasero.clsSerieDatosTempo(sVersion, Me)
                    splits(miSeTeIndex).IDE = ntipoNodoOArco
                    splits(miSeTeIndex).TipoSerieTemporal = miTipoSeTeRi
                    splits(miSeTeIndex).Unidades = sUnidades
                    splits(miSeTeIndex).TipoValor = 1
                    splits(miSeTeIndex).Tag = nCadena
                    miSeTeIndex += 1
                Catch ex As Exception
                    splits(miSeTeIndex) = Nothing : miSeTeIndex += 1
                End Try

            Next
            ''Las series temporales de calibracion
            miNodo = doc.SelectSingleNode(miCabecera & "series/listaSeriesCalibracion/numero")
            faltan = CInt(miNodo.InnerXml)
            ' Same reading as the temporal loop, continuing to fill splits after the temporal
            ' slots.
            For i = 1 To faltan
                Try
                    miNodo = doc.SelectSingleNode(miCabecera & "series/listaSeriesCalibracion/serieCalibra_" & i.ToString & "/nombre")
                    sVersion = miNodo.InnerText
                    miNodo = doc.SelectSingleNode(miCabecera & "series/listaSeriesCalibracion/serieCalibra_" & i.ToString & "/orden")
                    ntipoNodoOArco = CInt(miNodo.InnerXml)
                    miNodo = doc.SelectSingleNode(miCabecera & "series/listaSeriesCalibracion/serieCalibra_" & i.ToString & "/campo")
                    nCadena = miNodo.InnerXml
                    miNodo = doc.SelectSingleNode(miCabecera & "series/listaSeriesCalibracion/serieCalibra_" & i.ToString & "/tipo")
                    miTipoSeTeRi = CType(CInt(miNodo.InnerXml), funTrasero.funDeclara.Tipo_Serie_Temporal)
                    miNodo = doc.SelectSingleNode(miCabecera & "series/listaSeriesCalibracion/serieCalibra_" & i.ToString & "/unidades")
                    sUnidades = miNodo.InnerText
                    splits(miSeTeIndex) = New funTrasero.clsSerieDatosTempo(sVersion, Me)
                    splits(miSeTeIndex).IDE = ntipoNodoOArco
                    splits(miSeTeIndex).TipoSerieTemporal = miTipoSeTeRi
                    splits(miSeTeIndex).Unidades = sUnidades
                    splits(miSeTeIndex).TipoValor = 1
                    splits(miSeTeIndex).Tag = nCadena
                    miSeTeIndex += 1
                Catch ex As Exception
                    splits(miSeTeIndex) = Nothing : miSeTeIndex += 1
                End Try
            Next
            ''Ahora los datos de las series de ambos tipos.
            miNodo = doc.SelectSingleNode(miCabecera & "series/datosSeries/numero")
            ' With no series slots, no data rows are read, and datosSeries/numero may be missing.
            faltan = If(miSeTeIndex > 0, CInt(miNodo.InnerXml), 0)
            Dim misDatosTotales(miSeTeIndex - 1)() As Single
            For i = 0 To miSeTeIndex - 1
                ' Each series gets an array of faltan + 1 values. Slot 0 stays unused so that
                ' values sit at 1..faltan, matching the datos_ row numbers.
                Dim datosSerie(faltan) As Single
                misDatosTotales(i) = datosSerie
            Next
            For i = 1 To faltan
                ' Row names are padded to five digits, so row 7 is datos_00007.
                miNodo = doc.SelectSingleNode(miCabecera & "series/datosSeries/datos_" & i.ToString.PadLeft(5, "0"c))
                sVersion = miNodo.InnerXml
                aCadenas = devuelveElementos(sVersion)
                '' Los 4 primeros elementos del vector devuelto son el índice, el mes, el dia y la hora
                For ii = 0 To miSeTeIndex - 1
                    ' Series slots take the tokens after the four leading fields. With two series,
                    ' the row "7 3 1 0 12.5 0.8" gives 12.5 to slot 0 and 0.8 to slot 1.
                    misDatosTotales(ii)(i) = CSng(ToNumber(aCadenas.Item(ii + 4).ToString))
                Next
            Next
            For ii = 0 To miSeTeIndex - 1
                ' A campo starting with "CL" sends the series to calibration. Otherwise it goes
                ' through AddSerieTempo, which drops types other than the three temporal ones.
                ' Empty slots and series whose data cannot be inserted are dropped.
                If splits(ii) IsNot Nothing AndAlso splits(ii).insertarDatosVector(misDatosTotales(ii)) Then
                    If CStr(splits(ii).Tag).ToString.Substring(0, 2) = "CL" Then AddSerieCali(splits(ii)) Else Me.AddSerieTempo(splits(ii))
                End If
            Next
            ' Both curve blocks are required, and failing to read either fails the load.
            If Not misCurvasBomba.DeSerializaXML(nVersionDefi, cabecera & "CurvasCaracter/", doc) Then
                Throw New Exception(APLI_GENE_AVISO34)
            End If
            If Not misCurvasRendi.DeSerializaXML(nVersionDefi, cabecera & "CurvasRendimiento/", doc) Then
                Throw New Exception(APLI_GENE_AVISO34)
            End If
            aSolutos = New Collections.Generic.List(Of String)
            miNodo = doc.SelectSingleNode(cabecera & "Contaminantes/numero")
            faltan = If(miNodo Is Nothing, 0, CInt(miNodo.InnerXml))
            For i = 1 To faltan
                miNodo = doc.SelectSingleNode(cabecera & "Contaminantes/soluto_" & i.ToString)
                If miNodo IsNot Nothing Then aSolutos.Add(miNodo.InnerText)
            Next
            ' Both Adds belong to the single-line If, so the defaults are added only when the file
            ' listed no solutes.
            If aSolutos.Count = 0 Then aSolutos.Add(SOLUTO_1) : aSolutos.Add(SOLUTO_2)
            ' Renumbering comes before the auxiliary conductions, so they are attached to IDEs
            ' 1..n with references already rewritten.
            reordenaElementos()
            '' Elimina todas las conduccion auxiliares
            Dim elemento As clsGrafoEle
            ' The elements are copied to miLista first because añadeConduccionAux can add elements
            ' to aElementos, which must not change while it is being enumerated.
            Dim miLista As New List(Of clsGrafoEle)
            For Each elemento In Me.Enumera
                ' An element that names itself as NodoRelacionado has that link cleared.
                If elemento.IDE = elemento.NodoRelacionado Then elemento.NodoRelacionado = 0
                miLista.Add(elemento)
            Next
            For Each elemento In miLista
                añadeConduccionAux(Me, elemento)
            Next
            ' Reached only if every step succeeded. Any exception skips this and the method
            ' returns False.
            miResultado = True
        Catch ex As Exception

        End Try
        Return miResultado
    End Function

    ''' <summary>
    ''' Writes the graph as a capaGrafo element, in the paths deSerializaMe reads: version, name,
    ''' type, time settings, frame, default fonts, each element through its own SerializaXML, the
    ''' series (temporal first, then calibration, and one data row per interval holding index,
    ''' month, day, hour and the value of every series in that order), curves and solutes.
    ''' </summary>
    Private Function serializaMe(ByRef writer As System.Xml.XmlTextWriter) As Boolean
        ' Numbers and dates go through the invariant culture, so files read the same whatever the
        ' machine's regional settings.
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim misSeries As New List(Of clsSerieDatosTempo)
        Dim nTipos As Array
        Dim nCadena As String
        Dim i As Integer, ii As Integer, faltan As Integer
        Try
            writer.WriteStartElement("capaGrafo")
            writer.WriteElementString("version", VERSION_ACTUAL_GRAFOS)
            writer.WriteElementString("id", IDE.ToString)
            writer.WriteElementString("nombre", Nombre)
            writer.WriteElementString("descripcion", Descripcion)
            writer.WriteElementString("tipo", CInt(Tipo_Grafo).ToString)
            writer.WriteElementString("unidad", Unidad)
            writer.WriteStartElement("tratamientoTemporal")
            writer.WriteElementString("fechaInicio", FechaInicio.ToString("dd/MM/yyyy", inv))
            writer.WriteElementString("fechaFinal", FechaFinal.ToString("dd/MM/yyyy", inv))
            writer.WriteElementString("tratamientoTemporal", CInt(TratamientoTemporal).ToString)
            writer.WriteElementString("intervalo", Intervalo.ToString)
            writer.WriteElementString("formatoFecha", FormatoFecha)
            writer.WriteEndElement()
            writer.WriteStartElement("marcoCapa")
            writer.WriteElementString("xMin", xMin.ToString(inv))
            writer.WriteElementString("yMin", yMin.ToString(inv))
            writer.WriteElementString("xMax", xMax.ToString(inv))
            writer.WriteElementString("yMax", yMax.ToString(inv))
            writer.WriteEndElement()
            writer.WriteElementString("pintarDescargas", If(PintoDescargas, "1", "0"))
            writer.WriteElementString("pintarFiltraciones", If(PintoFiltraciones, "1", "0"))
            writer.WriteElementString("verTextos", VerTextosElementos.ToString)
            writer.WriteElementString("tamEscala", TamEscala.ToString)

            ' One font per node type and per arc type, under the type number that picks its slot.
            ' The size is read back with CSng, so it is written in the current culture.
            writer.WriteStartElement("FuentesDefecto")
            For Each nCadena In {"Nodos", "Arcos"}
                If nCadena = "Nodos" Then nTipos = [Enum].GetValues(GetType(TipoNodos)) Else nTipos = [Enum].GetValues(GetType(TipoArcos))
                writer.WriteStartElement(nCadena)
                ' Entries are numbered from 1 in enum order. The aFuentes slot each one writes is
                ' the enum's numeric value, which deSerializaMe reads back from the type tag.
                writer.WriteElementString("numTipos" & nCadena, nTipos.Length.ToString)
                For i = 1 To nTipos.Length
                    ii = CInt(nTipos.GetValue(i - 1))
                    writer.WriteStartElement("Fuentes" & nCadena & "_" & i.ToString)
                    writer.WriteElementString(If(nCadena = "Nodos", "tipoNodo", "tipoArco"), ii.ToString)
                    writer.WriteElementString("nombre", aFuentes(ii).Name)
                    writer.WriteElementString("size", aFuentes(ii).Size.ToString)
                    writer.WriteElementString("estilo", CInt(aFuentes(ii).Style).ToString)
                    writer.WriteElementString("colorA", aFuentes(ii).Color.A.ToString)
                    writer.WriteElementString("colorR", aFuentes(ii).Color.R.ToString)
                    writer.WriteElementString("colorG", aFuentes(ii).Color.G.ToString)
                    writer.WriteElementString("colorB", aFuentes(ii).Color.B.ToString)
                    writer.WriteEndElement()
                Next
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

            writer.WriteStartElement("elementos")
            writer.WriteElementString("numero", aElementos.Count.ToString)
            For i = 1 To aElementos.Count
                writer.WriteStartElement("elemento_" & i.ToString)
                ' If any element fails to serialize, False is returned at once. ficheroCapaEscribe
                ' then leaves the layer's file details and change flag untouched.
                If Not CType(aElementos(i - 1), clsGrafoEle).SerializaXML(Me, writer) Then Return False
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

            ' Calibration series are told apart on reading by a campo starting with "CL".
            writer.WriteStartElement("series")
            ' This total is what deSerializaMe uses to size its series array, so it must cover
            ' both lists.
            writer.WriteElementString("numero", (misSeriesTemp.Count + misSeriesCali.Count).ToString)
            For Each nCadena In {"listaSeriesTemporales", "listaSeriesCalibracion"}
                Dim laLista As List(Of clsSerieDatosTempo) = If(nCadena = "listaSeriesTemporales", misSeriesTemp, misSeriesCali)
                writer.WriteStartElement(nCadena)
                writer.WriteElementString("numero", laLista.Count.ToString)
                For i = 1 To laLista.Count
                    writer.WriteStartElement(If(laLista Is misSeriesTemp, "serieTempo_", "serieCalibra_") & i.ToString)
                    writer.WriteElementString("nombre", laLista(i - 1).Nombre)
                    writer.WriteElementString("orden", laLista(i - 1).IDE.ToString)
                    ' campo is numbered within its own list, so the second calibration series is
                    ' "CL2". Only the prefix matters when reading.
                    writer.WriteElementString("campo", If(laLista Is misSeriesTemp, "ST", "CL") & i.ToString)
                    writer.WriteElementString("tipo", CInt(laLista(i - 1).TipoSerieTemporal).ToString)
                    writer.WriteElementString("unidades", laLista(i - 1).Unidades)
                    writer.WriteEndElement()
                    ' misSeries gathers temporal series first and calibration series after. That
                    ' order is the column order of every data row.
                    misSeries.Add(laLista(i - 1))
                Next
                writer.WriteEndElement()
            Next
            writer.WriteStartElement("datosSeries")
            ' The number of rows is the length of the longest series.
            faltan = 0
            For Each laSerie As clsSerieDatosTempo In misSeries
                faltan = fMax(faltan, laSerie.NumeroDatos)
            Next
            writer.WriteElementString("numero", faltan.ToString)
            For i = 1 To faltan
                ' Every row's month, day and hour come from the first series. When there are no
                ' series, faltan stays 0 and this loop does not run.
                Dim laFecha As Date = misSeries(0).Index(i)
                nCadena = i.ToString & " " & laFecha.Month.ToString & " " & laFecha.Day.ToString & " " & laFecha.Hour.ToString
                For Each laSerie As clsSerieDatosTempo In misSeries
                    nCadena &= " " & laSerie.valor(i).ToString(inv)
                Next
                writer.WriteElementString("datos_" & i.ToString.PadLeft(5, "0"c), nCadena)
            Next
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("CurvasCaracter")
            If Not misCurvasBomba.SerializaXML(writer) Then Return False
            writer.WriteEndElement()
            writer.WriteStartElement("CurvasRendimiento")
            If Not misCurvasRendi.SerializaXML(writer) Then Return False
            writer.WriteEndElement()
            writer.WriteStartElement("Contaminantes")
            writer.WriteElementString("numero", aSolutos.Count.ToString)
            For i = 1 To aSolutos.Count
                writer.WriteElementString("soluto_" & i.ToString, aSolutos(i - 1))
            Next
            writer.WriteEndElement()
            writer.WriteEndElement()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overloads Overrides Sub dibujar(ByRef draw As System.Drawing.Graphics, ByVal areaLienzo As System.Drawing.RectangleF, ByVal areaReal As clsGeoRectangulo, ByVal miLapiz As System.Drawing.Pen, ByVal miBrocha As System.Drawing.Brush, ByVal miColorSeleccion As Integer, Optional ByVal nModo As Integer = 0)
        Dim lTextos As Boolean
        Dim miEle As clsGrafoEle
        Dim miNodo As clsGrafoEleNodo
        Dim MiArco As clsGrafoEleArco
        Dim nTamG As Single
        Dim nTamMarker As Single
        Dim esFuente As clsFontSerializable
        ' Real units per canvas pixel, later replaced by nGPixel divided by that figure. Scale
        ' 50000 gives nGPixel 13.5; 1000 real units over 500 pixels gives 2, so nFactorTexto ends
        ' at 6.75.
        Dim nFactorTexto As Double = (areaReal.Alto() / areaLienzo.Height())
        Dim nGPixel As Single = CSng(0.27 * (Me.TamEscala / 1000))
        nFactorTexto = nGPixel / nFactorTexto
        ' Arcs are drawn first and nodes after, so node symbols sit over arc ends.
        For Each MiArco In Me.aArcos
            ' Discharge and filtration arcs never show labels, and no arc does when
            ' VerTextosElementos is 3.
            lTextos = Not (MiArco.soyDescarga() Or MiArco.soyFiltracion() Or Me.VerTextosElementos = 3)
            ' Hidden discharge or filtration arcs are still drawn when PintoDescargas or
            ' PintoFiltraciones is on.
            If MiArco.Visible Or (Me.bDibujoDescar And MiArco.soyDescarga()) Or (Me.bDibujoFiltra And MiArco.soyFiltracion()) Then
                nTamG = 0
                ' The start element is fetched by IDE − 1 through Item. If it is a node, its
                ' symbol size times the text factor, clamped to 5..100, becomes nTamG: size 4 at
                ' factor 6.75 gives 27.
                miEle = CType(Me.Item(MiArco.ElementoInicial - 1), clsGrafoEle)
                If TypeOf miEle Is clsGrafoEleNodo Then
                    miNodo = CType(miEle, clsGrafoEleNodo)
                    If nFactorTexto > 0 Then
                        nTamG = CSng(Math.Round(miNodo.Simbolo.nSize * nFactorTexto))
                        nTamG = fMax(5, fMin(nTamG, 100))
                    End If
                End If
                MiArco.dibujar(draw, areaLienzo, areaReal, miLapiz, miBrocha, lTextos, CSng(nFactorTexto), 0, nTamG)
                If MiArco.Seleccionado Then
                    MiArco.resalta(draw, areaLienzo, areaReal, System.Drawing.Color.FromArgb(miColorSeleccion), Me.ModoEdicion)
                End If
            End If
        Next
        For Each miNodo In Me.aNodos
            lTextos = Not (Me.VerTextosElementos = 3)
            If miNodo.Visible Then
                miNodo.dibujar(draw, areaLienzo, areaReal, miLapiz, miBrocha, lTextos, CSng(nFactorTexto), 0, 0)
                If miNodo.Seleccionado Then
                    miNodo.resalta(draw, areaLienzo, areaReal, System.Drawing.Color.FromArgb(miColorSeleccion), Me.ModoEdicion)
                End If
            End If
        Next

        ' Everything else the base layer draws comes after the elements.
        Me.dibujarResto(draw, areaLienzo, areaReal)

    End Sub

    Public Function elementoSeleccionado() As System.Collections.ArrayList Implements IConElementos.elementoSeleccionado
        ' Collects each selected element's Shape rather than the element itself.
        Dim coleSele As New System.Collections.ArrayList
        For Each eseEle As clsGrafoEle In Me.aElementos
            If eseEle.Seleccionado Then
                coleSele.Add(eseEle.Shape)
            End If
        Next
        Return coleSele
    End Function

    Public Function Enumera() As System.Collections.ArrayList Implements IConElementos.Enumera
        ' Returns aElementos itself, so a caller that changes it bypasses the counters and the
        ' label list.
        Return Me.aElementos
    End Function

    Public Overrides Function cambiaTabla(ByVal laTabla As clsTabla) As Boolean
        Return False
    End Function

    Public Overrides Function ficheroCapaEscribe(ByVal eseArchivo As clsArchivo) As Boolean
        Dim nombreArchivo As String
        Dim resultado As Boolean = False
        Dim miEscritor As XmlTextWriter
        Dim miMensaje As String
        Dim ex As Exception

        ' Despite its name, nombreArchivo holds the lower-cased extension. Only g_xml is written
        ' here; any other extension is handled by funGrafos.grafoGuardaComo.
        nombreArchivo = eseArchivo.ExtensionArchivo.ToLower()

        If nombreArchivo = "g_xml" Then
            Try
                ' The layer takes the file's name before writing, so the saved nombre tag holds
                ' it.
                Me.Nombre = eseArchivo.NombreArchivo
                miEscritor = New XmlTextWriter(eseArchivo.NombreCompleto, Nothing)
                miEscritor.Formatting = Formatting.Indented
                miEscritor.Indentation = 4
                miEscritor.WriteStartDocument()
                ' Only on success are the file details updated, the layer's Archivo replaced with
                ' a clone and HayCambios cleared.
                If Me.serializaMe(miEscritor) Then
                    eseArchivo.Nombre = Me.Nombre
                    eseArchivo.Descripcion = Me.Descripcion
                    eseArchivo.Filtro = Me.Filtro
                    eseArchivo.Fecha = Now
                    Me.Archivo = eseArchivo.clonaClase
                    Me.HayCambios = False
                    resultado = True
                End If
                ' The document is ended and closed even when serializaMe returned False, and the
                ' result stays False.
                miEscritor.WriteEndDocument()
                miEscritor.Flush()
                miEscritor.Close()
            Catch ex
                resultado = False
                miMensaje = APLI_GENE_AVISO32 & eseArchivo.NombreCompleto
                MessageBox.Show(miMensaje, APLI_GENE_AVISO33)
            End Try
        Else
            If funGrafos.grafoGuardaComo(Me) Then resultado = True
        End If
        ' A layer saved by either path has bParaBorrar cleared.
        If resultado Then Me.bParaBorrar = False
        Return resultado
    End Function

    Public Overrides Function ficheroCapaLee(ByVal eseArchi As clsArchivo) As Boolean
        Dim elGrafClase As clsCapaGrafo = Nothing
        Dim laCadena As String
        Dim nResul As Boolean = False
        Dim miDoc As XmlDocument
        Dim miLector As XmlTextReader
        Dim ex As Exception
        laCadena = eseArchi.ExtensionArchivo.ToLower()
        If laCadena = "eco" Then
            ' For eco files, funGrafos builds a separate graph, which is then copied into this one
            ' with its elements cloned.
            elGrafClase = funGrafos.GrafoLee(eseArchi)
            If Not elGrafClase Is Nothing Then
                ' The name shown is eseArchi.Nombre when it is not blank, otherwise the file name.
                ' The copied layer itself ends up named after the file, set just below.
                If eseArchi.Nombre.Trim() <> "" Then elGrafClase.Nombre = eseArchi.Nombre Else elGrafClase.Nombre = eseArchi.NombreArchivo
                eseArchi.Nombre = elGrafClase.Nombre
                eseArchi.Descripcion = elGrafClase.Descripcion
                eseArchi.Filtro = elGrafClase.Filtro
                eseArchi.Fecha = funGene.dameLaFecha(eseArchi.NombreCompleto)
                elGrafClase.Archivo = eseArchi.clonaClase
                elGrafClase.Nombre = eseArchi.NombreArchivo
                Me.copiaClase(CType(elGrafClase, clsCapa), True)
                Me.ReBound()
                elGrafClase = Nothing
                nResul = True
            End If
        ElseIf laCadena = "g_xml" Then
            miDoc = New XmlDocument
            miLector = Nothing
            If fExisteArchi(eseArchi, "") = 2 Then
                ' The layer is reset before reading, so every tag missing from the file falls back
                ' to a default instead of keeping old data.
                iniciaClase()
                miLector = New XmlTextReader(eseArchi.NombreCompleto)
                ' With no resolver, the reader does not fetch external resources the file refers
                ' to.
                miLector.XmlResolver = Nothing
                Try
                    miDoc.Load(miLector)
                    miLector.Close()
                    ' The prefix matches the capaGrafo root that serializaMe writes.
                    If deSerializaMe(0, "/capaGrafo/", miDoc) Then
                        If eseArchi.Nombre.Trim() <> "" Then Me.Nombre = eseArchi.Nombre Else Me.Nombre = eseArchi.NombreArchivo
                        eseArchi.Nombre = Me.Nombre
                        eseArchi.Descripcion = Me.Descripcion
                        eseArchi.Filtro = Me.Filtro
                        eseArchi.Fecha = funGene.dameLaFecha(eseArchi.NombreCompleto)
                        Me.Archivo = eseArchi.clonaClase
                        Me.ReBound()
                        nResul = True
                    End If

                Catch ex
                    miLector.Close()
                End Try
            End If
        End If
        ' Any failure, including an unknown extension, a failed check on the file or a failed
        ' parse, ends with this message and False.
        If nResul = False Then
            MsgBox(APLI_GENE_AVISO31 & " " & eseArchi.NombreCompleto & ".", MsgBoxStyle.Exclamation, APLI_GENE_AVISO34)
        End If
        Return nResul
    End Function

    ''' <summary>
    ''' Devuelve verdadero si hay al menos un elemento seleccionado
    ''' </summary>
    Public Function HaySeleccion() As Boolean Implements IConElementos.HaySeleccion
        ' Reads the running counter that selItem and selectTodo maintain, without checking the
        ' elements.
        Return (numSelectos > 0)
    End Function

#Region "GDI Region"
    '' Devuelve las filas del DataTable coincidentes con el area de dibujo
    Public Overrides Function identifica(ByVal nXX As Double, ByVal nYY As Double, ByVal nDistancia As Single, ByVal areaReal As clsGeoRectangulo, ByRef eseEle As clsGeoRectangulo, ByVal nOpcion As Integer) As DataRow
        Dim elEle As clsGrafoEle
        Dim elDR As DataRow = Nothing
        Dim nIndex As Integer = 0
        Dim nTol As Single
        Dim nEleIndex As Integer = -1
        Dim nDistMen As Single
        Dim nDistNEL As Single
        Dim s As String = ""
        ' Node hit size grows with scale above 25000: scale 100000 gives 4, and a node of Ancho 10
        ' then gets tolerance 8. Arcs use twice nDistancia.
        Dim nTamMult As Single = fMax(1, CSng(Me.TamEscala / 25000))
        ' The best distance starts at ten times nDistancia. A hit at exactly 0 ends the search at
        ' once.
        nDistMen = nDistancia * 10
        For Each elEle In Me.aElementos
            ' nOpcion 0 tests every element, 1 only arcs and 2 only nodes. Only visible elements
            ' whose bounds meet areaReal are tested.
            If elEle.Visible AndAlso funGene.funTopo.interSect(elEle.BND(), areaReal) AndAlso (nOpcion = 0 Or (nOpcion = 1 And TypeOf elEle Is clsGrafoEleArco) Or (nOpcion = 2 And TypeOf elEle Is clsGrafoEleNodo)) Then
                If TypeOf elEle Is clsGrafoEleNodo Then
                    nTol = CSng(nTamMult * elEle.Ancho / 5)
                Else
                    nTol = nDistancia * 2
                End If
                If funGene.funTopo.puntoDentro(nXX, nYY, elEle(nTol)) Then
                    nDistNEL = CType(elEle, clsGrafoEle).identifica(nXX, nYY, nTol)
                    If nDistNEL < nDistMen And nDistNEL >= 0 Then
                        nDistMen = nDistNEL
                        nEleIndex = nIndex
                        If nDistMen = 0 Then Exit For
                    End If
                End If
            End If
            nIndex += 1
        Next
        ' After the search, a best distance above nDistancia counts as no hit.
        If nDistMen > nDistancia Then nEleIndex = -1

        If nEleIndex >= 0 Then
            eseEle = Me.aElementos.Item(nEleIndex)
        Else
            eseEle = Nothing
            ' With no element hit, the labels are tried. SelectObjectAt also toggles the hit
            ' label's selection, and a point shape carrying the active label's IDE is passed back.
            If Me.SelectObjectAt(nXX, nYY, False) AndAlso Not Me.miGrafiActivo Is Nothing Then
                eseEle = New clsShapePunto
                eseEle.IDE = Me.miGrafiActivo.IDE
            End If
        End If
        ' The row returned is Nothing; the match itself goes back through eseEle.
        Return elDR
    End Function

    '' Devuelve las filas del DataTable coincidentes con un vector de puntos
    Public Overrides Function identificaFilas(ByVal aPuntos() As System.Drawing.PointF, ByVal nDistancia As Single, ByVal areaReal As clsGeoRectangulo) As System.Data.DataRow()
        Return Nothing
    End Function

    Public Overloads Function Item(ByVal Index As Integer) As clsGeoRectangulo Implements IConElementos.Item
        ' In order, Index is the position in aElementos, and out-of-range gives Nothing. Otherwise
        ' the element with IDE Index + 1 is found by scanning.
        If bEstoyOrdenado Then
            If InterCerrado(0, Index, aElementos.Count - 1) Then
                Return CType(aElementos(Index), clsGrafoEle)
            End If
            Return Nothing
        End If
        Dim item1 As clsGrafoEle
        For Each item1 In Me.aElementos
            If Index = item1.IDE - 1 Then
                Return item1
            End If
        Next
        Return Nothing
    End Function

    Public Overloads Function Item(ByVal sh As clsGeoRectangulo) As clsGeoRectangulo
        ' Looks up this layer's element by the shape's IDE, through the zero-based Item.
        Dim Index As Integer = sh.IDE - 1
        Return Item(Index)
    End Function

    Public Overloads Function ItemShape(ByVal Index As Integer) As clsShape
        ' Uses the position in aElementos, not the IDE. A negative index gives Nothing.
        If Index >= 0 Then
            Return CType(Me.aElementos.Item(Index), clsGrafoEle).Shape
        End If
        Return Nothing
    End Function

    Public Function ListaArcos() As System.Collections.ArrayList
        Return Me.aArcos
    End Function

    Public Function ListaNodos() As System.Collections.ArrayList
        Return Me.aNodos
    End Function

    Public Sub mueveNodo(ByVal miNodo As clsGrafoEleNodo, ByVal nXX As Single, ByVal nYY As Single)
        ' A node with a locked position does not move, and neither do its arcs.
        If Not miNodo.PosicionBloqueada Then
            Dim esArco As clsGrafoEleArco
            Dim bTocado As Boolean
            miNodo.mueve(True, nXX, nYY)
            For Each esArco In Me.ListaArcos()
                bTocado = False
                ' Arcs starting at the node move their start point (True) and arcs ending there
                ' move their end point (False). An arc that both starts and ends at the node moves
                ' only its start.
                If esArco.ElementoInicial = miNodo.IDE Then
                    esArco.mueve(True, nXX, nYY)
                    bTocado = True
                ElseIf esArco.ElementoFinal = miNodo.IDE Then
                    esArco.mueve(False, nXX, nYY)
                    bTocado = True
                End If
            Next
        End If
    End Sub

    Public Function NodoFinal(ByVal eseNodo As clsGrafoEleNodo) As Boolean
        ' The node is attached to this layer first, so HazmeNodoFinal works against it.
        If eseNodo.TuDeQuienEres Is Nothing OrElse eseNodo.TuDeQuienEres IsNot Me Then eseNodo.TuDeQuienEres = Me
        If eseNodo.HazmeNodoFinal Then
            ' All three statements depend on IDE > 0. A node already in the layer was counted as a
            ' plain Nodo, so that count drops, and it takes Index 1 and text 1.
            If eseNodo.IDE > 0 Then nNud -= 1 : eseNodo.Index = 1 : eseNodo.TextoElemento.Texto = 1
            Me.bHayNodoFinal = True
        End If
    End Function

    Public Function NodoFinal() As Integer
        ' Returns the IDE of the first Nodo_final node, or 0 when the flag is off or none is
        ' found.
        If bHayNodoFinal Then
            For Each elNodo As clsGrafoEleNodo In aNodos
                If elNodo.TipoNodo = TipoNodos.Nodo_final Then
                    Return elNodo.IDE
                End If
            Next
        End If
        Return 0
    End Function

    Public Function OrdenArco(ByVal nOrden As Integer) As clsGrafoEleArco
        Dim miArco1 As clsGrafoEleArco
        For Each miArco As clsGrafoEleArco In Me.ListaArcos
            ' Returns the first arc with that Orden, or Nothing.
            If miArco.Orden = nOrden Then
                miArco1 = miArco
                Exit For
            End If
        Next
        Return miArco1
    End Function

    Public Function OrdenNodo(ByVal nOrden As Integer) As clsGrafoEleNodo
        Dim miNodo1 As clsGrafoEleNodo
        For Each miNodo As clsGrafoEleNodo In Me.ListaNodos()
            ' Returns the first node with that Orden, or Nothing.
            If miNodo.Orden = nOrden Then
                miNodo1 = miNodo
                Exit For
            End If
        Next
        Return miNodo1
    End Function

    Public Function RecuadroSelec() As clsGeoRectangulo Implements IConElementos.RecuadroSelec
        Dim cajota As New clsGeoRectangulo
        ' The box starts inverted, so any selected element sets all four sides. If nothing is
        ' selected, the sides stay at their start values and Nothing is returned.
        cajota.xMin = Single.MaxValue
        cajota.xMax = Single.MinValue
        cajota.yMin = Single.MaxValue
        cajota.yMax = Single.MinValue
        For Each elEle As clsGrafoEle In Me.aElementos
            If elEle.Seleccionado Then
                If elEle.xMin < cajota.xMin Then cajota.xMin = elEle.xMin
                If elEle.yMin < cajota.yMin Then cajota.yMin = elEle.yMin
                If elEle.xMax > cajota.xMax Then cajota.xMax = elEle.xMax
                If elEle.yMax > cajota.yMax Then cajota.yMax = elEle.yMax
            End If
        Next
        If cajota.xMin <> Single.MaxValue And cajota.xMax <> Single.MinValue And _
                      cajota.yMin <> Single.MaxValue And cajota.yMax <> Single.MinValue Then
            ' A selection with no area, such as a single point, is padded through ExtentPlus(100)
            ' so it can still be zoomed to.
            If cajota.Area = 0 Then cajota = cajota.ExtentPlus(100)
            Return cajota
        Else
            Return Nothing
        End If
    End Function

    Public Overloads Function Remove(ByVal eseElemento As clsGrafoEle) As Boolean
        Dim lResul As Boolean
        Dim miGrafi As clsGrafiTexto = Nothing
        Dim esSalio As Boolean = False
        Dim miCondi As laCondicion
        Dim nPeri, nTipo As Byte

        Dim eseArco As clsGrafoEleArco
        Dim acuOtros As New List(Of clsGrafoEleArco)
        Dim i As Integer
        ' Obligatory conductions attached to the element are removed first through this same
        ' method, from the last one back.
        acuOtros = buscaArcosAux(eseElemento)
        If acuOtros.Count > 0 Then
            For i = acuOtros.Count - 1 To 0 Step -1
                eseArco = acuOtros.Item(i)
                Me.Remove(eseArco)
            Next
        End If
        For Each elArco As clsGrafoEleArco In Me.ListaArcos
            ' Every condition in any arc or node that depends on the element's IDE is removed, and
            ' that element's expression is rebuilt for the condition's period and type. The
            ' backward loop keeps later indices valid while removing.
            For i = elArco.misCondiciones.Count - 1 To 0 Step -1
                miCondi = elArco.misCondiciones(i)
                If eseElemento.IDE = miCondi.nDepo Then
                    nPeri = miCondi.nPeri : nTipo = miCondi.nTipo
                    elArco.misCondiciones.Remove(miCondi)
                    elArco.recalculaExpresion(nPeri, nTipo)
                End If
            Next
        Next
        For Each elNodo As clsGrafoEleNodo In Me.ListaNodos
            For i = elNodo.misCondiciones.Count - 1 To 0 Step -1
                miCondi = elNodo.misCondiciones(i)
                If eseElemento.IDE = miCondi.nDepo Then
                    nPeri = miCondi.nPeri : nTipo = miCondi.nTipo
                    elNodo.misCondiciones.Remove(miCondi)
                    elNodo.recalculaExpresion(nPeri, nTipo)
                End If
            Next
        Next

        ' Removing the element from its own list lowers its type counter, mirroring Add.
        If TypeOf eseElemento Is clsGrafoEleArco Then
            Me.aArcos.Remove(eseElemento)
            Select Case eseElemento.TipoArco
                Case TipoArcos.Toma
                    nTom -= 1
                Case TipoArcos.Conduccion
                    nCon -= 1
                Case TipoArcos.Conduccion_obligatoria
                    nCoB -= 1
                Case TipoArcos.Descarga_natural
                    nDeN -= 1
                Case TipoArcos.Conduccion_rio
                    nCoR -= 1
                Case TipoArcos.Toma_ecologica
                    nTec -= 1
            End Select
        Else
            Me.aNodos.Remove(eseElemento)
            Select Case eseElemento.TipoNodo
                Case TipoNodos.Aportacion
                    nApo -= 1
                Case TipoNodos.Evaporacion
                    nEva -= 1
                Case TipoNodos.Nodo
                    nNud -= 1
                Case TipoNodos.Presa
                    nEmb -= 1
                Case TipoNodos.Acuifero
                    nAcu -= 1
                Case TipoNodos.Humedal
                    nHum -= 1
                Case TipoNodos.Demanda
                    nDem -= 1
                Case TipoNodos.Demanda_agricola
                    nRie -= 1
                Case TipoNodos.Demanda_urbana
                    nUrb -= 1
                Case TipoNodos.Demanda_industrial
                    nInd -= 1
                Case TipoNodos.Caudal_ecologico
                    nEco -= 1
                Case TipoNodos.Central_hidroelectrica
                    nHid -= 1
                Case TipoNodos.Depuradora
                    nDep -= 1
                Case TipoNodos.Deposito
                    nDpt -= 1
                Case TipoNodos.Planta_tratamiento
                    nPtr -= 1
                Case TipoNodos.Arqueta
                    nArq -= 1
                Case TipoNodos.Valvula
                    nVal -= 1
                Case TipoNodos.Sondeo
                    nSon -= 1
                Case TipoNodos.Manantial
                    nMan -= 1
            End Select
        End If
        ' The label sits at the element's position in aElementos, so both are removed at the same
        ' index.
        i = aElementos.IndexOf(eseElemento)
        Me.aElementos.RemoveAt(i)
        Me.aGraficosTxt.RemoveAt(i)
        ' Removing the final node clears the flag, so TotalSegunTipo reports 0 for it.
        If eseElemento.TipoNodo = TipoNodos.Nodo_final Then
            Me.bHayNodoFinal = False
        End If
        Me.ReBound()
        ' IDEs no longer match positions after a removal, so Item and asignaIDE go back to
        ' scanning.
        Me.bEstoyOrdenado = False
    End Function

    Public Function RemoveElementos() As Boolean
        ' Clears the elements, labels, type counts and flags. Series, curves, fonts and the
        ' selection and visibility counts are left as they were.
        Me.aArcos.Clear()
        Me.aNodos.Clear()
        Me.aElementos.Clear()
        Me.aGraficosTxt.Clear()
        Me.nApo = 0
        Me.nNud = 0
        Me.nEmb = 0
        Me.nAcu = 0
        Me.nDep = 0
        Me.nDpt = 0
        Me.nDem = 0
        Me.nRie = 0
        Me.nUrb = 0
        Me.nInd = 0
        Me.nEco = 0
        Me.nHid = 0
        Me.nPtr = 0
        Me.nArq = 0
        Me.nVal = 0
        Me.nSon = 0
        Me.nMan = 0
        Me.nTom = 0
        Me.nCon = 0
        Me.nCoB = 0
        Me.nTec = 0
        Me.nCoR = 0
        Me.nDeN = 0
        Me.nEva = 0
        Me.nHum = 0
        Me.bHayNodoFinal = False
        Me.bEstoyOrdenado = False
    End Function

    Public Sub reordenaElementos()
        Dim ii As Integer, index As Integer
        Dim elGrafoEle As clsGrafoEle
        Dim elNodo As clsGrafoEleNodo
        Dim laCondi As laCondicion
        Dim elArco As clsGrafoEleArco
        Dim conDepo As New List(Of laCondicion)
        Dim laCondicion1 As laCondicion
        Dim nuevoIDE As Integer = 0
        ' The table maps old IDE to new IDE and is sized by the highest old IDE. A reference to an
        ' IDE no element holds maps to 0.
        Dim maxAntiguoID As Integer = ultimoIDE()
        '' Construimos una tabla con el reordenamiento
        Dim tablaReordena(maxAntiguoID) As Integer

        Dim nDepo As Integer
        ' New IDEs follow list order. Elements with IDEs 4, 9 and 2 become 1, 2 and 3, so an arc
        ' from 9 to 2 becomes an arc from 2 to 3.
        For Each elGrafoEle In Me.Enumera
            nuevoIDE += 1
            tablaReordena(elGrafoEle.IDE) = nuevoIDE
            elGrafoEle.IDE = nuevoIDE
        Next
        '' Reordenamos ahora los nodos
        For Each elNodo In Me.ListaNodos
            ' Links that are 0 mean none and are left alone.
            If elNodo.NodoRelacionado > 0 Then
                nDepo = elNodo.NodoRelacionado
                elNodo.NodoRelacionado = tablaReordena(nDepo)
            End If
            If elNodo.MisElementosAsociados.Count > 0 Then
                For ii = 0 To elNodo.MisElementosAsociados.Count - 1
                    nDepo = elNodo.MisElementosAsociados(ii)
                    elNodo.MisElementosAsociados(ii) = tablaReordena(nDepo)
                Next
            End If
            If elNodo.misCondiciones.Count > 0 Then
                ' The updated conditions are written back by clearing the list and adding them
                ' again, which updates it whether laCondicion is a structure or a class.
                conDepo.Clear()
                For Each laCondi In elNodo.misCondiciones
                    nDepo = laCondi.nDepo
                    laCondi.nDepo = tablaReordena(nDepo)
                    conDepo.Add(laCondi)
                Next
                elNodo.misCondiciones.Clear()
                For Each laCondicion1 In conDepo
                    elNodo.misCondiciones.Add(laCondicion1)
                Next
            End If
        Next
        '' Reordenamos ahora los arcos
        For Each elArco In Me.ListaArcos
            ' An arc's NodoRelacionado and both endpoints go through the same table, skipping 0.
            If elArco.NodoRelacionado > 0 Then
                nDepo = elArco.NodoRelacionado
                elArco.NodoRelacionado = tablaReordena(nDepo)
            End If
            If elArco.ElementoInicial > 0 Then
                nDepo = elArco.ElementoInicial
                elArco.ElementoInicial = tablaReordena(nDepo)
            End If
            If elArco.ElementoFinal > 0 Then
                nDepo = elArco.ElementoFinal
                elArco.ElementoFinal = tablaReordena(nDepo)
            End If
            If elArco.MisElementosAsociados.Count > 0 Then
                For ii = 0 To elArco.MisElementosAsociados.Count - 1
                    nDepo = elArco.MisElementosAsociados(ii)
                    elArco.MisElementosAsociados(ii) = tablaReordena(nDepo)
                Next
            End If

            If elArco.misCondiciones.Count > 0 Then
                conDepo.Clear()
                For Each laCondi In elArco.misCondiciones
                    nDepo = laCondi.nDepo
                    laCondi.nDepo = tablaReordena(nDepo)
                    conDepo.Add(laCondi)
                Next
                elArco.misCondiciones.Clear()
                For Each laCondicion1 In conDepo
                    elArco.misCondiciones.Add(laCondicion1)
                Next
            End If
        Next
        ' From here on each IDE equals its position plus one, which Item and asignaIDE rely on
        ' until the next removal.
        Me.bEstoyOrdenado = True
    End Sub

    Public Function TotalSegunTipo(ByVal miTipo As TipoArcos) As Integer
        Select Case miTipo
            ' Arc types without a counter report 0.
            Case TipoArcos.Nulo, TipoArcos.Normal
                Return 0
            Case TipoArcos.Conduccion
                Return Me.nCon
            Case TipoArcos.Conduccion_obligatoria
                Return Me.nCoB
            Case TipoArcos.Toma
                Return Me.nTom
            Case TipoArcos.Descarga_natural
                Return Me.nDeN
            Case TipoArcos.Conduccion_rio
                Return Me.nCoR
            Case TipoArcos.Toma_ecologica
                Return Me.nTec
        End Select
        Return 0
    End Function

    Public Function TotalSegunTipo(ByVal miTipo As TipoNodos) As Integer
        Select Case miTipo
            Case TipoNodos.Nulo
                Return 0
            Case TipoNodos.Nodo
                Return Me.nNud
            Case TipoNodos.Presa
                Return Me.nEmb
            Case TipoNodos.Acuifero
                Return Me.nAcu
            Case TipoNodos.Humedal
                Return Me.nHum
            Case TipoNodos.Aportacion
                Return Me.nApo
            Case TipoNodos.Evaporacion
                Return Me.nEva
            Case TipoNodos.Demanda
                Return Me.nDem
            Case TipoNodos.Demanda_agricola
                Return Me.nRie
            Case TipoNodos.Demanda_urbana
                Return Me.nUrb
            Case TipoNodos.Demanda_industrial
                Return Me.nInd
            Case TipoNodos.Caudal_ecologico
                Return Me.nEco
            Case TipoNodos.Central_hidroelectrica
                Return Me.nHid
            ' Desaladora and Potabilizadora have no counters, so they always report 0.
            Case TipoNodos.Desaladora
                Return 0
            Case TipoNodos.Potabilizadora
                Return 0
            Case TipoNodos.Depuradora
                Return Me.nDep
            Case TipoNodos.Deposito
                Return Me.nDpt
            Case TipoNodos.Planta_tratamiento
                Return Me.nPtr
            Case TipoNodos.Arqueta
                Return Me.nArq
            Case TipoNodos.Valvula
                Return Me.nVal
            Case TipoNodos.Sondeo
                Return Me.nSon
            Case TipoNodos.Manantial
                Return Me.nMan
            Case TipoNodos.Nodo_final
                ' The final node is reported as 1 or 0 from the flag.
                Return IIf(bHayNodoFinal, 1, 0)
        End Select
        Return 0
    End Function


    Public Overrides Sub ReBound()
        ' An empty layer keeps its previous bounds.
        If Me.aElementos.Count > 0 Then
            Dim miCajon As clsGeoRectangulo
            ' The bounds start at infinities, so the first element sets all four sides.
            MyBase.xMin = Single.PositiveInfinity
            MyBase.yMin = Single.PositiveInfinity
            MyBase.xMax = Single.NegativeInfinity
            MyBase.yMax = Single.NegativeInfinity

            For Each eseEle As clsGrafoEle In Me.aElementos
                miCajon = eseEle.BND
                If miCajon.xMin < MyBase.xMin Then MyBase.xMin = miCajon.xMin
                If miCajon.yMin < MyBase.yMin Then MyBase.yMin = miCajon.yMin
                If miCajon.xMax > MyBase.xMax Then MyBase.xMax = miCajon.xMax
                If miCajon.yMax > MyBase.yMax Then MyBase.yMax = miCajon.yMax
            Next
            ' The box is padded by TamEscala / 1000 on each side, so scale 50000 adds 50 units.
            miCajon = MyBase.ExtentPlus(CSng(TamEscala / 1000))
            MyBase.Make(miCajon)
        End If
    End Sub

    Public Function SelectObjectAt(ByVal x As Double, ByVal y As Double, ByVal bMultiSel As Boolean) As Boolean
        Dim lResul As Boolean = False
        Dim elGrafiInfo As clsGrafiInfo
        ' Labels are tested from last to first. Only the first visible hit toggles its selection
        ' and becomes active, and every other label is deselected.
        For i As Integer = Me.aGraficosTxt.Count - 1 To 0 Step -1
            elGrafiInfo = CType(aGraficosTxt.Item(i), clsGrafiInfo)
            If elGrafiInfo.Visible AndAlso (elGrafiInfo.identifica(CSng(x), CSng(y)) = True And Not lResul) Then
                elGrafiInfo.Seleccionado = Not elGrafiInfo.Seleccionado
                miGrafiActivo = elGrafiInfo
                lResul = True
            Else
                elGrafiInfo.Seleccionado = False
            End If
        Next
        Return lResul
    End Function

    Public Overloads Sub selItem(ByVal eseEle As clsShape, ByVal bSel As Boolean)
        ' The shape's IDE finds this layer's element, and the element overload does the work.
        Dim esEle As clsGrafoEle = CType(Me.Item(CType(eseEle, clsGeoRectangulo)), clsGrafoEle)
        Me.selItem(CType(esEle, clsGeoRectangulo), bSel)
    End Sub

    Public Overloads Sub selItem(ByVal eseEle As clsGeoRectangulo, ByVal bSel As Boolean) Implements IConElementos.selItem
        If Not eseEle Is Nothing Then
            If TypeOf eseEle Is clsGrafoEle Then
                Dim esEle As clsGrafoEle = CType(eseEle, clsGrafoEle)
                ' Only selectable elements whose state actually changes move numSelectos, so
                ' repeating a call does not inflate the count.
                If esEle.Seleccionable AndAlso esEle.Seleccionado <> bSel Then
                    esEle.Seleccionado = bSel
                    esEle.Shape.Seleccionado = bSel
                    If bSel Then numSelectos += 1 Else numSelectos -= 1
                End If
            End If
        End If
    End Sub

    Public Overloads Sub selItem(ByVal nID As Integer, ByVal sCampo As String, ByVal bSel As Boolean) Implements IConElementos.selItem
        Dim eseEle As clsGeoRectangulo
        If Not Me.miTabla Is Nothing Then
            If Me.Count > 0 Then
                ' A field not in the table falls back to the table's ID field. The row index found
                ' is then used as the Item index.
                If Not Me.miTabla.existeCampo(sCampo) Then sCampo = Me.miTabla.campoID
                Dim nIndex As Integer = Me.miTabla.buscaID(sCampo, nID, 0)
                If nIndex >= 0 Then
                    eseEle = Me.Item(nIndex)
                    Me.selItem(eseEle, bSel)
                End If
            End If
        End If
    End Sub

    Public Overloads Sub selItem(ByVal nID As Integer, ByVal bASEL As Boolean, ByVal bSel As Boolean) Implements IConElementos.selItem
        Dim bEstado As Boolean
        Dim eseEle As clsGeoRectangulo = Nothing
        If Me.Count > 0 Then
            ' When bASEL is False, everything is deselected first, so the call replaces the
            ' selection instead of adding to it.
            If Not bASEL Then Me.selectTodo(False)
            For Each elEle As clsGeoRectangulo In Me.Enumera
                ' The scan does not stop, so if several elements share the IDE, the last one wins.
                If nID = elEle.IDE Then eseEle = elEle
            Next
            If Not eseEle Is Nothing Then
                bEstado = eseEle.Seleccionado
                If bEstado <> bSel Then Me.selItem(eseEle, bSel)
            End If
        End If
    End Sub


    Public Overloads Sub selItem(ByVal eseEle As clsGeoRectangulo, ByVal bASEL As Boolean, ByVal bSel As Boolean) Implements IConElementos.selItem
        If Me.Count > 0 Then
            ' Same replace-or-add rule as the overload above, applied to an element the caller
            ' already has.
            If Not bASEL Then Me.selectTodo(False)
            If Not eseEle Is Nothing Then
                Dim bEstado As Boolean = eseEle.Seleccionado
                If bEstado <> bSel Then Me.selItem(eseEle, bSel)
            End If
        End If
    End Sub

    Public Sub selectTodo(ByVal bSeleccionado As Boolean) Implements IConElementos.selectTodo
        Dim nNumSele As Integer = 0
        For Each eseEle As clsGrafoEle In Me.aElementos
            ' Elements that are not selectable are skipped, and numSelectos becomes the number of
            ' selectable elements.
            If eseEle.Seleccionable Then
                eseEle.Seleccionado = bSeleccionado
                eseEle.Shape.Seleccionado = bSeleccionado
                nNumSele += 1
            End If
        Next
        If bSeleccionado Then
            Me.numSelectos = nNumSele
            Me.sCriSelec = " * "
        Else
            Me.numSelectos = 0
            Me.sCriSelec = ""
        End If
    End Sub

    ''Comprueba las referencias al elemento antes de borrarlo
    Public Function sePuedeBorrar(ByVal eseEle As clsGrafoEle, ByVal conAviso As Boolean, ByRef sMsg As String) As Boolean
        Dim tieneCondi As Integer = 0
        Dim miCadena As String
        Dim misCondis As Collections.Generic.List(Of String) = New List(Of String)
        Dim miCondition As String = ""
        sMsg = ""
        ' primero, mira si hay arcos relacionados. Si los hay, devuelve false.
        If eseEle.TipoBase = TipoFormas.Puntos Then
            For Each eseArco As clsGrafoEleArco In Me.ListaArcos
                If ((eseEle.IDE = eseArco.ElementoInicial Or eseEle.IDE = eseArco.ElementoFinal) And eseArco.soyNoObligada) Then
                    If conAviso Then MessageBox.Show("No se puede borrar. Hay arcos relacionados.", "Operación cancelada", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
                If eseArco.misCondiciones.Count > 0 Then
                    For Each laCondi As laCondicion In eseArco.misCondiciones
                        ' Conditions that depend on the element do not block deletion. They are
                        ' only listed in sMsg, and Remove later strips them.
                        If eseEle.IDE = laCondi.nDepo Then
                            misCondis.Add("En " & eseArco.Texto & ": [" & eseEle.Texto & " Cap. Depo " & laCondi.ToString & "]")
                        End If
                    Next
                End If
            Next
            For Each elNodo As clsGrafoEleNodo In Me.ListaNodos
                If (eseEle.IDE = elNodo.NodoRelacionado) Then
                    If conAviso Then MessageBox.Show("No se puede borrar. Hay nodos relacionados.", "Operación cancelada", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
                If elNodo.misCondiciones.Count > 0 Then
                    For Each laCondi As laCondicion In elNodo.misCondiciones
                        If eseEle.IDE = laCondi.nDepo Then
                            misCondis.Add("En " & elNodo.Texto & ": [" & eseEle.Texto & " Cap. Depo " & laCondi.ToString & "]")
                        End If
                    Next
                End If
            Next
        Else
            ' For anything other than points, no link blocks deletion. Only conditions that depend
            ' on it are collected.
            For Each eseArco As clsGrafoEleArco In Me.ListaArcos
                If eseArco.misCondiciones.Count > 0 Then
                    For Each laCondi As laCondicion In eseArco.misCondiciones
                        If eseEle.IDE = laCondi.nDepo Then
                            misCondis.Add("En " & eseArco.Texto & ": [" & eseEle.Texto & " Conducción " & laCondi.ToString & "]")
                        End If
                    Next
                End If
            Next
            For Each elNodo As clsGrafoEleNodo In Me.ListaNodos
                If elNodo.misCondiciones.Count > 0 Then
                    For Each laCondi As laCondicion In elNodo.misCondiciones
                        If eseEle.IDE = laCondi.nDepo Then
                            misCondis.Add("En " & elNodo.Texto & ": [" & eseEle.Texto & " Cap. Depo " & laCondi.ToString & "]")
                        End If
                    Next
                End If
            Next
        End If
        '' en las condiciones de explotación no puede estar NADA referido a ele(IDE)
        If misCondis.Count > 0 Then
            sMsg = "Hay elementos/s con condiciones que hacen referencia al que se quiere eliminar."
            For Each miCondi As String In misCondis
                sMsg &= vbNewLine & miCondi
            Next
        End If
        ' Returns True whenever no blocking link was found, even with conditions listed in sMsg.
        Return True
    End Function

    Public Overrides Function serializaCapa(ByRef writer As System.Xml.XmlTextWriter) As Boolean
        ' Writes only an empty capaGrafo element. The full graph is written by ficheroCapaEscribe
        ' through serializaMe.
        writer.WriteStartElement("capaGrafo")
        writer.WriteEndElement()
        Return True
    End Function

    Public Function ultimoIDE() As Integer
        ' The highest IDE in use, or 0 for an empty layer. reordenaElementos sizes its table from
        ' this value.
        Dim lMax As Integer = 0
        For Each esElem As clsGrafoEle In Me.aElementos
            lMax = fMax(lMax, esElem.IDE)
        Next
        Return lMax
    End Function

    Public Overloads Sub visibleItem(ByVal nID As Integer, ByVal sCampo As String, ByVal bVisible As Boolean) Implements IConElementos.visibleItem
        ' nID is used as the zero-based Item index, so it finds the element with IDE nID + 1
        ' unless the layer is in order.
        Dim esEle As clsGrafoEle = CType(Me.Item(nID), clsGrafoEle)
        Me.visibleItem(CType(esEle, clsGeoRectangulo), bVisible)
    End Sub

    Public Overloads Sub visibleItem(ByVal eseEle As clsGeoRectangulo, ByVal bVisible As Boolean) Implements IConElementos.visibleItem
        Dim esEle As clsGrafoEle = CType(eseEle, clsGrafoEle)
        esEle.Visible = bVisible
        esEle.Shape.Visible = bVisible
        ' Unlike selItem, numVisibles moves by one on every call without checking the element's
        ' previous state.
        If bVisible Then numVisibles += 1 Else numVisibles -= 1
    End Sub

    Public Overloads Sub visibleItem(ByVal eseEle As clsShape, ByVal bVisible As Boolean)
        Dim esEle As clsGrafoEle = CType(Me.Item(CType(eseEle, clsGeoRectangulo)), clsGrafoEle)
        Me.visibleItem(CType(esEle, clsGeoRectangulo), bVisible)
    End Sub

    Public Sub visibleTodo(ByVal bVisible As Boolean) Implements IConElementos.visibleTodo
        ' Every element is changed, and the counter is set to the element count or to 0.
        For Each eseEle As clsGrafoEle In Me.aElementos
            eseEle.Visible = bVisible
            eseEle.Shape.Visible = bVisible
        Next
        If bVisible Then
            Me.numVisibles = Me.Count
            Me.sCriTabla = " * "
        Else
            Me.numVisibles = 0
            Me.sCriTabla = ""
        End If
    End Sub

    Public Function ultimoIndex(ByVal TipoEle As Integer) As Integer
        ' The next free per-kind Index: one above the highest for that TipoEle, or 1 when there
        ' are none.
        Dim lMax As Integer = 0
        For Each mElem As clsGrafoEle In Me.aElementos
            If mElem.TipoEle = TipoEle Then
                lMax = fMax(lMax, mElem.Index)
            End If
        Next
        Return (lMax + 1)
    End Function
#End Region

#End Region

End Class
