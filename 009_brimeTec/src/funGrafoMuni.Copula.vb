' Runs a one-year, fixed-step water balance over a graph of supply nodes and arcs. It returns an
' output object, or Nothing when a check fails, printing only was requested or the run is
' cancelled. __COPULA rebuilds auxiliary loss arcs on the caller's graph, copies it into the
' module's _miGrafo, and fills the module tables Matriz, CONARCO, CONNUSA and CONNUEN that later
' steps index by node and arc order. After three validation stages and a gravity-flow calculation,
' it fixes an arc processing order. It then steps through every INTER-minute interval routing
' water in that order, writing per-step arc flows to a TEMP text file and accumulating daily and
' monthly results.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports funGene.funExtensiones

Partial Public Module funGrafoMuni

    ''' <summary>
    ''' eseGrafo is changed in place: its auxiliary arcs are replaced, and bGrafoChequeado is set
    ''' False and becomes True only once the gravity and head-loss calculations succeed. With
    ''' bSoloImpres set, the hydraulic table is printed and the function returns Nothing without
    ''' simulating. The result is built only when the whole year runs without cancellation.
    ''' </summary>
    Public Function __COPULA(ByRef eseGrafo As clsCapaGrafo, _
                      ByVal bSoloImpres As Boolean) As clsGrafoSalida

        Dim dCaudal As Double
        Dim nPrimerAux As Integer
        Dim nNodoFinDepu As Integer
        Dim nNodoIniDepu As Integer
        ' Volume currently held at each node, indexed by node order. It is never reset between
        ' steps, so reservoirs carry their storage from one interval to the next, while the return
        ' loop drives transit nodes back towards zero every step.
        Dim aVolNodo() As Double
        Dim dVolAnterior As Double
        Dim fCotaFinal() As Single
        Dim fCotaInicial() As Single
        Dim aAltura() As Single
        Dim aPresionFin() As Single
        ' Inflow series values, with rows read by day number (nDiaSerie) and columns by series
        ' IDE. Row and column 0 are left unused because the fill loop starts at 1.
        Dim aSeries(,) As Single
        Dim nArco As Integer
        Dim nArcoAux As Integer
        Dim nArcoDepu As Integer
        Dim bArcoLibre() As Boolean
        Dim nNumOrden As Integer
        Dim aArcoDia(,) As Double
        Dim aPotenciaDia(,) As Double
        Dim aPotenciaMes(,) As Double
        Dim aEnergiaDia(,) As Double
        Dim aEnergiaMes(,) As Double
        Dim aArcoMes(,) As Double
        Dim aNodoDia(,) As Double
        Dim aNodoMes(,) As Double
        Dim aCargaDia(,) As Single
        Dim aCargaMes(,) As Single
        Dim aCalidadDia(,) As Single
        Dim aCalidadMes(,) As Single
        Dim nTemp As Integer
        Dim bResultado As Boolean
        Dim bHayTipo3 As Boolean
        Dim bBisiesto As Boolean
        ' Concentration at each node, indexed by node order. -9999 marks a node with no defined
        ' value in the current step; averaging skips such steps.
        Dim aCalidad() As Double
        Dim dConc As Double
        Dim dRetorno As Double
        Dim dRetornoAux As Double
        Dim dDisponible As Double
        Dim dNeto As Double
        Dim dPerdido As Double
        Dim dTratado As Double
        Dim dTomado As Double
        Dim dTotal As Double
        Dim dSalida As Double
        Dim fCaudalMax As Single
        Dim fPerdida As Single
        Dim fRendimiento As Single
        Dim aConducMes(,) As Single
        ' Indexed by conduction, tariff period and month. An entry becomes True once that period
        ' has carried flow (mode 3) or has simply occurred (mode 4) in that month, and it drives
        ' the daily power-term adjustment.
        Dim bPeriodo(,,) As Boolean
        ' Working copy of nEnlaces that is decremented each time an arc between the two nodes is
        ' scheduled. A node whose whole row reaches zero counts as resolved, so its outgoing arcs
        ' may be scheduled.
        Dim nEnlacesPend(,) As Integer
        Dim aCargaNodo(,) As Single
        Dim aCotaNodo() As Single
        ' nEnlaces(I, J) counts the arcs that leave node J and enter node I. The destination is
        ' the first index and the origin the second, an order kept everywhere these tables are
        ' read.
        Dim nEnlaces(,) As Integer
        Dim sTexto As String
        Dim miArco As clsGrafoEleArco
        Dim otroArco As clsGrafoEleArco
        Dim ele As clsGrafoEle
        Dim dx As clsGrafoEleNodo
        Dim nodoFin As clsGrafoEleNodo
        Dim nodoIni As clsGrafoEleNodo
        Dim dFraccion As Double
        ' Demand volume per step for each demand node (1-based), month and hour of day, built once
        ' before the time loop.
        Dim aDemandaHora(,,) As Single
        Dim aDemanda() As Single
        Dim frmProgreso As braraZo.frmBarraProgreso
        Dim I, nArcoSal, nDemanda, nDia, nNodo, nHora, nMes, nMinuto As Integer
        Dim nPrioridadArco() As Integer
        Dim nIntervalo, nArcoOtro, J, k, l, nPos, nEntran, nCond, nSalen As Integer
        Dim dMaxPosible As Double
        ' On/off state of each conduction under conditions, indexed by conduction Index. It is
        ' allocated once and kept across steps, so an arc stays on until a stop condition or a
        ' capacity cut switches it off.
        Dim bActiva() As Boolean
        Dim bHay, bSigue, bPrioriNodo, bPrioriArco As Boolean
        Dim dFecha As Date
        Dim serie As funTrasero.clsSerieDatosTempo
        Dim listaSeries As List(Of funTrasero.clsSerieDatosTempo)
        Dim miSalida As clsGrafoSalida = Nothing
        Dim nAux, nCondY, nCondO, nCondO3, nArcoK, nNumArcos, nOrden, nNumConduc, nDiaSerie, nPorcen As Integer
        Dim nUltimoNodo, nIntervalosAno, nIntervalos, nNodoFin, nNodoFinAux As Integer
        Dim bNodoPend() As Boolean
        Dim nNodoIni, nNodoIniAux, nArcoElegido, nDiaCurso, nDiasMes As Integer
        Dim nDiasCalidad() As Integer
        Dim nPasosDia As Integer
        Dim nPasosCalidad() As Integer
        Dim nNodoDestino, nNodoOrigen, nDemandaIdx As Integer
        Dim cursorAnterior As Cursor
        Dim nMinPrioridad As Integer
        ' Volume moved through each arc in the current step, indexed by arc order. It is
        ' re-dimensioned to zeros at the start of every interval.
        Dim aCaudalArco() As Double
        Dim aPresionIni() As Single
        Dim aNodoGrav() As Single
        Dim nPrioArco, nPrioOtro, nPrioNodo, nPrioOtroNodo As Integer
        Dim bCondY() As Boolean
        Dim bCondO() As Boolean
        Dim dMasa As Double
        Dim aPerdidas(,) As Single
        Dim aCaudalGrav() As Single
        ' Arc orders in the sequence in which they are processed each interval, filled by the
        ' scheduling sweep and trimmed to nNumOrden entries.
        Dim nOrdenArcos() As Integer
        Dim sExpre As String
        Dim sFinEnlace As String
        ' RTF fragments that wrap each node name in the cycle report in colour-table entry 4 with
        ' underline, matching the colour table defined in the report header.
        Dim sIniEnlace As String = "[{\cf4\ul "
        Dim sCadena As String
        Dim sLinea As String
        Dim dMasaEntra As Double
        Dim dEntra As Double
        Dim dSale As Double
        Dim sErrores As String
        Dim nPendientes As Integer
        Dim nPendAnterior As Integer
        Dim nArcoMin As Integer
        Dim nPeriodoTar As Integer
        Dim aPrecioEnergia() As Double
        Dim aTerminoEnergia(,) As Double
        Dim aTerminoPotencia(,) As Double
        Dim fFactor As Single
        ' Unit code per series IDE: 1 for mm, 2 for l/s, 3 for m3/h and 4 for m3/dia. The inflow
        ' step uses it to convert a series value into volume per interval.
        Dim nUnidad() As Byte
        Dim nModo As Integer
        Dim nPeriodo() As Integer
        Dim aPotencia() As Double
        Dim dVolumen As Double
        Dim aVelocidad() As Single
        Dim fReserva As Single
        Dim laCond As laCondicion
        Dim aListaNodos As List(Of clsGrafoEleNodo)
        Dim id As Rectangle

        sFinEnlace = "}]"
        ' The current cursor is saved so it can be restored just before returning. A wait cursor
        ' shows during the setup and validation work.
        cursorAnterior = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' Nothing further runs unless the pipe database connection succeeds. The materials table
        ' (codigo, k, k0) is loaded into the module field miTablaMaterial, and an empty or missing
        ' table stops the run with a warning.
        If funGrafos.conectaBD_Tubos() Then
            miTablaMaterial = funGene.funADO.SacaTabla(funGrafos.miConexionBD_Tubos.Conexion, "SELECT codigo, k, k0 FROM [Materiales];")
            If miTablaMaterial Is Nothing OrElse miTablaMaterial.Rows.Count = 0 Then
                MessageBox.Show(belroNor.funDeclara.APLI_IXSAVEL_AVISO3, funGene.funDeclara.APLI_GENE_AVISO36, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Else
                ' nAux holds the graph's final node for the loop below. Elements are visited from
                ' last to first while auxiliary arcs are removed and added.
                eseGrafo.bGrafoChequeado = False
                nAux = eseGrafo.NodoFinal()
                For J = eseGrafo.Count() - 1 To 0 Step -1
                    ele = eseGrafo.Enumera()(J)
                    ' Reservoir, dam, chamber, treatment-plant and water-plant nodes, and
                    ' conduction and intake arcs, each need an auxiliary arc pointing at the final
                    ' node. An element is reworked when it points elsewhere or has no auxiliary
                    ' arc. Any old auxiliary arc is removed first, so each element keeps at most
                    ' one.
                    If (ele.TipoNodo = funGrafos.TipoNodos.Deposito Or ele.TipoNodo = funGrafos.TipoNodos.Presa Or ele.TipoNodo = funGrafos.TipoNodos.Arqueta Or ele.TipoNodo = funGrafos.TipoNodos.Depuradora Or ele.TipoNodo = funGrafos.TipoNodos.Planta_tratamiento Or ele.TipoArco = funGrafos.TipoArcos.Conduccion Or ele.TipoArco = funGrafos.TipoArcos.Toma) _
                        AndAlso (Not (ele.NodoRelacionado = nAux) Or eseGrafo.buscaArcoAux(ele) Is Nothing) Then
                        If ele.NodoRelacionado > 0 Then
                            miArco = eseGrafo.buscaArcoAux(ele)
                            If miArco IsNot Nothing Then
                                eseGrafo.Remove(miArco)
                            End If
                        End If
                        ele.NodoRelacionado = nAux
                        funGrafos.añadeConduccionAux(eseGrafo, ele)
                    End If
                Next

                ' The working copy _miGrafo is what every later step reads. The caller's graph is
                ' only touched again to set bGrafoChequeado and for printing.
                _miGrafo = New clsCapaGrafo(eseGrafo, True)

                ' Each grafoOK_* check returns RTF text listing problems, and an empty string
                ' means the stage passed. On errors the notes window is shown and the function
                ' falls through to return Nothing.
                sErrores = grafoOK_1conTexto()
                If sErrores <> "" Then
                    id = New Rectangle(10, 10, 475, 550)
                    funGrafos.muestraNotas(sErrores, "Error en la entrada de datos de - " & _miGrafo.Nombre & " -", id, Nothing)
                Else
                    ' Node orders run from 0 to nUltimoNodo and arc orders from 1 to nNumArcos;
                    ' every table below is sized on these bounds. A zero interval count skips the
                    ' whole calculation.
                    nUltimoNodo = _miGrafo.ListaNodos().Count - 1
                    nNumArcos = _miGrafo.ListaArcos().Count
                    nIntervalos = funTrasero.funTrasero.numeroIntervalos(_miGrafo)
                    If nIntervalos <> 0 Then
                        ' Series of type 1 feed the inflow nodes. A count that differs from the
                        ' first series' length only pauses an attached debugger: the copy below
                        ' takes the smaller of the two, so missing values stay zero.
                        listaSeries = _miGrafo.SeriesTemporalesSegunTipo(1)
                        If listaSeries.Count > 0 Then
                            If nIntervalos <> listaSeries(0).NumeroDatos Then
                                If Debugger.IsAttached Then
                                    Debugger.Break()
                                End If
                            End If
                            ' Columns are sized to the highest series IDE, so a series' IDE can be
                            ' used directly as its column index in aSeries and nUnidad.
                            nAux = _miGrafo.ultimoIDESegunTipo(41)
                            ReDim aSeries(nIntervalos, nAux)
                            ReDim nUnidad(nAux)
                            For Each serie In listaSeries
                                I = serie.IDE
                                For J = 1 To Math.Min(nIntervalos, serie.NumeroDatos)
                                    aSeries(J, I) = serie.valor(J)
                                Next
                                ' Each series' unit string is mapped to a small code, so the
                                ' per-step conversion can branch on a byte instead of comparing
                                ' strings.
                                Select Case serie.Unidades
                                    Case "mm"
                                        nAux = 1
                                    Case "l/s"
                                        nAux = 2
                                    Case "m3/h"
                                        nAux = 3
                                    Case "m3/dia"
                                        nAux = 4
                                End Select
                                nUnidad(I) = CByte(nAux)
                            Next
                        Else
                            ' With no series a 1x1 table is kept. Every later read of aSeries and
                            ' nUnidad then works on index 0.
                            ReDim aSeries(0, 0)
                            ReDim nUnidad(0)
                        End If

                        ' Matriz and CONARCO are sized here, and reordenaGrafo runs before either
                        ' is read. That call also receives aCotaNodo and nPrimerAux, the first arc
                        ' order from which arcs are treated as auxiliary.
                        ReDim Matriz(nUltimoNodo, nNumArcos)
                        ReDim CONARCO(nNumArcos, 2)
                        ReDim aCotaNodo(nUltimoNodo)
                        reordenaGrafo(aCotaNodo, nPrimerAux)
                        ReDim CONNUEN(nUltimoNodo, nNumArcos)
                        ReDim CONNUSA(nUltimoNodo, nNumArcos)

                        ' In each node's row of Matriz, 1 means the arc leaves the node and -1
                        ' means it enters. Column 0 of CONNUSA and CONNUEN holds the count, and
                        ' columns 1 onward list the arc orders. For example, a node with arcs 2
                        ' and 5 leaving stores CONNUSA(I,0)=2, CONNUSA(I,1)=2, CONNUSA(I,2)=5.
                        For I = 0 To nUltimoNodo
                            nSalen = 0
                            nEntran = 0
                            For J = 1 To nNumArcos
                                If Matriz(I, J) = 1 Then
                                    nSalen += 1
                                    CONNUSA(I, nSalen) = J
                                End If
                                If Matriz(I, J) = -1 Then
                                    nEntran += 1
                                    CONNUEN(I, nEntran) = J
                                End If
                            Next
                            CONNUSA(I, 0) = nSalen
                            CONNUEN(I, 0) = nEntran
                        Next

                        ' nPrioridadArco is indexed by position within the current node's outgoing
                        ' list, not by arc order, and is refilled for each node. Mandatory
                        ' conductions get 99 when their starting element is a point and 100
                        ' otherwise, so they sort after ordinary priorities.
                        ReDim nPrioridadArco(nNumArcos)
                        For I = 0 To nUltimoNodo
                            For J = 1 To CONNUSA(I, 0)
                                nArcoSal = CONNUSA(I, J)
                                miArco = _miGrafo.OrdenArco(nArcoSal)
                                If miArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria Then
                                    nAux = miArco.ElementoInicial
                                    If CType(_miGrafo.Item(nAux - 1), clsGrafoEle).TipoBase = funCapas.TipoFormas.Puntos Then
                                        nPrioridadArco(J) = 99
                                    Else
                                        nPrioridadArco(J) = 100
                                    End If
                                Else
                                    nPrioridadArco(J) = miArco.Prioridad
                                End If
                            Next
                            ' Selection sort that reorders the node's outgoing arcs by ascending
                            ' priority number, so lower numbers come first. Priorities 3, 1, 2
                            ' become 1, 2, 3. Later lookups take the first free arc from this
                            ' list, which makes it the preferred one.
                            For J = 1 To CONNUSA(I, 0) - 1
                                nMinPrioridad = nPrioridadArco(J)
                                nArcoMin = CONNUSA(I, J)
                                nPos = J
                                For l = J + 1 To CONNUSA(I, 0)
                                    nArcoOtro = CONNUSA(I, l)
                                    If nPrioridadArco(l) < nMinPrioridad Then
                                        nPos = l
                                        nMinPrioridad = nPrioridadArco(l)
                                        nArcoMin = nArcoOtro
                                    End If
                                Next
                                nTemp = CONNUSA(I, J)
                                CONNUSA(I, J) = nArcoMin
                                CONNUSA(I, nPos) = nTemp
                                nTemp = nPrioridadArco(J)
                                nPrioridadArco(J) = nMinPrioridad
                                nPrioridadArco(nPos) = nTemp
                            Next
                        Next

                        ' The second check runs on the completed adjacency tables and sorted
                        ' outgoing lists.
                        sErrores = grafoOK_2conTexto()
                        If sErrores <> "" Then
                            id = New Rectangle(10, 10, 475, 550)
                            funGrafos.muestraNotas(sErrores, "Error en el diseño de - " & _miGrafo.Nombre & " -", id, Nothing)
                        Else
                            ' For each arc entering node I, the loop scans down Matriz to the row
                            ' marked 1, its origin, and counts the link in nEnlaces(I, origin).
                            ' The scan assumes every arc has a row marked 1.
                            ReDim bNodoPend(nUltimoNodo)
                            ReDim bArcoLibre(nNumArcos)
                            ReDim nEnlaces(nUltimoNodo, nUltimoNodo)
                            ReDim nEnlacesPend(nUltimoNodo, nUltimoNodo)
                            For I = 0 To nUltimoNodo
                                For J = 1 To nNumArcos
                                    If Matriz(I, J) = -1 Then
                                        nPos = 0
                                        Do While Matriz(nPos, J) <> 1
                                            nPos += 1
                                        Loop
                                        nEnlaces(I, nPos) += 1
                                    End If
                                Next
                            Next

                            ' Elevations of each conduction's start and end nodes are taken from
                            ' aCotaNodo, filled by reordenaGrafo. These are what GRAVEDAD and the
                            ' head-loss routine receive.
                            nNumConduc = _miGrafo.TotalSegunTipo(funGrafos.TipoArcos.Conduccion)
                            ReDim fCotaInicial(nNumConduc)
                            ReDim fCotaFinal(nNumConduc)
                            For I = 1 To nNumConduc
                                miArco = aCONDUC(I)
                                If miArco IsNot Nothing Then
                                    nNodoFin = CONARCO(miArco.Orden, SAENT.Entrada)
                                    nodoFin = _miGrafo.OrdenNodo(nNodoFin)
                                    nNodoIni = CONARCO(miArco.Orden, SAENT.Salida)
                                    nodoIni = _miGrafo.OrdenNodo(nNodoIni)
                                    fCotaInicial(I) = aCotaNodo(nNodoIni)
                                    fCotaFinal(I) = aCotaNodo(nNodoFin)
                                    nCondY = 0
                                    nCondO = 0
                                    nCondO3 = 0
                                    ' Conditions are counted by kind: 1 and 11 feed the "y"
                                    ' expression, 2 and 12 the "o" expression, and 3 and 13 a
                                    ' second "o" expression used in the peak tariff period. Each
                                    ' stored expression is passed through chequeaExpresBool with
                                    ' its count, and the returned string replaces it.
                                    For Each laCond In miArco.misCondiciones
                                        Select Case laCond.nTipo
                                            Case 1, 11
                                                nCondY += 1
                                            Case 2, 12
                                                nCondO += 1
                                            Case 3, 13
                                                nCondO3 += 1
                                        End Select
                                    Next
                                    sExpre = miArco.sExpreBool(1)
                                    miArco.sExpreBool(1) = chequeaExpresBool(sExpre, nCondY, "y")
                                    sExpre = miArco.sExpreBool(2)
                                    miArco.sExpreBool(2) = chequeaExpresBool(sExpre, nCondO, "o")
                                    sExpre = miArco.sExpreBool(3)
                                    miArco.sExpreBool(3) = chequeaExpresBool(sExpre, nCondO3, "o")
                                End If
                            Next

                            ' aNodoGrav is sized to the number of plain and valve nodes. GRAVEDAD
                            ' fills the per-conduction gravity flows and sTexto; a False result
                            ' ends the run with Nothing.
                            nAux = _miGrafo.TotalSegunTipo(funGrafos.TipoNodos.Nodo)
                            nAux = nAux + _miGrafo.TotalSegunTipo(funGrafos.TipoNodos.Valvula)
                            ReDim aCaudalGrav(nNumConduc)
                            ReDim aNodoGrav(nAux)
                            sTexto = ""
                            bResultado = GRAVEDAD(aCotaNodo, aCaudalGrav, aNodoGrav, fCotaInicial, fCotaFinal, sTexto)
                            If bResultado Then
                                ' The gravity flows are turned into per-conduction head, losses,
                                ' velocity and start/end pressures. Only after this is the
                                ' caller's graph marked as checked.
                                ReDim aAltura(nNumConduc)
                                ReDim aPerdidas(2, nNumConduc)
                                ReDim aVelocidad(nNumConduc)
                                ReDim aPresionIni(nNumConduc)
                                ReDim aPresionFin(nNumConduc)
                                fAltuPerCarga(nNumConduc, aCaudalGrav, fCotaFinal, fCotaInicial, aCotaNodo, aAltura, aPerdidas, aVelocidad, aPresionIni, aPresionFin)
                                eseGrafo.bGrafoChequeado = True
                                ' In print mode the hydraulic results are reported through
                                ' IMPRESUL_TABLAPlus and no simulation runs.
                                If bSoloImpres Then
                                    IMPRESUL_TABLAPlus(eseGrafo, nNumConduc, aAltura, aPerdidas, aCaudalGrav, aVelocidad, fCotaFinal, fCotaInicial, aCotaNodo, aPresionIni, aPresionFin, sTexto)
                                Else
                                    ' The third check uses the computed gravity flows, so it can
                                    ' only run after GRAVEDAD.
                                    sErrores = grafoOK_3conTexto(nNumConduc, aCaudalGrav)
                                    If sErrores <> "" Then
                                        id = New Rectangle(10, 10, 350, 400)
                                        funGrafos.muestraNotas(sErrores, "Error en la entrada de datos de - " & _miGrafo.Nombre & " -", id, Nothing)
                                    Else
                                        Cursor.Current = Cursors.Arrow
                                        ' The progress form is shown modeless. Its CortaYa flag,
                                        ' polled after Application.DoEvents, is the single cancel
                                        ' signal used by the rest of the run.
                                        frmProgreso = New braraZo.frmBarraProgreso
                                        With frmProgreso
                                            .Titulo = "Realizando los cálculos del grafo..."
                                            .Aviso = "Rastreo de la matriz de índices"
                                            .Show()
                                        End With

                                        ' INTER is the step length in minutes and 525600 is the
                                        ' number of minutes in a 365-day year. INTER = 15 gives
                                        ' 35040 intervals, and CInt rounds when INTER does not
                                        ' divide evenly.
                                        nIntervalosAno = CInt(525600 / INTER)
                                        ReDim aVolNodo(nUltimoNodo)
                                        ReDim aCalidad(nUltimoNodo)
                                        ReDim aCaudalArco(nNumArcos)
                                        nAux = 0
                                        I = 0
                                        ' Only production nodes start with stored water: an
                                        ' aquifer's initial volume comes from VOLACU on four of
                                        ' its variables, other production nodes use Variable(2).
                                        ' Every node's starting concentration is its Variable(8).
                                        For Each dx In _miGrafo.ListaNodos()
                                            If dx.soyProduccion() Then
                                                If dx.TipoNodo = funGrafos.TipoNodos.Acuifero Then
                                                    aVolNodo(dx.Orden) = VOLACU(dx.Variable(2), dx.Variable(4), dx.Variable(5), dx.Variable(1))
                                                Else
                                                    aVolNodo(dx.Orden) = dx.Variable(2)
                                                End If
                                            End If
                                            aCalidad(dx.Orden) = dx.Variable(8)
                                        Next

                                        ' Each demand node gets a 1-based index in VariableAux(0),
                                        ' used to find its row in aDemanda during routing. The
                                        ' hourly value is the monthly figure times the hour's
                                        ' percentage / 100, scaled by INTER/60 to one step.
                                        ' Monthly 10 and hourly 5 give 0.5, and with INTER = 15
                                        ' that is 0.125 per step.
                                        nDemanda = _miGrafo.TotalSegunTipo(funGrafos.TipoNodos.Demanda) + _miGrafo.TotalSegunTipo(funGrafos.TipoNodos.Demanda_urbana)
                                        ReDim aDemanda(nDemanda)
                                        ReDim aDemandaHora(nDemanda, NMESES, 23)
                                        nDemanda = 0
                                        For Each dx In _miGrafo.ListaNodos()
                                            If dx.soyDemanda() Then
                                                nDemanda += 1
                                                dx.VariableAux(0) = nDemanda
                                                For nMes = 1 To NMESES
                                                    For nHora = 0 To 23
                                                        dCaudal = ToNumber(dx.aDemanMes(nMes)) * ToNumber(dx.aDemanDia(nHora + 1)) / 100
                                                        aDemandaHora(nDemanda, nMes, nHora) = CSng(dCaudal * INTER / 60)
                                                    Next
                                                Next
                                            End If
                                        Next

                                        ' Scheduling starts with every node pending and every arc
                                        ' free, with pending link counts copied from nEnlaces.
                                        For I = 0 To nUltimoNodo
                                            bNodoPend(I) = True
                                            For J = 0 To nUltimoNodo
                                                nEnlacesPend(I, J) = nEnlaces(I, J)
                                            Next
                                        Next
                                        For I = 1 To nNumArcos
                                            bArcoLibre(I) = True
                                        Next
                                        ' Arcs below nPrimerAux that start at an inflow
                                        ' (Aportacion) point are fixed by the series rather than
                                        ' routed. Marking them used and decrementing their link
                                        ' lets their destination become resolved.
                                        For I = 1 To nPrimerAux - 1
                                            miArco = _miGrafo.OrdenArco(I)
                                            nAux = miArco.ElementoInicial
                                            If CType(_miGrafo.Item(nAux - 1), clsGrafoEle).TipoBase = funCapas.TipoFormas.Puntos AndAlso CType(_miGrafo.Item(nAux - 1), clsGrafoEleNodo).TipoNodo = funGrafos.TipoNodos.Aportacion Then
                                                nArco = I
                                                nNodoIni = CONARCO(nArco, SAENT.Salida)
                                                nNodoFin = CONARCO(nArco, SAENT.Entrada)
                                                nEnlacesPend(nNodoFin, nNodoIni) -= 1
                                                bArcoLibre(I) = False
                                            End If
                                        Next
                                        ' Every arc from nPrimerAux upward is auxiliary. These are
                                        ' filled as by-products of routing and are never
                                        ' scheduled, so they are taken out of the pending counts
                                        ' here.
                                        For I = nPrimerAux To nNumArcos
                                            bArcoLibre(I) = False
                                            nNodoFin = CONARCO(I, SAENT.Entrada)
                                            nNodoIni = CONARCO(I, SAENT.Salida)
                                            nEnlacesPend(nNodoFin, nNodoIni) -= 1
                                        Next
                                        ' A node with no pending incoming link is resolved, and
                                        ' arcs leaving it become eligible for scheduling.
                                        For I = 0 To nUltimoNodo
                                            bHay = False
                                            For J = 0 To nUltimoNodo
                                                If nEnlacesPend(I, J) <> 0 Then
                                                    bHay = True
                                                    Exit For
                                                End If
                                            Next
                                            If Not bHay Then
                                                bNodoPend(I) = False
                                            End If
                                        Next

                                        ' Pending is started at Integer.MaxValue so the first pass
                                        ' can never be mistaken for a pass that made no progress.
                                        ReDim nOrdenArcos(nNumArcos)
                                        nNumOrden = 0
                                        nPendientes = Integer.MaxValue
                                        Do While nPendientes > 0
                                            bSigue = True
                                            ' Each pass visits nodes 1 to nUltimoNodo, then node
                                            ' 0, and then stops. Node 0 is therefore handled last
                                            ' in every pass.
                                            nNodo = 1
                                            Do While bSigue
                                                For k = 0 To nUltimoNodo
                                                    ' An arc into nNodo can be scheduled only when its
                                                    ' origin k is already resolved and still has a
                                                    ' pending link to nNodo.
                                                    If nEnlacesPend(nNodo, k) <> 0 AndAlso Not bNodoPend(k) Then
                                                        nNodoOrigen = k
                                                        nodoIni = _miGrafo.OrdenNodo(k)
                                                        nNodoDestino = nNodo
                                                        nodoFin = _miGrafo.OrdenNodo(nNodo)
                                                        nCond = 1
                                                        ' Because CONNUSA lists are sorted by priority, this
                                                        ' picks the highest-priority free arc from origin to
                                                        ' destination. The unbounded search relies on the
                                                        ' pending count guaranteeing such an arc exists.
                                                        Do While Not (CONARCO(CONNUSA(nNodoOrigen, nCond), SAENT.Entrada) = nNodoDestino) Or Not bArcoLibre(CONNUSA(nNodoOrigen, nCond))
                                                            nCond += 1
                                                        Loop
                                                        nArcoElegido = CONNUSA(nNodoOrigen, nCond)
                                                        miArco = _miGrafo.OrdenArco(nArcoElegido)
                                                        ' Only intakes and conductions carry their own
                                                        ' priority; any other arc type is ranked 99.
                                                        Select Case miArco.TipoArco
                                                            Case funGrafos.TipoArcos.Toma, funGrafos.TipoArcos.Conduccion
                                                                nPrioArco = miArco.Prioridad
                                                            Case Else
                                                                nPrioArco = 99
                                                        End Select
                                                        bPrioriNodo = True
                                                        bPrioriArco = True
                                                        ' Unless the destination is an inflow or evaporation
                                                        ' node, the arc waits while another source with
                                                        ' pending links to the same destination ranks
                                                        ' higher. A production source uses its Prioridad and
                                                        ' a hydroelectric plant counts as 1; other sources
                                                        ' never block.
                                                        If Not (nodoFin.TipoNodo = funGrafos.TipoNodos.Aportacion) And Not (nodoFin.TipoNodo = funGrafos.TipoNodos.Evaporacion) Then
                                                            nPrioNodo = nodoIni.Prioridad
                                                            For Each dx In _miGrafo.ListaNodos()
                                                                If dx.Orden <> k AndAlso nEnlacesPend(nNodo, dx.Orden) <> 0 Then
                                                                    If dx.soyProduccion() Then
                                                                        nPrioOtroNodo = dx.Prioridad
                                                                    ElseIf dx.TipoNodo = funGrafos.TipoNodos.Central_hidroelectrica Then
                                                                        nPrioOtroNodo = 1
                                                                    Else
                                                                        nPrioOtroNodo = nPrioNodo + 1
                                                                    End If
                                                                    If nPrioOtroNodo < nPrioNodo Then
                                                                        bPrioriNodo = False
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                        End If
                                                        ' The arc also waits while another free arc leaving
                                                        ' the same origin ranks higher. Intakes and
                                                        ' conductions use their Prioridad and river
                                                        ' conductions count as 98; other types never block.
                                                        For nCond = 1 To CONNUSA(k, 0)
                                                            nArcoK = CONNUSA(k, nCond)
                                                            If nArcoK <> nArcoElegido Then
                                                                otroArco = _miGrafo.OrdenArco(nArcoK)
                                                                If bArcoLibre(nArcoK) Then
                                                                    If otroArco.TipoArco = funGrafos.TipoArcos.Toma Or otroArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
                                                                        nPrioOtro = otroArco.Prioridad
                                                                    ElseIf otroArco.TipoArco = funGrafos.TipoArcos.Conduccion_rio Then
                                                                        nPrioOtro = 98
                                                                    Else
                                                                        nPrioOtro = nPrioArco + 1
                                                                    End If
                                                                    If nPrioOtro < nPrioArco Then
                                                                        bPrioriArco = False
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            End If
                                                        Next
                                                        ' For a conduction the node result is recomputed:
                                                        ' the arc waits if any other still-free arc ending
                                                        ' at the same destination has a lower priority
                                                        ' number.
                                                        If miArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
                                                            bPrioriNodo = True
                                                            For Each otroArco In _miGrafo.ListaArcos()
                                                                If miArco.Orden <> otroArco.Orden AndAlso miArco.TipoArco = funGrafos.TipoArcos.Conduccion AndAlso bArcoLibre(otroArco.Orden) AndAlso CONARCO(miArco.Orden, SAENT.Entrada) = CONARCO(otroArco.Orden, SAENT.Entrada) Then
                                                                    nPrioOtro = otroArco.Prioridad
                                                                    If nPrioOtro < nPrioArco Then
                                                                        bPrioriNodo = False
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                        End If
                                                        ' An arc that passes both tests is appended to the
                                                        ' order and its link is consumed. A deferred arc is
                                                        ' retried on a later pass, once the arcs that
                                                        ' outranked it have been scheduled.
                                                        If bPrioriNodo And bPrioriArco Then
                                                            nNumOrden += 1
                                                            bArcoLibre(nArcoElegido) = False
                                                            nEnlacesPend(nNodoDestino, nNodoOrigen) -= 1
                                                            nOrdenArcos(nNumOrden) = nArcoElegido
                                                        End If
                                                    End If
                                                    ' Resolution is refreshed after every origin
                                                    ' examined, so an arc scheduled earlier in the same
                                                    ' pass can unlock later nodes straight away.
                                                    For I = 0 To nUltimoNodo
                                                        bHay = False
                                                        For J = 0 To nUltimoNodo
                                                            If nEnlacesPend(I, J) <> 0 Then
                                                                bHay = True
                                                                Exit For
                                                            End If
                                                        Next
                                                        If Not bHay Then
                                                            bNodoPend(I) = False
                                                        End If
                                                    Next
                                                Next
                                                If nNodo = 0 Then
                                                    bSigue = False
                                                End If
                                                If nNodo = nUltimoNodo Then
                                                    nNodo = 0
                                                Else
                                                    nNodo += 1
                                                End If
                                            Loop
                                            ' The total of pending links is compared with the
                                            ' previous pass. A positive total that did not shrink
                                            ' means no remaining arc can ever be scheduled, which
                                            ' is reported as a cycle.
                                            nPendAnterior = nPendientes
                                            nPendientes = 0
                                            For I = 0 To nUltimoNodo
                                                For J = 0 To nUltimoNodo
                                                    nPendientes += nEnlacesPend(I, J)
                                                Next
                                            Next
                                            If nPendientes > 0 AndAlso nPendientes = nPendAnterior Then
                                                ' RTF report header with font and colour tables,
                                                ' followed by one line per remaining link naming
                                                ' giving and receiving node. The loop is left after
                                                ' the report, so the arcs already ordered are still
                                                ' simulated.
                                                sErrores = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
                                                sErrores &= "\fs17\cf1 Hay al menos un ciclo sin salida en el grafo: \par "
                                                sErrores &= "\fs17\cf6\par "
                                                For I = 0 To nUltimoNodo
                                                    For J = 0 To nUltimoNodo
                                                        If nEnlacesPend(I, J) > 0 Then
                                                            nNodoFin = I
                                                            nodoFin = _miGrafo.OrdenNodo(nNodoFin)
                                                            nNodoIni = J
                                                            nodoIni = _miGrafo.OrdenNodo(nNodoIni)
                                                            sErrores = sErrores & "\tab \pard\ql Nodo dador: " & sIniEnlace & nodoIni.Texto & sFinEnlace & " - Nodo receptor: " & sIniEnlace & nodoFin.Texto & sFinEnlace & ".\par "
                                                        End If
                                                    Next
                                                Next
                                                id = New Rectangle(10, 10, 400, 300)
                                                funGrafos.muestraNotas(sErrores, "Ciclo sin salida en el grafo", id, Nothing)
                                                MessageBox.Show("Hay un ciclo sin salida en el grafo.", "Error de cálculo")
                                                Exit Do
                                            End If
                                        Loop
                                        ' The order array is trimmed to the arcs actually
                                        ' scheduled, so the routing loop visits exactly nNumOrden
                                        ' arcs.
                                        ReDim Preserve nOrdenArcos(nNumOrden)

                                        ' Daily tables are sized to day index 365 and monthly
                                        ' tables to NMESES. Conduction cost tables are indexed by
                                        ' conduction Index and interval number.
                                        nDiasMes = 30
                                        ReDim bActiva(nNumConduc)
                                        ReDim aConducMes(nNumConduc, NMESES)
                                        ReDim nPeriodo(nNumConduc)
                                        ReDim aPotencia(nNumConduc)
                                        ReDim aPrecioEnergia(nNumConduc)
                                        ReDim aTerminoPotencia(nNumConduc, nIntervalosAno)
                                        ReDim aTerminoEnergia(nNumConduc, nIntervalosAno)
                                        ReDim aCargaNodo(nUltimoNodo, nIntervalosAno)
                                        ReDim bPeriodo(nNumConduc, 3, 12)
                                        ReDim aArcoDia(nNumArcos, 365)
                                        ReDim aArcoMes(nNumArcos, NMESES)
                                        ReDim aNodoDia(nUltimoNodo, 365)
                                        ReDim aNodoMes(nUltimoNodo, NMESES)
                                        ReDim aPotenciaDia(nNumArcos, 365)
                                        ReDim aPotenciaMes(nNumArcos, NMESES)
                                        ReDim aEnergiaDia(nNumArcos, 365)
                                        ReDim aEnergiaMes(nNumArcos, NMESES)
                                        ReDim aCargaDia(nUltimoNodo, 365)
                                        ReDim aCargaMes(nUltimoNodo, NMESES)
                                        ReDim aCalidadDia(nUltimoNodo, 365)
                                        ReDim aCalidadMes(nUltimoNodo, NMESES)
                                        ' Application.DoEvents lets a cancel pressed during
                                        ' scheduling take effect before the year loop starts.
                                        Application.DoEvents()
                                        If Not frmProgreso.CortaYa Then
                                            frmProgreso.Aviso = "empieza a correr el tiempo**************"
                                            frmProgreso.BarraAvance = 0
                                            frmProgreso.BarraRotulo = ""
                                            ' Per-step arc flows go to Temporal_PASOARCO.txt in
                                            ' the TEMP folder, and the file is overwritten on each
                                            ' run.
                                            sCadena = Environment.GetEnvironmentVariable("TEMP") & "\Temporal_PASOARCO.txt"
                                            Try
                                                Using miArchi As New IO.StreamWriter(sCadena, False)
                                                    aListaNodos = New List(Of clsGrafoEleNodo)
                                                    ' reordenaNudos fills aListaNodos, and node
                                                    ' concentrations are updated in that list's order
                                                    ' each step.
                                                    reordenaNudos(_miGrafo, aListaNodos)
                                                    ' Header row with the arc names centred in
                                                    ' 15-character columns after a 7-character first
                                                    ' column, followed by a dashed separator row that
                                                    ' uses the same widths.
                                                    sCadena = "ARCO".PadFillCenter(7)
                                                    sLinea = "Num".PadFillCenter(7)
                                                    For nAux = 1 To nNumArcos
                                                        otroArco = _miGrafo.OrdenArco(nAux)
                                                        sCadena &= otroArco.Texto.PadFillCenter(15)
                                                        sLinea = sLinea & "|" & New String("-"c, 14)
                                                    Next
                                                    miArchi.WriteLine(sCadena)
                                                    miArchi.WriteLine(sLinea & "|")
                                                    nIntervalo = 0
                                                    nDiaCurso = 0
                                                    ' Tariff mode is Variable(5). For modes 3 and 4 the
                                                    ' first three VolMax values are summed, for mode 6
                                                    ' all six, and otherwise VolMax(0) alone is used.
                                                    ' The sum times Variable(4), divided by 8760 hours,
                                                    ' gives an hourly power term. VolMax 10, 20, 30 with
                                                    ' Variable(4) = 2 gives 60 × 2 / 8760 ≈ 0.0137.
                                                    For nCond = 1 To nNumConduc
                                                        miArco = aCONDUC(nCond)
                                                        ' Without a tariff mode, Variable(10) is kept as a
                                                        ' factor later multiplied by each step's flow.
                                                        If miArco.Variable(5) > 0 Then
                                                            Select Case miArco.Variable(5)
                                                                Case 3, 4
                                                                    aPotencia(nCond) = 0
                                                                    For J = 1 To 3
                                                                        aPotencia(nCond) += Math.Round(miArco.VolMax(J - 1), 6)
                                                                    Next
                                                                    aPotencia(nCond) = aPotencia(nCond) * miArco.Variable(4) / 8760
                                                                Case 6
                                                                    aPotencia(nCond) = 0
                                                                    For J = 1 To 6
                                                                        aPotencia(nCond) += Math.Round(miArco.VolMax(J - 1), 6)
                                                                    Next
                                                                    aPotencia(nCond) = aPotencia(nCond) * miArco.Variable(4) / 8760
                                                                Case Else
                                                                    aPotencia(nCond) = miArco.Variable(4) * Math.Round(miArco.VolMax(0), 6)
                                                                    aPotencia(nCond) = aPotencia(nCond) / 8760
                                                            End Select
                                                        Else
                                                            aPotencia(nCond) = miArco.Variable(10)
                                                        End If
                                                    Next

                                                    ' The run starts in the month of FechaInicio. The
                                                    ' leap-year flag is taken once from the start year.
                                                    dFecha = _miGrafo.FechaInicio
                                                    bBisiesto = Date.IsLeapYear(dFecha.Year)
                                                    For nMes = 1 To NMESES
                                                        nDiasMes = Date.DaysInMonth(dFecha.Year, dFecha.Month)
                                                        ' February is always given 28 days, so NMESES = 12
                                                        ' gives 365 simulated days, matching the progress
                                                        ' text and the 365-day tables.
                                                        If dFecha.Month = 2 Then
                                                            nDiasMes = 28
                                                        End If
                                                        ' Count of days in the month that had a quality
                                                        ' value, reset for each month and used for the
                                                        ' monthly average.
                                                        ReDim nDiasCalidad(nUltimoNodo)
                                                        For nDia = 1 To nDiasMes
                                                            nDiaCurso += 1
                                                            Application.DoEvents()
                                                            ' Cancelling exits the Try at once. The result then
                                                            ' stays Nothing because CortaYa is set.
                                                            If frmProgreso.CortaYa Then
                                                                Exit Try
                                                            End If
                                                            frmProgreso.Aviso = nDiaCurso.ToString() & " de 365 días"
                                                            ' Progress is the share of 365 days elapsed; day 73
                                                            ' shows 20 %.
                                                            nPorcen = CInt(100 * (nDiaCurso / 365))
                                                            frmProgreso.BarraAvance = nPorcen
                                                            frmProgreso.BarraRotulo = nPorcen.ToString() & " %"
                                                            nPasosDia = 0
                                                            ReDim nPasosCalidad(nUltimoNodo)
                                                            ' Each hour, a conduction with a tariff mode looks
                                                            ' up its period. TARPER's row is the day of the year
                                                            ' and its column the tariff family, and the hour
                                                            ' picks the period from DOSPER, TRESPA0, TRESPA1 or
                                                            ' SEISPER. The energy price is Variable(3) times the
                                                            ' rounded VolMin entry for that period.
                                                            For nHora = 0 To 23
                                                                For nCond = 1 To nNumConduc
                                                                    miArco = aCONDUC(nCond)
                                                                    If miArco.Variable(5) > 0 Then
                                                                        Select Case miArco.Variable(5)
                                                                            Case 1
                                                                                nPeriodo(nCond) = 1
                                                                            Case 2
                                                                                nPeriodoTar = TARPER(nDiaCurso - 1, 0)
                                                                                nPeriodo(nCond) = DOSPER(nHora, nPeriodoTar - 1)
                                                                            Case 3
                                                                                nPeriodoTar = TARPER(nDiaCurso - 1, 1)
                                                                                nPeriodo(nCond) = TRESPA0(nHora, nPeriodoTar - 1)
                                                                            Case 4
                                                                                nPeriodoTar = TARPER(nDiaCurso - 1, 2)
                                                                                nPeriodo(nCond) = TRESPA1(nHora, nPeriodoTar - 1)
                                                                            Case Else
                                                                                nPeriodoTar = TARPER(nDiaCurso - 1, 3)
                                                                                nPeriodo(nCond) = SEISPER(nHora, nPeriodoTar - 1)
                                                                        End Select
                                                                        aPrecioEnergia(nCond) = miArco.Variable(3) * Math.Round(miArco.VolMin(nPeriodo(nCond) - 1), 6)
                                                                    End If
                                                                Next
                                                                ' The inner loop runs 60/INTER times per hour: with
                                                                ' INTER = 15 the minutes 15, 30, 45 and 60 give four
                                                                ' steps. nIntervalo numbers steps across the year
                                                                ' and nPasosDia within the day.
                                                                For nMinuto = INTER To 60 Step INTER
                                                                    nIntervalo += 1
                                                                    nPasosDia += 1
                                                                    sCadena = nIntervalo.ToString().PadFillRight(7)
                                                                    ' Remaining demand is reset each step to the
                                                                    ' tabulated volume for this month and hour, and
                                                                    ' intakes subtract from it as they deliver.
                                                                    For I = 1 To aDemanda.GetUpperBound(0)
                                                                        aDemanda(I) = aDemandaHora(I, nMes, nHora)
                                                                    Next
                                                                    ' Arc flows are reset to zero for every step, since
                                                                    ' each interval's routing starts from nothing.
                                                                    ReDim aCaudalArco(nNumArcos)
                                                                    ' The series row is the day number. With INTER = 15,
                                                                    ' intervals 1–96 read day 1 and interval 97 reads
                                                                    ' day 2. In a leap year, days after 59 read one row
                                                                    ' further on, so day 60 of the run uses series day
                                                                    ' 61.
                                                                    nDiaSerie = CInt(Math.Ceiling(nIntervalo * INTER / 1440))
                                                                    If bBisiesto And nDiaSerie > 59 Then
                                                                        nDiaSerie += 1
                                                                    End If

                                                                    For J = 1 To aAPORT.GetUpperBound(0)
                                                                        dx = aAPORT(J)
                                                                        I = dx.ColumnaAportDeman
                                                                        nArco = CONNUSA(dx.Orden, 1)
                                                                        nNodoIni = CONARCO(nArco, SAENT.Salida)
                                                                        nNodoFin = CONARCO(nArco, SAENT.Entrada)
                                                                        nodoFin = _miGrafo.OrdenNodo(nNodoFin)
                                                                        ' Conversion of the series value to volume per step.
                                                                        ' For mm the value is multiplied by the
                                                                        ' destination's Variable(5) and by 1000, then by
                                                                        ' INTER/1440. For l/s it is × 60 × INTER / 1000, so
                                                                        ' 10 l/s with INTER = 15 gives 9. For m3/h it is ×
                                                                        ' INTER/60, and for m3/dia × INTER/1440.
                                                                        If nUnidad(I) = 1 Then
                                                                            dDisponible = aSeries(nDiaSerie, I) * nodoFin.Variable(5) * 1000.0F * INTER / 1440.0F
                                                                        ElseIf nUnidad(I) = 2 Then
                                                                            dDisponible = aSeries(nDiaSerie, I) * INTER * 60.0F / 1000.0F
                                                                        ElseIf nUnidad(I) = 3 Then
                                                                            dDisponible = aSeries(nDiaSerie, I) * INTER / 60.0F
                                                                        Else
                                                                            dDisponible = aSeries(nDiaSerie, I) * INTER / 1440.0F
                                                                        End If
                                                                        ' A storage destination (aquifer, dam, reservoir or
                                                                        ' chamber) is capped at its capacity, taken from
                                                                        ' VOLACU for an aquifer and from Variable(4)
                                                                        ' otherwise. Any other destination takes the full
                                                                        ' inflow.
                                                                        If nodoFin.TipoNodo = funGrafos.TipoNodos.Acuifero Or nodoFin.TipoNodo = funGrafos.TipoNodos.Presa Or nodoFin.TipoNodo = funGrafos.TipoNodos.Deposito Or nodoFin.TipoNodo = funGrafos.TipoNodos.Arqueta Then
                                                                            If nodoFin.TipoNodo = funGrafos.TipoNodos.Acuifero Then
                                                                                dNeto = VOLACU(nodoFin.Variable(2), nodoFin.Variable(4), nodoFin.Variable(5), nodoFin.Variable(1))
                                                                            Else
                                                                                dNeto = nodoFin.Variable(4)
                                                                            End If
                                                                            If aVolNodo(nNodoFin) + dDisponible >= dNeto Then
                                                                                aVolNodo(nNodoFin) = dNeto
                                                                            Else
                                                                                aVolNodo(nNodoFin) += dDisponible
                                                                            End If
                                                                        Else
                                                                            aVolNodo(nNodoFin) += dDisponible
                                                                        End If
                                                                        ' The inflow arc records the full inflow and is
                                                                        ' marked used. The inflow node's load for this
                                                                        ' interval is that volume times its Variable(7).
                                                                        aCaudalArco(nArco) += dDisponible
                                                                        bArcoLibre(nArco) = False
                                                                        aCargaNodo(dx.Orden, nIntervalo) = CSng(dDisponible * dx.Variable(7))
                                                                    Next

                                                                    ' Arcs are routed in the scheduled order. Each one
                                                                    ' sees its origin's volume as it stands after the
                                                                    ' arcs routed before it.
                                                                    For nOrden = 1 To nNumOrden
                                                                        nArco = nOrdenArcos(nOrden)
                                                                        nNodoDestino = CONARCO(nArco, SAENT.Entrada)
                                                                        nodoFin = _miGrafo.OrdenNodo(nNodoDestino)
                                                                        nNodoOrigen = CONARCO(nArco, SAENT.Salida)
                                                                        nodoIni = _miGrafo.OrdenNodo(nNodoOrigen)
                                                                        miArco = _miGrafo.OrdenArco(nArco)
                                                                        dDisponible = aVolNodo(nNodoOrigen)
                                                                        fPerdida = miArco.Variable(1)
                                                                        ' An intake feeding a demand node is sized to the
                                                                        ' remaining demand, grossed up for the arc's loss
                                                                        ' fraction Variable(1), so that the net delivered
                                                                        ' covers the demand.
                                                                        If (nodoFin.TipoNodo = funGrafos.TipoNodos.Demanda_urbana Or nodoFin.TipoNodo = funGrafos.TipoNodos.Demanda) And miArco.TipoArco = funGrafos.TipoArcos.Toma Then
                                                                            nDemandaIdx = CInt(nodoFin.VariableAux(0))
                                                                            ' Demand 9 with loss 0.1 asks for 10. If ALMACEN
                                                                            ' grants all of it, 1 goes through the auxiliary arc
                                                                            ' as loss and 9 reaches the demand.
                                                                            dCaudal = aDemanda(nDemandaIdx) / (1.0F - fPerdida)
                                                                            fReserva = 0.0F
                                                                            ' ALMACEN receives the origin volume, the arc, a
                                                                            ' zero reserve and the gross request, and its result
                                                                            ' is the volume actually taken. The net part moves
                                                                            ' along the intake and the loss part along the
                                                                            ' intake's auxiliary arc, both updating volumes and
                                                                            ' arc flows.
                                                                            dCaudal = ALMACEN(dDisponible, miArco, fReserva, dCaudal)
                                                                            nPos = _miGrafo.buscaArcoAux(miArco).Orden
                                                                            nArcoAux = nPos
                                                                            dPerdido = dCaudal * fPerdida
                                                                            dNeto = dCaudal - dPerdido
                                                                            nNodoIni = CONARCO(nArco, SAENT.Salida)
                                                                            nNodoFin = CONARCO(nArco, SAENT.Entrada)
                                                                            nNodoIniAux = CONARCO(nArcoAux, SAENT.Salida)
                                                                            nNodoFinAux = CONARCO(nArcoAux, SAENT.Entrada)
                                                                            aVolNodo(nNodoIni) -= dNeto
                                                                            aVolNodo(nNodoFin) += dNeto
                                                                            aVolNodo(nNodoIniAux) -= dPerdido
                                                                            aVolNodo(nNodoFinAux) += dPerdido
                                                                            aDemanda(nDemandaIdx) -= CSng(dNeto)
                                                                            aCaudalArco(nArco) += dNeto
                                                                            aCaudalArco(nArcoAux) += dPerdido
                                                                        End If
                                                                        ' A conduction into a production node moves a
                                                                        ' computed volume. Its maximum is Variable(2), or
                                                                        ' the gravity flow when Variable(2) is -9999, and
                                                                        ' the same rules apply whatever the origin type.
                                                                        If nodoFin.soyProduccion() And miArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
                                                                            nCond = miArco.Index
                                                                            fCaudalMax = If(miArco.Variable(2) = -9999.0F, aCaudalGrav(nCond), miArco.Variable(2))
                                                                            ' The maximum is treated as a rate per hour and
                                                                            ' scaled to one step. 120 with INTER = 15 gives 30,
                                                                            ' and an inactive arc gets 0.
                                                                            fCaudalMax = If(miArco.bActivo, fCaudalMax * INTER / 60.0F, 0.0F)
                                                                            ' A conduction with conditions follows its on/off
                                                                            ' state. A zero-capacity arc is switched off first,
                                                                            ' so the start rule below cannot turn it on.
                                                                            If miArco.misCondiciones.Count > 0 Then
                                                                                If Math.Abs(fCaudalMax) < 0.0001 Then
                                                                                    bActiva(nCond) = False
                                                                                End If
                                                                                bHayTipo3 = False
                                                                                For Each laCond In miArco.misCondiciones
                                                                                    If laCond.nTipo = 3 Or laCond.nTipo = 13 Then
                                                                                        bHayTipo3 = True
                                                                                        Exit For
                                                                                    End If
                                                                                Next
                                                                                ' "y" results default to True and "o" results to
                                                                                ' False, sized for three conditions of each kind. An
                                                                                ' expression with fewer terms is unaffected by the
                                                                                ' unused slots after trimming.
                                                                                ReDim bCondY(3)
                                                                                ReDim bCondO(3)
                                                                                For J = 1 To 3
                                                                                    bCondY(J) = True
                                                                                    bCondO(J) = False
                                                                                Next
                                                                                nModo = 0
                                                                                ' The alternative stop expression (mode 1) applies
                                                                                ' only in the highest period of the tariff: period 6
                                                                                ' of mode 6, 3 of modes 3 and 4, or 2 of mode 2.
                                                                                ' Only type 3 and 13 conditions are then evaluated
                                                                                ' as stop terms instead of types 2 and 12.
                                                                                If bHayTipo3 Then
                                                                                    If (miArco.Variable(5) = 6 And nPeriodo(nCond) = 6) OrElse _
                                                                                       (miArco.Variable(5) = 4 And nPeriodo(nCond) = 3) OrElse _
                                                                                       (miArco.Variable(5) = 3 And nPeriodo(nCond) = 3) OrElse _
                                                                                       (miArco.Variable(5) = 2 And nPeriodo(nCond) = 2) Then
                                                                                        nModo = 1
                                                                                    End If
                                                                                End If
                                                                                J = 0
                                                                                I = 0
                                                                                nPos = 0
                                                                                ' Conditions below type 10 test the current volume
                                                                                ' of the element at index nDepo - 1. Types 11 to 13
                                                                                ' read another conduction's bActiva state, where
                                                                                ' nCondi 11 means "is on" and anything else "is
                                                                                ' off". Results fill the arrays in list order.
                                                                                For Each laCond In miArco.misCondiciones
                                                                                    If laCond.nTipo < 10 Then
                                                                                        dx = CType(_miGrafo.Item(laCond.nDepo - 1), clsGrafoEleNodo)
                                                                                        dVolumen = aVolNodo(dx.Orden)
                                                                                        If laCond.nTipo = 1 Then
                                                                                            J += 1
                                                                                            bCondY(J) = laCond.evaluaCondicion(dVolumen)
                                                                                        End If
                                                                                        If nModo = 0 Then
                                                                                            If laCond.nTipo = 2 Then
                                                                                                I += 1
                                                                                                bCondO(I) = laCond.evaluaCondicion(dVolumen)
                                                                                            End If
                                                                                        ElseIf laCond.nTipo = 3 Then
                                                                                            nPos += 1
                                                                                            bCondO(nPos) = laCond.evaluaCondicion(dVolumen)
                                                                                        End If
                                                                                    Else
                                                                                        otroArco = CType(_miGrafo.Item(laCond.nDepo - 1), clsGrafoEleArco)
                                                                                        If laCond.nTipo = 11 Then
                                                                                            J += 1
                                                                                            If laCond.nCondi = 11 Then
                                                                                                bCondY(J) = bActiva(otroArco.Index)
                                                                                            Else
                                                                                                bCondY(J) = Not bActiva(otroArco.Index)
                                                                                            End If
                                                                                        End If
                                                                                        If nModo = 0 Then
                                                                                            If laCond.nTipo = 12 Then
                                                                                                I += 1
                                                                                                If laCond.nCondi = 11 Then
                                                                                                    bCondO(I) = bActiva(otroArco.Index)
                                                                                                Else
                                                                                                    bCondO(I) = Not bActiva(otroArco.Index)
                                                                                                End If
                                                                                            End If
                                                                                        ElseIf laCond.nTipo = 13 Then
                                                                                            nPos += 1
                                                                                            If laCond.nCondi = 11 Then
                                                                                                bCondO(nPos) = bActiva(otroArco.Index)
                                                                                            Else
                                                                                                bCondO(nPos) = Not bActiva(otroArco.Index)
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next
                                                                                ' The arrays are trimmed to the counts found. The
                                                                                ' stop array takes the larger of the two stop
                                                                                ' counts, since only one of them is filled in a
                                                                                ' given mode.
                                                                                ReDim Preserve bCondY(J)
                                                                                nPos = funGene.funMates.fMax(I, nPos)
                                                                                ReDim Preserve bCondO(nPos)
                                                                                ' A true start expression switches the arc on when
                                                                                ' it has capacity. A true stop expression then
                                                                                ' switches it off, so stop wins when both hold. With
                                                                                ' neither true, the previous state is kept.
                                                                                If BoolAnal(miArco.sExpreBool(1), bCondY) AndAlso Math.Abs(fCaudalMax) >= 0.0001 Then
                                                                                    bActiva(nCond) = True
                                                                                End If
                                                                                If nModo = 0 Then
                                                                                    If BoolAnal(miArco.sExpreBool(2), bCondO) Then
                                                                                        bActiva(nCond) = False
                                                                                    End If
                                                                                ElseIf BoolAnal(miArco.sExpreBool(3), bCondO) Then
                                                                                    bActiva(nCond) = False
                                                                                End If
                                                                                ' An active arc tries to move its full maximum. A
                                                                                ' dam, reservoir or chamber destination may lower
                                                                                ' that so the net volume after loss does not exceed
                                                                                ' capacity Variable(4).
                                                                                dPerdido = 0
                                                                                If bActiva(nCond) Then
                                                                                    dPerdido = fCaudalMax
                                                                                    If nodoFin.TipoNodo = funGrafos.TipoNodos.Presa Or nodoFin.TipoNodo = funGrafos.TipoNodos.Deposito Or nodoFin.TipoNodo = funGrafos.TipoNodos.Arqueta Then
                                                                                        dMaxPosible = dPerdido
                                                                                        ' Capacity 100, volume 95, maximum 10 and loss 0.2
                                                                                        ' give 95 + 8 > 100, so the take becomes (100 − 95)
                                                                                        ' / 0.8 = 6.25, of which 5 arrives. With loss 0.5,
                                                                                        ' 95 + 5 is not over 100 and the full 10 is kept.
                                                                                        If aVolNodo(nNodoDestino) + fCaudalMax * (1.0F - fPerdida) > nodoFin.Variable(4) Then
                                                                                            dMaxPosible = (nodoFin.Variable(4) - aVolNodo(nNodoDestino)) / (1.0F - fPerdida)
                                                                                        End If
                                                                                        If dMaxPosible < dPerdido Then
                                                                                            dPerdido = dMaxPosible
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                                ' An arc that could not move its full maximum is
                                                                                ' switched off. It must then meet its start
                                                                                ' expression again to resume.
                                                                                If dPerdido < fCaudalMax Then
                                                                                    bActiva(nCond) = False
                                                                                End If
                                                                                dCaudal = dPerdido
                                                                            ElseIf nodoIni.TipoNodo = funGrafos.TipoNodos.Demanda Or nodoIni.TipoNodo = funGrafos.TipoNodos.Demanda_urbana Or nodoIni.TipoNodo = funGrafos.TipoNodos.Nodo Or nodoIni.TipoNodo = funGrafos.TipoNodos.Valvula Then
                                                                                dCaudal = dDisponible
                                                                            ElseIf nodoIni.TipoNodo = funGrafos.TipoNodos.Presa Or nodoIni.TipoNodo = funGrafos.TipoNodos.Deposito Or nodoIni.TipoNodo = funGrafos.TipoNodos.Arqueta Or nodoIni.TipoNodo = funGrafos.TipoNodos.Acuifero Then
                                                                                dCaudal = fCaudalMax
                                                                            ElseIf nodoIni.TipoNodo = funGrafos.TipoNodos.Depuradora Or nodoIni.TipoNodo = funGrafos.TipoNodos.Planta_tratamiento Then
                                                                                ' A treatment origin asks for the maximum times (2 −
                                                                                ' Variable(1)). With Variable(1) = 0.8 and maximum
                                                                                ' 10 the request is 12.
                                                                                dCaudal = fCaudalMax * (2.0F - nodoIni.Variable(1))
                                                                            End If
                                                                            nPos = _miGrafo.buscaArcoAux(miArco).Orden
                                                                            nArcoAux = nPos
                                                                            fRendimiento = 1.0F
                                                                            nArcoDepu = 0
                                                                            If nodoIni.TipoNodo = funGrafos.TipoNodos.Depuradora Or nodoIni.TipoNodo = funGrafos.TipoNodos.Planta_tratamiento Then
                                                                                nPos = _miGrafo.buscaArcoAux(nodoIni).Orden
                                                                                nArcoDepu = nPos
                                                                                fRendimiento = nodoIni.Variable(1)
                                                                            End If
                                                                            ' The take is the smaller of request and available
                                                                            ' volume. The treated share (1 − Variable(1) of a
                                                                            ' treatment origin) leaves by the plant's auxiliary
                                                                            ' arc, the loss fraction of the rest by the
                                                                            ' conduction's auxiliary arc, and the remainder is
                                                                            ' net. Take 80 with 0.8 and loss 0.1 gives 16
                                                                            ' treated, 6.4 lost and 57.6 net.
                                                                            dTomado = funGene.funMates.fMin(dCaudal, dDisponible)
                                                                            dTratado = dTomado * (1.0F - fRendimiento)
                                                                            dPerdido = (dTomado - dTratado) * fPerdida
                                                                            dNeto = dTomado - dTratado - dPerdido
                                                                            nNodoIni = CONARCO(nArco, SAENT.Salida)
                                                                            nNodoFin = CONARCO(nArco, SAENT.Entrada)
                                                                            nNodoIniAux = CONARCO(nArcoAux, SAENT.Salida)
                                                                            nNodoFinAux = CONARCO(nArcoAux, SAENT.Entrada)
                                                                            ' For origins other than treatment plants,
                                                                            ' fRendimiento stays 1, so the treated share is 0
                                                                            ' and no plant arc is touched.
                                                                            If nArcoDepu > 0 Then
                                                                                nNodoIniDepu = CONARCO(nArcoDepu, SAENT.Salida)
                                                                                nNodoFinDepu = CONARCO(nArcoDepu, SAENT.Entrada)
                                                                            End If
                                                                            aVolNodo(nNodoIni) -= dNeto
                                                                            aVolNodo(nNodoFin) += dNeto
                                                                            aVolNodo(nNodoIniAux) -= dPerdido
                                                                            aVolNodo(nNodoFinAux) += dPerdido
                                                                            If nArcoDepu > 0 Then
                                                                                aVolNodo(nNodoIniDepu) -= dTratado
                                                                                aVolNodo(nNodoFinDepu) += dTratado
                                                                            End If
                                                                            aCaudalArco(nArco) += dNeto
                                                                            aCaudalArco(nArcoAux) += dPerdido
                                                                            If nArcoDepu > 0 Then
                                                                                aCaudalArco(nArcoDepu) += dTratado
                                                                            End If
                                                                        End If
                                                                        ' A mandatory conduction from a dam, reservoir or
                                                                        ' chamber carries only the volume above capacity
                                                                        ' Variable(4). 120 held against capacity 100 sends
                                                                        ' 20, and at or below capacity nothing moves.
                                                                        If (nodoIni.TipoNodo = funGrafos.TipoNodos.Presa Or nodoIni.TipoNodo = funGrafos.TipoNodos.Deposito Or nodoIni.TipoNodo = funGrafos.TipoNodos.Arqueta) And miArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria Then
                                                                            If dDisponible > nodoIni.Variable(4) Then
                                                                                dDisponible -= nodoIni.Variable(4)
                                                                            Else
                                                                                dDisponible = 0
                                                                            End If
                                                                            nNodoIni = CONARCO(nArco, SAENT.Salida)
                                                                            nNodoFin = CONARCO(nArco, SAENT.Entrada)
                                                                            dNeto = dDisponible
                                                                            aVolNodo(nNodoIni) -= dNeto
                                                                            aVolNodo(nNodoFin) += dNeto
                                                                            aCaudalArco(nArco) += dNeto
                                                                        End If
                                                                    Next

                                                                    ' Transit nodes in aNODOS may not keep water. For
                                                                    ' any holding more than 0.001, each incoming arc and
                                                                    ' its auxiliary arc give back the share not matched
                                                                    ' by outflow, and the volume returns to their
                                                                    ' origins. Passes repeat because a returned volume
                                                                    ' can land on another transit node.
                                                                    bHay = True
                                                                    nAux = 0
                                                                    Do While bHay
                                                                        bHay = False
                                                                        For nCond = 1 To aNODOS.GetUpperBound(0)
                                                                            dx = aNODOS(nCond)
                                                                            I = dx.Orden
                                                                            If aVolNodo(I) > 0.001 Then
                                                                                bHay = True
                                                                                dSalida = 0
                                                                                For J = 1 To CONNUSA(I, 0)
                                                                                    dSalida += aCaudalArco(CONNUSA(I, J))
                                                                                Next
                                                                                ' The kept fraction is outflow / (outflow +
                                                                                ' leftover). Inflow 10 with outflows 6 leaves 4, so
                                                                                ' the fraction is 0.6 and 0.4 of each incoming arc's
                                                                                ' flow, here 4, goes back.
                                                                                dTotal = dSalida + aVolNodo(I)
                                                                                If dTotal <> 0 Then
                                                                                    dFraccion = dSalida / dTotal
                                                                                    For J = 1 To CONNUEN(I, 0)
                                                                                        nArco = CONNUEN(I, J)
                                                                                        miArco = _miGrafo.OrdenArco(nArco)
                                                                                        otroArco = _miGrafo.buscaArcoAux(miArco)
                                                                                        If otroArco IsNot Nothing Then
                                                                                            nArcoAux = otroArco.Orden
                                                                                            dRetorno = (1 - dFraccion) * aCaudalArco(nArco)
                                                                                            dRetornoAux = (1 - dFraccion) * aCaudalArco(nArcoAux)
                                                                                            aCaudalArco(nArco) -= dRetorno
                                                                                            aCaudalArco(nArcoAux) -= dRetornoAux
                                                                                            aVolNodo(CONARCO(nArco, SAENT.Entrada)) -= CSng(dRetorno)
                                                                                            aVolNodo(CONARCO(nArcoAux, SAENT.Entrada)) -= CSng(dRetornoAux)
                                                                                            aVolNodo(CONARCO(nArco, SAENT.Salida)) += CSng(dRetorno)
                                                                                            aVolNodo(CONARCO(nArcoAux, SAENT.Salida)) += CSng(dRetornoAux)
                                                                                        End If
                                                                                    Next
                                                                                End If
                                                                            End If
                                                                        Next
                                                                        ' After 101 passes without every transit node
                                                                        ' emptying, the names of nodes still holding water
                                                                        ' are shown, the run is marked cancelled and the Try
                                                                        ' is left, so no result is returned.
                                                                        nAux += 1
                                                                        If nAux > 100 Then
                                                                            sErrores = "Alguno de los nodos no se vacían:"
                                                                            For nCond = 1 To aNODOS.GetUpperBound(0)
                                                                                dx = aNODOS(nCond)
                                                                                I = dx.Orden
                                                                                If aVolNodo(I) > 0.001 Then
                                                                                    sErrores = sErrores & vbCrLf & dx.Texto
                                                                                End If
                                                                            Next
                                                                            MessageBox.Show(sErrores, funGene.funDeclara.APLI_GENE_AVISO36, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                                                                            frmProgreso.CortaYa = True
                                                                            Exit Try
                                                                        End If
                                                                    Loop

                                                                    ' Each arc's step flow is added to its day and month
                                                                    ' totals and appended to the file line. Conduction
                                                                    ' columns are prefixed with the current tariff
                                                                    ' period.
                                                                    For nAux = 1 To nNumArcos
                                                                        aArcoDia(nAux, nDiaCurso) += aCaudalArco(nAux)
                                                                        aArcoMes(nAux, nMes) += aCaudalArco(nAux)
                                                                        miArco = _miGrafo.OrdenArco(nAux)
                                                                        If miArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
                                                                            sLinea = " " & nPeriodo(miArco.Index).ToString() & " " & Format(Math.Round(aCaudalArco(nAux), 3), "#,##0.000").PadFillRight(12)
                                                                        Else
                                                                            sLinea = Format(Math.Round(aCaudalArco(nAux), 3), "#,##0.000").PadFillRight(15)
                                                                        End If
                                                                        sCadena &= sLinea
                                                                    Next

                                                                    ' Per-conduction cost terms for the step use the
                                                                    ' combined flow of the conduction and its auxiliary
                                                                    ' arc.
                                                                    For J = 1 To nNumConduc
                                                                        miArco = aCONDUC(J)
                                                                        nArco = miArco.Orden
                                                                        nNodoDestino = CONARCO(nArco, SAENT.Entrada)
                                                                        nodoFin = _miGrafo.OrdenNodo(nNodoDestino)
                                                                        nNodoOrigen = CONARCO(nArco, SAENT.Salida)
                                                                        nodoIni = _miGrafo.OrdenNodo(nNodoOrigen)
                                                                        nPos = _miGrafo.buscaArcoAux(miArco).Orden
                                                                        nArcoAux = nPos
                                                                        dSalida = aCaudalArco(nArco) + aCaudalArco(nArcoAux)
                                                                        nCond = miArco.Index
                                                                        ' With a tariff mode, the power term accrues at the
                                                                        ' hourly power × INTER/60 whether or not water
                                                                        ' moves. The energy term is flow / Variable(2) × the
                                                                        ' period price, and is zero when Variable(2) is
                                                                        ' -9999 or not positive.
                                                                        If miArco.Variable(5) > 0 Then
                                                                            aTerminoPotencia(nCond, nIntervalo) = aPotencia(nCond) * INTER / 60
                                                                            ' Mode 3 marks the period for the month only when
                                                                            ' water flowed; mode 4 marks it every step.
                                                                            If (dSalida <> 0 AndAlso miArco.Variable(5) = 3) Or miArco.Variable(5) = 4 Then
                                                                                bPeriodo(nCond, nPeriodo(nCond), nMes) = True
                                                                            End If
                                                                            If Not (miArco.Variable(2) = -9999.0F) And miArco.Variable(2) > 0 Then
                                                                                fFactor = CSng(dSalida / miArco.Variable(2))
                                                                                aTerminoEnergia(nCond, nIntervalo) = fFactor * aPrecioEnergia(nCond)
                                                                            Else
                                                                                aTerminoEnergia(nCond, nIntervalo) = 0
                                                                            End If
                                                                        Else
                                                                            ' Without a tariff mode, the whole cost is flow
                                                                            ' times the Variable(10) factor and no energy term
                                                                            ' is kept.
                                                                            aTerminoPotencia(nCond, nIntervalo) = dSalida * aPotencia(nCond)
                                                                            aTerminoEnergia(nCond, nIntervalo) = 0
                                                                        End If
                                                                        ' An aquifer origin's load for the step is its
                                                                        ' Variable(7) times the volume drawn by this
                                                                        ' conduction.
                                                                        If nodoIni.TipoNodo = funGrafos.TipoNodos.Acuifero Then
                                                                            aCargaNodo(nNodoOrigen, nIntervalo) = CSng(nodoIni.Variable(7) * dSalida)
                                                                        End If
                                                                        aPotenciaDia(nCond, nDiaCurso) += aTerminoPotencia(nCond, nIntervalo)
                                                                        aEnergiaDia(nCond, nDiaCurso) += aTerminoEnergia(nCond, nIntervalo)
                                                                        aEnergiaMes(nCond, nMes) += aTerminoEnergia(nCond, nIntervalo)
                                                                    Next

                                                                    ' Concentrations are mixed per node in the
                                                                    ' reordenaNudos order, so a node reads the values of
                                                                    ' upstream nodes already updated in this step when
                                                                    ' they come earlier in the list.
                                                                    For Each dx In aListaNodos
                                                                        I = dx.Orden
                                                                        dMasaEntra = 0
                                                                        dEntra = 0
                                                                        If Not (dx.TipoNodo = funGrafos.TipoNodos.Depuradora) And Not (dx.TipoNodo = funGrafos.TipoNodos.Planta_tratamiento) Then
                                                                            For J = 1 To CONNUEN(I, 0)
                                                                                nArcoK = CONNUEN(I, J)
                                                                                dConc = aCalidad(CONARCO(nArcoK, SAENT.Salida))
                                                                                nodoIni = _miGrafo.OrdenNodo(CONARCO(nArcoK, SAENT.Salida))
                                                                                miArco = _miGrafo.OrdenArco(nArcoK)
                                                                                ' Water leaving a treatment node through a mandatory
                                                                                ' conduction has its concentration rescaled by the
                                                                                ' plant's Variable(1) and Variable(5). Concentration
                                                                                ' 2 with 0.8 and 0.5 becomes 2 / 0.2 × (2 − 0.8) =
                                                                                ' 12.
                                                                                If (nodoIni.TipoNodo = funGrafos.TipoNodos.Depuradora Or nodoIni.TipoNodo = funGrafos.TipoNodos.Planta_tratamiento) And miArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria Then
                                                                                    dConc = dConc / (1.0F - nodoIni.Variable(1)) * (1.0F / (1.0F - nodoIni.Variable(5)) - nodoIni.Variable(1))
                                                                                End If
                                                                                dMasaEntra += aCaudalArco(nArcoK) * dConc
                                                                                dEntra += aCaudalArco(nArcoK)
                                                                            Next
                                                                            ' Storage nodes mix inflow with what they held
                                                                            ' before the step, rebuilt as current volume −
                                                                            ' inflow + outflow. 40 now, with 10 in at 10 and 20
                                                                            ' out, means 50 before; at 4 that is 200 of mass,
                                                                            ' giving (100 + 200) / 60 = 5.
                                                                            If dx.TipoNodo = funGrafos.TipoNodos.Aportacion Or dx.TipoNodo = funGrafos.TipoNodos.Acuifero Or dx.TipoNodo = funGrafos.TipoNodos.Presa Or dx.TipoNodo = funGrafos.TipoNodos.Deposito Or dx.TipoNodo = funGrafos.TipoNodos.Arqueta Then
                                                                                dSale = 0
                                                                                For J = 1 To CONNUSA(I, 0)
                                                                                    nArcoK = CONNUSA(I, J)
                                                                                    dSale += aCaudalArco(nArcoK)
                                                                                Next
                                                                                dVolAnterior = aVolNodo(I) - dEntra + dSale
                                                                                dMasa = dVolAnterior * aCalidad(I)
                                                                                If dVolAnterior + dEntra <> 0 Then
                                                                                    aCalidad(I) = (dMasaEntra + dMasa) / (dVolAnterior + dEntra)
                                                                                End If
                                                                            ElseIf dEntra <> 0 Then
                                                                                aCalidad(I) = CSng(dMasaEntra / dEntra)
                                                                            Else
                                                                                aCalidad(I) = -9999
                                                                            End If
                                                                        Else
                                                                            ' Treatment nodes take the flow-weighted inflow
                                                                            ' concentration reduced by their removal fraction
                                                                            ' Variable(5); with no inflow they get -9999.
                                                                            For J = 1 To CONNUEN(I, 0)
                                                                                nArcoK = CONNUEN(I, J)
                                                                                dMasaEntra += aCaudalArco(nArcoK) * aCalidad(CONARCO(nArcoK, SAENT.Salida))
                                                                                dEntra += aCaudalArco(nArcoK)
                                                                            Next
                                                                            If dEntra <> 0 Then
                                                                                aCalidad(I) = CSng(dMasaEntra * (1.0F - dx.Variable(5)) / dEntra)
                                                                            Else
                                                                                aCalidad(I) = -9999
                                                                            End If
                                                                        End If
                                                                        ' Loads are summed for every step. Concentrations
                                                                        ' are summed only for steps with a value, and those
                                                                        ' steps are counted per node.
                                                                        aCargaDia(I, nDiaCurso) += aCargaNodo(I, nIntervalo)
                                                                        If aCalidad(I) <> -9999 Then
                                                                            aCalidadDia(I, nDiaCurso) += CSng(aCalidad(I))
                                                                            nPasosCalidad(I) += 1
                                                                        End If
                                                                    Next
                                                                    miArchi.WriteLine(sCadena)
                                                                Next
                                                            Next

                                                            ' At day end each node's volume is recorded. The
                                                            ' load is averaged over the day's steps (96 with
                                                            ' INTER = 15) and the concentration over its valid
                                                            ' steps, or -9999 when there were none.
                                                            For nAux = 0 To nUltimoNodo
                                                                aNodoDia(nAux, nDiaCurso) = aVolNodo(nAux)
                                                                aCargaDia(nAux, nDiaCurso) = aCargaDia(nAux, nDiaCurso) / nPasosDia
                                                                aCargaMes(nAux, nMes) += aCargaDia(nAux, nDiaCurso)
                                                                If nPasosCalidad(nAux) > 0 Then
                                                                    aCalidadDia(nAux, nDiaCurso) = aCalidadDia(nAux, nDiaCurso) / nPasosCalidad(nAux)
                                                                    aCalidadMes(nAux, nMes) += aCalidadDia(nAux, nDiaCurso)
                                                                    nDiasCalidad(nAux) += 1
                                                                Else
                                                                    aCalidadDia(nAux, nDiaCurso) = -9999
                                                                End If
                                                            Next
                                                            ' Modes 3 and 4 adjust the daily power cost per
                                                            ' period. A period not yet marked this month, or a
                                                            ' Variable(3) below 85 % of Variable(4), subtracts
                                                            ' 15 % of VolMax × Variable(4) / 365. Above 105 % it
                                                            ' adds (3 × Variable(3) − 3.1 × Variable(4)) ×
                                                            ' VolMax / 365.
                                                            For nCond = 1 To nNumConduc
                                                                miArco = aCONDUC(nCond)
                                                                If miArco.Variable(5) = 3 Or miArco.Variable(5) = 4 Then
                                                                    For J = 1 To 3
                                                                        ' With Variable(4) = 100 and VolMax 50, the
                                                                        ' reduction is 50 × 100 × 0.15 / 365 ≈ 2.05 a day.
                                                                        ' With Variable(3) = 110 instead, the addition is
                                                                        ' (330 − 310) × 50 / 365 ≈ 2.74.
                                                                        If Not bPeriodo(nCond, J, nMes) Or miArco.Variable(3) < 0.85 * miArco.Variable(4) Then
                                                                            aPotenciaDia(nCond, nDiaCurso) -= CSng(Math.Round(miArco.VolMax(J - 1), 6) * miArco.Variable(4) * 0.15 / 365)
                                                                        ElseIf miArco.Variable(3) > 1.05 * miArco.Variable(4) Then
                                                                            aPotenciaDia(nCond, nDiaCurso) += CSng((3.0F * miArco.Variable(3) - 3.1 * miArco.Variable(4)) * Math.Round(miArco.VolMax(J - 1), 6) / 365)
                                                                        End If
                                                                    Next
                                                                End If
                                                                aPotenciaMes(nCond, nMes) += aPotenciaDia(nCond, nDiaCurso)
                                                            Next
                                                        Next

                                                        ' At month end the volume snapshot is stored, the
                                                        ' load total is divided by the month's days, and the
                                                        ' concentration by the days that had a value (-9999
                                                        ' when none did).
                                                        For nAux = 0 To nUltimoNodo
                                                            aNodoMes(nAux, nMes) = aVolNodo(nAux)
                                                            aCargaMes(nAux, nMes) = aCargaMes(nAux, nMes) / nDiasMes
                                                            If nDiasCalidad(nAux) > 0 Then
                                                                aCalidadMes(nAux, nMes) = aCalidadMes(nAux, nMes) / nDiasCalidad(nAux)
                                                            Else
                                                                aCalidadMes(nAux, nMes) = -9999
                                                            End If
                                                        Next
                                                        ' The month advances from the running date, so the
                                                        ' next month's length and its February check use the
                                                        ' new month.
                                                        dFecha = DateAdd(DateInterval.Month, 1, dFecha)
                                                    Next
                                                End Using
                                            Catch ex As Exception
                                                frmProgreso.CortaYa = True
                                            End Try
                                            ' One more DoEvents gives a last chance to cancel
                                            ' before the form shows completion.
                                            If Not frmProgreso.CortaYa Then
                                                Application.DoEvents()
                                                If Not frmProgreso.CortaYa Then
                                                    frmProgreso.Aviso = "Devuelve un conjunto de tablas resumen con los resultados del cálculo"
                                                    nPorcen = 100
                                                    frmProgreso.BarraAvance = nPorcen
                                                    frmProgreso.BarraRotulo = nPorcen.ToString() & " %"
                                                    Application.DoEvents()
                                                    frmProgreso.Aviso = "FINAL"
                                                End If
                                            End If
                                        End If
                                        ' bResultado now holds the cancel flag, and the progress
                                        ' form is closed on both the finished and the cancelled
                                        ' path.
                                        bResultado = frmProgreso.CortaYa
                                        frmProgreso.cerrarMe()
                                        frmProgreso = Nothing
                                        If Not bResultado Then
                                            Cursor.Current = Cursors.WaitCursor
                                            ' An output object with four named tabs (monthly
                                            ' summary, daily summary, and monthly and daily node
                                            ' balances) is created only for a run that finished.
                                            miSalida = New clsGrafoSalida(_miGrafo)
                                            miSalida.misPestas(1) = "Resumen Mensual"
                                            miSalida.misPestas(2) = "Resumen Diario"
                                            miSalida.misPestas(3) = "Balance Mensual Nudos"
                                            miSalida.misPestas(4) = "Balance Diario Nudos"
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' The cursor saved at entry is restored before returning. Every stopped path returns the
        ' initial Nothing.
        Cursor.Current = cursorAnterior
        Return miSalida

    End Function

End Module
