' Simulates a node-and-arc network month by month and turns the result into report tables. CALCULA
' builds the working graph _miGrafo from the supplied layer and validates it with grafoOK_1. It
' then splits ecological intakes, numbers nodes and arcs into the shared arrays Matriz, CONARCO,
' CONNUSA and CONNUEN, checks circuits and priorities with grafoOK_2, and derives an arc
' calculation order from pending-input counts. In each interval it applies inflows, natural
' discharges and the ordered transfers to node storage, converting with COTA, VOLUMEN and SUPERF.
' SALIDA builds monthly, annual and balance tables from the arc flows, and the module-level arrays
' are rebuilt on every call.
Imports Microsoft.VisualBasic.ControlChars

Imports funGene.funMates
Imports funTrasero
Imports funGene
Imports funCapas
Imports funGrafos
Imports funGDI

Public Module funGrafoEco

 ''' <summary>
 ''' Graph that CALCULA builds from the caller's layer. preparaGrafo_v3 adds and removes arcs on it,
 ''' reordenaGrafo renumbers it, and every helper below reads it, while the caller's layer is
 ''' reached only through eseGrafo.
 ''' </summary>
 Private _miGrafo As clsCapaGrafo
 ''' <summary>
 ''' Matriz is the node-by-arc incidence table. The row is the node Orden (0 to NNN) and the column
 ''' is the arc number (from 1), with +1 where the arc leaves the node and -1 where it enters.
 ''' CONARCO(arc,1) and CONARCO(arc,2) hold the origin and destination Orden. CONNUSA and CONNUEN
 ''' list each node's outgoing and incoming arc numbers from column 1 on, with their count kept in
 ''' column 0.
 ''' </summary>
 Dim Matriz(,) As Integer, CONARCO(,) As Integer, CONNUSA(,) As Integer, CONNUEN(,) As Integer
 Const NUM_TIPO_NODOS As Integer = 6
 Const NUM_TIPO_ARCOS As Integer = 3
 Public Const NombrePorDefecto As String = "Gestion hídrica"
 ''' <summary>
 ''' Serves two purposes: it is the tolerance below which flows and totals count as zero, and it is
 ''' the factor VOLUMEN multiplies by and COTA divides by on the parametric curve.
 ''' </summary>
 Public Const CHECT As Double = 0.000001
#Region " Funciones Auxiliares "

 ''' <summary>
 ''' Replaces each Toma_ecologica arc by two Toma arcs between the same nodes. The TCR_ arc
 ''' (VariableAux(0)=1) keeps the original priority and takes Variable(2) as its reserve
 ''' coefficient. The TOP_ arc (VariableAux(0)=2) takes its priority from Variable(4) and its
 ''' coefficient from Variable(3). CALCULA tells them apart by VariableAux(0): TCR_ aims at the
 ''' monthly minimum, and TOP_ aims at the maximum less what TCR_ already carried.
 ''' </summary>
 Private Sub preparaGrafo_v3()
  Dim nuevoArco As clsGrafoEleArco
  Dim vec As New ArrayList
  Dim miNod As clsGrafoEleNodo, miNod2 As clsGrafoEleNodo
  Dim mSimbolo As clsSimbolo
  Dim miArco As clsGrafoEleArco, miArcoinicial As clsGrafoEleArco
  Dim nTipoArco As TipoArcos
  Dim i As Integer
  _miGrafo.reordenaElementos()
  ' The arcs are gathered into vec first so that the loop below iterates over a fixed list while
  ' arcs of _miGrafo are added and removed.
  For Each miArco In _miGrafo.ListaArcos
   vec.Add(miArco)
  Next
  For Each miArcoinicial In vec
   If miArcoinicial.TipoArco = TipoArcos.Toma_ecologica Then
    ' ElementoInicial and ElementoFinal are 1-based positions in the graph, hence the -1 when
    ' calling Item.
    miNod = _miGrafo.Item(miArcoinicial.ElementoInicial - 1)
    miNod2 = _miGrafo.Item(miArcoinicial.ElementoFinal - 1)
    nTipoArco = TipoArcos.Toma
    mSimbolo = queSimboloArco(_miGrafo, nTipoArco, TipoNodos.Caudal_ecologico)
    nuevoArco = New clsGrafoEleArco(nTipoArco, mSimbolo, miNod, miNod2, True)
    mSimbolo = Nothing
    nuevoArco.Texto = "TCR_" & miArcoinicial.Texto
    nuevoArco.VariableAux(0) = 1
    nuevoArco.Seleccionable = False
    nuevoArco.NodoRelacionado = miArcoinicial.NodoRelacionado
    nuevoArco.Prioridad = miArcoinicial.Prioridad
    ' Variable(1) is read later as the loss coefficient COEFPER, and the twelve VolMax entries are
    ' the monthly capacities used as MAXCON.
    nuevoArco.Variable(1) = miArcoinicial.Variable(1)
    nuevoArco.Variable(2) = miArcoinicial.Variable(2)
    For i = 0 To 11
     nuevoArco.VolMax(i) = miArcoinicial.VolMax(i)
    Next i
    _miGrafo.Add(nuevoArco, True)
    nuevoArco = Nothing
    nTipoArco = TipoArcos.Toma
    mSimbolo = queSimboloArco(_miGrafo, nTipoArco, TipoNodos.Caudal_ecologico)
    nuevoArco = New clsGrafoEleArco(nTipoArco, mSimbolo, miNod, miNod2, True)
    mSimbolo = Nothing
    nuevoArco.Texto = "TOP_" & miArcoinicial.Texto
    nuevoArco.VariableAux(0) = 2
    nuevoArco.Seleccionable = False
    nuevoArco.NodoRelacionado = miArcoinicial.NodoRelacionado
    nuevoArco.Prioridad = CInt(miArcoinicial.Variable(4))
    nuevoArco.Variable(1) = miArcoinicial.Variable(1)
    nuevoArco.Variable(2) = miArcoinicial.Variable(3)
    For i = 0 To 11
     nuevoArco.VolMax(i) = miArcoinicial.VolMax(i)
    Next i
    _miGrafo.Add(nuevoArco, True)
    nuevoArco = Nothing
    ' The original ecological arc is dropped so that only the two derived intakes take part in
    ' numbering and scheduling.
    _miGrafo.Remove(miArcoinicial)
   End If
  Next
  _miGrafo.reordenaElementos()

 End Sub


 ''' <summary>
 ''' Gives the arc the next number nEle+1 and records it in Matriz and CONARCO, using the Orden that
 ''' reordenaGrafo has already given its end nodes. It returns the new number so that calls can be
 ''' chained. Example: with nEle=4, an arc from Orden 2 to Orden 0 becomes arc 5, with
 ''' Matriz(2,5)=1, Matriz(0,5)=-1, CONARCO(5,1)=2 and CONARCO(5,2)=0.
 ''' </summary>
 Private Function meteArco(ByVal eseEle As clsGrafoEleArco, ByVal nEle As Integer) As Integer
  Dim miNumero As Integer
  Dim numero As Integer

  nEle += 1
  miNumero = eseEle.ElementoInicial
  numero = CType(_miGrafo.Item(miNumero - 1), clsGrafoEle).Orden
  Matriz(numero, nEle) = 1
  CONARCO(nEle, 1) = numero
  miNumero = eseEle.ElementoFinal
  numero = CType(_miGrafo.Item(miNumero - 1), clsGrafoEle).Orden
  Matriz(numero, nEle) = -1
  CONARCO(nEle, 2) = numero
  meteArco = nEle
 End Function

#End Region

#Region " Cálculo del grafo "

 ''' <summary>
 ''' Runs the whole simulation on the given layer. When nConVolumen is 1, QTRANS and VTRANS convert
 ''' between monthly volume and volume times 1,000,000 per day of the month; any other value passes
 ''' quantities through unchanged. It returns Nothing if validation fails, if there are no
 ''' intervals, or if the order search leaves arcs pending. Otherwise it returns SALIDA's report,
 ''' after adding level series for Acuifero, Humedal and Presa nodes and flow series for natural
 ''' discharges to eseGrafo's calibration series.
 ''' </summary>
 Public Function CALCULA(ByRef eseGrafo As clsCapaGrafo, ByVal nConVolumen As Byte) As clsGrafoSalida
  Dim _salida As clsGrafoSalida = Nothing
  Dim XCAU As Byte = nConVolumen
  Dim NNN As Integer, NAR As Integer, FI As Integer, NDIAS As Integer, nIndarco4 As Integer
  Dim nAux As Integer, nUltAport As Integer, nCol As Integer, nOrd As Integer, nDem As Integer, nIdx As Integer
  Dim i1 As Integer, i2 As Integer, i3 As Integer, i4 As Integer, k As Integer, INTER As Integer, MES As Integer
  Dim nSal As Integer, nEnt As Integer, priMin As Integer, arcoMin As Integer, nTmp As Integer
  Dim nFila As Integer, nudoSal As Integer, nudoEnt As Integer, nArcoSel As Integer, otroIdx As Integer
  Dim priArco As Integer, priOtro As Integer, priNodo As Integer, priOtroNodo As Integer
  Dim ARCO1 As Integer, ARCO2 As Integer, ARCO3 As Integer
  Dim NUDOSAL1 As Integer, NUDOENT1 As Integer, NUDOSAL2 As Integer, NUDOENT2 As Integer, NUDOSAL3 As Integer, NUDOENT3 As Integer
  Dim CANTID1 As Double, CANTID2 As Double, CANTID3 As Double
  Dim CANTI As Double, DEMAN As Double, COEFPER As Double, COEFRET As Double, MAXCON As Double, nivel As Double
  Dim SALIDA1 As Double, SALIDA2 As Double, SALIDA3 As Double, ENTRADA1 As Double, ENTRADA2 As Double, ENTRADA3 As Double
  Dim COTASAL As Double, COTAENT As Double, HMUSAL As Double, HMUENT As Double, ALFA As Double, COEFSAL As Double, COEFENT As Double, QDESC As Double
  Dim tipoNatu As Single, PENDIENTE As Single, PENDIENTEANT As Single
  Dim hayPend As Boolean, sigue As Boolean, okNodos As Boolean, okArcos As Boolean
  Dim vDEMAN(,) As Single, vAPORT(,) As Single, vCALIB(,) As Single, tipoAport() As Byte, vDEMMES() As Double
  Dim COTAACU(,) As Double, COTAHUM(,) As Double, COTAPRS(,) As Double, ALMA(,) As Double, PASOARCO(,) As Double
  Dim CONEXI(,) As Integer, PENDI(,) As Integer, prioArco() As Integer, ORDARCO() As Integer
  Dim NODOACT() As Boolean, ARCOLIB() As Boolean
  Dim misArcosNatu As List(Of clsGrafoEleArco)
  Dim miArco As clsGrafoEleArco, otroArco As clsGrafoEleArco, arcoNatu As clsGrafoEleArco, arcoOrig As clsGrafoEleArco
  Dim miNodo As clsGrafoEleNodo, nodoSal As clsGrafoEleNodo, nodoEnt As clsGrafoEleNodo, nodoOrig As clsGrafoEleNodo
  Dim lista As List(Of funTrasero.clsSerieDatosTempo)
  Dim serie As funTrasero.clsSerieDatosTempo, nuevaSerie As funTrasero.clsSerieDatosTempo
  Dim tablaInforme As DataTable = Nothing, columna As DataColumn, fila As DataRow
  Dim FEC As Date, sNombre As String, vec() As Single

  ' Overwritten with the calendar length of each month at the start of every interval.
  NDIAS = 30
  _miGrafo = New clsCapaGrafo(eseGrafo, True)
  If Not grafoOK_1() Then Return _salida

  preparaGrafo_v3()
  NNN = _miGrafo.ListaNodos.Count - 1
  NAR = _miGrafo.ListaArcos.Count
  ' FI is the number of monthly intervals. The arrays below keep results in rows or columns 1 to
  ' FI and the initial state in index 0.
  FI = numeroIntervalos(_miGrafo)
  If FI = 0 Then Return _salida

  'Series de demanda
  lista = _miGrafo.SeriesTemporalesSegunTipo(3)
  If lista.Count > 0 Then
   ' A series whose length differs from FI only stops an attached debugger; otherwise reading
   ' simply goes on with FI values per series.
   If FI <> lista(0).NumeroDatos AndAlso Debugger.IsAttached Then Debugger.Break()
   nAux = _miGrafo.ultimoIDESegunTipo(Tipo_Serie_Temporal.Demandas)
   ' vDEMAN(interval, IDE): each demand series is stored under its IDE so that demand nodes can
   ' find it through ColumnaAportDeman.
   ReDim vDEMAN(FI, nAux)
   For Each serie In lista
    nCol = serie.IDE
    For i2 = 1 To FI
     vDEMAN(i2, nCol) = serie.valor(i2)
    Next
   Next
  Else
   ReDim vDEMAN(0, 0)
  End If
  ' One slot per soyDemanda node, counted from 1 in list order, and two for each Caudal_ecologico
  ' node (minimum, then maximum). This matches the nDem counter used in the balance loop.
  nAux = _miGrafo.TotalSegunTipo(TipoNodos.Demanda) + _miGrafo.TotalSegunTipo(TipoNodos.Demanda_agricola) + _
  _miGrafo.TotalSegunTipo(TipoNodos.Demanda_industrial) + _miGrafo.TotalSegunTipo(TipoNodos.Demanda_urbana) + _
  2 * _miGrafo.TotalSegunTipo(TipoNodos.Caudal_ecologico) + _miGrafo.TotalSegunTipo(TipoNodos.Central_hidroelectrica)
  ReDim vDEMMES(nAux)

  'Series de aportaciones y evaporaciones
  lista = _miGrafo.SeriesTemporalesSegunTipo(12)
  If lista.Count > 0 Then
   If FI <> lista(0).NumeroDatos AndAlso Debugger.IsAttached Then Debugger.Break()
   nUltAport = _miGrafo.ultimoIDESegunTipo(Tipo_Serie_Temporal.Aportaciones)
   nAux = _miGrafo.ultimoIDESegunTipo(Tipo_Serie_Temporal.Evapotranspiración)
   nAux += nUltAport
   ' Inflow and evaporation series share one array, with evaporation IDEs shifted by the highest
   ' inflow IDE. For example, with inflow IDEs up to 3, an evaporation series with IDE 2 lands in
   ' column 5.
   ReDim vAPORT(FI, nAux)
   ReDim tipoAport(nAux)
   For Each serie In lista
    nCol = serie.IDE + If(serie.TipoSerieTemporal = Tipo_Serie_Temporal.Evapotranspiración, nUltAport, 0)
    For i2 = 1 To FI
     vAPORT(i2, nCol) = serie.valor(i2)
    Next
    ' tipoAport records how each column is applied: 2 for evaporation, which is negated; 1 for
    ' series in "mm", which are converted through the receiving node; and 0 for plain volumes.
    If serie.TipoSerieTemporal = Tipo_Serie_Temporal.Evapotranspiración Then
     nAux = 2
    ElseIf serie.Unidades = "mm" Then
     nAux = 1
    Else
     nAux = 0
    End If
    tipoAport(nCol) = CByte(nAux)
   Next
  Else
   ReDim vAPORT(0, 0)
   ReDim tipoAport(0)
  End If

  'Series de calibración
  lista = _miGrafo.SeriesCalibracion
  If lista.Count > 0 Then
   If FI <> lista(0).NumeroDatos AndAlso Debugger.IsAttached Then Debugger.Break()
   nAux = _miGrafo.ultimoIDESegunTipo()
   ' Calibration series are stored the same way as demands, keyed by IDE.
   ReDim vCALIB(FI, nAux)
   For Each serie In lista
    nCol = serie.IDE
    For i2 = 1 To FI
     vCALIB(i2, nCol) = serie.valor(i2)
    Next
   Next
  Else
   ReDim vCALIB(0, 0)
  End If

  ' One level table per Acuifero, Humedal and Presa, indexed from 1 in list order. The index is
  ' saved in each node's VariableAux(0) when the initial storage is set.
  nAux = _miGrafo.TotalSegunTipo(TipoNodos.Acuifero)
  ReDim COTAACU(nAux, FI)
  nAux = _miGrafo.TotalSegunTipo(TipoNodos.Humedal)
  ReDim COTAHUM(nAux, FI)
  nAux = _miGrafo.TotalSegunTipo(TipoNodos.Presa)
  ReDim COTAPRS(nAux, FI)
  ' Matriz and CONARCO are sized before reordenaGrafo runs, because it fills them arc by arc.
  ReDim Matriz(NNN, NAR)
  ReDim CONARCO(NAR, 2)
  misArcosNatu = New List(Of clsGrafoEleArco)
  ' nIndarco4 comes back as the first arc number after the regular transfers. Arcs from there to
  ' NAR are natural discharges and arc-started obligatory conductions. misArcosNatu receives the
  ' natural discharges in the order they will be applied.
  reordenaGrafo(nIndarco4, misArcosNatu)
  ReDim CONNUEN(NNN, NAR)
  ReDim CONNUSA(NNN, NAR)
  ' Scans each incidence row to build every node's outgoing and incoming arc lists, storing the
  ' count in column 0.
  For i1 = 0 To NNN
   nSal = 0
   nEnt = 0
   For i2 = 1 To NAR
    If Matriz(i1, i2) = 1 Then
     nSal += 1
     CONNUSA(i1, nSal) = i2
    End If
    If Matriz(i1, i2) = -1 Then
     nEnt += 1
     CONNUEN(i1, nEnt) = i2
    End If
   Next
   CONNUSA(i1, 0) = nSal
   CONNUEN(i1, 0) = nEnt
  Next

  'Ordenación de los arcos salientes por prioridad
  ReDim prioArco(NAR)
  ' Re-sorts each node's outgoing arcs by ascending priority value. prioArco is indexed by
  ' position in that node's list and is rewritten for every node.
  For i1 = 0 To NNN
   For i2 = 1 To CONNUSA(i1, 0)
    miArco = _miGrafo.OrdenArco(CONNUSA(i1, i2))
    Select Case miArco.TipoArco
     Case TipoArcos.Descarga_natural
      ' Natural discharges rank ahead of everything else: type 5 gets -3 and other types get
      ' -(1+type), so type 4 comes first, then 3, then 2 and 5, then 1. River conductions get 98,
      ' which places them after arcs with smaller priority values.
      prioArco(i2) = If(miArco.Variable(0) = 5, -3, CInt(-1 * (1 + miArco.Variable(0))))
     Case TipoArcos.Conduccion_rio
      prioArco(i2) = 98
     Case TipoArcos.Conduccion_obligatoria
      nAux = miArco.ElementoInicial
      ' An obligatory conduction that starts at a point node ranks 99, and one that starts on
      ' another arc ranks 100.
      If CType(_miGrafo.Item(nAux - 1), clsGrafoEle).TipoBase = funCapas.TipoFormas.Puntos Then
       prioArco(i2) = 99
      Else
       prioArco(i2) = 100
      End If
     Case Else
      prioArco(i2) = miArco.Prioridad
    End Select
   Next
   ' Selection sort: each position receives the smallest remaining value, and the arc number and
   ' its priority are swapped together. Example: priorities (5, -3, 98) become (-3, 5, 98), with
   ' the arcs moved alike.
   For i2 = 1 To CONNUSA(i1, 0) - 1
    priMin = prioArco(i2)
    arcoMin = CONNUSA(i1, i2)
    i3 = i2
    For i4 = i2 + 1 To CONNUSA(i1, 0)
     If prioArco(i4) < priMin Then
      i3 = i4
      priMin = prioArco(i4)
      arcoMin = CONNUSA(i1, i4)
     End If
    Next
    nTmp = CONNUSA(i1, i2)
    CONNUSA(i1, i2) = arcoMin
    CONNUSA(i1, i3) = nTmp
    nTmp = prioArco(i2)
    prioArco(i2) = priMin
    prioArco(i3) = nTmp
   Next
  Next

  ' Reads CONNUSA and CONNUEN, so it can only run once those lists are built.
  If Not grafoOK_2() Then Return _salida

  ReDim NODOACT(NNN)
  ReDim ARCOLIB(NAR)
  ReDim CONEXI(NNN, NNN)
  ReDim PENDI(NNN, NNN)
  ' CONEXI(dest, orig) counts the arcs from node orig into node dest. The inner scan finds the
  ' origin as the row holding +1 in the arc's column.
  For i1 = 0 To NNN
   For i2 = 1 To NAR
    If Matriz(i1, i2) = -1 Then
     i3 = 0
     While Matriz(i3, i2) <> 1
      i3 += 1
     End While
     CONEXI(i1, i3) += 1
    End If
   Next
  Next
  ' Local report table with a date column plus one Single column per arc, named after the arc,
  ' filled with one row per interval.
  tablaInforme = New DataTable("Informe")
  columna = New DataColumn(funGrafos.sCampo2, GetType(DateTime))
  tablaInforme.Columns.Add(columna)
  columna = Nothing
  For nAux = 1 To NAR
   otroArco = _miGrafo.OrdenArco(nAux)
   columna = New DataColumn(otroArco.Nombre, GetType(Single))
   tablaInforme.Columns.Add(columna)
   columna = Nothing
  Next
  ReDim ALMA(NNN, FI)
  ReDim PASOARCO(NAR, FI)
  ' PENDI starts as a copy of CONEXI: for each receiving node, how many arcs from each sender
  ' still have an unknown flow. NODOACT marks nodes that are still waiting for some input.
  For i1 = 0 To NNN
   NODOACT(i1) = True
   For i2 = 0 To NNN
    PENDI(i1, i2) = CONEXI(i1, i2)
   Next
  Next
  For i1 = 1 To NAR
   ARCOLIB(i1) = True
  Next

  'Almacenamientos iniciales
  nAux = 0
  i1 = 0
  i2 = 0
  ' Initial storage: Acuifero, Humedal and Presa nodes turn their initial level Variable(2), above
  ' the bottom Variable(4), into a volume and receive their index in the level tables. Other
  ' soyProduccion nodes take Variable(2) as the volume itself.
  For Each miNodo In _miGrafo.ListaNodos
   If miNodo.soyProduccion Then
    If miNodo.TipoNodo = TipoNodos.Acuifero Then
     ALMA(miNodo.Orden, 0) = VOLUMEN(miNodo, miNodo.Variable(2), miNodo.Variable(4))
     nAux += 1
     COTAACU(nAux, 0) = miNodo.Variable(2)
     miNodo.VariableAux(0) = nAux
    ElseIf miNodo.TipoNodo = TipoNodos.Humedal Then
     ALMA(miNodo.Orden, 0) = VOLUMEN(miNodo, miNodo.Variable(2), miNodo.Variable(4))
     i1 += 1
     COTAHUM(i1, 0) = miNodo.Variable(2)
     miNodo.VariableAux(0) = i1
    ElseIf miNodo.TipoNodo = TipoNodos.Presa Then
     ALMA(miNodo.Orden, 0) = VOLUMEN(miNodo, miNodo.Variable(2), miNodo.Variable(4))
     i2 += 1
     COTAPRS(i2, 0) = miNodo.Variable(2)
     miNodo.VariableAux(0) = i2
    Else
     ALMA(miNodo.Orden, 0) = miNodo.Variable(2)
    End If
   ElseIf miNodo.TipoNodo = TipoNodos.Demanda_agricola Then
    ' Arcs leaving a Demanda_agricola node are cleared from every node's pending counts, because
    ' its return flow is booked in the same step as its intake through DEMRIEGO.
    nCol = miNodo.Orden
    For i3 = 0 To NNN
     PENDI(i3, nCol) = 0
    Next
   End If
  Next
  ' Arcs fed by Aportacion or Evaporacion nodes are filled directly each month, so they are
  ' withdrawn from the order search and their pending count is removed.
  For i1 = 1 To nIndarco4 - 1
   miArco = _miGrafo.OrdenArco(i1)
   nAux = miArco.ElementoInicial
   If CType(_miGrafo.Item(nAux - 1), clsGrafoEle).TipoBase = funCapas.TipoFormas.Puntos AndAlso _
   (CType(_miGrafo.Item(nAux - 1), clsGrafoEleNodo).TipoNodo = TipoNodos.Aportacion Or _
   CType(_miGrafo.Item(nAux - 1), clsGrafoEleNodo).TipoNodo = TipoNodos.Evaporacion) Then
    ARCO1 = i1
    NUDOSAL1 = CONARCO(ARCO1, 1)
    NUDOENT1 = CONARCO(ARCO1, 2)
    PENDI(NUDOENT1, NUDOSAL1) -= 1
    ARCOLIB(i1) = False
   End If
  Next
  ' Arcs numbered nIndarco4 to NAR are also kept out of the order search: they are marked taken
  ' and their pending count is removed.
  For i1 = nIndarco4 To NAR
   ARCOLIB(i1) = False
   NUDOENT1 = CONARCO(i1, 2)
   NUDOSAL1 = CONARCO(i1, 1)
   PENDI(NUDOENT1, NUDOSAL1) -= 1
  Next
  ' A node with no pending input at all counts as resolved (NODOACT False), which allows its
  ' outgoing arcs to be scheduled.
  For i1 = 0 To NNN
   hayPend = False
   For i2 = 0 To NNN
    If PENDI(i1, i2) <> 0 Then
     hayPend = True
     Exit For
    End If
   Next
   If Not hayPend Then NODOACT(i1) = False
  Next

  'Orden de cálculo de los arcos
  ReDim ORDARCO(NAR)
  nOrd = 0
  ' Starts high so that the first pass is entered. After each pass it holds the total count still
  ' pending.
  PENDIENTE = Integer.MaxValue
  While PENDIENTE > 0
   sigue = True
   ' Each pass visits receiving rows 1 to NNN, then row 0 (the final node), and then stops.
   nFila = 1
   While sigue
    For nCol = 0 To NNN
     ' An arc is a candidate when it is still pending into nFila and its sender nCol has all of
     ' its own inputs resolved.
     If PENDI(nFila, nCol) <> 0 AndAlso Not NODOACT(nCol) Then
      nudoSal = nCol
      nodoSal = _miGrafo.OrdenNodo(nCol)
      nudoEnt = nFila
      nodoEnt = _miGrafo.OrdenNodo(nFila)
      k = 1
      ' Finds, in the sender's priority-sorted outgoing list, the first arc that is still free and
      ' ends at nudoEnt.
      While Not (CONARCO(CONNUSA(nudoSal, k), 2) = nudoEnt) Or Not ARCOLIB(CONNUSA(nudoSal, k))
       k += 1
      End While
      nArcoSel = CONNUSA(nudoSal, k)
      miArco = _miGrafo.OrdenArco(nArcoSel)
      ' Toma and Conduccion arcs use their own priority, river conductions use 98, and anything
      ' else uses 99 when compared with sibling arcs.
      Select Case miArco.TipoArco
       Case TipoArcos.Toma, TipoArcos.Conduccion
        priArco = miArco.Prioridad
       Case TipoArcos.Conduccion_rio
        priArco = 98
       Case Else
        priArco = 99
      End Select
      okNodos = True
      okArcos = True
      ' okNodos: unless the receiver is an Aportacion or Evaporacion node, the arc waits while
      ' another pending sender into the same receiver has a smaller priority value. soyProduccion
      ' senders compare by Prioridad, a Central_hidroelectrica counts as 1, and other senders
      ' never block.
      If Not nodoEnt.TipoNodo = TipoNodos.Aportacion And Not nodoEnt.TipoNodo = TipoNodos.Evaporacion Then
       priNodo = nodoSal.Prioridad
       For Each miNodo In _miGrafo.ListaNodos
        If miNodo.Orden <> nCol AndAlso PENDI(nFila, miNodo.Orden) <> 0 Then
         If miNodo.soyProduccion Then
          priOtroNodo = miNodo.Prioridad
         ElseIf miNodo.TipoNodo = TipoNodos.Central_hidroelectrica Then
          priOtroNodo = 1
         Else
          priOtroNodo = priNodo + 1
         End If
         If priOtroNodo < priNodo Then
          okNodos = False
          Exit For
         End If
        End If
       Next
      End If
      ' okArcos: the arc also waits while another free Toma or Conduccion outlet of the same
      ' sender has a smaller priority value, so outlets with smaller values are scheduled first.
      For k = 1 To CONNUSA(nCol, 0)
       otroIdx = CONNUSA(nCol, k)
       If otroIdx <> nArcoSel Then
        otroArco = _miGrafo.OrdenArco(otroIdx)
        If ARCOLIB(otroIdx) Then
         If otroArco.TipoArco = TipoArcos.Toma Or otroArco.TipoArco = TipoArcos.Conduccion Then
          priOtro = otroArco.Prioridad
         ElseIf otroArco.TipoArco = TipoArcos.Conduccion_rio Then
          priOtro = 98
         Else
          priOtro = priArco + 1
         End If
         If priOtro < priArco Then
          okArcos = False
          Exit For
         End If
        End If
       End If
      Next
      ' When both checks pass, the arc is appended to ORDARCO, marked taken and its pending count
      ' removed. A failed check simply leaves it for a later pass.
      If okNodos And okArcos Then
       nOrd += 1
       ARCOLIB(nArcoSel) = False
       PENDI(nudoEnt, nudoSal) -= 1
       ORDARCO(nOrd) = nArcoSel
      End If
     End If
     ' Node activity is refreshed after every column, so a node resolved in this row can release
     ' its own arcs during the same pass.
     For i1 = 0 To NNN
      hayPend = False
      For i2 = 0 To NNN
       If PENDI(i1, i2) <> 0 Then
        hayPend = True
        Exit For
       End If
      Next
      If Not hayPend Then NODOACT(i1) = False
     Next
    Next
    If nFila = 0 Then sigue = False
    If nFila = NNN Then
     nFila = 0
    Else
     nFila += 1
    End If
   End While
   PENDIENTEANT = PENDIENTE
   PENDIENTE = 0
   For i1 = 0 To NNN
    For i2 = 0 To NNN
     PENDIENTE += PENDI(i1, i2)
    Next
   Next
   ' If a whole pass resolves nothing while arcs are still pending, the graph has a loop that
   ' cannot be ordered. The search stops and PENDIENTE stays above zero, which later suppresses
   ' the results.
   If PENDIENTE > 0 AndAlso PENDIENTE = PENDIENTEANT Then
    MessageBox.Show("Hay un ciclo sin salida en el grafo.", "Error de cálculo")
    Exit While
   End If
  End While
  ' ORDARCO keeps only the nOrd arcs that were actually scheduled.
  ReDim Preserve ORDARCO(nOrd)

  'Balance de cada intervalo
  FEC = _miGrafo.FechaInicio
  ' Monthly balance: each interval starts from the previous storage, then applies inflows, natural
  ' discharges and the ordered arcs, in that order.
  For INTER = 1 To FI
   ' MES cycles 1 to 12 from the first interval, not from the calendar month: INTER 1 gives 1,
   ' INTER 12 gives 12 and INTER 13 gives 1 again. Monthly parameters indexed with MES-1 therefore
   ' start at the layer's first month.
   MES = CInt(INTER - Int((INTER - 1) / 12) * 12)
   ' NDIAS is the real length of FEC's calendar month and drives both the volume/flow conversions
   ' and ALFA.
   NDIAS = Date.DaysInMonth(FEC.Year, FEC.Month)
   For i1 = 1 To NAR
    PASOARCO(i1, INTER) = 0
   Next
   For i1 = 0 To NNN
    ' Storage carries over: every node starts the interval with the amount it ended the previous
    ' one with.
    ALMA(i1, INTER) = ALMA(i1, INTER - 1)
   Next
   nDem = 0
   ' Fills this month's demand for each soyDemanda node and stores its slot in VariableAux(0),
   ' which the intake code later reads as nIdx.
   For Each miNodo In _miGrafo.ListaNodos
    If miNodo.soyDemanda Then
     nDem += 1
     Select Case miNodo.TipoNodo
      ' A Caudal_ecologico node uses two consecutive slots, minimum then maximum, and
      ' VariableAux(0) ends up on the maximum. The TCR_ intake steps back one slot to reach the
      ' minimum.
      Case TipoNodos.Caudal_ecologico
       vDEMMES(nDem) = miNodo.VolMin(MES - 1)
       nDem += 1
       vDEMMES(nDem) = miNodo.VolMax(MES - 1)
      Case TipoNodos.Central_hidroelectrica
       vDEMMES(nDem) = miNodo.VolMax(MES - 1)
      Case Else
       vDEMMES(nDem) = vDEMAN(INTER, miNodo.ColumnaAportDeman)
     End Select
     miNodo.VariableAux(0) = nDem
    End If
    ' Aportacion and Evaporacion nodes push the series value times Variable(1) through their first
    ' outgoing arc.
    If miNodo.TipoNodo = TipoNodos.Aportacion Or miNodo.TipoNodo = TipoNodos.Evaporacion Then
     nCol = miNodo.ColumnaAportDeman + If(miNodo.TipoNodo = TipoNodos.Evaporacion, nUltAport, 0)
     CANTI = vAPORT(INTER, nCol) * miNodo.Variable(1)
     ARCO1 = CONNUSA(miNodo.Orden, 1)
     NUDOSAL1 = CONARCO(ARCO1, 1)
     NUDOENT1 = CONARCO(ARCO1, 2)
     CANTID1 = CANTI
     nodoEnt = _miGrafo.OrdenNodo(NUDOENT1)
     ' Values in mm, and evaporation after its sign flip, become volumes through the receiving
     ' node. An Acuifero scales them by Variable(5)/1000. Humedal and Presa nodes shift their
     ' current level by value/1000 and take the resulting volume difference. Example: evaporation
     ' of 50 lowers the level by 0.05, and the negative volume change is what gets added.
     If tipoAport(nCol) = 1 Or tipoAport(nCol) = 2 Then
      If tipoAport(nCol) = 2 Then CANTI = -CANTI
      If nodoEnt.TipoNodo = TipoNodos.Acuifero Then
       CANTID1 = CANTI * nodoEnt.Variable(5) / 1000
      ElseIf nodoEnt.TipoNodo = TipoNodos.Humedal Then
       nivel = COTA(nodoEnt, ALMA(NUDOENT1, INTER), nodoEnt.Variable(4))
       nivel += CANTI / 1000
       CANTID1 = VOLUMEN(nodoEnt, nivel, nodoEnt.Variable(4))
       CANTID1 -= ALMA(NUDOENT1, INTER)
      ElseIf nodoEnt.TipoNodo = TipoNodos.Presa Then
       nivel = COTA(nodoEnt, ALMA(NUDOENT1, INTER), nodoEnt.Variable(4))
       nivel += CANTI / 1000
       CANTID1 = VOLUMEN(nodoEnt, nivel, nodoEnt.Variable(4))
       CANTID1 -= ALMA(NUDOENT1, INTER)
      End If
     End If
     ' QNUDO keeps the volume for soyAlmacen receivers and converts it with QTRANS for other
     ' receivers. The arc itself records the QTRANS form.
     CANTID2 = QNUDO(nodoEnt, CANTID1, NDIAS, XCAU)
     ALMA(NUDOENT1, INTER) += CANTID2
     PENDI(NUDOENT1, NUDOSAL1) -= 1
     CANTID2 = QTRANS(CANTID1, NDIAS, XCAU)
     PASOARCO(ARCO1, INTER) += CANTID2
    End If
   Next

   'Descargas naturales
   For Each arcoNatu In misArcosNatu
    ' Natural discharges run in misArcosNatu order (types 3, 4, 2/5, then 1), using the storage
    ' reached so far in this interval.
    If arcoNatu.TipoArco = TipoArcos.Descarga_natural Then
     ARCO1 = arcoNatu.Orden
     NUDOSAL1 = CONARCO(ARCO1, 1)
     NUDOENT1 = CONARCO(ARCO1, 2)
     nodoSal = _miGrafo.OrdenNodo(NUDOSAL1)
     nodoEnt = _miGrafo.OrdenNodo(NUDOENT1)
     COTASAL = COTA(nodoSal, ALMA(NUDOSAL1, INTER), nodoSal.Variable(4))
     CANTI = SUPERF(nodoSal, COTASAL, nodoSal.Variable(4))
     ' COEFSAL is the sender's SUPERF value at its current level divided by 1,000,000. ALFA is the
     ' arc's Variable(1) times the days in the month, rounded to 5 decimals.
     COEFSAL = CANTI / 1000000.0
     ALFA = Math.Round(arcoNatu.Variable(1) * NDIAS, 5)
     tipoNatu = arcoNatu.Variable(0)
     ' Type 3 is an exchange through OCULTA, with Variable(3) and Variable(4) as threshold levels
     ' on each side. A positive result drains the sender and is capped by the sender's volume
     ' above HMUENT and then by its whole storage. A negative result flows back and is capped the
     ' same way on the receiving side.
     If tipoNatu = 3 Then
      HMUSAL = arcoNatu.Variable(3)
      HMUENT = arcoNatu.Variable(4)
      COTAENT = COTA(nodoEnt, ALMA(NUDOENT1, INTER), nodoEnt.Variable(4))
      CANTI = SUPERF(nodoEnt, COTAENT, nodoEnt.Variable(4))
      COEFENT = CANTI / 1000000.0
      CANTI = OCULTA(HMUSAL, HMUENT, COTASAL, COTAENT, ALFA, COEFSAL, COEFENT)
      If CANTI >= 0 Then
       CANTID1 = VOLUMEN(nodoSal, COTASAL, HMUENT)
       If CANTID1 - CANTI < 0 Then CANTI = CANTID1
       If ALMA(NUDOSAL1, INTER) - CANTI < 0 Then CANTI = ALMA(NUDOSAL1, INTER)
      End If
      If CANTI < 0 Then
       CANTID1 = VOLUMEN(nodoEnt, COTAENT, HMUSAL)
       If CANTID1 + CANTI < 0 Then CANTI = -CANTID1
       If ALMA(NUDOENT1, INTER) + CANTI < 0 Then CANTI = -ALMA(NUDOENT1, INTER)
      End If
      CANTID1 = CANTI
      CANTID2 = QTRANS(CANTI, NDIAS, XCAU)
     ElseIf tipoNatu = 4 Then
      HMUSAL = arcoNatu.Variable(3)
      HMUENT = nodoEnt.Variable(4)
      COTAENT = COTA(nodoEnt, ALMA(NUDOENT1, INTER), HMUENT)
      CANTI = SUPERF(nodoEnt, COTAENT, nodoEnt.Variable(4))
      COEFENT = CANTI / 1000000.0
      CANTI = OCUHUM(HMUSAL, HMUENT, COTASAL, COTAENT, ALFA, COEFSAL, COEFENT)
      If CANTI >= 0 Then
       CANTID1 = VOLUMEN(nodoSal, COTASAL, HMUENT)
       If CANTID1 - CANTI < 0 Then CANTI = CANTID1
       If ALMA(NUDOSAL1, INTER) - CANTI < 0 Then CANTI = ALMA(NUDOSAL1, INTER)
      End If
      If ALMA(NUDOENT1, INTER) + CANTI < 0 Then CANTI = -ALMA(NUDOENT1, INTER)
      CANTID1 = CANTI
      CANTID2 = QTRANS(CANTI, NDIAS, XCAU)
     ElseIf tipoNatu = 2 Or tipoNatu = 5 Then
      HMUSAL = nodoSal.Variable(4)
      HMUENT = arcoNatu.Variable(2)
      If ALMA(NUDOENT1, INTER) > 0.0001 Then
       If arcoNatu.Variable(0) = 5 Then
        QDESC = VTRANS(ALMA(NUDOENT1, INTER), NDIAS, XCAU)
        QDESC = QDESC * 1000000.0 / (86.4 * NDIAS)
        COTAENT = HMUENT + (QDESC / arcoNatu.Variable(4)) ^ (1 / arcoNatu.Variable(5))
       Else
        COTAENT = arcoNatu.Variable(3)
       End If
      Else
       COTAENT = HMUENT
      End If
      CANTI = RIO(HMUSAL, HMUENT, COTASAL, COTAENT, ALFA)
      If CANTI >= 0 Then
       CANTID1 = VOLUMEN(nodoSal, COTASAL, HMUENT)
       If CANTID1 - CANTI < 0 Then CANTI = CANTID1
       If ALMA(NUDOSAL1, INTER) - CANTI < 0 Then CANTI = ALMA(NUDOSAL1, INTER)
      End If
      CANTID1 = QTRANS(CANTI, NDIAS, XCAU)
      ' If the converted flow would take the receiver below zero, it is clipped to the receiver's
      ' storage and converted back, so that both ends stay consistent.
      If ALMA(NUDOENT1, INTER) + CANTID1 < 0 Then
       CANTID1 = -ALMA(NUDOENT1, INTER)
       CANTI = VTRANS(CANTID1, NDIAS, XCAU)
      End If
      CANTID2 = CANTID1
     Else
      ' Any other type is a spring: MANANTIAL releases water only while the sender's level is
      ' above Variable(2).
      CANTI = MANANTIAL(ALFA, arcoNatu.Variable(2), COTASAL, COEFSAL)
      CANTID1 = QTRANS(CANTI, NDIAS, XCAU)
      CANTID2 = CANTID1
     End If
     ' Storage changes are rounded to 3 decimals. The sender loses CANTI in its own units while
     ' the receiver gains CANTID1.
     ALMA(NUDOSAL1, INTER) -= Math.Round(CANTI, 3)
     ALMA(NUDOENT1, INTER) += Math.Round(CANTID1, 3)
     PENDI(NUDOENT1, NUDOSAL1) -= 1
     PASOARCO(ARCO1, INTER) += Math.Round(CANTID2, 3)
    End If
   Next

   'Arcos en orden de cálculo
   For i4 = 1 To nOrd
    ' Ordered transfers: each scheduled arc is handled by the first matching branch below, using
    ' the sender's current storage.
    ARCO1 = ORDARCO(i4)
    nudoEnt = CONARCO(ARCO1, 2)
    nodoEnt = _miGrafo.OrdenNodo(nudoEnt)
    nudoSal = CONARCO(ARCO1, 1)
    nodoSal = _miGrafo.OrdenNodo(nudoSal)
    miArco = _miGrafo.OrdenArco(ARCO1)
    CANTI = ALMA(nudoSal, INTER)
    COEFPER = miArco.Variable(1)
    ' Intake into a demand: the request is the remaining monthly demand, capped by the sender's
    ' storage and by the arc's VolMax for the month. DEMANDA_NODO then splits it, or DEMRIEGO for
    ' Demanda_agricola receivers.
    If nodoEnt.soyDemanda And miArco.TipoArco = TipoArcos.Toma Then
     NUDOSAL1 = CONARCO(ARCO1, 1)
     NUDOENT1 = CONARCO(ARCO1, 2)
     CANTI = ALMA(nudoSal, INTER)
     If nodoSal.soyAlmacen Then
      CANTID1 = QTRANS(CANTI, NDIAS, XCAU)
     Else
      CANTID1 = CANTI
     End If
     ' nIdx is the demand slot set on the receiving node earlier in this interval.
     nIdx = CInt(nodoEnt.VariableAux(0))
     COEFPER = miArco.Variable(1)
     MAXCON = miArco.VolMax(MES - 1)
     ' In the ecological split, TCR_ (VariableAux(0)=1) aims at the minimum slot. TOP_ aims at the
     ' maximum, and its capacity is reduced by the flow on arc ARCO1-1, which is taken as its
     ' paired TCR_. Both ask only for what the Caudal_ecologico node does not already hold.
     If nodoEnt.TipoNodo = TipoNodos.Caudal_ecologico Then
      If miArco.VariableAux(0) = 1 Then
       nIdx -= 1
      Else
       MAXCON -= PASOARCO(ARCO1 - 1, INTER)
      End If
      DEMAN = vDEMMES(nIdx) - ALMA(NUDOENT1, INTER)
      DEMAN = fMax(0.0, DEMAN)
     Else
      DEMAN = vDEMMES(nIdx)
     End If
     ' esaDemanda lowers the request when it would cut into the sender's reserve.
     DEMAN = esaDemanda(nodoSal, miArco, DEMAN, ALMA(nudoSal, INTER), NDIAS, MES, XCAU)
     ' The second arc of the pair is the auxiliary arc found for this intake, and it carries the
     ' loss.
     ARCO2 = _miGrafo.buscaArcoAux(miArco).Orden
     If nodoEnt.TipoNodo = TipoNodos.Demanda_agricola Then
      ARCO3 = _miGrafo.buscaArcoAux(nodoEnt).Orden
      COEFRET = nodoEnt.Variable(1)
      DEMRIEGO(nodoEnt, ARCO1, ARCO2, ARCO3, DEMAN, CANTI, COEFPER, COEFRET, MAXCON, _
      NUDOSAL1, NUDOENT1, CANTID1, NUDOSAL2, NUDOENT2, CANTID2, NUDOSAL3, NUDOENT3, CANTID3)
     Else
      DEMANDA_NODO(nodoEnt, ARCO1, ARCO2, DEMAN, CANTI, COEFPER, MAXCON, _
      NUDOSAL1, NUDOENT1, CANTID1, NUDOSAL2, NUDOENT2, CANTID2)
     End If
     ' The sender's storage is reduced in its own units through VNUDO, while the receivers get the
     ' delivered quantity as it is.
     SALIDA1 = VNUDO(nodoSal, CANTID1, NDIAS, XCAU)
     SALIDA2 = VNUDO(nodoSal, CANTID2, NDIAS, XCAU)
     ENTRADA1 = CANTID1
     ENTRADA2 = CANTID2
     ALMA(NUDOSAL1, INTER) -= SALIDA1
     ALMA(NUDOENT1, INTER) += ENTRADA1
     ALMA(NUDOSAL2, INTER) -= SALIDA2
     ALMA(NUDOENT2, INTER) += ENTRADA2
     ' Subtracting the delivery from the demand slot means a later intake into the same demand
     ' asks only for the shortfall.
     vDEMMES(nIdx) -= CANTID1
     PENDI(NUDOENT1, NUDOSAL1) -= 1
     PENDI(NUDOENT2, NUDOSAL2) -= 1
     PASOARCO(ARCO1, INTER) += CANTID1
     PASOARCO(ARCO2, INTER) += CANTID2
     ' For Demanda_agricola receivers, the return flow goes along the node's auxiliary arc, and
     ' VNUDO converts it when it reaches a soyAlmacen node.
     If nodoEnt.TipoNodo = TipoNodos.Demanda_agricola Then
      miNodo = _miGrafo.OrdenNodo(NUDOENT3)
      ENTRADA3 = VNUDO(miNodo, CANTID3, NDIAS, XCAU)
      SALIDA3 = CANTID3
      ALMA(NUDOSAL3, INTER) -= SALIDA3
      ALMA(NUDOENT3, INTER) += ENTRADA3
      PASOARCO(ARCO3, INTER) += CANTID3
     End If
    ElseIf (nodoEnt.soyProduccion Or nodoEnt.TipoNodo = TipoNodos.Nodo_final) And _
    (miArco.TipoArco = TipoArcos.Conduccion Or miArco.TipoArco = TipoArcos.Conduccion_rio) Then
     ' Conduccion or Conduccion_rio into a soyProduccion or final node. A Conduccion asks for its
     ' monthly VolMax grossed up for losses, so VolMax 9 with COEFPER 0.1 asks for 10. A river
     ' conduction asks for everything the sender holds.
     CANTI = ALMA(nudoSal, INTER)
     COEFPER = miArco.Variable(1)
     If miArco.TipoArco = TipoArcos.Conduccion Then
      DEMAN = miArco.VolMax(MES - 1) / (1 - COEFPER)
     Else
      DEMAN = CANTI
     End If
     DEMAN = esaDemanda(nodoSal, miArco, DEMAN, ALMA(nudoSal, INTER), NDIAS, MES, XCAU)
     ARCO2 = _miGrafo.buscaArcoAux(miArco).Orden
     ' TRANSPOR caps the request at the sender's content and puts the COEFPER share on the
     ' auxiliary arc ARCO2.
     TRANSPOR(ARCO1, ARCO2, DEMAN, CANTI, COEFPER, NUDOSAL1, NUDOENT1, CANTID1, NUDOSAL2, NUDOENT2, CANTID2)
     SALIDA1 = VNUDO(nodoSal, CANTID1, NDIAS, XCAU)
     SALIDA2 = VNUDO(nodoSal, CANTID2, NDIAS, XCAU)
     ' Both receivers go through VNUDO, so a soyAlmacen receiver is credited in volume.
     ENTRADA1 = VNUDO(nodoEnt, CANTID1, NDIAS, XCAU)
     miNodo = _miGrafo.OrdenNodo(NUDOENT2)
     ENTRADA2 = VNUDO(miNodo, CANTID2, NDIAS, XCAU)
     ALMA(NUDOSAL1, INTER) -= SALIDA1
     ALMA(NUDOENT1, INTER) += ENTRADA1
     ALMA(NUDOSAL2, INTER) -= SALIDA2
     ALMA(NUDOENT2, INTER) += ENTRADA2
     PENDI(NUDOENT1, NUDOSAL1) -= 1
     PENDI(NUDOENT2, NUDOSAL2) -= 1
     PASOARCO(ARCO1, INTER) += CANTID1
     PASOARCO(ARCO2, INTER) += CANTID2
    ElseIf nodoSal.TipoNodo = TipoNodos.Demanda_urbana Or nodoSal.TipoNodo = TipoNodos.Central_hidroelectrica Or _
    nodoSal.TipoNodo = TipoNodos.Caudal_ecologico Then
     ' Return from Demanda_urbana, Central_hidroelectrica and Caudal_ecologico nodes: hydro and
     ' ecological nodes return their whole content, urban nodes the fraction Variable(1), rounded
     ' to 5 decimals.
     If nodoSal.TipoNodo = TipoNodos.Caudal_ecologico Or nodoSal.TipoNodo = TipoNodos.Central_hidroelectrica Then
      COEFRET = 1
     Else
      COEFRET = nodoSal.Variable(1)
     End If
     DEMAN = ALMA(nudoSal, INTER)
     CANTI = Math.Round(DEMAN * COEFRET, 5)
     RETORNO(ARCO1, CANTI, NUDOSAL1, NUDOENT1, CANTID1)
     ENTRADA1 = VNUDO(nodoEnt, CANTID1, NDIAS, XCAU)
     SALIDA1 = CANTID1
     ALMA(NUDOSAL1, INTER) -= SALIDA1
     ALMA(NUDOENT1, INTER) += ENTRADA1
     PENDI(NUDOENT1, NUDOSAL1) -= 1
     PASOARCO(ARCO1, INTER) += CANTID1
    ElseIf (nodoSal.TipoNodo = TipoNodos.Presa Or nodoSal.TipoNodo = TipoNodos.Humedal) And miArco.soyDescarga Then
     ' Spill from Presa and Humedal nodes: only the volume above level Variable(3) leaves, and at
     ' or below that level nothing is spilled. Example: storage 12, with 10 held at that level,
     ' spills 2.
     If nodoSal.TipoNodo = TipoNodos.Presa Then
      COTASAL = COTA(nodoSal, ALMA(nudoSal, INTER), nodoSal.Variable(4))
      If COTASAL > nodoSal.Variable(3) Then
       nivel = VOLUMEN(nodoSal, nodoSal.Variable(3), nodoSal.Variable(4))
       CANTI = ALMA(nudoSal, INTER) - nivel
      Else
       CANTI = 0
      End If
     Else
      COTASAL = COTA(nodoSal, ALMA(nudoSal, INTER), nodoSal.Variable(4))
      If COTASAL > nodoSal.Variable(3) Then
       nivel = VOLUMEN(nodoSal, nodoSal.Variable(3), nodoSal.Variable(4))
       CANTI = ALMA(nudoSal, INTER) - nivel
      Else
       CANTI = 0
      End If
     End If
     ' DESAGUE only hands back the arc's ends. The spill enters the receiver through QNUDO, and
     ' the arc records the QTRANS form.
     DESAGUE(ARCO1, CANTI, NUDOSAL1, NUDOENT1, CANTID1)
     ENTRADA1 = QNUDO(nodoEnt, CANTID1, NDIAS, XCAU)
     SALIDA1 = CANTID1
     ALMA(NUDOSAL1, INTER) -= SALIDA1
     ALMA(NUDOENT1, INTER) += ENTRADA1
     PENDI(NUDOENT1, NUDOSAL1) -= 1
     CANTID2 = QTRANS(CANTID1, NDIAS, XCAU)
     PASOARCO(ARCO1, INTER) += CANTID2
    ElseIf (nodoSal.TipoNodo = TipoNodos.Nodo Or nodoSal.TipoNodo = TipoNodos.Depuradora) And miArco.soyDescarga Then
     ' Nodo and Depuradora senders pass their whole content down their discharge arc.
     CANTI = ALMA(nudoSal, INTER)
     DESAGUE(ARCO1, CANTI, NUDOSAL1, NUDOENT1, CANTID1)
     ENTRADA1 = VNUDO(nodoEnt, CANTID1, NDIAS, XCAU)
     SALIDA1 = CANTID1
     ALMA(NUDOSAL1, INTER) -= SALIDA1
     ALMA(NUDOENT1, INTER) += ENTRADA1
     PENDI(NUDOENT1, NUDOSAL1) -= 1
     PASOARCO(ARCO1, INTER) += CANTID1
    End If
   Next

   ' Urban, industrial and agricultural demand nodes are emptied at month end so that nothing
   ' accumulates in them. Level-based nodes record their level for the interval.
   For Each miNodo In _miGrafo.ListaNodos
    If miNodo.TipoNodo = TipoNodos.Demanda_agricola Or miNodo.TipoNodo = TipoNodos.Demanda_industrial Or _
    miNodo.TipoNodo = TipoNodos.Demanda_urbana Then
     ALMA(miNodo.Orden, INTER) = 0
    ElseIf miNodo.TipoNodo = TipoNodos.Acuifero Then
     COTAACU(CInt(miNodo.VariableAux(0)), INTER) = COTA(miNodo, ALMA(miNodo.Orden, INTER), miNodo.Variable(4))
    ElseIf miNodo.TipoNodo = TipoNodos.Humedal Then
     COTAHUM(CInt(miNodo.VariableAux(0)), INTER) = COTA(miNodo, ALMA(miNodo.Orden, INTER), miNodo.Variable(4))
    ElseIf miNodo.TipoNodo = TipoNodos.Presa Then
     COTAPRS(CInt(miNodo.VariableAux(0)), INTER) = COTA(miNodo, ALMA(miNodo.Orden, INTER), miNodo.Variable(4))
    End If
   Next
   fila = tablaInforme.NewRow()
   fila(funGrafos.sCampo2) = FEC
   For nAux = 1 To NAR
    otroArco = _miGrafo.OrdenArco(nAux)
    ' Flows smaller than CHECT in magnitude are reported as zero.
    If Math.Abs(PASOARCO(nAux, INTER)) < CHECT Then PASOARCO(nAux, INTER) = 0
    fila(otroArco.Nombre) = PASOARCO(nAux, INTER)
   Next
   tablaInforme.Rows.Add(fila)
   fila = Nothing
   FEC = DateAdd(DateInterval.Month, 1, FEC)
  Next

  ' Results are produced only when the order search left nothing pending.
  If PENDIENTE = 0 Then
   _salida = SALIDA(PASOARCO, eseGrafo)
   For Each nodoOrig In _miGrafo.ListaNodos
    If nodoOrig.TipoNodo = TipoNodos.Acuifero Then
     miNodo = eseGrafo.buscaPorIndex(nodoOrig)
     ' Series names pad the original element's Index to three digits and add a timestamp. Index 7
     ' gives PZ_007_ followed by the date and time; Index 1234 keeps only 234.
     sNombre = "000" & miNodo.Index.ToString
     sNombre = "PZ_" & sNombre.Substring(sNombre.Length - 3) & "_" & Format(Now, "yyyyMMdd_HHmm")
     nuevaSerie = New funTrasero.clsSerieDatosTempo(sNombre, eseGrafo)
     nuevaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Nivel
     nuevaSerie.Unidades = "m"
     nuevaSerie.Tag = miNodo.Nombre
     serie = nuevaSerie
     ReDim vec(FI)
     For nAux = 1 To FI
      vec(nAux) = CSng(COTAACU(CInt(nodoOrig.VariableAux(0)), nAux))
     Next
     ' The series is registered only if its vector is accepted, and it then gets a fresh IDE among
     ' eseGrafo's calibration series.
     If serie.insertarDatosVector(vec) Then
      serie.IDE = funGrafos.nuevoIDE(eseGrafo.SeriesCalibracion)
      eseGrafo.AddSerieCali(serie)
     End If
    ElseIf nodoOrig.TipoNodo = TipoNodos.Humedal Then
     miNodo = eseGrafo.buscaPorIndex(nodoOrig)
     sNombre = "000" & miNodo.Index.ToString
     sNombre = "NV_" & sNombre.Substring(sNombre.Length - 3) & "_" & Format(Now, "yyyyMMdd_HHmm")
     nuevaSerie = New funTrasero.clsSerieDatosTempo(sNombre, eseGrafo)
     nuevaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Nivel
     nuevaSerie.Unidades = "m"
     nuevaSerie.Tag = miNodo.Nombre
     serie = nuevaSerie
     ReDim vec(FI)
     For nAux = 1 To FI
      vec(nAux) = CSng(COTAHUM(CInt(nodoOrig.VariableAux(0)), nAux))
     Next
     If serie.insertarDatosVector(vec) Then
      serie.IDE = funGrafos.nuevoIDE(eseGrafo.SeriesCalibracion)
      eseGrafo.AddSerieCali(serie)
     End If
    ElseIf nodoOrig.TipoNodo = TipoNodos.Presa Then
     miNodo = eseGrafo.buscaPorIndex(nodoOrig)
     sNombre = "000" & miNodo.Index.ToString
     sNombre = "NV_" & sNombre.Substring(sNombre.Length - 3) & "_" & Format(Now, "yyyyMMdd_HHmm")
     nuevaSerie = New funTrasero.clsSerieDatosTempo(sNombre, eseGrafo)
     nuevaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Nivel
     nuevaSerie.Unidades = "m"
     nuevaSerie.Tag = miNodo.Nombre
     serie = nuevaSerie
     ReDim vec(FI)
     For nAux = 1 To FI
      vec(nAux) = CSng(COTAPRS(CInt(nodoOrig.VariableAux(0)), nAux))
     Next
     If serie.insertarDatosVector(vec) Then
      serie.IDE = funGrafos.nuevoIDE(eseGrafo.SeriesCalibracion)
      eseGrafo.AddSerieCali(serie)
     End If
    End If
   Next
   ' Each natural discharge also gets a monthly flow series taken from PASOARCO.
   For Each arcoOrig In _miGrafo.ListaArcos
    If arcoOrig.TipoArco = TipoArcos.Descarga_natural Then
     otroArco = eseGrafo.buscaPorIndex(arcoOrig)
     sNombre = "000" & otroArco.Index.ToString
     sNombre = "QM_" & sNombre.Substring(sNombre.Length - 3) & "_" & Format(Now, "yyyyMMdd_HHmm")
     nuevaSerie = New funTrasero.clsSerieDatosTempo(sNombre, eseGrafo)
     nuevaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Caudal
     nuevaSerie.Unidades = "m³/mes"
     nuevaSerie.Tag = otroArco.Nombre
     serie = nuevaSerie
     ReDim vec(FI)
     ARCO1 = arcoOrig.Orden
     For nAux = 1 To FI
      vec(nAux) = CSng(PASOARCO(ARCO1, nAux))
     Next
     If serie.insertarDatosVector(vec) Then
      serie.IDE = funGrafos.nuevoIDE(eseGrafo.SeriesCalibracion)
      eseGrafo.AddSerieCali(serie)
     End If
    End If
   Next
  End If
  tablaInforme = Nothing

  Return _salida
 End Function

#End Region


#Region " Validación del modelo "

 ''' <summary>
 ''' Checks the input data before any numbering and stops at the first problem, showing a message
 ''' and returning False. A final node must exist. Aportacion and Evaporacion nodes, and demands
 ''' other than Caudal_ecologico and Central_hidroelectrica, need a series column. Nodes other than
 ''' final, Acuifero or Auxiliar ones need a receiving node. Every Acuifero needs a natural
 ''' discharge leaving it. Every arc needs both ends, and Toma, Conduccion and Toma_ecologica arcs
 ''' need a receiving node.
 ''' </summary>
 Private Function grafoOK_1() As Boolean

  Dim OK As Boolean = False
  If Not _miGrafo.hayNodoFinal Then
   MsgBox("El sistema no tiene Nodo Final.", MsgBoxStyle.Exclamation, "Error en la entrada de datos")
   Exit Function
  End If
  Dim miNodo As clsGrafoEleNodo, miArco As clsGrafoEleArco, tieneSalida As Boolean

  For Each miNodo In _miGrafo.ListaNodos
   If (miNodo.TipoNodo = TipoNodos.Aportacion Or miNodo.TipoNodo = TipoNodos.Evaporacion) And miNodo.ColumnaAportDeman <= 0 Then
    MsgBox("El nodo " & miNodo.Texto & " no tiene columna de aportación asignada.", MsgBoxStyle.Exclamation, "Error en la entrada de datos")
    Exit Function
   End If
   If miNodo.soyDemanda And miNodo.ColumnaAportDeman <= 0 And Not miNodo.TipoNodo = TipoNodos.Caudal_ecologico And Not miNodo.TipoNodo = TipoNodos.Central_hidroelectrica Then
    MsgBox("El nodo " & miNodo.Texto & " no tiene columna de demanda asignada.", MsgBoxStyle.Exclamation, "Error en la entrada de datos")
    Exit Function
   End If
   If Not miNodo.TipoNodo = TipoNodos.Nodo_final And Not miNodo.TipoNodo = TipoNodos.Acuifero And Not miNodo.Auxiliar Then
    If miNodo.NodoRelacionado <= 0 Then
     MsgBox("El nodo " & miNodo.Texto & " no tiene nodo receptor asociado.", MsgBoxStyle.Exclamation, "Error en la entrada de datos")
     Exit Function
    End If
   End If
   If miNodo.TipoNodo = TipoNodos.Acuifero Then
    tieneSalida = False
    For Each miArco In _miGrafo.ListaArcos
     ' The aquifer's outlet is matched by comparing the arc's ElementoInicial with the node's IDE.
     If miArco.ElementoInicial = miNodo.IDE Then
      If miArco.TipoArco = funGrafos.TipoArcos.Descarga_natural Then
       tieneSalida = True
       Exit For
      End If
     End If
    Next
    If Not tieneSalida Then
     MsgBox("El acuífero " & miNodo.Texto & " no tiene salida natural.", MsgBoxStyle.Exclamation, "Error en la entrada de datos")
     Exit Function
    End If
   End If
  Next

  For Each miArco In _miGrafo.ListaArcos
   If miArco.ElementoInicial <= 0 Or miArco.ElementoFinal <= 0 Then

    MsgBox("El arco " & miArco.Texto & " no tiene inicial o final asociado.", MsgBoxStyle.Exclamation, "Error en la entrada de datos")
    Exit Function
   End If
   If miArco.TipoArco = TipoArcos.Toma Or miArco.TipoArco = TipoArcos.Conduccion Or miArco.TipoArco = TipoArcos.Toma_ecologica Then
    If miArco.NodoRelacionado <= 0 Then
     MsgBox("El arco " & miArco.Texto & " no tiene nodo receptor asociado.", MsgBoxStyle.Exclamation, "Error en la entrada de datos")
     Exit Function
    End If
   End If
  Next
  OK = True
  grafoOK_1 = OK
 End Function

 ''' <summary>
 ''' Design checks on the numbered graph; each failure shows a message and returns False. First,
 ''' from every node with outlets, RECORRER walks upstream along supply arcs looking for a loop back
 ''' to it. Second, no two Toma or Conduccion outlets of one node may share a priority. Third, for
 ''' nodes fed by several such arcs from soyProduccion nodes, suppliers with equal priority must
 ''' serve the same NodoRelacionado. RASTREO also checks that the other supplier cannot be reached
 ''' upstream through an arc of larger priority value.
 ''' </summary>
 Private Function grafoOK_2() As Boolean

  Dim OK As Boolean = False
  Dim kkkTom As Integer
  Dim n1 As Integer, tom1 As Integer, n2 As Integer
  Dim kkk As Integer, i As Integer, y As Integer
  Dim XXX0 As Integer, PRI0 As Integer, XXX As Integer, NU1 As Integer, PRI1 As Integer, PRI2 As Integer
  Dim N1ini As Integer, N2ini As Integer, XXXini As Integer, PRI1ini As Integer, PRI2ini As Integer
  Dim nudoOrigen As Integer, nudoDestino As Integer
  Dim n4 As Integer, peor(,) As Integer
  Dim arPRI() As Integer
  Dim cadena As String
  Dim miArco As clsGrafoEleArco, miArcoOTRO As clsGrafoEleArco
  Dim miNodo As clsGrafoEleNodo, miNodoOTRO As clsGrafoEleNodo

  Dim NNN As Integer = _miGrafo.ListaNodos.Count - 1
  Dim NNN2 As Integer

  ' peor is the explicit search stack shared with RECORRER and RASTREO. Column 1 holds a node and
  ' column 2 how many of its incoming arcs remain to explore.
  ReDim peor(_miGrafo.ListaArcos.Count, 2)

  ' The loop starts at 1, so the final node (Orden 0) is never used as a starting point.
  For i = 1 To NNN
   If CONNUSA(i, 0) > 0 Then
    kkkTom = i
    For n1 = 1 To CONNUEN(kkkTom, 0)
     XXX0 = CONNUEN(kkkTom, n1)
     miArco = _miGrafo.OrdenArco(XXX0)
     N1ini = CONARCO(XXX0, 1)
     miNodo = _miGrafo.OrdenNodo(N1ini)
     ' VB gives And precedence over Or, so the exclusion of agricultural origins applies only to
     ' Conduccion_obligatoria arcs.
     If miArco.TipoArco = TipoArcos.Toma Or _
     miArco.TipoArco = TipoArcos.Conduccion Or _
     miArco.TipoArco = TipoArcos.Conduccion_rio Or _
     miArco.TipoArco = TipoArcos.Conduccion_obligatoria And _
     Not miNodo.TipoNodo = TipoNodos.Demanda_agricola Then
      kkk = 1
      peor(kkk, 1) = N1ini
      peor(kkk, 2) = CONNUEN(N1ini, 0)
      ' A False result from RECORRER has already shown its message, so validation just stops.
      If Not RECORRER(peor, kkk, kkkTom) Then
       Exit Function
      End If
     End If
    Next
   End If
  Next

  ' Second check: every pair of Toma or Conduccion outlets of the same node.
  For i = 1 To NNN
   If CONNUSA(i, 0) > 0 Then
    For n1 = 1 To CONNUSA(i, 0)
     For n2 = n1 + 1 To CONNUSA(i, 0)
      XXX0 = CONNUSA(i, n1)
      miArco = _miGrafo.OrdenArco(XXX0)
      XXXini = CONNUSA(i, n2)
      miArcoOTRO = _miGrafo.OrdenArco(XXXini)
      If (miArco.TipoArco = TipoArcos.Toma Or miArco.TipoArco = TipoArcos.Conduccion) And _
      (miArcoOTRO.TipoArco = TipoArcos.Toma Or miArcoOTRO.TipoArco = TipoArcos.Conduccion) Then
       PRI1ini = miArco.Prioridad
       PRI2ini = miArcoOTRO.Prioridad
       If PRI1ini = PRI2ini Then
        miNodo = _miGrafo.OrdenNodo(i)
        cadena = "Igual prioridad de conducciones salientes." & _
        ControlChars.CrLf & _
        ControlChars.Tab & "Nodo: " & miNodo.Texto & _
        ControlChars.CrLf & _
        ControlChars.Tab & "Conducciones: " & miArco.Texto & " y " & miArcoOTRO.Texto & _
        ControlChars.CrLf & _
        ControlChars.Tab & "Prioridad: " & CStr(PRI1ini)
        MsgBox(cadena, MsgBoxStyle.Exclamation, "Error en el diseño del grafo")
        Exit Function
       End If
      End If
     Next
    Next
   End If
  Next

  ' Third check: nodes fed by more than one Toma or Conduccion arc.
  For i = 1 To NNN
   If CONNUEN(i, 0) > 1 Then
    ReDim arPRI(_miGrafo.ListaArcos.Count)

    tom1 = 0
    For n1 = 1 To CONNUEN(i, 0)
     miArco = _miGrafo.OrdenArco(CONNUEN(i, n1))
     If miArco.TipoArco = TipoArcos.Toma Or miArco.TipoArco = TipoArcos.Conduccion Then
      tom1 += 1
      arPRI(tom1) = CONNUEN(i, n1)
     End If
    Next
    ReDim Preserve arPRI(tom1)
    ' With fewer than two such arcs into this node there is nothing to compare.
    If tom1 < 2 Then Continue For

    For n1 = 1 To tom1
     For n2 = n1 + 1 To tom1

      N1ini = CONARCO(arPRI(n1), 1)
      miNodo = _miGrafo.OrdenNodo(N1ini)
      ' Exit For leaves only the inner n2 loop, so the scan moves on to the next first arc.
      If Not miNodo.soyProduccion Then Exit For

      PRI1ini = miNodo.Prioridad
      miArco = _miGrafo.OrdenArco(arPRI(n1))
      If miArco.TipoArco = TipoArcos.Toma Or miArco.TipoArco = TipoArcos.Conduccion Then
       XXX0 = miArco.Prioridad
      Else
       Exit For
      End If

      N2ini = CONARCO(arPRI(n2), 1)
      miNodoOTRO = _miGrafo.OrdenNodo(N2ini)
      If Not miNodoOTRO.soyProduccion Then Exit For

      PRI2ini = miNodoOTRO.Prioridad
      miArcoOTRO = _miGrafo.OrdenArco(arPRI(n2))
      If miArcoOTRO.TipoArco = TipoArcos.Toma Or miArcoOTRO.TipoArco = TipoArcos.Conduccion Then
       y = miArcoOTRO.Prioridad
      Else
       Exit For
      End If

      ' Two suppliers with equal node priority are allowed only when both intakes share
      ' NodoRelacionado.
      If PRI1ini = PRI2ini And Not miArco.NodoRelacionado = miArcoOTRO.NodoRelacionado Then
       cadena = "Igual prioridad (" & CStr(PRI1ini) & ")." & _
       ControlChars.CrLf & _
       ControlChars.Tab & "Suministros: " & miNodo.Texto & " y " & miNodoOTRO.Texto & _
       ControlChars.CrLf & _
       ControlChars.Tab & "Demada: " & _miGrafo.OrdenNodo(i).Texto
       MsgBox(cadena, MsgBoxStyle.Exclamation, "Error en el diseño del grafo")
       Exit Function
      End If

      kkkTom = i
      ' The supplier with the smaller priority value becomes nudoOrigen, and its upstream is
      ' searched for the other supplier, nudoDestino. PRI1 is the priority of nudoDestino's intake
      ' arc; PRI2 and PRI0 are the node priorities of origin and destination, used in the message.
      If PRI1ini > PRI2ini Then
       nudoOrigen = N2ini
       nudoDestino = N1ini
       PRI1 = XXX0
       PRI2 = PRI2ini
       PRI0 = PRI1ini
      Else
       nudoOrigen = N1ini
       nudoDestino = N2ini
       PRI1 = y
       PRI2 = PRI1ini
       PRI0 = PRI2ini
      End If
      NNN2 = CONNUEN(nudoOrigen, 0)
      For n4 = 1 To NNN2
       XXX = CONNUEN(nudoOrigen, n4)
       NU1 = CONARCO(XXX, 1)
       kkk = 1
       peor(kkk, 1) = NU1
       peor(kkk, 2) = CONNUEN(NU1, 0)
       ' Each incoming arc of nudoOrigen starts a fresh search from its own origin node.
       If Not RASTREO(peor, kkk, nudoDestino, XXX, PRI1, nudoOrigen, kkkTom, PRI2, PRI0) Then Exit Function
      Next n4

     Next n2
    Next n1
   End If
  Next i

  OK = True
  grafoOK_2 = OK
 End Function

#End Region

#Region " Funciones que calculan las salidas del balance volumétrico de los nudos "

 Private Function ACUIFERO(ByVal DEMANDA As Single) As Single
  Return DEMANDA
 End Function


 ''' <summary>
 ''' Converts a stored volume into a level, as the inverse of VOLUMEN. With a table (Variable(0)=2
 ''' and at least two points, X as level and Y as volume), it interpolates linearly. Above the table
 ''' it extends the last segment, and below the first point it draws a straight line from HF.
 ''' Otherwise it solves V = (a·h^b + c·h)·CHECT for h, with a and c scaled by Variable(1) for
 ''' Acuifero nodes.
 ''' </summary>
 Private Function COTA(ByVal eseNodo As clsGrafoEleNodo, ByVal VOLUM As Double, ByVal HF As Double) As Double
  Dim _COTA As Double = 0
  With eseNodo
   Dim Ki As Double
   Dim i As Integer
   Dim aaa As Single, bbb As Single, ccc As Single
   Dim VolumenEnCotaMin As Double, dK As Double, Beta As Double, Dbeta As Double, Aaaa As Double
   Dim qq As Integer

   If .Variable(0) = 2 And .EstosSonMisValores.Count >= 2 Then
    qq = .EstosSonMisValores.Count
    If VOLUM < .PuntoValor(0).Y Then
     'Extrapolación de la cota por debajo del primer punto de la curva.
     _COTA = HF + VOLUM * (.PuntoValor(0).X - HF) / .PuntoValor(0).Y
    ElseIf VOLUM >= .PuntoValor(qq - 1).Y Then
     ' Above the last point, the slope of the last segment continues.
     _COTA = .PuntoValor(qq - 1).X + (VOLUM - .PuntoValor(qq - 1).Y) * (.PuntoValor(qq - 1).X - .PuntoValor(qq - 2).X) / (.PuntoValor(qq - 1).Y - .PuntoValor(qq - 2).Y)
    Else
     'Interpolación de la cota.
     i = 0
     ' Stops at the first point whose volume exceeds VOLUM, so the segment before it brackets the
     ' value.
     While .PuntoValor(i).Y <= VOLUM
      i += 1
     End While
     _COTA = .PuntoValor(i - 1).X + (VOLUM - .PuntoValor(i - 1).Y) * (.PuntoValor(i).X - .PuntoValor(i - 1).X) / (.PuntoValor(i).Y - .PuntoValor(i - 1).Y)
    End If
   Else
    aaa = eseNodo.Variable(11) * (If(eseNodo.TipoNodo = TipoNodos.Acuifero, eseNodo.Variable(1), 1))
    bbb = eseNodo.Variable(12)
    ccc = eseNodo.Variable(13) * (If(eseNodo.TipoNodo = TipoNodos.Acuifero, eseNodo.Variable(1), 1))
    ' Undoes the CHECT scaling that VOLUMEN applies, so the curve is solved in its own units.
    VolumenEnCotaMin = VOLUM / CHECT

    If ccc = 0 Then
     ' Without a linear term the curve inverts directly. Example: a=2, b=2 and VOLUM=8·CHECT give
     ' (8/2)^(1/2)=2, so the level is HF+2.
     Beta = (VolumenEnCotaMin / aaa) ^ (1 / bbb)
    Else
     ' With a linear term, the height is found by bisection on 0 to 10000. The search stops when
     ' the residual is within 0.01 % of the target, and heights above 10000 cannot be returned.
     dK = 0 : Ki = 10000
     Dbeta = 0.0001 * VolumenEnCotaMin
     Beta = (dK + Ki) / 2
     Aaaa = aaa * Beta ^ bbb + ccc * Beta - VolumenEnCotaMin
     While Math.Abs(Aaaa) > Dbeta
      If Aaaa <= 0 Then
       dK = Beta
      Else
       Ki = Beta
      End If
      Beta = (dK + Ki) / 2
      Aaaa = aaa * Beta ^ bbb + ccc * Beta - VolumenEnCotaMin
     End While
    End If
    ' The height found is added to the bottom HF.
    _COTA = Beta + HF
   End If

  End With
  Return _COTA
 End Function

 ''' <summary>
 ''' Closed-form level for V = AAA·CC·h^BBB: h = (V/(AAA·CC))^(1/BBB), plus HF.
 ''' </summary>
 Private Function __COTAHUM(ByVal VOLUM As Double, ByVal AAA As Single, ByVal BBB As Single, ByVal CC As Single, ByVal HF As Single) As Double

  __COTAHUM = (VOLUM / (AAA * CC)) ^ (1 / BBB) + HF
 End Function

 ''' <summary>
 ''' Adjusts a request for the reserve the sender must keep; the request first goes through VTRANS.
 ''' For Toma and Conduccion arcs the reserve is the month's VolMin for Nodo and Depuradora, the
 ''' volume at level VolMin for Presa and Humedal, the volume at level Variable(3) for Acuifero,
 ''' VolOtro for Caudal_ecologico, and zero otherwise. The result goes back through QTRANS only when
 ''' the sender is soyAlmacen.
 ''' </summary>
 Private Function esaDemanda(ByVal eseNodoSal As clsGrafoEleNodo, _
 ByVal eseArco As clsGrafoEleArco, _
 ByVal DEMANDA As Double, _
 ByVal nAlmacen As Double, _
 ByVal numDias As Integer, _
 ByVal MES As Integer, _
 ByVal XCAU As Byte _
 ) As Double

  Dim DEMINI As Double = VTRANS(DEMANDA, numDias, XCAU)
  With eseArco
   If .TipoArco = TipoArcos.Conduccion Or .TipoArco = TipoArcos.Toma Then

    Dim VMINECO As Double
    Select Case eseNodoSal.TipoNodo
     Case TipoNodos.Nodo, TipoNodos.Depuradora
      VMINECO = eseNodoSal.VolMin(MES - 1)
     Case TipoNodos.Presa
      VMINECO = VOLUMEN(eseNodoSal, eseNodoSal.VolMin(MES - 1), eseNodoSal.Variable(4))
     Case TipoNodos.Acuifero
      VMINECO = VOLUMEN(eseNodoSal, eseNodoSal.Variable(3), eseNodoSal.Variable(4))
     Case TipoNodos.Humedal
      VMINECO = VOLUMEN(eseNodoSal, eseNodoSal.VolMin(MES - 1), eseNodoSal.Variable(4))
     Case TipoNodos.Caudal_ecologico
      VMINECO = eseNodoSal.VolOtro(MES - 1)
    End Select

    ' When the request would leave the sender at or below the reserve, the part above the reserve
    ' (CANTTOT) is given in full, plus the arc's Variable(2) fraction of the rest. Example:
    ' storage 10, reserve 8, request 5 and coefficient 0.5 give 2 + 0.5·3 = 3.5.
    If nAlmacen - DEMINI <= VMINECO Then
     Dim CANTTOT As Double
     Dim DEJO As Double
     CANTTOT = 0
     If nAlmacen - VMINECO >= 0 Then
      CANTTOT = nAlmacen - VMINECO
     End If

     If nAlmacen - CANTTOT >= 0 Then
      ' If the request exceeds the storage, the reserve share is based on the storage instead of
      ' the request.
      If nAlmacen > DEMINI Then
       DEJO = DEMINI - CANTTOT
      Else
       DEJO = nAlmacen - CANTTOT
      End If
      DEMINI = .Variable(2) * DEJO + CANTTOT
     End If
    End If

   End If
   If eseNodoSal.soyAlmacen Then DEMANDA = QTRANS(DEMINI, numDias, XCAU) Else DEMANDA = DEMINI
  End With

  Return DEMANDA
 End Function

 ''' <summary>
 ''' Splits an intake into delivery and loss. The gross draw is DEMANDA/(1-COEFPER), capped by CANTI
 ''' and by MAXCON, and the loss COEFPER·gross goes on ARCO2. Example: demand 9, COEFPER 0.1, CANTI
 ''' 20 and MAXCON 15 give gross 10, delivery 9 and loss 1; with CANTI 5 they give 4.5 and 0.5. A
 ''' COEFPER of 1 or more yields nothing.
 ''' </summary>
 Private Sub DEMANDA_NODO(ByVal miNodo As clsGrafoEleNodo, _
 ByVal ARCO1 As Integer, ByVal ARCO2 As Integer, _
 ByVal DEMANDA As Double, ByVal CANTI As Double, ByVal COEFPER As Double, ByVal MAXCON As Double, _
 ByRef NUDOSAL1 As Integer, ByRef NUDOENT1 As Integer, ByRef CANTID1 As Double, _
 ByRef NUDOSAL2 As Integer, ByRef NUDOENT2 As Integer, ByRef CANTID2 As Double)

  Dim DEMAND As Double, CANTID As Double

  If COEFPER < 1 Then DEMAND = DEMANDA / (1 - COEFPER) Else DEMAND = 0
  If DEMAND > CANTI Then DEMAND = CANTI
  If DEMAND > MAXCON Then DEMAND = MAXCON

  Dim PERDID As Double = DEMAND * COEFPER
  CANTID = DEMAND - PERDID


  NUDOSAL1 = CONARCO(ARCO1, 1) : NUDOENT1 = CONARCO(ARCO1, 2)
  CANTID1 = CANTID
  NUDOSAL2 = CONARCO(ARCO2, 1) : NUDOENT2 = CONARCO(ARCO2, 2)
  CANTID2 = PERDID

 End Sub

 ''' <summary>
 ''' Same split as DEMANDA_NODO, plus a return of COEFRET times the delivered amount on ARCO3.
 ''' Example: gross 10 with COEFPER 0.1 and COEFRET 0.3 delivers 9, loses 1 and returns 2.7.
 ''' </summary>
 Private Sub DEMRIEGO(ByVal miNodo As clsGrafoEleNodo, _
 ByVal ARCO1 As Integer, ByVal ARCO2 As Integer, ByVal ARCO3 As Integer, _
 ByVal DEMANDA As Double, ByVal CANTI As Double, ByVal COEFPER As Double, ByVal COEFRET As Double, ByVal MAXCON As Double, _
 ByRef NUDOSAL1 As Integer, ByRef NUDOENT1 As Integer, ByRef CANTID1 As Double, _
 ByRef NUDOSAL2 As Integer, ByRef NUDOENT2 As Integer, ByRef CANTID2 As Double, _
 ByRef NUDOSAL3 As Integer, ByRef NUDOENT3 As Integer, ByRef CANTID3 As Double)

  Dim DEMAND As Double

  If COEFPER < 1 Then DEMAND = DEMANDA / (1 - COEFPER) Else DEMAND = 0
  If DEMAND > CANTI Then DEMAND = CANTI
  If DEMAND > MAXCON Then DEMAND = MAXCON

  Dim PERDID As Double = DEMAND * COEFPER
  Dim CONSUMO As Double = DEMAND - PERDID
  ' The return is computed from the delivered amount, after losses, not from the gross draw.
  Dim RETORNO As Double = CONSUMO * COEFRET


  NUDOSAL1 = CONARCO(ARCO1, 1) : NUDOENT1 = CONARCO(ARCO1, 2)
  CANTID1 = CONSUMO
  NUDOSAL2 = CONARCO(ARCO2, 1) : NUDOENT2 = CONARCO(ARCO2, 2)
  CANTID2 = PERDID
  NUDOSAL3 = CONARCO(ARCO3, 1) : NUDOENT3 = CONARCO(ARCO3, 2)
  CANTID3 = RETORNO

 End Sub

 ''' <summary>
 ''' Reports the ends of a discharge arc and passes the quantity through unchanged.
 ''' </summary>
 Private Sub DESAGUE(ByVal ARCO1 As Integer, ByVal CANTI As Double, ByRef NUDOSAL1 As Integer, ByRef NUDOENT1 As Integer, ByRef CANTID1 As Double)

  NUDOSAL1 = CONARCO(ARCO1, 1) : NUDOENT1 = CONARCO(ARCO1, 2)
  CANTID1 = CANTI

 End Sub

 ''' <summary>
 ''' Reserve rule on Single values. When the request would leave nAlma at or below nVMINHUM, the
 ''' part above the reserve is given in full plus nCofRes times the rest. Example: storage 10,
 ''' reserve 8, request 5 and coefficient 0.5 give 3.5.
 ''' </summary>
 Private Function HUMEDAL(ByVal DEMANDA As Single, _
 ByVal nAlma As Single, _
 ByVal nVMINHUM As Single, _
 ByVal nCofRes As Single _
 ) As Single
  If nAlma - DEMANDA <= nVMINHUM Then
   Dim CANTTOT As Single
   CANTTOT = 0
   If nAlma - nVMINHUM > 0 Then
    CANTTOT = nAlma - nVMINHUM
   End If
   If nAlma - CANTTOT > 0 Then
    DEMANDA = nCofRes * (DEMANDA - CANTTOT) + CANTTOT
   End If
  End If
  HUMEDAL = DEMANDA
 End Function


 ''' <summary>
 ''' Spring outflow: CA times the height of H1 above the threshold HENT, times (1 - e^-ALFA); zero
 ''' at or below the threshold. Example: CA 2, height 3 and ALFA = ln 2 give 2·3·0.5 = 3.
 ''' </summary>
 Private Function MANANTIAL(ByVal ALFA As Double, _
 ByVal HENT As Double, _
 ByVal H1 As Double, _
 ByVal CA As Double _
 ) As Double
  Dim CANT As Double
  If H1 > HENT Then
   CANT = CA * (H1 - HENT) * (1 - Math.Exp(-ALFA))
  Else
   CANT = 0
  End If
  MANANTIAL = CANT
 End Function

 ''' <summary>
 ''' Exchange between two level-based nodes with thresholds HMUSAL and HMUENT; a positive result
 ''' runs from sender to receiver. The branch depends on which level is higher and whether the lower
 ''' side's threshold cuts the link. When both sides take part, the coefficient is
 ''' COEFSAL·COEFENT/(COEFSAL+COEFENT) and the exponent grows by the area ratio. When a threshold
 ''' cuts in, only that side's coefficient and its height relative to the threshold count.
 ''' </summary>
 Private Function OCUHUM(ByVal HMUSAL As Double, _
 ByVal HMUENT As Double, _
 ByVal HSAL As Double, _
 ByVal HENT As Double, _
 ByVal ALFA As Double, _
 ByVal COEFSAL As Double, _
 ByVal COEFENT As Double _
 ) As Double
  Dim COEF As Double
  Dim EXPO1 As Double, EXPO2 As Double, CANT As Double

  ' EXPO1 and EXPO2 add the area ratio to the exponent. Example: equal areas give 2, so the
  ' exchange approaches equilibrium faster than with ALFA alone.
  EXPO1 = COEFSAL / COEFENT + 1
  EXPO2 = COEFENT / COEFSAL + 1
  ' Sender higher, with its threshold at or below the receiver's level: both sides share the
  ' exchange. Example: COEFSAL = COEFENT = 1, head 2 and ALFA = ln2/2 give 0.5·2·(1-0.5) = 0.5.
  If HSAL > HENT And HMUSAL <= HENT Then
   COEF = COEFSAL * COEFENT / (COEFSAL + COEFENT)
   CANT = COEF * (HSAL - HENT) * (1 - Math.Exp(-ALFA * EXPO1))
  End If
  ' Sender's threshold above the receiver's level: the sender drains only down to its own
  ' threshold, through its own area.
  If HSAL > HENT And HMUSAL > HENT Then
   COEF = COEFSAL
   CANT = COEF * (HSAL - HMUSAL) * (1 - Math.Exp(-ALFA))
  End If
  ' Receiver at or above the sender, with its threshold at or below the sender's level: the result
  ' is negative, and equal levels give 0.
  If HSAL <= HENT And HMUENT <= HSAL Then
   COEF = COEFSAL * COEFENT / (COEFSAL + COEFENT)
   CANT = COEF * (HSAL - HENT) * (1 - Math.Exp(-ALFA * EXPO2))
  End If
  ' Receiver's threshold above the sender's level: the receiver flows back down to its threshold
  ' through its own area.
  If HSAL <= HENT And HMUENT > HSAL Then
   COEF = COEFENT
   CANT = COEF * (HMUENT - HENT) * (1 - Math.Exp(-ALFA))
  End If
  OCUHUM = CANT
 End Function

 ''' <summary>
 ''' Same four-case exchange formula as OCUHUM, used for type 3 natural discharges.
 ''' </summary>
 Private Function OCULTA(ByVal HMUSAL As Double, _
 ByVal HMUENT As Double, _
 ByVal HSAL As Double, _
 ByVal HENT As Double, _
 ByVal ALFA As Double, _
 ByVal COEFSAL As Double, _
 ByVal COEFENT As Double _
 ) As Double
  Dim COEF As Double
  Dim EXPO1 As Double, EXPO2 As Double, CANT As Double

  EXPO1 = COEFSAL / COEFENT + 1
  EXPO2 = COEFENT / COEFSAL + 1
  If HSAL > HENT And HMUSAL <= HENT Then
   COEF = COEFSAL * COEFENT / (COEFSAL + COEFENT)
   CANT = COEF * (HSAL - HENT) * (1 - Math.Exp(-ALFA * EXPO1))
  End If
  If HSAL > HENT And HMUSAL > HENT Then
   COEF = COEFSAL
   CANT = COEF * (HSAL - HMUSAL) * (1 - Math.Exp(-ALFA))
  End If
  If HSAL <= HENT And HMUENT <= HSAL Then
   COEF = COEFSAL * COEFENT / (COEFSAL + COEFENT)
   CANT = COEF * (HSAL - HENT) * (1 - Math.Exp(-ALFA * EXPO2))
  End If
  If HSAL <= HENT And HMUENT > HSAL Then
   COEF = COEFENT
   CANT = COEF * (HMUENT - HENT) * (1 - Math.Exp(-ALFA))
  End If
  OCULTA = CANT
 End Function

 ''' <summary>
 ''' soyAlmacen nodes keep the quantity as it is, and other nodes receive it through QTRANS.
 ''' </summary>
 Private Function QNUDO(ByVal eseNodo As clsGrafoEleNodo, ByVal CANTI As Double, ByVal NDIAS As Integer, ByVal XCAU As Byte) As Double
  If eseNodo.soyAlmacen Then QNUDO = CANTI Else QNUDO = QTRANS(CANTI, NDIAS, XCAU)
 End Function

 ''' <summary>
 ''' With XCAU=1, multiplies by 1,000,000 and divides by the days DMES; for example, 3 over 30 days
 ''' gives 100000. Otherwise it returns the input unchanged. VTRANS is its inverse.
 ''' </summary>
 Private Function QTRANS(ByVal CANTI As Double, ByVal DMES As Integer, ByVal XCAU As Byte) As Double
  Const HM3 As Double = 1000000

  If XCAU = 1 Then
   QTRANS = CANTI * HM3 / DMES
  Else
   QTRANS = CANTI
  End If
 End Function

 ''' <summary>
 ''' Recursive upstream search used by grafoOK_2. VISITA is the stack (node, incoming arcs left),
 ''' and ARCO is the arc leaving the node on top. If the top is NUDRA1, reached through an arc whose
 ''' priority (99 for obligatory arcs) exceeds PRITORAS, it reports uncertain supply and returns
 ''' False. It follows Toma, Conduccion, and Conduccion_obligatoria arcs not leaving a
 ''' Demanda_agricola node. It returns True on meeting any other arc or when the stack empties.
 ''' </summary>
 Private Function RASTREO(ByRef VISITA(,) As Integer, ByVal kk As Integer, ByVal NUDRA1 As Integer, ByVal ARCO As Integer, ByVal PRITORAS As Integer, ByVal NUDRA0 As Integer, ByVal DEMAN0 As Integer, ByVal PRISUMAX As Integer, ByVal PRISUMIN As Integer) As Boolean


  Dim miArco As clsGrafoEleArco = _miGrafo.OrdenArco(ARCO)
  Dim nuDor As clsGrafoEleNodo = _miGrafo.OrdenNodo(VISITA(kk, 1))

  If miArco.TipoArco = TipoArcos.Toma Or miArco.TipoArco = TipoArcos.Conduccion Or _
  miArco.TipoArco = TipoArcos.Conduccion_obligatoria And Not nuDor.TipoNodo = TipoNodos.Demanda_agricola Then

   If VISITA(kk, 1) = NUDRA1 Then
    Dim yy As Integer
    miArco = _miGrafo.OrdenArco(ARCO)
    If miArco.soyNoObligada Then yy = miArco.Prioridad Else yy = 99
    If yy > PRITORAS Then

     Dim z1X As String

     z1X = "Incertidumbre en el suministro con un mismo " & _
     "destino: Nudos conectados." & CrLf & Chr(9) & "Nodo dador: " & _miGrafo.OrdenNodo(NUDRA1).Texto & "." & _
     CrLf & Chr(9) & Chr(9) & "Prior. Sum. a demanda (" & _miGrafo.OrdenNodo(DEMAN0).Texto & ") = " & PRISUMIN & _
     CrLf & Chr(9) & Chr(9) & "Prior. Toma a demanda (" & _miGrafo.OrdenNodo(DEMAN0).Texto & ") = " & PRITORAS & _
     CrLf & Chr(9) & Chr(9) & "Prior. Conducción a nudo receptor (" & _miGrafo.OrdenNodo(NUDRA0).Texto & ") = " & yy & _
     CrLf & Chr(9) & "Nodo receptor: " & _miGrafo.OrdenNodo(NUDRA0).Texto & "." & _
     CrLf & Chr(9) & Chr(9) & "Prior. Sum. a demanda (" & _miGrafo.OrdenNodo(DEMAN0).Texto & ") = " & PRISUMAX

     MsgBox(z1X, MsgBoxStyle.Exclamation, "Error en el diseño del grafo")
     Return False
    End If
   End If

   ' Backtracks past nodes whose incoming arcs are all explored; an empty stack means the search
   ' ended without a conflict.
   While VISITA(kk, 2) = 0
    kk += -1
    If kk = 0 Then
     Return True
    End If
   End While
   Dim NN As Integer, y As Integer
   ' Takes the top node's next unexplored incoming arc, counting down from the last, and pushes
   ' that arc's origin.
   NN = CONNUEN(VISITA(kk, 1), VISITA(kk, 2))
   y = CONARCO(NN, 1)
   VISITA(kk, 2) += -1
   kk += 1
   VISITA(kk, 1) = y
   VISITA(kk, 2) = CONNUEN(y, 0)
   ' The recursion carries the arc just taken, so its type is checked against the node now on top.
   Return RASTREO(VISITA, kk, NUDRA1, NN, PRITORAS, NUDRA0, DEMAN0, PRISUMAX, PRISUMIN)
  Else
   Return True
  End If

 End Function

 ''' <summary>
 ''' Numbers the graph for calculation. Nodes get Orden in groups: the final node 0, then
 ''' Aportacion/Evaporacion, Nodo, Presa, Acuifero, Humedal, Depuradora, Demanda_agricola,
 ''' Demanda_urbana, Central_hidroelectrica and Caudal_ecologico, each also getting a per-type
 ''' Index. Arcs are numbered through meteArco: point-started obligatory conductions, Toma,
 ''' Conduccion and Conduccion_rio first. Natural discharges of types 3, 4, 2/5 and 1 follow, then
 ''' arc-started obligatory conductions.
 ''' </summary>
 Private Sub reordenaGrafo(ByRef nIndarco4 As Integer, ByRef misArcosNatu As List(Of clsGrafoEleArco))
  Dim miNodo As clsGrafoEleNodo, miArco As clsGrafoEleArco, nuNo As Integer, Ord As Integer
  Dim Ind As Integer = 0, IndAcu As Integer = 0, IndAPS As Integer = 0, IndPRS As Integer = 0, IndHum As Integer = 0
  Dim IndDEST As Integer = 0, Indrig As Integer = 0, IndDAG As Integer = 0, IndDUR As Integer = 0, IndPHI As Integer = 0, IndEco As Integer = 0
  Dim IndCTM As Integer = 0, IndCTP As Integer = 0, IndRio As Integer = 0, IndNatu As Integer = 0, IndOblig As Integer = 0, IndCEco As Integer = 0


  ' Only the first final node found gets Orden 0.
  For Each miNodo In _miGrafo.ListaNodos
   If miNodo.TipoNodo = TipoNodos.Nodo_final Then
    miNodo.Orden = Ind
    miNodo.Index = 1
    Exit For
   End If
  Next
  ' Aportacion and Evaporacion nodes share the Orden sequence but keep separate Index counters.
  For Each miNodo In _miGrafo.ListaNodos
   If miNodo.TipoNodo = TipoNodos.Aportacion Or miNodo.TipoNodo = TipoNodos.Evaporacion Then
    Ind += 1
    miNodo.Orden = Ind
    If miNodo.TipoNodo = TipoNodos.Aportacion Then
     IndAPS += 1
     miNodo.Index = IndAPS
    Else
     IndEco += 1
     miNodo.Index = IndEco
    End If
   End If
  Next
  For Each miNodo In _miGrafo.ListaNodos
   If miNodo.TipoNodo = TipoNodos.Nodo Then
    Ind += 1
    miNodo.Orden = Ind
    IndDEST += 1
    miNodo.Index = IndDEST
   End If
  Next

  For Each miNodo In _miGrafo.ListaNodos
   If miNodo.TipoNodo = TipoNodos.Presa Then
    Ind += 1
    miNodo.Orden = Ind
    IndPRS += 1
    miNodo.Index = IndPRS
   End If
  Next
  For Each miNodo In _miGrafo.ListaNodos
   If miNodo.TipoNodo = TipoNodos.Acuifero Then
    Ind += 1
    miNodo.Orden = Ind
    IndAcu += 1
    miNodo.Index = IndAcu
   End If
  Next
  For Each miNodo In _miGrafo.ListaNodos
   If miNodo.TipoNodo = TipoNodos.Humedal Then
    Ind += 1
    miNodo.Orden = Ind
    IndHum += 1
    miNodo.Index = IndHum
   End If
  Next
  For Each miNodo In _miGrafo.ListaNodos
   If miNodo.TipoNodo = TipoNodos.Depuradora Then
    Ind += 1
    miNodo.Orden = Ind
    Indrig += 1
    miNodo.Index = Indrig
   End If
  Next
  For Each miNodo In _miGrafo.ListaNodos
   If miNodo.TipoNodo = TipoNodos.Demanda_agricola Then
    Ind += 1
    miNodo.Orden = Ind
    IndDAG += 1
    miNodo.Index = IndDAG
   End If
  Next
  For Each miNodo In _miGrafo.ListaNodos
   If miNodo.TipoNodo = TipoNodos.Demanda_urbana Then
    Ind += 1
    miNodo.Orden = Ind
    IndDUR += 1
    miNodo.Index = IndDUR
   End If
  Next
  For Each miNodo In _miGrafo.ListaNodos
   If miNodo.TipoNodo = TipoNodos.Central_hidroelectrica Then
    Ind += 1
    miNodo.Orden = Ind
    IndPHI += 1
    miNodo.Index = IndPHI
   End If
  Next
  For Each miNodo In _miGrafo.ListaNodos
   If miNodo.TipoNodo = TipoNodos.Caudal_ecologico Then
    Ind += 1
    miNodo.Orden = Ind
    IndCEco += 1
    miNodo.Index = IndCEco
   End If
  Next
  ' Arc numbering restarts from 0, and meteArco returns each new number, so arcs are numbered from
  ' 1 upwards in group order.
  Ind = 0
  For Each miArco In _miGrafo.ListaArcos
   If miArco.TipoArco = TipoArcos.Conduccion_obligatoria Then
    nuNo = miArco.ElementoInicial
    If CType(_miGrafo.Item(nuNo - 1), clsGrafoEle).TipoBase = funCapas.TipoFormas.Puntos Then
     Ind = meteArco(miArco, Ind)
     miArco.Orden = Ind
     IndOblig += 1
     miArco.Index = IndOblig
    End If
   End If
  Next
  For Each miArco In _miGrafo.ListaArcos
   If miArco.TipoArco = TipoArcos.Toma Then
    Ind = meteArco(miArco, Ind)
    miArco.Orden = Ind
    IndCTP += 1
    miArco.Index = IndCTP
   End If
  Next

  For Each miArco In _miGrafo.ListaArcos
   If miArco.TipoArco = TipoArcos.Conduccion Then
    Ind = meteArco(miArco, Ind)
    miArco.Orden = Ind
    IndCTM += 1
    miArco.Index = IndCTM
   End If
  Next
  For Each miArco In _miGrafo.ListaArcos
   If miArco.TipoArco = TipoArcos.Conduccion_rio Then
    Ind = meteArco(miArco, Ind)
    miArco.Orden = Ind
    IndRio += 1
    miArco.Index = IndRio
   End If
  Next

  ' First number after the regular transfers. CALCULA uses it to separate the arcs it schedules
  ' from those it computes directly.
  nIndarco4 = Ind + 1

  ' Natural discharges are added to misArcosNatu in this type order, which is also the order in
  ' which they are applied each month.
  For Each miArco In _miGrafo.ListaArcos
   If miArco.TipoArco = TipoArcos.Descarga_natural Then
    If miArco.Variable(0) = 3 Then
     Ind = meteArco(miArco, Ind)
     miArco.Orden = Ind
     IndNatu += 1
     miArco.Index = IndNatu
     misArcosNatu.Add(miArco)
    End If
   End If
  Next
  For Each miArco In _miGrafo.ListaArcos
   If miArco.TipoArco = TipoArcos.Descarga_natural Then
    If miArco.Variable(0) = 4 Then
     Ind = meteArco(miArco, Ind)
     miArco.Orden = Ind
     IndNatu += 1
     miArco.Index = IndNatu
     misArcosNatu.Add(miArco)
    End If
   End If
  Next
  For Each miArco In _miGrafo.ListaArcos
   If miArco.TipoArco = TipoArcos.Descarga_natural Then
    If miArco.Variable(0) = 2 Or miArco.Variable(0) = 5 Then
     Ind = meteArco(miArco, Ind)
     miArco.Orden = Ind
     IndNatu += 1
     miArco.Index = IndNatu
     misArcosNatu.Add(miArco)
    End If
   End If
  Next
  For Each miArco In _miGrafo.ListaArcos
   If miArco.TipoArco = TipoArcos.Descarga_natural Then
    If miArco.Variable(0) = 1 Then
     Ind = meteArco(miArco, Ind)
     miArco.Orden = Ind
     IndNatu += 1
     miArco.Index = IndNatu
     misArcosNatu.Add(miArco)
    End If
   End If
  Next
  For Each miArco In _miGrafo.ListaArcos
   If miArco.TipoArco = TipoArcos.Conduccion_obligatoria Then

    nuNo = miArco.ElementoInicial
    If CType(_miGrafo.Item(nuNo - 1), clsGrafoEle).TipoBase = funCapas.TipoFormas.Lineas Then

     ' For an obligatory conduction that starts on another arc, the origin is that arc's start
     ' node. The incidence entries are written here directly instead of through meteArco.
     nuNo = CType(_miGrafo.Item(nuNo - 1), clsGrafoEleArco).ElementoInicial
     Ind += 1
     miArco.Orden = Ind
     IndOblig += 1
     miArco.Index = IndOblig
     Ord = CType(_miGrafo.Item(nuNo - 1), clsGrafoEle).Orden
     Matriz(Ord, Ind) = 1
     CONARCO(Ind, 1) = Ord
     nuNo = miArco.ElementoFinal
     Ord = CType(_miGrafo.Item(nuNo - 1), clsGrafoEle).Orden
     Matriz(Ord, Ind) = -1
     CONARCO(Ind, 2) = Ord
    End If
   End If
  Next
 End Sub

 ''' <summary>
 ''' Recursive upstream walk that grafoOK_2 uses to find supply loops; VISITA is the stack (node,
 ''' incoming arcs left). A node repeated on the stack reports a closed circuit, and reaching NUDO1
 ''' reports circular supply with the path; both return False. It follows Toma, Conduccion,
 ''' Conduccion_rio, and Conduccion_obligatoria arcs not leaving a Demanda_agricola node. It returns
 ''' True when the stack empties or when it meets any other arc.
 ''' </summary>
 Private Function RECORRER(ByRef VISITA(,) As Integer, ByVal kk As Integer, ByVal NUDO1 As Integer) As Boolean
  Dim mA1 As Integer = 1, j As Integer, j1 As Integer, NN As Integer, y As Integer
  Dim cad As String, miArco As clsGrafoEleArco, miNodo As clsGrafoEleNodo

  ' Compares every pair of stack entries to find a node that appears twice on the current path.
  For j1 = mA1 To kk - 1
   For j = j1 + 1 To kk
    If VISITA(j1, 1) = VISITA(j, 1) Then
     MsgBox("El sistema entra en un circuito cerrado.", _
     MsgBoxStyle.Exclamation, _
     "Error en el diseño del grafo")
     Exit Function
    End If
   Next j
  Next j1

  ' Reaching the start node again means the supply loops back on itself; the message lists each
  ' stacked node with its Orden.
  If VISITA(kk, 1) = NUDO1 Then
   cad = "Incertidumbre en el suministro: Recorrido circular." & _
   ControlChars.CrLf & _
   "Circuito cerrado entre los nudos: " & _
   ControlChars.CrLf & _
   "(" & NUDO1 & "-" & _miGrafo.OrdenNodo(NUDO1).Texto & ")"

   For j = 1 To kk
    cad = cad & "->(" & VISITA(j, 1) & "-" & _miGrafo.OrdenNodo(VISITA(j, 1)).Texto & ")"
   Next
   cad = cad & "."

   MsgBox(cad, MsgBoxStyle.Exclamation, "Error en el diseño del grafo")
   Exit Function
  End If

  ' Backtracks past nodes with no incoming arcs left; an empty stack ends the walk with True.
  While VISITA(kk, 2) = 0
   kk += -1
   If kk = 0 Then
    RECORRER = True
    Exit Function
   End If
  End While
  NN = CONNUEN(VISITA(kk, 1), VISITA(kk, 2))
  miArco = _miGrafo.OrdenArco(NN)
  y = CONARCO(NN, 1)
  miNodo = _miGrafo.OrdenNodo(y)
  ' And binds tighter than Or here too, so the agricultural exclusion applies only to
  ' Conduccion_obligatoria.
  If miArco.TipoArco = TipoArcos.Toma Or _
  miArco.TipoArco = TipoArcos.Conduccion Or _
  miArco.TipoArco = TipoArcos.Conduccion_rio Or _
  miArco.TipoArco = TipoArcos.Conduccion_obligatoria And Not miNodo.TipoNodo = TipoNodos.Demanda_agricola Then

   VISITA(kk, 2) += -1
   kk += 1
   VISITA(kk, 1) = y
   VISITA(kk, 2) = CONNUEN(y, 0)
  Else
   RECORRER = True
   Exit Function
  End If
  RECORRER = RECORRER(VISITA, kk, NUDO1)

 End Function

 ''' <summary>
 ''' Reports the ends of a return arc and passes the quantity through unchanged.
 ''' </summary>
 Private Sub RETORNO(ByVal ARCO1 As Integer, ByVal CANTI As Double, ByRef NUDOSAL1 As Integer, ByRef NUDOENT1 As Integer, ByRef CANTID1 As Double)

  NUDOSAL1 = CONARCO(ARCO1, 1) : NUDOENT1 = CONARCO(ARCO1, 2)
  CANTID1 = CANTI

 End Sub

 ''' <summary>
 ''' Single-precision variant of the exchange formula. With NRIO True it uses the combined
 ''' coefficient COEFSAL·COEFENT/(COEFSAL+COEFENT). With NRIO False only COEFSAL counts and the
 ''' area-ratio exponent is dropped.
 ''' </summary>
 Private Function _RIO(ByVal HMUSAL As Single, _
 ByVal HMUENT As Single, _
 ByVal HSAL As Single, _
 ByVal HENT As Single, _
 ByVal ALFA As Single, _
 ByVal COEFSAL As Single, _
 ByVal COEFENT As Single, _
 ByVal NRIO As Boolean) As Single
  Dim COEF As Single
  Dim EXPO1 As Single, EXPO2 As Single, CANT As Single

  EXPO1 = COEFSAL / COEFENT + 1
  EXPO2 = COEFENT / COEFSAL + 1
  If HSAL > HENT And HMUSAL <= HENT Then
   If NRIO Then
    COEF = COEFSAL * COEFENT / (COEFSAL + COEFENT)
   Else
    COEF = COEFSAL
    EXPO1 = 1
   End If
   CANT = COEF * (HSAL - HENT) * (1 - Math.Exp(-ALFA * EXPO1))
  End If
  If HSAL > HENT And HMUSAL > HENT Then
   COEF = COEFSAL
   CANT = COEF * (HSAL - HMUSAL) * (1 - Math.Exp(-ALFA))
  End If
  If HSAL <= HENT And HMUENT <= HSAL Then
   If NRIO Then
    COEF = COEFSAL * COEFENT / (COEFSAL + COEFENT)
   Else
    COEF = COEFSAL
    EXPO2 = 1
   End If
   CANT = COEF * (HSAL - HENT) * (1 - Math.Exp(-ALFA * EXPO2))
  End If
  If HSAL <= HENT And HMUENT > HSAL Then
   If NRIO Then
    COEF = COEFSAL * COEFENT / (COEFSAL + COEFENT)
   Else
    COEF = COEFSAL
   End If
   CANT = COEF * (HMUENT - HENT) * (1 - Math.Exp(-ALFA))
  End If
  _RIO = CANT
 End Function

 ''' <summary>
 ''' River discharge: ALFA times a head chosen by the same four level cases, scaled by 0.000001. The
 ''' head is the sender's level minus the receiver's, the sender's level minus its own threshold
 ''' when that threshold lies above the receiver, or the receiver's threshold minus its level when
 ''' that threshold lies above the sender.
 ''' </summary>
 Private Function RIO(ByVal HMUSAL As Double, _
 ByVal HMUENT As Double, _
 ByVal HSAL As Double, _
 ByVal HENT As Double, _
 ByVal ALFA As Double _
 ) As Double
  Dim CANT As Double

  If HSAL > HENT And HMUSAL <= HENT Then
   CANT = ALFA * (HSAL - HENT)
  End If
  If HSAL > HENT And HMUSAL > HENT Then
   CANT = ALFA * (HSAL - HMUSAL)
  End If
  If HSAL <= HENT And HMUENT <= HSAL Then
   CANT = ALFA * (HSAL - HENT)
  End If
  If HSAL <= HENT And HMUENT > HSAL Then
   CANT = ALFA * (HMUENT - HENT)
  End If
  ' 0.000001F is a Single literal, so the factor has single precision.
  CANT = CANT * 0.000001F
  Return CANT
 End Function

 ''' <summary>
 ''' Builds the report from PASOARCO: monthly tables per node, an inflow table, annual tables by
 ''' October-to-September years, per-node balance tables, and global and mean-annual balance tables.
 ''' qq numbers the tables, starting at 2 for node tables, with the inflow table set to 1. Each
 ''' original node's aTablas records its balance, annual and monthly table IDs in slots 0, 1 and 2.
 ''' Monthly totals are parked in VariableAux slots 1 to 6 and read back by the balance tables.
 ''' </summary>
 Private Function SALIDA(ByVal PASOARCO(,) As Double, ByVal eseGrafo As clsCapaGrafo) As clsGrafoSalida
  Dim _salida As clsGrafoSalida = Nothing
  Dim olNodo As clsGrafoEleNodo, miNodo As clsGrafoEleNodo, EsteNodo As clsGrafoEleNodo
  Dim miArco As clsGrafoEleArco
  Dim CANTID As Single, ENTRA As Single, SALE As Single, vRR1 As Single
  Dim mi As Integer, inoA As Integer, nInt As Integer, k As Integer, MESG As Integer, nC As Integer
  Dim NT As Integer, NN2 As Integer, qq As Integer, FI As Integer
  Dim nDesde As Integer, nHasta As Integer
  Dim mi1 As Byte, mi2 As Integer
  Dim VECACU() As Boolean, quepasan3() As Single
  Dim miTablaMa As funGene.clsTabla, miTablaMb As funGene.clsTabla, miTablaM As funGene.clsTabla
  Dim FEC As Date
  Dim fila As DataRow
  Dim miCampo As braraZo.clsCampoGrid, EsteCampo As braraZo.clsCampoGrid
  Dim ArcoEsta2 As ArrayList
  Dim mySerie As funTrasero.clsSerieDatosTempo
  Dim cadTag As String, cadTit As String, cadAno As String, xVal As String
  Dim dd As Double = 0, vDEM As Double, vDEMCRI As Double = 0
  Dim oo As Object

  ' NT becomes the highest inflow IDE plus the highest evaporation IDE and sizes VECACU. With no
  ' such series it is a one-slot array, and the inflow table is skipped later.
  If _miGrafo.numeroSeriesPorTipo(Tipo_Serie_Temporal.Aportaciones) > 0 Or _miGrafo.numeroSeriesPorTipo(Tipo_Serie_Temporal.Evapotranspiración) > 0 Then
   NN2 = _miGrafo.ultimoIDESegunTipo(Tipo_Serie_Temporal.Aportaciones)
   NT = _miGrafo.ultimoIDESegunTipo(Tipo_Serie_Temporal.Evapotranspiración)
   NT += NN2
  Else
   NT = 0
  End If
  ReDim VECACU(NT)
  _salida = New clsGrafoSalida(_miGrafo)
  With _salida
   .Titulo = "Resultado de cálculo del grafo: " & .MiGrafo.Nombre & _
   " ( " & Format(.MiGrafo.FechaInicio, "MM/yyyy") & " - " & Format(.MiGrafo.FechaFinal, "MM/yyyy") & " )"
  End With
  _salida.misPestas(5) = ""
  qq = 1

  FI = numeroIntervalos(_miGrafo)

  ' Nodes are walked in calculation order, so inoA equals NT.
  For NT = 0 To _miGrafo.ListaNodos.Count - 1
   olNodo = _miGrafo.OrdenNodo(NT)
   inoA = olNodo.Orden
   ' Monthly table names end in _M, which the annual and balance steps strip.
   miTablaM = New funGene.clsTabla(New DataTable(olNodo.Nombre & "_M"), 1)
   miTablaM.Titulo = "Balance mensual de " & olNodo.Texto
   miTablaM.Contenido = olNodo
   miTablaM.Tag = "Mensual"
   miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo1, GetType(System.Int32).ToString, 11, 0, "", False, False, "")
   miCampo.PermiteNulo = True
   miCampo.Titulo = ""
   miCampo.Alineacion = HorizontalAlignment.Right
   miCampo.Ancho = 30
   miTablaM.addCampo(miCampo)
   miCampo = Nothing
   miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo2, GetType(System.String).ToString, 7, 0, "", False, False, "")
   miCampo.PermiteNulo = True
   miCampo.ParaEjeTemporal = True
   miCampo.Alineacion = HorizontalAlignment.Center
   miCampo.Ancho = 60
   miTablaM.addCampo(miCampo)
   miCampo = Nothing
   '
   'Entradas
   '
   If CONNUEN(inoA, 0) > 0 Then
    For mi = 1 To CONNUEN(inoA, 0)
     miArco = _miGrafo.OrdenArco(CONNUEN(inoA, mi))
     nC = miArco.Orden
     cadTag = miArco.Nombre
     miNodo = _miGrafo.OrdenNodo(CONARCO(nC, 1))
     miCampo = New braraZo.clsCampoGrid(cadTag, GetType(System.Single).ToString, 19, 5, "", False, False, "")
     miCampo.SeSuma = True
     miCampo.TipoTotalizacion = 1
     miCampo.ParaDatos = True
     ' The balance tables later split these titles at '|' into a type part and a node part.
     miCampo.Titulo = funGrafos.LETRERO(_miGrafo, miArco, miNodo)
     miCampo.MiAlias = miCampo.Titulo
     miCampo.Alineacion = HorizontalAlignment.Right
     miCampo.AutoSize = 1
     ' Obligatory conductions are hideable, so their columns can be hidden when their total is
     ' near zero.
     miCampo.Ocultable = miArco.TipoArco = TipoArcos.Conduccion_obligatoria
     miCampo.Contenido = miNodo
     miTablaM.addCampo(miCampo)
     miCampo = Nothing
    Next
   End If
   'total entradas
   miCampo = New braraZo.clsCampoGrid("TOTAL_E", GetType(System.Single).ToString, 19, 5, "", False, False, "")
   miCampo.SeSuma = True
   miCampo.ParaDatos = True
   miCampo.TipoTotalizacion = 1
   miCampo.Titulo = "TOTAL|ENTRADAS"
   miCampo.MiAlias = miCampo.Titulo
   miCampo.Alineacion = HorizontalAlignment.Right
   miCampo.Resaltado = True
   miTablaM.addCampo(miCampo)
   miCampo = Nothing
   'Separador:
   miCampo = New braraZo.clsCampoGrid("SEPARADOR_1", GetType(System.Exception).ToString, 7, 0, "", False, False, "")
   miCampo.PermiteNulo = True
   miCampo.Titulo = ""
   miCampo.Ancho = 2
   miTablaM.addCampo(miCampo)
   miCampo = Nothing
   '
   'Salidas
   '
   If CONNUSA(inoA, 0) > 0 Then
    For mi = 1 To CONNUSA(inoA, 0)
     miArco = _miGrafo.OrdenArco(CONNUSA(inoA, mi))
     nC = miArco.Orden
     cadTag = miArco.Nombre
     miNodo = _miGrafo.OrdenNodo(CONARCO(nC, 2))
     miCampo = New braraZo.clsCampoGrid(cadTag, GetType(System.Single).ToString, 19, 5, "", False, False, "")
     miCampo.SeSuma = True
     miCampo.TipoTotalizacion = 1
     miCampo.ParaDatos = True
     miCampo.Titulo = funGrafos.LETRERO(_miGrafo, miArco, miNodo)
     miCampo.MiAlias = miCampo.Titulo
     miCampo.Alineacion = HorizontalAlignment.Right
     miCampo.AutoSize = 1
     miCampo.Ocultable = miArco.TipoArco = TipoArcos.Conduccion_obligatoria
     miCampo.Contenido = miNodo
     miTablaM.addCampo(miCampo)
     miCampo = Nothing
    Next
   End If
   'total salidas
   miCampo = New braraZo.clsCampoGrid("TOTAL_S", GetType(System.Single).ToString, 19, 5, "", False, False, "")
   miCampo.SeSuma = True
   miCampo.TipoTotalizacion = 1
   miCampo.ParaDatos = True
   miCampo.Titulo = "TOTAL|SALIDAS"
   miCampo.MiAlias = miCampo.Titulo
   miCampo.Alineacion = HorizontalAlignment.Right
   miCampo.Resaltado = True
   miTablaM.addCampo(miCampo)
   miCampo = Nothing

   'Separador:
   If olNodo.TipoNodo = TipoNodos.Presa Or _
   olNodo.TipoNodo = TipoNodos.Acuifero Or _
   olNodo.TipoNodo = TipoNodos.Humedal Or _
   olNodo.soyDemanda Then
    miCampo = New braraZo.clsCampoGrid("SEPARADOR_2", GetType(System.Exception).ToString, 7, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.Titulo = ""
    miCampo.Ancho = 2
    miTablaM.addCampo(miCampo)
    miCampo = Nothing

    If olNodo.TipoNodo = TipoNodos.Presa Or _
    olNodo.TipoNodo = TipoNodos.Acuifero Or _
    olNodo.TipoNodo = TipoNodos.Humedal Then
     ' Storage column: the initial volume plus inputs minus outputs, with the starting volume
     ' shown in the title.
     miCampo = New braraZo.clsCampoGrid("ALMACEN", GetType(System.Single).ToString, 19, 5, "", False, False, "")
     miCampo.PermiteNulo = True
     miCampo.TipoTotalizacion = 2
     miCampo.ParaDatos = True
     If olNodo.TipoNodo = TipoNodos.Presa Then
      dd = VOLUMEN(olNodo, olNodo.Variable(2), olNodo.Variable(4))
     ElseIf olNodo.TipoNodo = TipoNodos.Acuifero Then
      dd = VOLUMEN(olNodo, olNodo.Variable(2), olNodo.Variable(4))
     Else
      dd = VOLUMEN(olNodo, olNodo.Variable(2), olNodo.Variable(4))
     End If
     dd = Math.Round(dd, 3)
     miCampo.Titulo = miCampo.Nombre & "|Vol Inicial: " & dd.ToString & " " & _miGrafo.Unidad
     miCampo.Alineacion = HorizontalAlignment.Right
     miCampo.AutoSize = 1
     miCampo.Resaltado = True
     miTablaM.addCampo(miCampo)
     miCampo = Nothing
    ElseIf olNodo.soyDemanda Then
     If olNodo.TipoNodo = TipoNodos.Caudal_ecologico Then

      miCampo = New braraZo.clsCampoGrid("DEM_OPTIMA", GetType(System.Single).ToString, 19, 5, "", False, False, "")
      miCampo.PermiteNulo = True
      miCampo.SeSuma = True
      miCampo.TipoTotalizacion = 1
      miCampo.ParaDatos = True
      miCampo.Alineacion = HorizontalAlignment.Right
      miCampo.Resaltado = False
      miTablaM.addCampo(miCampo)
      miCampo = Nothing
      miCampo = New braraZo.clsCampoGrid("DEM_CRITICA", GetType(System.Single).ToString, 19, 5, "", False, False, "")
      miCampo.PermiteNulo = True
      miCampo.SeSuma = True
      miCampo.TipoTotalizacion = 1
      miCampo.ParaDatos = True
      miCampo.Alineacion = HorizontalAlignment.Right
      miCampo.Resaltado = False
      miTablaM.addCampo(miCampo)
      miCampo = Nothing
      miCampo = New braraZo.clsCampoGrid("CONSUMO", GetType(System.Single).ToString, 19, 5, "", False, False, "")
      miCampo.PermiteNulo = True
      miCampo.SeSuma = True
      miCampo.TipoTotalizacion = 1
      miCampo.ParaDatos = True
      miCampo.Alineacion = HorizontalAlignment.Right
      miCampo.Resaltado = False
      miTablaM.addCampo(miCampo)
      miCampo = Nothing
      miCampo = New braraZo.clsCampoGrid("C_SATIS_O", GetType(System.Int32).ToString, 11, 0, "", False, False, "")
      miCampo.PermiteNulo = True
      miCampo.SeSuma = True
      miCampo.TipoTotalizacion = 2
      miCampo.Titulo = "GAR_OPTIMA|(%)"
      miCampo.MiAlias = miCampo.Titulo
      miCampo.Alineacion = HorizontalAlignment.Right
      miCampo.Resaltado = True
      miTablaM.addCampo(miCampo)
      miCampo = Nothing
      miCampo = New braraZo.clsCampoGrid("C_SATIS_C", GetType(System.Int32).ToString, 11, 0, "", False, False, "")
      miCampo.PermiteNulo = True
      miCampo.SeSuma = True
      miCampo.TipoTotalizacion = 2
      miCampo.Titulo = "GAR_CRITICA|(%)"
      miCampo.MiAlias = miCampo.Titulo
      miCampo.Alineacion = HorizontalAlignment.Right
      miCampo.Resaltado = True
      miTablaM.addCampo(miCampo)
      miCampo = Nothing
     Else
      miCampo = New braraZo.clsCampoGrid("DEMANDA", GetType(System.Single).ToString, 19, 5, "", False, False, "")
      miCampo.PermiteNulo = True
      miCampo.SeSuma = True
      miCampo.TipoTotalizacion = 1
      miCampo.ParaDatos = True
      miCampo.Alineacion = HorizontalAlignment.Right
      miCampo.Resaltado = False
      miTablaM.addCampo(miCampo)
      miCampo = Nothing
      miCampo = New braraZo.clsCampoGrid("CONSUMO", GetType(System.Single).ToString, 19, 5, "", False, False, "")
      miCampo.PermiteNulo = True
      miCampo.SeSuma = True
      miCampo.TipoTotalizacion = 1
      miCampo.ParaDatos = True
      miCampo.Alineacion = HorizontalAlignment.Right
      miCampo.Resaltado = False
      miTablaM.addCampo(miCampo)
      miCampo = Nothing
      miCampo = New braraZo.clsCampoGrid("C_SATIS", GetType(System.Int32).ToString, 11, 0, "", False, False, "")
      miCampo.PermiteNulo = True
      miCampo.SeSuma = True
      miCampo.TipoTotalizacion = 2
      miCampo.Titulo = "GARANTIA|(%)"
      miCampo.MiAlias = miCampo.Titulo
      miCampo.Alineacion = HorizontalAlignment.Right
      miCampo.Resaltado = True
      miTablaM.addCampo(miCampo)
      miCampo = Nothing
     End If
    End If
   End If
   ' Every node's rows start again from the layer's first date.
   FEC = _miGrafo.FechaInicio
   For nInt = 1 To FI
    fila = miTablaM.nuevaFila(False)
    fila.Item(funGrafos.sCampo1) = nInt
    fila.Item(funGrafos.sCampo2) = Format(FEC, "MM/yyyy")
    ENTRA = 0
    If CONNUEN(inoA, 0) > 0 Then
     For mi = 1 To CONNUEN(inoA, 0)
      miArco = _miGrafo.OrdenArco(CONNUEN(inoA, mi))
      cadTag = miArco.Nombre
      ' Flows are rounded to 10 decimals and added into the interval's input or output total.
      CANTID = CSng(Math.Round(PASOARCO(CONNUEN(inoA, mi), nInt), 10))
      fila.Item(cadTag) = CANTID
      ENTRA += CANTID
     Next
    End If
    fila.Item("TOTAL_E") = ENTRA
    SALE = 0
    If CONNUSA(inoA, 0) > 0 Then
     For mi = 1 To CONNUSA(inoA, 0)
      miArco = _miGrafo.OrdenArco(CONNUSA(inoA, mi))
      cadTag = miArco.Nombre
      CANTID = CSng(Math.Round(PASOARCO(CONNUSA(inoA, mi), nInt), 10))
      fila.Item(cadTag) = CANTID
      SALE += CANTID
     Next
    End If
    fila.Item("TOTAL_S") = SALE
    If olNodo.TipoNodo = TipoNodos.Presa Or _
    olNodo.TipoNodo = TipoNodos.Acuifero Or _
    olNodo.TipoNodo = TipoNodos.Humedal Then
     ' dd keeps the unfloored running balance; only the displayed storage is floored at zero.
     dd = ENTRA - SALE + dd
     fila.Item("ALMACEN") = fMax(0.0, dd)
    ElseIf olNodo.soyDemanda Then
     ' Same 1-to-12 cycle as MES in CALCULA, so interval 13 reads the first monthly parameter.
     MESG = CInt(nInt - Int((nInt - 1) / 12) * 12)

     Select Case olNodo.TipoNodo
      Case TipoNodos.Caudal_ecologico
       vDEM = olNodo.VolMax(MESG - 1)
       vDEMCRI = olNodo.VolMin(MESG - 1)
      Case TipoNodos.Central_hidroelectrica
       vDEM = olNodo.VolMax(MESG - 1)
      Case Else
       mi2 = olNodo.ColumnaAportDeman
       ' Other demands read their demand series through ColumnaAportDeman. A missing series or a
       ' -9999 value counts as zero demand.
       mySerie = buscaSeriePorIDE(mi2, Tipo_Serie_Temporal.Demandas, _miGrafo.SeriesTemporales)
       If Not mySerie Is Nothing Then
        vRR1 = mySerie.valor(nInt)
       Else
        vRR1 = -9999
       End If
       If vRR1 = -9999 Then vDEM = 0 Else vDEM = Math.Round(vRR1, 10)
     End Select

     If olNodo.TipoNodo = TipoNodos.Caudal_ecologico Then
      fila.Item("DEM_OPTIMA") = vDEM
      fila.Item("DEM_CRITICA") = vDEMCRI
      fila.Item("CONSUMO") = ENTRA - SALE
      ' The guarantee is inputs as a percentage of demand, rounded and clamped to 0..100; for
      ' example, 4.5 against 9 gives 50. With no input or no demand it is 0 when the demand is
      ' positive and 100 otherwise.
      If ENTRA <> 0 And vDEM <> 0 Then
       dd = Math.Round(ENTRA * 100 / vDEM)
       dd = fMax(0.0, fMin(dd, 100.0))
      Else
       dd = If(vDEM > 0, 0, 100)
      End If
      fila.Item("C_SATIS_O") = dd
      If ENTRA <> 0 And vDEMCRI <> 0 Then
       dd = Math.Round(ENTRA * 100 / vDEMCRI)
       dd = fMax(0.0, fMin(dd, 100.0))
      Else
       dd = If(vDEMCRI > 0, 0, 100)
      End If
      fila.Item("C_SATIS_C") = dd
     Else
      fila.Item("DEMANDA") = vDEM
      fila.Item("CONSUMO") = ENTRA - SALE
      If ENTRA <> 0 And vDEM <> 0 Then
       dd = Math.Round(ENTRA * 100 / vDEM)
       dd = fMax(0.0, fMin(dd, 100.0))
      Else
       dd = If(vDEM > 0, 0, 100)
      End If
      fila.Item("C_SATIS") = dd
     End If
    End If
    miTablaM.addFila(fila)
    fila = Nothing
    FEC = DateAdd(DateInterval.Month, 1, FEC)
   Next
   ' Total row: summable columns get their column total. Hideable columns stay visible only when
   ' the total exceeds CHECT or the column is highlighted.
   fila = miTablaM.nuevaFila(False)
   fila.Item(funGrafos.sCampo2) = "TOTAL"
   For Each miCampo In miTablaM.camposTabla(False)
    If miCampo.SeSuma Then
     oo = miTablaM.totalColu(miCampo, False, mi2)
     If Not oo Is Nothing Then
      ENTRA = CSng(Math.Round(CSng(oo), 10))
      fila.Item(miCampo.Nombre) = ENTRA
      If miCampo.Ocultable Then
       miCampo.Visible = Math.Abs(ENTRA) > CHECT Or miCampo.Resaltado
      End If
     Else
      ENTRA = 0
     End If
     ' Totals are parked on the node for the balance tables: VariableAux(1) holds inputs, (2)
     ' outputs, (3) demand (critical demand for Caudal_ecologico), (4) optimal demand, (5)
     ' guarantee (critical for Caudal_ecologico) and (6) optimal guarantee.
     Select Case miCampo.Nombre
      Case "TOTAL_E"
       olNodo.VariableAux(1) = ENTRA
      Case "TOTAL_S"
       olNodo.VariableAux(2) = ENTRA
      Case "DEMANDA"
       olNodo.VariableAux(3) = ENTRA
      Case "DEM_OPTIMA"
       olNodo.VariableAux(4) = ENTRA
      Case "DEM_CRITICA"
       olNodo.VariableAux(3) = ENTRA
      Case "C_SATIS"
       olNodo.VariableAux(5) = ENTRA
      Case "C_SATIS_O"
       olNodo.VariableAux(6) = ENTRA
      Case "C_SATIS_C"
       olNodo.VariableAux(5) = ENTRA
     End Select
    End If
   Next
   miTablaM.addFila(fila)
   fila = Nothing
   miTablaM.HayFilaTotal = True
   ' Marks Aportacion and Evaporacion nodes by Orden for the inflow table.
   If olNodo.TipoNodo = TipoNodos.Aportacion Or olNodo.TipoNodo = TipoNodos.Evaporacion Then
    VECACU(olNodo.Orden) = True
   End If
   If miTablaM.camposTabla(False).Count > 0 Then
    qq += 1
    miTablaM.ID = qq
    ' Tables for Aportacion and Evaporacion nodes are added but kept hidden.
    miTablaM.Visible = Not olNodo.TipoNodo = TipoNodos.Aportacion And Not olNodo.TipoNodo = TipoNodos.Evaporacion
    _salida.Add(miTablaM)
   End If
   ' The original node records the monthly table's ID in aTablas(2), or 0 when the table has no
   ' columns.
   EsteNodo = eseGrafo.buscaPorIndex(olNodo)
   If Not EsteNodo Is Nothing Then
    If miTablaM.camposTabla(False).Count > 0 Then
     EsteNodo.aTablas(2) = qq
    Else
     EsteNodo.aTablas(2) = 0
    End If
   End If
   miTablaM = Nothing
  Next
  ' The inflow table is built only when some inflow or evaporation series exists.
  If UBound(VECACU) > 0 Then
   miTablaMa = New funGene.clsTabla(New DataTable("Aportaciones_M"), 1)
   miTablaMa.Titulo = "Aportaciones mensuales"
   miTablaMa.Contenido = Nothing
   miTablaMa.Tag = "Mensual"

   miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo1, GetType(System.Int32).ToString, 11, 0, "", False, False, "")
   miCampo.PermiteNulo = True
   miCampo.Titulo = ""
   miCampo.Alineacion = HorizontalAlignment.Right
   miCampo.Ancho = 30
   miTablaMa.addCampo(miCampo)
   miCampo = Nothing
   miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo2, GetType(System.String).ToString, 7, 0, "", False, False, "")
   miCampo.PermiteNulo = True
   miCampo.ParaEjeTemporal = True
   miCampo.Alineacion = HorizontalAlignment.Center
   miCampo.Ancho = 60
   miTablaMa.addCampo(miCampo)
   miCampo = Nothing
   'Las columnas de Aportaciones
   For Each olNodo In _miGrafo.ListaNodos
    If olNodo.TipoNodo = TipoNodos.Aportacion Or olNodo.TipoNodo = TipoNodos.Evaporacion Then

     If VECACU(olNodo.Orden) Then

      cadTag = olNodo.Nombre
      miCampo = New braraZo.clsCampoGrid(cadTag, GetType(System.Single).ToString, 19, 5, "", False, False, "")
      miCampo.SeSuma = True
      miCampo.TipoTotalizacion = 1
      miCampo.ParaDatos = True
      miCampo.Titulo = olNodo.Texto & "|(hm3)"
      miCampo.MiAlias = miCampo.Titulo
      miCampo.Alineacion = HorizontalAlignment.Right
      miCampo.AutoSize = 1
      ' The flag now records whether the column was added, which decides whether the node
      ' contributes a value to each row.
      VECACU(olNodo.Orden) = miTablaMa.addCampo(miCampo)
      miCampo = Nothing
     End If
    End If
   Next
   miCampo = New braraZo.clsCampoGrid("TOTAL", GetType(System.Single).ToString, 19, 5, "", False, False, "")
   miCampo.SeSuma = True
   miCampo.TipoTotalizacion = 1
   miCampo.ParaDatos = True
   miCampo.Titulo = "TOTAL|ENTRADAS"
   miCampo.MiAlias = miCampo.Titulo
   miCampo.Alineacion = HorizontalAlignment.Right
   miCampo.Resaltado = True
   miTablaMa.addCampo(miCampo)
   miCampo = Nothing
   '
   FEC = _miGrafo.FechaInicio
   For nInt = 1 To FI
    fila = miTablaMa.nuevaFila(False)
    fila.Item(funGrafos.sCampo1) = nInt
    fila.Item(funGrafos.sCampo2) = Format(FEC, "MM/yyyy")
    ENTRA = 0
    k = 2
    For Each olNodo In _miGrafo.ListaNodos
     If olNodo.TipoNodo = TipoNodos.Aportacion Or olNodo.TipoNodo = TipoNodos.Evaporacion Then

      If VECACU(olNodo.Orden) Then

       inoA = olNodo.Orden
       ' Each inflow node's value is the flow on its first outgoing arc, written by position from
       ' column 2 on in node order.
       vRR1 = CSng(Math.Round(PASOARCO(CONNUSA(inoA, 1), nInt), 10))
       If vRR1 = -9999 Then CANTID = 0 Else CANTID = CSng(Math.Round(vRR1, 10))
       fila.Item(k) = CANTID
       ENTRA += CANTID
       k += 1
      End If
     End If
    Next
    fila.Item("TOTAL") = ENTRA
    miTablaMa.addFila(fila)
    fila = Nothing
    FEC = DateAdd(DateInterval.Month, 1, FEC)
   Next
   '
   fila = miTablaMa.nuevaFila(False)
   fila.Item(funGrafos.sCampo2) = "TOTAL"
   For Each miCampo In miTablaMa.camposTabla(False)
    If miCampo.SeSuma Then
     oo = miTablaMa.totalColu(miCampo, False, mi2)
     If Not oo Is Nothing Then
      ENTRA = CSng(Math.Round(CSng(oo), 10))
      fila.Item(miCampo.Nombre) = ENTRA
      If miCampo.Ocultable Then
       miCampo.Visible = Math.Abs(ENTRA) > CHECT Or miCampo.Resaltado
      End If
     End If
    End If
   Next
   miTablaMa.addFila(fila)
   fila = Nothing
   miTablaMa.HayFilaTotal = True
   If miTablaMa.camposTabla(False).Count > 0 Then
    miTablaMa.ID = 1
    _salida.Add(miTablaMa)
   End If
   miTablaMa = Nothing
  End If

  ' nHasta freezes qq as it stood after the monthly step, so tables added by the loops below are
  ' not revisited.
  nDesde = 1
  nHasta = qq
  For inoA = nDesde To nHasta
   miTablaMb = _salida.Item(inoA)
   If Not miTablaMb Is Nothing AndAlso miTablaMb.Tag Is "Mensual" Then
    cadTag = miTablaMb.Nombre
    ' Replaces the _M suffix with _A for the annual table.
    cadTag = cadTag.Substring(0, cadTag.Length - 2)
    cadTag &= "_A"
    miTablaM = New funGene.clsTabla(New DataTable(cadTag), 1)
    If TypeOf (miTablaMb.Contenido) Is clsGrafoEleNodo Then
     miTablaM.Titulo = "Balance anual de " & CType(miTablaMb.Contenido, clsGrafoEleNodo).Texto
    Else
     miTablaM.Titulo = "Aportaciones anuales"
    End If
    miTablaM.Contenido = miTablaMb.Contenido
    miTablaM.Tag = "Anual"
    miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo2, GetType(System.String).ToString, 5, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.ParaEjeTemporal = False
    miCampo.ParaEjeX = True
    miCampo.Alineacion = HorizontalAlignment.Center
    miCampo.Ancho = 50
    miTablaM.addCampo(miCampo)
    miCampo = Nothing
    ArcoEsta2 = miTablaMb.camposTabla(False)
    For k = 2 To ArcoEsta2.Count - 1
     EsteCampo = ArcoEsta2(k)
     miCampo = EsteCampo.clonaClase
     miCampo.PermiteNulo = True
     miTablaM.addCampo(miCampo)
     miCampo = Nothing
    Next
    FEC = _miGrafo.FechaInicio
    ' quepasan3 accumulates each column over the current water year. VECACU now flags columns that
    ' had a blank value, and those are left empty.
    ReDim quepasan3(ArcoEsta2.Count - 1)
    ReDim VECACU(ArcoEsta2.Count - 1)

    mi1 = 0
    dd = 0.0
    If TypeOf (miTablaMb.Contenido) Is clsGrafoEleNodo Then
     olNodo = miTablaMb.Contenido
     If olNodo.TipoNodo = TipoNodos.Presa Then
      dd = VOLUMEN(olNodo, olNodo.Variable(2), olNodo.Variable(4))
     ElseIf olNodo.TipoNodo = TipoNodos.Acuifero Then
      dd = VOLUMEN(olNodo, olNodo.Variable(2), olNodo.Variable(4))
     Else
      dd = VOLUMEN(olNodo, olNodo.Variable(2), olNodo.Variable(4))
     End If
    End If
    ' Runs one step past FI so that the last year is written after the final interval.
    For nInt = 1 To FI + 1
     mi2 = FEC.Month
     ' A row is closed on reaching October, and at the end, labelled with the last two digits of
     ' both years: reaching October 2005 closes 04-05. Only rows that gathered exactly 12 months
     ' get values, so a partial first or last year stays blank.
     If (mi2 = 10 Or nInt > FI) AndAlso nInt > 1 Then
      cadAno = CStr(FEC.Year - 1).Substring(2) & "-" & CStr(FEC.Year).Substring(2)
      fila = miTablaM.nuevaFila(False)
      fila.Item(funGrafos.sCampo2) = cadAno
      If mi1 = 12 Then
       ENTRA = 0
       SALE = 0
       For k = 2 To ArcoEsta2.Count - 1
        If Not VECACU(k) Then
         EsteCampo = ArcoEsta2(k)
         ' Columns with TipoTotalizacion 2 (the guarantees) are averaged over the 12 months; the
         ' others are summed.
         If EsteCampo.TipoTotalizacion = 2 Then
          fila.Item(k - 1) = quepasan3(k) / 12
         Else
          fila.Item(k - 1) = quepasan3(k)
         End If
         cadTit = EsteCampo.Nombre
         If cadTit = "TOTAL_E" Then
          ENTRA = CSng(fila.Item(k - 1))
         ElseIf cadTit = "TOTAL_S" Then
          SALE = CSng(fila.Item(k - 1))
         ElseIf cadTit = "ALMACEN" Then
          ' Yearly storage continues from the initial volume using that year's TOTAL_E and
          ' TOTAL_S, which come before ALMACEN in the column order.
          dd = dd + ENTRA - SALE
          fila.Item(k - 1) = fMax(0.0, dd)
         End If
        End If
       Next
      End If
      miTablaM.addFila(fila)
      fila = Nothing
      ReDim quepasan3(ArcoEsta2.Count - 1)
      ReDim VECACU(ArcoEsta2.Count - 1)
      mi1 = 0
     End If
     ' Non-numeric columns and empty cells mark the column as blank for the current year.
     If nInt <= FI Then

      For k = 2 To ArcoEsta2.Count - 1
       miCampo = miTablaMb.camposTabla(False)(k)
       If miCampo.SoyNumerico Then
        xVal = CStr(miTablaMb.valor(nInt - 1, miCampo.Nombre))
       Else
        xVal = ""
       End If
       If xVal = "" Then
        VECACU(k) = True
       Else
        CANTID = CSng(xVal)
        quepasan3(k) += CANTID
       End If
      Next
     End If
     mi1 = CByte(mi1 + 1)
     FEC = DateAdd(DateInterval.Month, 1, FEC)
    Next
    fila = miTablaM.nuevaFila(False)
    fila.Item(funGrafos.sCampo2) = "TOTAL"
    For Each miCampo In miTablaM.camposTabla(False)
     If miCampo.SeSuma Then
      oo = miTablaM.totalColu(miCampo, True, mi2)
      If Not oo Is Nothing Then
       ENTRA = CSng(Math.Round(CSng(oo), 10))
       fila.Item(miCampo.Nombre) = ENTRA
       If miCampo.Ocultable Then
        miCampo.Visible = Math.Abs(ENTRA) > CHECT Or miCampo.Resaltado
       End If
      End If
     End If
    Next
    miTablaM.addFila(fila)
    fila = Nothing
    miTablaM.HayFilaTotal = True

    If miTablaM.camposTabla(False).Count > 0 Then
     qq += 1
     miTablaM.ID = qq
     miTablaM.Visible = miTablaMb.Visible
     _salida.Add(miTablaM)
    End If
    If TypeOf (miTablaM.Contenido) Is clsGrafoEleNodo Then
     olNodo = miTablaM.Contenido
     EsteNodo = eseGrafo.buscaPorIndex(olNodo)
     If Not EsteNodo Is Nothing Then
      If miTablaM.camposTabla(False).Count > 0 Then
       EsteNodo.aTablas(1) = qq
      Else
       EsteNodo.aTablas(1) = 0
      End If
     End If
    End If
    miTablaM = Nothing
   End If
   miTablaMb = Nothing
  Next

  For inoA = nDesde To nHasta
   miTablaMb = _salida.Item(inoA)
   ' Balance tables are made only for visible monthly node tables, which leaves out the inflow
   ' table, the inflow node tables and the final node.
   If Not miTablaMb Is Nothing AndAlso miTablaMb.Tag Is "Mensual" AndAlso miTablaMb.Visible AndAlso _
   Not miTablaMb.Contenido Is Nothing AndAlso CType(miTablaMb.Contenido, clsGrafoEleNodo).TipoNodo <> TipoNodos.Nodo_final Then

    cadTag = miTablaMb.Nombre
    cadTag = cadTag.Substring(0, cadTag.Length - 2)
    cadTag &= "_B"
    miTablaM = New funGene.clsTabla(New DataTable(cadTag), 1)
    If TypeOf (miTablaMb.Contenido) Is clsGrafoEleNodo Then
     miTablaM.Titulo = "Balance de " & CType(miTablaMb.Contenido, clsGrafoEleNodo).Texto
    End If
    miTablaM.Contenido = miTablaMb.Contenido
    miTablaM.Tag = "Balance"
    miCampo = New braraZo.clsCampoGrid("NODO", GetType(System.String).ToString, 20, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.Alineacion = HorizontalAlignment.Left
    miCampo.AutoSize = 2
    miTablaM.addCampo(miCampo)
    miCampo = Nothing
    miCampo = New braraZo.clsCampoGrid("TIPO", GetType(System.String).ToString, 10, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.Alineacion = HorizontalAlignment.Left
    miTablaM.addCampo(miCampo)
    miCampo = Nothing
    miCampo = New braraZo.clsCampoGrid("ENTRADAS", GetType(System.Single).ToString, 19, 5, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.SeSuma = True
    miCampo.TipoTotalizacion = 1
    miCampo.Alineacion = HorizontalAlignment.Right
    miTablaM.addCampo(miCampo)
    miCampo = Nothing
    miCampo = New braraZo.clsCampoGrid("SALIDAS", GetType(System.Single).ToString, 19, 5, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.SeSuma = True
    miCampo.TipoTotalizacion = 1
    miCampo.Alineacion = HorizontalAlignment.Right
    miTablaM.addCampo(miCampo)
    miCampo = Nothing

    ArcoEsta2 = miTablaMb.camposTabla(False)
    k = 0
    cadTag = ""
    ' Columns up to TOTAL_E are inputs and columns up to TOTAL_S are outputs. Arc columns carry a
    ' node in Contenido; totals and separators do not and are skipped.
    While cadTag <> "TOTAL_E"
     EsteCampo = ArcoEsta2(k)
     cadTag = EsteCampo.Nombre
     oo = EsteCampo.Contenido
     If Not oo Is Nothing Then
      ' Values come from the last row, which is the monthly table's total row.
      ENTRA = CSng(Val(miTablaMb.valor(miTablaMb.Filas - 1, cadTag)))
      If Not EsteCampo.Ocultable OrElse ENTRA <> 0 Then
       fila = miTablaM.nuevaFila(False)
       cadTit = EsteCampo.Titulo
       ' The title is split at '|': the part before it is TIPO and the rest is NODO. For a title
       ' "X|Y", InStr gives 2, so TIPO is "X" and NODO is "Y".
       mi = InStr(cadTit, "|")
       fila.Item("NODO") = cadTit.Substring(mi)
       fila.Item("TIPO") = cadTit.Substring(0, mi - 1)
       fila.Item("ENTRADAS") = ENTRA
       miTablaM.addFila(fila)
       fila = Nothing
      End If
     End If
     k += 1
    End While
    While cadTag <> "TOTAL_S"
     EsteCampo = ArcoEsta2(k)
     cadTag = EsteCampo.Nombre
     oo = EsteCampo.Contenido
     If Not oo Is Nothing Then
      SALE = CSng(Val(miTablaMb.valor(miTablaMb.Filas - 1, cadTag)))
      If Not EsteCampo.Ocultable OrElse SALE <> 0 Then
       fila = miTablaM.nuevaFila(False)
       cadTit = EsteCampo.Titulo
       mi = InStr(cadTit, "|")
       fila.Item("NODO") = cadTit.Substring(mi)
       fila.Item("TIPO") = cadTit.Substring(0, mi - 1)
       fila.Item("SALIDAS") = SALE
       miTablaM.addFila(fila)
       fila = Nothing
      End If
     End If
     k += 1
    End While
    '
    olNodo = miTablaMb.Contenido
    fila = miTablaM.nuevaFila(False)
    fila.Item("TIPO") = "TOTAL"
    ENTRA = olNodo.VariableAux(1)
    fila.Item("ENTRADAS") = ENTRA
    SALE = olNodo.VariableAux(2)
    fila.Item("SALIDAS") = SALE

    miTablaM.addFila(fila)
    fila = Nothing
    '
    If olNodo.TipoNodo = TipoNodos.Presa Or _
    olNodo.TipoNodo = TipoNodos.Acuifero Or _
    olNodo.TipoNodo = TipoNodos.Humedal Then
     ' For level-based nodes the difference between inputs and outputs closes the balance: a gain
     ' is shown on the output side and a loss on the input side.
     If ENTRA > Single.MinValue And SALE > Single.MinValue Then
      fila = miTablaM.nuevaFila(False)
      miTablaM.addFila(fila)
      fila = Nothing
      fila = miTablaM.nuevaFila(False)
      fila.Item("NODO") = "VARC. ALMA"
      dd = ENTRA - SALE
      If dd > 0 Then
       fila.Item("SALIDAS") = dd
      Else
       fila.Item("ENTRADAS") = -dd
      End If
      miTablaM.addFila(fila)
      fila = Nothing
     End If
    ElseIf olNodo.TipoNodo = TipoNodos.Caudal_ecologico Then
     fila = miTablaM.nuevaFila(False)
     miTablaM.addFila(fila)
     fila = Nothing
     fila = miTablaM.nuevaFila(False)
     fila.Item("NODO") = "DEMANDA ÓPTIMA"
     fila.Item("ENTRADAS") = olNodo.VariableAux(4)
     miTablaM.addFila(fila)
     fila = Nothing
     fila = miTablaM.nuevaFila(False)
     fila.Item("NODO") = "DEMANDA CRÍTICA"
     fila.Item("ENTRADAS") = olNodo.VariableAux(3)
     miTablaM.addFila(fila)
     fila = Nothing
     fila = miTablaM.nuevaFila(False)
     fila.Item("NODO") = "CONSUMO"
     fila.Item("ENTRADAS") = ENTRA - SALE
     miTablaM.addFila(fila)
     fila = Nothing
     fila = miTablaM.nuevaFila(False)
     fila.Item("NODO") = "GAR. ÓPTIMA (%)"
     fila.Item("ENTRADAS") = olNodo.VariableAux(6)
     miTablaM.addFila(fila)
     fila = Nothing
     fila = miTablaM.nuevaFila(False)
     fila.Item("NODO") = "GAR. CRÍTICA (%)"
     fila.Item("ENTRADAS") = olNodo.VariableAux(5)
     miTablaM.addFila(fila)
     fila = Nothing
    ElseIf olNodo.soyDemanda Then
     fila = miTablaM.nuevaFila(False)
     miTablaM.addFila(fila)
     fila = Nothing
     fila = miTablaM.nuevaFila(False)
     fila.Item("NODO") = "DEMANDA"
     fila.Item("ENTRADAS") = olNodo.VariableAux(3)
     miTablaM.addFila(fila)
     fila = Nothing
     fila = miTablaM.nuevaFila(False)
     fila.Item("NODO") = "CONSUMO"
     fila.Item("ENTRADAS") = ENTRA - SALE
     miTablaM.addFila(fila)
     fila = Nothing
     fila = miTablaM.nuevaFila(False)
     fila.Item("NODO") = "GARANTIA (%)"
     fila.Item("ENTRADAS") = olNodo.VariableAux(5)
     miTablaM.addFila(fila)
     fila = Nothing
    End If

    If miTablaM.camposTabla(False).Count > 0 Then
     qq += 1
     miTablaM.ID = qq
     miTablaM.Visible = miTablaMb.Visible
     _salida.Add(miTablaM)
    End If
    If TypeOf (miTablaM.Contenido) Is clsGrafoEleNodo Then
     olNodo = miTablaM.Contenido
     EsteNodo = eseGrafo.buscaPorIndex(olNodo)
     If Not EsteNodo Is Nothing Then
      If miTablaM.camposTabla(False).Count > 0 Then
       EsteNodo.aTablas(0) = qq
      Else
       EsteNodo.aTablas(0) = 0
      End If
     End If
    End If
    miTablaM = Nothing
   End If
   miTablaMb = Nothing
  Next

  ' Global balance: one row per node in calculation order, built from the totals parked in
  ' VariableAux. The storage change is inputs minus outputs.
  cadTag = "Balance_Global"
  miTablaM = New funGene.clsTabla(New DataTable(cadTag), 1)
  miTablaM.Contenido = Nothing
  miTablaM.Tag = "Balance_Global"

  miCampo = New braraZo.clsCampoGrid("NODO", GetType(System.String).ToString, 30, 0, "", False, False, "")
  miCampo.PermiteNulo = True
  miCampo.Alineacion = HorizontalAlignment.Left
  miCampo.Ancho = 120
  miCampo.AutoSize = 2
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("TIPO", GetType(System.String).ToString, 30, 0, "", False, False, "")
  miCampo.PermiteNulo = True
  miCampo.Alineacion = HorizontalAlignment.Left
  miCampo.Ancho = 120
  miCampo.AutoSize = 2
  miTablaM.addCampo(miCampo)
  miCampo = Nothing

  miCampo = New braraZo.clsCampoGrid("ENTRADAS", GetType(System.Single).ToString, 19, 5, "", False, False, "")
  miCampo.SeSuma = True
  miCampo.TipoTotalizacion = 1
  miCampo.PermiteNulo = True
  miCampo.Titulo = miCampo.Nombre & "|(hm3)"
  miCampo.MiAlias = miCampo.Titulo
  miCampo.Alineacion = HorizontalAlignment.Right
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("SALIDAS", GetType(System.Single).ToString, 19, 5, "", False, False, "")
  miCampo.SeSuma = True
  miCampo.TipoTotalizacion = 1
  miCampo.PermiteNulo = True
  miCampo.Titulo = miCampo.Nombre & "|(hm3)"
  miCampo.MiAlias = miCampo.Titulo
  miCampo.Alineacion = HorizontalAlignment.Right
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("ALMACEN", GetType(System.Single).ToString, 19, 5, "", False, False, "")
  miCampo.SeSuma = True
  miCampo.TipoTotalizacion = 1
  miCampo.PermiteNulo = True
  miCampo.Titulo = "VARI. ALMACEN|(hm3)"
  miCampo.MiAlias = miCampo.Titulo
  miCampo.Alineacion = HorizontalAlignment.Right
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("DEMANDA", GetType(System.Single).ToString, 19, 5, "", False, False, "")
  miCampo.PermiteNulo = True
  miCampo.SeSuma = True
  miCampo.TipoTotalizacion = 1
  miCampo.Titulo = miCampo.Nombre & "|(hm3)"
  miCampo.MiAlias = miCampo.Titulo
  miCampo.Alineacion = HorizontalAlignment.Right
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("CONSUMO", GetType(System.Single).ToString, 19, 5, "", False, False, "")
  miCampo.PermiteNulo = True
  miCampo.SeSuma = True
  miCampo.TipoTotalizacion = 1
  miCampo.Titulo = miCampo.Nombre & "|(hm3)"
  miCampo.MiAlias = miCampo.Titulo
  miCampo.Alineacion = HorizontalAlignment.Right
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("C_SATIS", GetType(System.Int32).ToString, 11, 0, "", False, False, "")
  miCampo.SeSuma = True
  miCampo.TipoTotalizacion = 2
  miCampo.PermiteNulo = True
  miCampo.Titulo = "GARANTIA|(%)"
  miCampo.MiAlias = miCampo.Titulo
  miCampo.Alineacion = HorizontalAlignment.Right
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  '
  For mi = 0 To _miGrafo.ListaNodos.Count - 1

   olNodo = _miGrafo.OrdenNodo(mi)
   fila = miTablaM.nuevaFila(False)
   fila.Item("NODO") = olNodo.Texto
   fila.Item("TIPO") = olNodo.ToString
   If Not olNodo.TipoNodo = TipoNodos.Aportacion And _
   Not olNodo.TipoNodo = TipoNodos.Evaporacion Then
    fila.Item("ENTRADAS") = olNodo.VariableAux(1)
   End If
   If Not olNodo.TipoNodo = TipoNodos.Nodo_final Then
    fila.Item("SALIDAS") = olNodo.VariableAux(2)
   End If

   If olNodo.TipoNodo = TipoNodos.Presa Or _
   olNodo.TipoNodo = TipoNodos.Acuifero Or _
   olNodo.TipoNodo = TipoNodos.Humedal Then
    fila.Item("ALMACEN") = olNodo.VariableAux(1) - olNodo.VariableAux(2)
   End If
   If olNodo.soyDemanda Then
    dd = olNodo.VariableAux(1) - olNodo.VariableAux(2)
    fila.Item("DEMANDA") = olNodo.VariableAux(3)
    fila.Item("CONSUMO") = dd
    fila.Item("C_SATIS") = olNodo.VariableAux(5)
   End If
   miTablaM.addFila(fila)
   fila = Nothing
  Next

  fila = miTablaM.nuevaFila(False)
  fila.Item("TIPO") = "TOTAL"
  For Each miCampo In miTablaM.camposTabla(False)
   If miCampo.SeSuma Then
    oo = miTablaM.totalColu(miCampo, True, mi2)
    If Not oo Is Nothing Then
     ENTRA = CSng(Math.Round(CSng(oo), 10))
     fila.Item(miCampo.Nombre) = ENTRA
    End If
   End If
  Next
  miTablaM.addFila(fila)
  fila = Nothing
  miTablaM.HayFilaTotal = True
  If miTablaM.camposTabla(False).Count > 0 Then
   qq += 1
   miTablaM.ID = qq
   _salida.Add(miTablaM)
  End If
  miTablaM = Nothing

  cadTag = "Balance_Medio"
  miTablaM = New funGene.clsTabla(New DataTable(cadTag), 1)
  miTablaM.Contenido = Nothing
  miTablaM.Tag = "Balance_Medio"

  ' Number of simulated years; for example, 30 intervals give 2.5. Inputs, outputs, demand and
  ' consumption are divided by it to get yearly means.
  Dim vef As Single = CSng(FI / 12)

  miCampo = New braraZo.clsCampoGrid("NODO", GetType(System.String).ToString, 30, 0, "", False, False, "")
  miCampo.PermiteNulo = True
  miCampo.Alineacion = HorizontalAlignment.Left
  miCampo.Ancho = 120
  miCampo.AutoSize = 2
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("TIPO", GetType(System.String).ToString, 30, 0, "", False, False, "")
  miCampo.PermiteNulo = True
  miCampo.Alineacion = HorizontalAlignment.Left
  miCampo.Ancho = 120
  miCampo.AutoSize = 2
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("ENTRADAS", GetType(System.Single).ToString, 19, 5, "", False, False, "")
  miCampo.SeSuma = True
  miCampo.TipoTotalizacion = 1
  miCampo.PermiteNulo = True
  miCampo.Titulo = miCampo.Nombre & "|(hm3/año)"
  miCampo.MiAlias = miCampo.Titulo
  miCampo.Alineacion = HorizontalAlignment.Right
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("SALIDAS", GetType(System.Single).ToString, 19, 5, "", False, False, "")
  miCampo.SeSuma = True
  miCampo.TipoTotalizacion = 1
  miCampo.PermiteNulo = True
  miCampo.Titulo = miCampo.Nombre & "|(hm3/año)"
  miCampo.MiAlias = miCampo.Titulo
  miCampo.Alineacion = HorizontalAlignment.Right
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("ALMACEN", GetType(System.Single).ToString, 19, 5, "", False, False, "")
  miCampo.SeSuma = True
  miCampo.TipoTotalizacion = 1
  miCampo.PermiteNulo = True
  miCampo.Titulo = "VARI. ALMACEN|(hm3)"
  miCampo.MiAlias = miCampo.Titulo
  miCampo.Alineacion = HorizontalAlignment.Right
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("DEMANDA", GetType(System.Single).ToString, 19, 5, "", False, False, "")
  miCampo.PermiteNulo = True
  miCampo.SeSuma = True
  miCampo.TipoTotalizacion = 1
  miCampo.Titulo = miCampo.Nombre & "|(hm3/año)"
  miCampo.MiAlias = miCampo.Titulo
  miCampo.Alineacion = HorizontalAlignment.Right
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("CONSUMO", GetType(System.Single).ToString, 19, 5, "", False, False, "")
  miCampo.PermiteNulo = True
  miCampo.SeSuma = True
  miCampo.TipoTotalizacion = 1
  miCampo.Titulo = miCampo.Nombre & "|(hm3/año)"
  miCampo.MiAlias = miCampo.Titulo
  miCampo.Alineacion = HorizontalAlignment.Right
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  miCampo = New braraZo.clsCampoGrid("C_SATIS", GetType(System.Int32).ToString, 11, 0, "", False, False, "")
  miCampo.SeSuma = True
  miCampo.TipoTotalizacion = 2
  miCampo.PermiteNulo = True
  miCampo.Titulo = "GARANTIA|(%)"
  miCampo.MiAlias = miCampo.Titulo
  miCampo.Alineacion = HorizontalAlignment.Right
  miTablaM.addCampo(miCampo)
  miCampo = Nothing
  '
  For mi = 0 To _miGrafo.ListaNodos.Count - 1

   olNodo = _miGrafo.OrdenNodo(mi)
   fila = miTablaM.nuevaFila(False)
   fila.Item("NODO") = olNodo.Texto
   fila.Item("TIPO") = olNodo.ToString
   If Not olNodo.TipoNodo = TipoNodos.Aportacion And _
   Not olNodo.TipoNodo = TipoNodos.Evaporacion Then
    fila.Item("ENTRADAS") = Math.Round(olNodo.VariableAux(1) / vef, 10)
   End If
   If Not olNodo.TipoNodo = TipoNodos.Nodo_final Then
    fila.Item("SALIDAS") = Math.Round(olNodo.VariableAux(2) / vef, 10)
   End If

   If olNodo.TipoNodo = TipoNodos.Presa Or _
   olNodo.TipoNodo = TipoNodos.Acuifero Or _
   olNodo.TipoNodo = TipoNodos.Humedal Then
    ' The storage change is the whole-run difference and is not divided by the years.
    fila.Item("ALMACEN") = olNodo.VariableAux(1) - olNodo.VariableAux(2)
   End If
   If olNodo.soyDemanda Then
    dd = CSng(Math.Round((olNodo.VariableAux(1) - olNodo.VariableAux(2)) / vef, 10))
    fila.Item("DEMANDA") = Math.Round(olNodo.VariableAux(3) / vef, 10)
    fila.Item("CONSUMO") = dd
    fila.Item("C_SATIS") = olNodo.VariableAux(5)
   End If
   miTablaM.addFila(fila)
   fila = Nothing
  Next

  fila = miTablaM.nuevaFila(False)
  fila.Item("TIPO") = "TOTAL"
  For Each miCampo In miTablaM.camposTabla(False)
   If miCampo.SeSuma Then
    oo = miTablaM.totalColu(miCampo, True, mi2)
    If Not oo Is Nothing Then
     ENTRA = CSng(Math.Round(CSng(oo), 10))
     fila.Item(miCampo.Nombre) = ENTRA
    End If
   End If
  Next
  miTablaM.addFila(fila)
  fila = Nothing
  miTablaM.HayFilaTotal = True
  If miTablaM.camposTabla(False).Count > 0 Then
   qq += 1
   miTablaM.ID = qq
   _salida.Add(miTablaM)
  End If
  miTablaM = Nothing


  Return _salida
 End Function

 ''' <summary>
 ''' Surface of a level-based node at level HI, taken as the slope dV/dh of its curve. With a table
 ''' it uses the segment around HI, the line from HF to the first point below it, or the last
 ''' segment above it. Otherwise it uses the derivative a·b·h^(b-1)+c of the parametric curve.
 ''' </summary>
 Private Function SUPERF(ByVal eseNodo As clsGrafoEleNodo, _
 ByVal HI As Double, _
 ByVal HF As Double _
 ) As Double
  Dim SUP As Double = 0

  With eseNodo
   Dim I As Integer
   Dim AAA As Single, BBB As Single, CCC As Single
   If .Variable(0) = 2 And .EstosSonMisValores.Count >= 2 Then
    Dim nKK As Integer = .EstosSonMisValores.Count
    If HI < .PuntoValor(0).X Then
     ' Below the first point, the slope is that of the straight line from the bottom HF at zero
     ' volume.
     SUP = .PuntoValor(0).Y / (.PuntoValor(0).X - HF)
    ElseIf HI >= .PuntoValor(nKK - 1).X Then
     SUP = (.PuntoValor(nKK - 1).Y - .PuntoValor(nKK - 2).Y) / (.PuntoValor(nKK - 1).X - .PuntoValor(nKK - 2).X)
    Else
     I = 0
     While .PuntoValor(I).X <= HI
      I += 1
     End While
     SUP = (.PuntoValor(I).Y - .PuntoValor(I - 1).Y) / (.PuntoValor(I).X - .PuntoValor(I - 1).X)
    End If
    ' Table slopes are multiplied by 1,000,000; CALCULA divides the result by the same factor to
    ' get COEFSAL and COEFENT.
    SUP *= 1000000
   Else
    AAA = eseNodo.Variable(11) * (If(eseNodo.TipoNodo = TipoNodos.Acuifero, eseNodo.Variable(1), 1))
    BBB = eseNodo.Variable(12)
    CCC = eseNodo.Variable(13) * (If(eseNodo.TipoNodo = TipoNodos.Acuifero, eseNodo.Variable(1), 1))
    SUP = AAA * BBB * (HI - HF) ^ (BBB - 1) + CCC
   End If
  End With

  Return SUP
 End Function

 ''' <summary>
 ''' Caps the request at CANTI and splits it into delivery on ARCO1 and a loss of COEFPER times the
 ''' amount on ARCO2. For example, a request of 10 with CANTI 6 and COEFPER 0.1 delivers 5.4 and
 ''' loses 0.6.
 ''' </summary>
 Private Sub TRANSPOR(ByVal ARCO1 As Integer, ByVal ARCO2 As Integer, ByVal DEMANDA As Double, ByVal CANTI As Double, ByVal COEFPER As Double, ByRef NUDOSAL1 As Integer, ByRef NUDOENT1 As Integer, ByRef CANTID1 As Double, ByRef NUDOSAL2 As Integer, ByRef NUDOENT2 As Integer, ByRef CANTID2 As Double)

  If DEMANDA > CANTI Then DEMANDA = CANTI
  Dim PERDID As Double = DEMANDA * COEFPER
  Dim CANTID As Double = DEMANDA - PERDID

  NUDOSAL1 = CONARCO(ARCO1, 1) : NUDOENT1 = CONARCO(ARCO1, 2)
  CANTID1 = CANTID
  NUDOSAL2 = CONARCO(ARCO2, 1) : NUDOENT2 = CONARCO(ARCO2, 2)
  CANTID2 = PERDID
 End Sub
 ''' <summary>
 ''' Inverse of QNUDO: soyAlmacen nodes get the quantity through VTRANS, and other nodes get it
 ''' unchanged.
 ''' </summary>
 Private Function VNUDO(ByVal eseNodo As clsGrafoEleNodo, ByVal CANTI As Double, ByVal NDIAS As Integer, ByVal XCAU As Byte) As Double
  If eseNodo.soyAlmacen Then VNUDO = VTRANS(CANTI, NDIAS, XCAU) Else VNUDO = CANTI
 End Function

 ''' <summary>
 ''' Volume of a prism of area SS·CC and height HI-HF, floored at zero.
 ''' </summary>
 Private Function __VOLACU(ByVal HI As Double, ByVal HF As Double, ByVal SS As Double, ByVal CC As Double) As Double

  __VOLACU = (HI - HF) * (SS * CC)

  __VOLACU = fMax(0, __VOLACU)
 End Function

 ''' <summary>
 ''' Volume AAA·h^BBB·CC with h = HI-HF; HI is first raised to HF, so h is never negative.
 ''' </summary>
 Private Function __VOLHUM(ByVal HI As Double, ByVal HF As Single, ByVal CC As Single, ByVal AAA As Single, ByVal BBB As Single) As Double

  If HI <= HF Then HI = HF
  __VOLHUM = AAA * (HI - HF) ^ BBB * CC

  __VOLHUM = fMax(0, __VOLHUM)
 End Function
 ''' <summary>
 ''' Volume held at level HI above the bottom HF, floored at zero, as the inverse of COTA. A table
 ''' (Variable(0)=2 with two or more points) is interpolated linearly, using a straight line from HF
 ''' to the first point and extending the last segment above the table. Otherwise it is (a·h^b +
 ''' c·h)·CHECT, with a and c scaled by Variable(1) for Acuifero nodes. Example: a=2, b=2, c=0 and
 ''' h=2 give 8·CHECT.
 ''' </summary>
 Private Function VOLUMEN(ByVal eseNodo As clsGrafoEleNodo, _
 ByVal HI As Double, _
 ByVal HF As Double _
 ) As Double
  Dim PTO As Integer
  Dim VOLUM As Double = 0
  ' Levels below the bottom count as the bottom, so the height used is never negative.
  If HI <= HF Then HI = HF
  With eseNodo
   Dim nKK As Integer
   Dim AAA As Single, BBB As Single, CCC As Single
   If .Variable(0) = 2 And .EstosSonMisValores.Count >= 2 Then
    nKK = .EstosSonMisValores.Count
    If HI < .PuntoValor(0).X Then
     ' Below the first point, the volume grows linearly from zero at HF.
     VOLUM = (HI - HF) * .PuntoValor(0).Y / (.PuntoValor(0).X - HF)
    ElseIf HI >= .PuntoValor(nKK - 1).X Then
     VOLUM = .PuntoValor(nKK - 1).Y + (HI - .PuntoValor(nKK - 1).X) * (.PuntoValor(nKK - 1).Y - .PuntoValor(nKK - 2).Y) / (.PuntoValor(nKK - 1).X - .PuntoValor(nKK - 2).X)
    Else
     PTO = 0
     While .PuntoValor(PTO).X <= HI
      PTO += 1
     End While
     VOLUM = .PuntoValor(PTO - 1).Y + (HI - .PuntoValor(PTO - 1).X) * (.PuntoValor(PTO).Y - .PuntoValor(PTO - 1).Y) / (.PuntoValor(PTO).X - .PuntoValor(PTO - 1).X)
    End If
   Else
    AAA = eseNodo.Variable(11) * (If(eseNodo.TipoNodo = TipoNodos.Acuifero, eseNodo.Variable(1), 1))
    BBB = eseNodo.Variable(12)
    CCC = eseNodo.Variable(13) * (If(eseNodo.TipoNodo = TipoNodos.Acuifero, eseNodo.Variable(1), 1))
    VOLUM = AAA * (HI - HF) ^ BBB + CCC * (HI - HF)
    ' The parametric curve is scaled by CHECT, and COTA removes that scaling when inverting.
    VOLUM *= CHECT
   End If
  End With
  VOLUMEN = fMax(0, VOLUM)
 End Function
 ''' <summary>
 ''' Inverse of QTRANS: with XCAU=1 it multiplies by DMES and divides by 1,000,000, so 100000 over
 ''' 30 days gives 3. Otherwise it returns the input unchanged.
 ''' </summary>
 Private Function VTRANS(ByVal QCANTI As Double, ByVal DMES As Double, ByVal XCAU As Byte) As Double
  Const HM3 As Double = 1000000

  If XCAU = 1 Then
   VTRANS = QCANTI * DMES / HM3
  Else
   VTRANS = QCANTI
  End If
 End Function
#End Region

End Module
