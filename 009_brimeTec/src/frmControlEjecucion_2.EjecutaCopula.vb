' Runs an interval-by-interval water balance over the graph held in funGrafoMuni. It first
' precomputes three things: hourly withdrawal demands per month, reserve thresholds for deposits,
' and an upstream-first order for the nodes. It then walks months, days, hours and INTER-second
' steps. Each step adds inflows, decides which conductions are open, moves volumes along tomas and
' conductions with their loss and treatment branches, spills excess storage, and mixes Pres and
' CotaNudo flow-weighted in node order. Results go into the form's AUX arrays and one log row per
' step goes to a temporary file, with pause or stop possible at the granularity chosen by
' nTipoCorte.
Imports System.IO
Imports funGene.funMates
Imports funGene.funExtensiones
Imports funGrafos
Imports funDeclara
Partial Public Class frmControlEjecucion_2
    Inherits braraZo.ctlFormRelleno

    ''' <summary>
    ''' Besides the form's AUX arrays and flags (bCortaYa, bPausa, nTipoCorte), the method writes
    ''' into the graph objects themselves: conduction flows in Variable(2), demand and inflow rates
    ''' in VariableAux(0) and VariableAux(1) of nodes, and the last open/closed state in
    ''' VariableAux(0) of conductions. Anything that runs later sees those values as this run left
    ''' them.
    ''' </summary>
    Private Sub ejecutaCOPULA_2()
        Dim Segundo As Int32
        Dim hora2 As Int32
        Dim Porcentaje As Int32
        Dim Qa As Double
        Dim Nodo As clsGrafoEleNodo
        Dim NodoDestino As clsGrafoEleNodo
        Dim NodoOrigen As clsGrafoEleNodo
        Dim oNodo As clsGrafoEleNodo
        Dim myArco As clsGrafoEleArco
        Dim Arco2 As clsGrafoEleArco
        Dim MatrizIndices(,,) As Single
        Dim MatrizIndicesPOND_Dep(,,) As Single
        Dim Indice As Int32
        Dim Indice_Mes As Int32
        Dim codarc As Int32                 'variable auxiliar de índice de arco (tomas sobre todo)
        Dim nod1 As Int32
        Dim nod2 As Int32
        Dim sumando As Int32
        Dim HoraSuma As Int32
        Dim ij, jk As Int32                 'contadores generales para bucles
        Dim d As Int32
        Dim indice1 As Int32
        Dim ArcoOri_Aux As Int32
        Dim numed() As Int32
        Dim OrdenNodos() As Int32
        Dim bUsadoAnd() As Boolean
        Dim FLAG As Boolean
        Dim iFin As Boolean
        Dim PeriodoReinicio As Int32
        Dim EstadoConduc() As Boolean
        Dim PermiteConduc() As Boolean
        Dim TestSalida() As Boolean
        Dim PeriodoConduc() As Int32
        Dim CostosTotales() As Double
        Dim CoefMinimo() As Double
        Dim ValorAux3() As Double
        Dim ValorAux4() As Double
        Dim CosteNodo() As Single
        Dim SalidasAcuifero(,,) As Boolean
        Dim IntervaloCierre() As Int32
        Dim NumAperturas() As Int32
        Dim str, str1, str2 As String
        Dim guarda As Boolean
        Dim sw As StreamWriter
        Dim ContadorIntervalos As Int32
        Dim ContadorDias As Int32
        Dim Dia As Int32
        Dim nCond As Int32
        Dim nConduc As Int32
        Dim FechaFutura As Date
        Dim bisiesto As Boolean
        Dim DiaActualLocal As Int32
        Dim UltimoDiaAnt As Int32
        Dim ContadorMesPres() As Int32
        Dim ContadorMesCota() As Int32
        Dim DiaMes As Int32
        Dim IntervalosDia As Int32
        Dim contarPresion() As Int32
        Dim Contadorcota() As Int32
        Dim DiaAport As Int32
        Dim ColumnaAport As Int32
        Dim numArco As Int32
        Dim nodOri, nodDes As Int32
        Dim IntervalosH As Int32
        Dim PeriodoTar As Int32
        Dim IndiceH As Int32
        Dim Qint, Qperd, Qneto, QDepura, QBruto As Double
        Dim bControlPres, bControlCota As Boolean
        Dim nodIni, nodFin As Int32
        Dim CoefPerd As Single
        Dim CoefDep As Single
        Dim QCond As Single
        Dim Periodo, PeriodoAbre, PeriodoCierra As Int32
        Dim nAbre, nCierra, IndExpre As Int32
        Dim CumpleCondicionAbre() As Boolean
        Dim CumpleCondicionCierra() As Boolean
        Dim oCondicion As funGrafoMuni.laCondicion
        Dim Vaux As Double
        Dim nodAlm, arcSal, nRed, ArcRed As Int32
        Dim DemandaRed() As Single
        Dim ArcoPerd, ArcoDep As Int32
        Dim nodOriPerd, nodDesPerd, nodOriDep, nodDesDep As Int32
        Dim Uso As Single
        Dim arcAdj As Int32
        Dim PresAux, CotaAux As Double
        Dim SumaPres, SumaCota, SumaEntra, SumaSale As Double
        Dim VolNodo, PresVol, CotaVol As Double
        Dim hito As funDeclara.vHitoTempo
        Dim descarta As Boolean

        ' Nodes are addressed 0-based, since every node loop runs 0 To NumeroNudos, while arcs are
        ' addressed 1-based, since arc loops run 1 To NumeroArcos. That is why only the node count
        ' is reduced by one. Slot 0 of the arc arrays receives the arc number 0 that conductions
        ' without a treatment branch use.
        Dim NumeroNudos As Int32 = funGrafoMuni._miGrafo.ListaNodos().Count - 1
        Dim NumeroArcos As Int32 = funGrafoMuni._miGrafo.ListaArcos().Count
        Dim bUsadoNodo(NumeroNudos) As Boolean
        Dim bUsado(NumeroArcos) As Boolean
        ' V is the live volume of each node and is changed in place by every balance step. Pres
        ' and CotaNudo start from node variables 8 and 14 and are then recomputed every step as
        ' flow-weighted mixes.
        Dim V(NumeroNudos) As Double           'volumen de cada nodo
        Dim Pres(NumeroNudos) As Double
        Dim CotaNudo(NumeroNudos) As Double
        Dim Caudal(NumeroArcos) As Double
        Dim CaudalHora(NumeroArcos) As Double
        Dim UsoHora(NumeroArcos) As Single

        lblTitulo.Text = "Realizando los cálculos del grafo..."
        lblAviso.Text = "Rastreo de la matriz de índices"

        ' Only storage nodes get a starting volume. Aquifers derive it through VOLACU from four of
        ' their variables and the other storage nodes take Variable(2), so non-storage nodes start
        ' at zero.
        For Each Nodo In funGrafoMuni._miGrafo.ListaNodos()
            If Nodo.soyAlmacen() Then
                If Nodo.TipoNodo = funGrafos.TipoNodos.Acuifero Then
                    V(Nodo.Orden) = funGrafoMuni.VOLACU(Nodo.Variable(2), Nodo.Variable(4), Nodo.Variable(5), Nodo.Variable(1))
                Else
                    V(Nodo.Orden) = Nodo.Variable(2)
                End If
            End If
            Pres(Nodo.Orden) = Nodo.Variable(8)
            CotaNudo(Nodo.Orden) = Nodo.Variable(14)
        Next

        ' MatrizIndices(toma, month, hour) is the gross hourly amount each active toma must take
        ' so that its destination receives its demand after losses. Inactive tomas stay at 0, and
        ' index 0 of the toma and month dimensions is unused.
        ReDim MatrizIndices(funGrafoMuni.aTOMAS.GetUpperBound(0), funGrafoMuni.NMESES, 23)
        For Indice_Mes = 1 To funGrafoMuni.NMESES
            For hora2 = 0 To 23
                'cálculo de las demandas oportunas del nodo demanda 24 horas para cada mes y día
                For Indice = 1 To funGrafoMuni.aDEMAN.GetUpperBound(0)
                    Nodo = funGrafoMuni.aDEMAN(Indice)
                    ' The demand for this month and hour is the monthly figure scaled by the
                    ' hourly percentage, so aDemanMes 50 with aDemanDia 4 gives 50 * 4 / 100 = 2.
                    ' It is parked in VariableAux(0) only until the toma loop below reads it for
                    ' the same month and hour.
                    Nodo.VariableAux(0) = CSng(ToNumber(Nodo.aDemanMes(Indice_Mes)) * ToNumber(Nodo.aDemanDia(hora2 + 1)) / 100)
                Next
                For Indice = 1 To funGrafoMuni.aTOMAS.GetUpperBound(0)
                    myArco = funGrafoMuni.aTOMAS(Indice)
                    If myArco.bActivo Then
                        codarc = myArco.Orden
                        ' The toma's entry node is the node it supplies, so the demand read is
                        ' that of its destination.
                        nod2 = funGrafoMuni.CONARCO(codarc, SAENT.Entrada)
                        NodoDestino = funGrafoMuni._miGrafo.OrdenNodo(nod2)
                        ' Dividing by (1 - loss) grosses the demand up: demand 2 with Variable(1)
                        ' = 0.2 gives 2.5. The toma step later sends 0.5 of that along the loss
                        ' arc and delivers 2. The loss coefficient is therefore expected to stay
                        ' below 1.
                        MatrizIndices(myArco.Index, Indice_Mes, hora2) = CSng(Math.Round(NodoDestino.VariableAux(0) / (1 - myArco.Variable(1)), 6))
                    Else
                        MatrizIndices(myArco.Index, Indice_Mes, hora2) = 0
                    End If
                Next
            Next hora2
        Next

        'Caudal entrante en los depósitos
        Indice = funGrafoMuni._miGrafo.TotalSegunTipo(funGrafos.TipoNodos.Deposito)
        ' For each qualifying deposit, entry (deposit index, month, hour) is the sum of the next
        ' Variable(12) hours of one toma's gross demand. The step loop closes the deposit's
        ' outlets while its volume is below this reserve.
        ReDim MatrizIndicesPOND_Dep(Indice, funGrafoMuni.NMESES, 23)
        For Each oNodo In funGrafoMuni._miGrafo.ListaNodos()
            ' Only active deposits with a positive Variable(12) and at least one associated
            ' element take part. The same test is repeated in the step loop, so both places must
            ' change together or the reserve lookup would meet deposits it never filled.
            If oNodo.TipoNodo = funGrafos.TipoNodos.Deposito AndAlso (oNodo.bActivo And oNodo.Variable(12) > 0 And oNodo.MisElementosAsociados.Count >= 1) Then
                nod1 = oNodo.Index
                ' The first associated element is an item number counted from 1, hence the - 1.
                ' The arc whose demand forms the reserve is looked up from that element through
                ' buscaArco.
                Nodo = CType(funGrafoMuni._miGrafo.Item(oNodo.MisElementosAsociados(0) - 1), clsGrafoEleNodo)
                Indice = 0
                myArco = funGrafoMuni._miGrafo.buscaArco(Nodo, Indice)
                For Indice_Mes = 1 To funGrafoMuni.NMESES
                    For hora2 = 0 To 23
                        MatrizIndicesPOND_Dep(nod1, Indice_Mes, hora2) = 0
                        ' Hours wrap past midnight within the same month: hour 22 with
                        ' Variable(12) = 4 sums hours 22, 23, 0 and 1. Variable(12) is rounded by
                        ' CInt, and values above 24 wrap more than once, so some hours are counted
                        ' twice.
                        For sumando = hora2 To hora2 + CInt(oNodo.Variable(12)) - 1
                            HoraSuma = sumando Mod 24
                            MatrizIndicesPOND_Dep(nod1, Indice_Mes, hora2) += MatrizIndices(myArco.Index, Indice_Mes, HoraSuma)
                        Next
                    Next
                Next
            End If
        Next

        'Orden de resolución de los nodos
        ReDim numed(NumeroNudos)
        ' OrdenNodos is filled from position 1, so it needs one slot more than there are nodes.
        ' numed holds each node's count of incoming arcs, and bUsadoNodo is true while a node is
        ' still unplaced.
        ReDim OrdenNodos(NumeroNudos + 1)
        ReDim bUsadoAnd(NumeroNudos)
        indice1 = 1
        ' Nodes with no incoming arc are placed first, in index order, and bUsadoAnd keeps a
        ' snapshot to detect progress in the passes below.
        For ij = 0 To NumeroNudos
            bUsadoNodo(ij) = True
            numed(ij) = funGrafoMuni.CONNUEN(ij, 0)
            If numed(ij) = 0 Then
                bUsadoNodo(ij) = False
                OrdenNodos(indice1) = ij
                indice1 = indice1 + 1
            End If
            bUsadoAnd(ij) = bUsadoNodo(ij)
        Next
        FLAG = False
        ' Repeated passes place a node once every incoming arc starts at an already placed node,
        ' so sources come before the nodes they feed. The loop ends only on a pass that finds no
        ' unplaced node.
        While FLAG = False
            FLAG = True
            iFin = False
            For ij = 0 To NumeroNudos
                If bUsadoNodo(ij) = True Then
                    FLAG = False
                    d = numed(ij)
                    'comprobamos si hay un arco que ha sido utilizado. Si es así restamos 1
                    For jk = 1 To funGrafoMuni.CONNUEN(ij, 0)
                        ArcoOri_Aux = funGrafoMuni.CONARCO(funGrafoMuni.CONNUEN(ij, jk), SAENT.Salida)
                        If bUsadoNodo(ArcoOri_Aux) = False Then
                            d = d - 1
                        End If

                        If d = 0 Then
                            bUsadoNodo(ij) = False
                            OrdenNodos(indice1) = ij
                            indice1 = indice1 + 1
                            numed(ij) = 0
                        End If
                    Next
                End If
                ' iFin becomes true when this pass placed any node, found by comparing each flag
                ' with its snapshot from the previous pass.
                If bUsadoAnd(ij) <> bUsadoNodo(ij) Then
                    iFin = True
                End If
                bUsadoAnd(ij) = bUsadoNodo(ij)
            Next
            jk = 1

            ' When a pass places nothing but nodes remain, as happens with a cycle, the first
            ' unplaced node found scanning upward from index 1 is placed by force. This lets the
            ' next pass continue from it.
            While iFin = False And FLAG = False
                If bUsadoNodo(jk) = True Then
                    bUsadoNodo(jk) = False
                    OrdenNodos(indice1) = jk
                    indice1 = indice1 + 1
                    iFin = True
                End If
                jk = jk + 1
            End While
        End While

        ' PeriodoReinicio decides how often Dia advances and NumAperturas is cleared. With 1 this
        ' happens at the start of every day; with 24 it would happen every hour.
        PeriodoReinicio = 1
        ReDim EstadoConduc(NCON)
        ReDim PermiteConduc(NCON)
        ' Conductions that are governed by conditions and are drawn start closed and must be
        ' opened by their opening expression. Every other conduction starts open. PermiteConduc
        ' starts true and only the pressure and level bands switch it.
        For nConduc = 1 To NCON
            myArco = funGrafoMuni.aCONDUC(nConduc)
            If myArco.misCondiciones.Count > 0 And myArco.bSeRepresenta Then
                EstadoConduc(nConduc) = False
            Else
                EstadoConduc(nConduc) = True
            End If
            PermiteConduc(nConduc) = True
        Next
        ReDim TestSalida(funGrafoMuni.aTOMAS.GetUpperBound(0))
        ReDim PeriodoConduc(NCON)
        ReDim CostosTotales(NCON)
        ReDim CoefMinimo(NCON)
        ReDim ValorAux3(NCON)
        ReDim ValorAux4(NCON)
        ReDim CosteNodo(NumeroNudos)
        ' SalidasAcuifero(conduction, period, month) marks a tariff period as used in a month. It
        ' is sized for three periods and twelve months, and only tariff types 3 and 4 write to it.
        ReDim SalidasAcuifero(NCON, 3, 12)
        ReDim IntervaloCierre(NCON)
        ReDim NumAperturas(NCON)

        ' Each AUXn has four forms. _D is per day, indexed by ContadorDias 1 to 365; _M is per
        ' month; _H is per step of the current day and is rebuilt daily; _Tempo is a running value
        ' cleared at the nTipoCorte granularity. By n: 1 arc flows, 2 node volumes, 3 and 4
        ' conduction costs, 5 conduction use, 6 node costs, 7 Pres, 8 CotaNudo.
        ReDim AUX1_D(NumeroArcos, 365)                                  'vector auxiliar tablas de cauce (valor de control)
        ReDim AUX1_M(NumeroArcos, funGrafoMuni.NMESES)
        ReDim AUX2_D(NumeroNudos, 365)                                  'vector auxiliar tablas de volumen (valor de control)
        ReDim AUX2_M(NumeroNudos, funGrafoMuni.NMESES)
        ReDim AUX3_D(NumeroArcos, 365)
        ReDim AUX3_M(NumeroArcos, funGrafoMuni.NMESES)
        ReDim AUX4_D(NumeroArcos, 365)
        ReDim AUX4_M(NumeroArcos, funGrafoMuni.NMESES)
        ReDim AUX5_D(NumeroArcos, 365)
        ReDim AUX5_M(NumeroArcos, funGrafoMuni.NMESES)
        ReDim AUX6_D(NumeroNudos, 365)
        ReDim AUX6_M(NumeroNudos, funGrafoMuni.NMESES)
        ReDim AUX7_D(NumeroNudos, 365)
        ReDim AUX7_M(NumeroNudos, funGrafoMuni.NMESES)
        ReDim AUX8_D(NumeroNudos, 365)
        ReDim AUX8_M(NumeroNudos, funGrafoMuni.NMESES)
        ReDim AUX1_Tempo(NumeroArcos)                                   ' almacena los valores instantáneos para la curva del Hidrograma
        ReDim AUX2_Tempo(NumeroNudos)
        ReDim AUX3_Tempo(NumeroArcos)
        ReDim AUX4_Tempo(NumeroArcos)
        ReDim AUX5_Tempo(NumeroArcos)
        ReDim AUX6_Tempo(NumeroNudos)
        ReDim AUX7_Tempo(NumeroNudos)
        ReDim AUX8_Tempo(NumeroNudos)

        ' The step log goes to a fixed file in the TEMP folder and is overwritten on each run. If
        ' it cannot be opened, guarda stays false and every write and the final Close are skipped,
        ' while the calculation still runs.
        str1 = System.Environment.GetEnvironmentVariable("TEMP") & "\Temporal_PASOARCO.txt"
        guarda = True
        Try
            sw = My.Computer.FileSystem.OpenTextFileWriter(str1, False)
        Catch ex As Exception
            sw = Nothing
            guarda = False
        End Try

        Application.DoEvents()
        ' A stop already requested during preparation, seen through the DoEvents call above, skips
        ' the whole time loop and goes straight to the shared exit.
        If Not bCortaYa Then
            lblAviso.Text = "empieza a correr el tiempo**************"
            CtlXpProgressBar1.Position = 0
            CtlXpProgressBar1.Text = ""
            actualizaLabels(1, 0, 0, 0, 0)
            Try
                ' The header holds a centred label per arc, 15 characters wide, followed by a
                ' separator row. Each step row below uses the same columns in arc order 1 to
                ' NumeroArcos, after a 7-character step number.
                str = PadFillCenter("ARCO", 7)
                str2 = PadFillCenter("Num", 7)
                For Indice = 1 To NumeroArcos
                    Arco2 = funGrafoMuni._miGrafo.OrdenArco(Indice)
                    str &= PadFillCenter(Arco2.Texto, 15)
                    str2 = str2 & "|" & New String("-"c, 14)
                Next
                If guarda Then
                    sw.WriteLine(str)
                    sw.WriteLine(str2 & "|")
                End If
                ContadorIntervalos = 0
                ContadorDias = 0
                ' For tariffed conductions (Variable(5) > 0), CostosTotales is a per-hour charge:
                ' the rounded VolMax terms times Variable(4), divided by 8760, the hours of a
                ' 365-day year. Types 3 and 4 sum three terms, type 6 sums six, and other types
                ' use VolMax(0) only. Example: 10, 20 and 30 with Variable(4) = 876 give 60 * 876
                ' / 8760 = 6 per hour. Untariffed conductions keep Variable(10), which is later
                ' multiplied by gross flow.
                For nCond = 1 To NCON
                    myArco = funGrafoMuni.aCONDUC(nCond)
                    If myArco.Variable(5) > 0 Then
                        Select Case myArco.Variable(5)
                            Case 3, 4
                                CostosTotales(nCond) = 0
                                For jk = 1 To 3
                                    CostosTotales(nCond) += Math.Round(myArco.VolMax(jk - 1), 6)
                                Next
                                CostosTotales(nCond) = CostosTotales(nCond) * myArco.Variable(4) / 8760
                            Case 6
                                CostosTotales(nCond) = 0
                                For jk = 1 To 6
                                    CostosTotales(nCond) += Math.Round(myArco.VolMax(jk - 1), 6)
                                Next
                                CostosTotales(nCond) = CostosTotales(nCond) * myArco.Variable(4) / 8760
                            Case Else                                   'caso sin coeficientes mensuales
                                CostosTotales(nCond) = myArco.Variable(4) * Math.Round(myArco.VolMax(0), 6)
                                CostosTotales(nCond) = CostosTotales(nCond) / 8760
                        End Select
                    Else
                        CostosTotales(nCond) = myArco.Variable(10)
                    End If
                Next

                ' Dia counts simulated days. FechaFutura supplies only the year and month used to
                ' size each month. bisiesto is fixed from the start year. DiaActualLocal = -1
                ' forces the first network recalculation.
                Dia = 0
                FechaFutura = funGrafoMuni._miGrafo.FechaInicio
                bisiesto = Date.IsLeapYear(FechaFutura.Year)
                DiaActualLocal = -1

                For Indice_Mes = 1 To funGrafoMuni.NMESES
                    Application.DoEvents()
                    If bCortaYa Then GoTo Sale
                    ' nTipoCorte sets the granularity of display and interruption: 1 per step, 2
                    ' per hour, 3 per day, 4 per month. At the start of that period the _Tempo
                    ' arrays are cleared, and gestionInterrupcion is consulted once it ends.
                    If nTipoCorte = 4 Then
                        ReDim AUX1_Tempo(NumeroArcos)
                        ReDim AUX2_Tempo(NumeroNudos)
                        ReDim AUX3_Tempo(NumeroArcos)
                        ReDim AUX4_Tempo(NumeroArcos)
                        ReDim AUX5_Tempo(NumeroArcos)
                        ReDim AUX6_Tempo(NumeroNudos)
                        ReDim AUX7_Tempo(NumeroNudos)
                        ReDim AUX8_Tempo(NumeroNudos)
                    End If
                    ' February is always run with 28 days, so twelve months from any start give
                    ' 365 days. That matches the 365 daily slots indexed by ContadorDias and the
                    ' twelve months of SalidasAcuifero, so NMESES is expected not to exceed 12.
                    UltimoDiaAnt = Date.DaysInMonth(FechaFutura.Year, FechaFutura.Month)
                    If FechaFutura.Month = 2 Then UltimoDiaAnt = 28
                    ' These are per-node counts of days with a valid daily mean; they turn the
                    ' monthly sums in AUX7_M and AUX8_M into averages.
                    ReDim ContadorMesPres(NumeroNudos)
                    ReDim ContadorMesCota(NumeroNudos)
                    For DiaMes = 1 To UltimoDiaAnt
                        ContadorDias += 1
                        If PeriodoReinicio = 1 Then
                            Dia = Dia + 1
                            ReDim NumAperturas(NCON)
                        End If
                        If nTipoCorte = 3 Then
                            ReDim AUX1_Tempo(NumeroArcos)
                            ReDim AUX2_Tempo(NumeroNudos)
                            ReDim AUX3_Tempo(NumeroArcos)
                            ReDim AUX4_Tempo(NumeroArcos)
                            ReDim AUX5_Tempo(NumeroArcos)
                            ReDim AUX6_Tempo(NumeroNudos)
                            ReDim AUX7_Tempo(NumeroNudos)
                            ReDim AUX8_Tempo(NumeroNudos)
                        End If
                        IntervalosDia = 0
                        ' These count, per node, the steps today with a valid Pres or CotaNudo, so
                        ' daily means leave out steps where the node had no inflow.
                        ReDim contarPresion(NumeroNudos)
                        ReDim Contadorcota(NumeroNudos)
                        ' DiaAport is the day of the year the next step falls in, derived from the
                        ' steps already run. With INTER = 900, the first step of day 2 has
                        ' ContadorIntervalos = 96, so (96 + 1) * 900 / 86400 = 1.01 rounds up to
                        ' 2.
                        DiaAport = CInt(Math.Ceiling((ContadorIntervalos + 1) * funGrafoMuni.INTER / 86400))
                        ' In a leap year, rows after 59 are shifted by one, so the series row for
                        ' 29 February is passed over to match the 28-day February simulated here.
                        If bisiesto And DiaAport > 59 Then
                            DiaAport = DiaAport + 1
                        End If
                        'Aportaciones del día
                        For jk = 1 To funGrafoMuni.aAPORT.GetUpperBound(0)
                            Nodo = funGrafoMuni.aAPORT(jk)
                            ColumnaAport = Nodo.ColumnaAportDeman
                            ' Each inflow node feeds the graph through its first outgoing arc, and
                            ' the entry node of that arc is the node that receives the water.
                            numArco = funGrafoMuni.CONNUSA(Nodo.Orden, 1)
                            nodOri = funGrafoMuni.CONARCO(numArco, SAENT.Salida)
                            nodDes = funGrafoMuni.CONARCO(numArco, SAENT.Entrada)
                            NodoDestino = funGrafoMuni._miGrafo.OrdenNodo(nodDes)
                            ' TIPAPO selects how the APORT figure for the day becomes the hourly
                            ' rate kept in VariableAux(1). Type 1 scales by the destination's
                            ' Variable(5) and 1000 and spreads over 24 hours. Type 2 multiplies by
                            ' 3.6, type 3 takes the figure as is, and any other type spreads it
                            ' over 24 hours, so 48 becomes 2 per hour.
                            Select Case TIPAPO(ColumnaAport)
                                Case 1
                                    Qa = APORT(DiaAport, ColumnaAport) * NodoDestino.Variable(5) * 1000 / 24
                                Case 2
                                    Qa = APORT(DiaAport, ColumnaAport) * 3.6
                                Case 3
                                    Qa = APORT(DiaAport, ColumnaAport)
                                Case Else
                                    Qa = APORT(DiaAport, ColumnaAport) / 24
                            End Select
                            Nodo.VariableAux(1) = CSng(Qa)
                        Next
                        ' IntervalosH is the number of steps per day: INTER = 900 gives 3600 / 900
                        ' * 24 = 96. The _H arrays are rebuilt each day and so hold only the
                        ' current day.
                        IntervalosH = CInt(3600 / funGrafoMuni.INTER * 24)
                        ReDim AUX1_H(NumeroArcos, IntervalosH)
                        ReDim AUX2_H(NumeroNudos, IntervalosH)
                        ReDim AUX3_H(NumeroArcos, IntervalosH)
                        ReDim AUX4_H(NumeroArcos, IntervalosH)
                        ReDim AUX5_H(NumeroArcos, IntervalosH)
                        ReDim AUX6_H(NumeroNudos, IntervalosH)
                        ReDim AUX7_H(NumeroNudos, IntervalosH)
                        ReDim AUX8_H(NumeroNudos, IntervalosH)
                        For hora2 = 0 To 23
                            If PeriodoReinicio = 24 Then
                                Dia = Dia + 1
                                ReDim NumAperturas(NCON)
                            End If
                            If nTipoCorte = 2 Then
                                ReDim AUX1_Tempo(NumeroArcos)
                                ReDim AUX2_Tempo(NumeroNudos)
                                ReDim AUX3_Tempo(NumeroArcos)
                                ReDim AUX4_Tempo(NumeroArcos)
                                ReDim AUX5_Tempo(NumeroArcos)
                                ReDim AUX6_Tempo(NumeroNudos)
                                ReDim AUX7_Tempo(NumeroNudos)
                                ReDim AUX8_Tempo(NumeroNudos)
                            End If
                            'Periodo tarifario de cada conducción
                            For nCond = 1 To NCON
                                myArco = funGrafoMuni.aCONDUC(nCond)
                                If myArco.Variable(5) > 0 Then
                                    Select Case myArco.Variable(5)
                                        Case 1
                                            PeriodoConduc(nCond) = 1
                                        Case 2
                                            PeriodoTar = funGrafoMuni.TARPER(ContadorDias - 1, 0)
                                            PeriodoConduc(nCond) = funGrafoMuni.DOSPER(hora2, PeriodoTar - 1)
                                        Case 3
                                            PeriodoTar = funGrafoMuni.TARPER(ContadorDias - 1, 1)
                                            PeriodoConduc(nCond) = funGrafoMuni.TRESPA0(hora2, PeriodoTar - 1)
                                        Case 4
                                            PeriodoTar = funGrafoMuni.TARPER(ContadorDias - 1, 2)
                                            PeriodoConduc(nCond) = funGrafoMuni.TRESPA1(hora2, PeriodoTar - 1)
                                        Case Else
                                            PeriodoTar = funGrafoMuni.TARPER(ContadorDias - 1, 3)
                                            PeriodoConduc(nCond) = funGrafoMuni.SEISPER(hora2, PeriodoTar - 1)
                                    End Select
                                    CoefMinimo(nCond) = myArco.Variable(3) * Math.Round(myArco.VolMin(PeriodoConduc(nCond) - 1), 6)
                                End If
                            Next
                            ' CaudalHora and UsoHora collect gross flows and use over the hour's
                            ' steps. They feed the hourly costing done after the step loop when
                            ' MatrizMinu is off.
                            ReDim CaudalHora(NumeroArcos)
                            ReDim UsoHora(NumeroArcos)
                            ' Steps of INTER seconds cover the hour, so INTER is expected to
                            ' divide 3600. Segundo is the second at which the step ends.
                            For Segundo = funGrafoMuni.INTER To 3600 Step funGrafoMuni.INTER
                                ContadorIntervalos = ContadorIntervalos + 1
                                IntervalosDia = IntervalosDia + 1
                                ' IndiceH runs from 1 to IntervalosH through the day: INTER = 900,
                                ' hour 2 and Segundo 1800 give 2 + 2 * 4 = 10.
                                IndiceH = CInt(Segundo / funGrafoMuni.INTER + hora2 * 3600 / funGrafoMuni.INTER)
                                If nTipoCorte = 1 Then
                                    ReDim AUX1_Tempo(NumeroArcos)
                                    ReDim AUX2_Tempo(NumeroNudos)
                                    ReDim AUX3_Tempo(NumeroArcos)
                                    ReDim AUX4_Tempo(NumeroArcos)
                                    ReDim AUX5_Tempo(NumeroArcos)
                                    ReDim AUX6_Tempo(NumeroNudos)
                                    ReDim AUX7_Tempo(NumeroNudos)
                                    ReDim AUX8_Tempo(NumeroNudos)
                                End If
                                str = PadFillRight(ContadorIntervalos.ToString(), 7)
                                ' Caudal is cleared each step, so an arc that moves nothing
                                ' reports zero. TestSalida re-enables every toma until a low
                                ' deposit disables some below.
                                ReDim Caudal(NumeroArcos)
                                For Indice = 1 To funGrafoMuni.aTOMAS.GetUpperBound(0)
                                    TestSalida(Indice) = True
                                Next
                                'Entrada de las aportaciones
                                For jk = 1 To funGrafoMuni.aAPORT.GetUpperBound(0)
                                    Nodo = funGrafoMuni.aAPORT(jk)
                                    numArco = funGrafoMuni.CONNUSA(Nodo.Orden, 1)
                                    nodDes = funGrafoMuni.CONARCO(numArco, SAENT.Entrada)
                                    NodoDestino = funGrafoMuni._miGrafo.OrdenNodo(nodDes)
                                    ' Inflows are hourly rates scaled to the step: 8 per hour with
                                    ' INTER = 900 adds 2 to the receiving node's volume.
                                    Qint = Nodo.VariableAux(1) * funGrafoMuni.INTER / 3600
                                    V(nodDes) += Qint
                                    Caudal(numArco) = Qint
                                    bUsado(numArco) = False
                                Next
                                'Control de los nodos con límites de presión y cota
                                For Each Nodo In funGrafoMuni._miGrafo.ListaNodos()
                                    nod1 = Nodo.Orden
                                    ' CONTCAL(node, 0, 0) is the number of conductions this node
                                    ' controls. For each entry jk, slot 0 holds a direction sign,
                                    ' slot 1 the conduction number and slot 2 the other node
                                    ' compared.
                                    If funGrafoMuni.CONTCAL(nod1, 0, 0) > 0 Then
                                        bControlPres = False
                                        bControlCota = False
                                        ' Variable(19) from 1 to 11 encodes which bands apply. A
                                        ' units digit of 1 enables the Pres band and a value of 10
                                        ' or more enables the CotaNudo band, so 1 means Pres only,
                                        ' 10 CotaNudo only and 11 both; outside that range neither
                                        ' applies.
                                        If InterCerrado(Of Single)(1, Nodo.Variable(19), 11) Then
                                            bControlPres = Nodo.Variable(19) Mod 10 = 1
                                            bControlCota = Nodo.Variable(19) >= 10
                                        End If
                                        ' The Pres band applies only when both limits are set (not
                                        ' -9999) and the upper limit, Variable(16), exceeds the
                                        ' lower, Variable(15).
                                        If (bControlPres AndAlso Nodo.Variable(15) <> -9999) And Nodo.Variable(16) <> -9999 AndAlso Nodo.Variable(16) > Nodo.Variable(15) Then
                                            For jk = 1 To funGrafoMuni.CONTCAL(nod1, 0, 0)
                                                codarc = funGrafoMuni.CONTCAL(nod1, jk, 1)
                                                nod2 = funGrafoMuni.CONTCAL(nod1, jk, 2)
                                                myArco = funGrafoMuni.aCONDUC(codarc)
                                                ' VB gives And higher precedence than Or, so this
                                                ' reads (sign 1 and flow not negative) or (sign -1
                                                ' and flow not positive). Only a conduction whose
                                                ' current flow runs with its stored sign is
                                                ' switched.
                                                If funGrafoMuni.CONTCAL(nod1, jk, 0) = 1 And myArco.Variable(2) >= 0 Or funGrafoMuni.CONTCAL(nod1, jk, 0) = -1 And myArco.Variable(2) <= 0 Then
                                                    ' This is hysteresis with tolerance CTOL. At or
                                                    ' above the upper limit the conduction is forbidden,
                                                    ' but only if the other node is also above it. At or
                                                    ' below the lower limit it is allowed again, and in
                                                    ' between PermiteConduc keeps its last value.
                                                    ' Example: limits 2 and 5 with CTOL 0.1; Pres 4.95
                                                    ' at both nodes forbids it until Pres falls to 2.1.
                                                    If Pres(nod1) >= Nodo.Variable(16) - funGrafoMuni.CTOL Then
                                                        If Pres(nod2) > Nodo.Variable(16) - funGrafoMuni.CTOL Then
                                                            PermiteConduc(codarc) = False
                                                        End If
                                                    ElseIf Pres(nod1) <= Nodo.Variable(15) + funGrafoMuni.CTOL Then
                                                        PermiteConduc(codarc) = True
                                                    End If
                                                End If
                                            Next
                                        End If
                                        ' The same band logic applies to CotaNudo with limits
                                        ' Variable(17) and Variable(18). Both bands write
                                        ' PermiteConduc, so when they disagree in one step the
                                        ' CotaNudo result wins.
                                        If (bControlCota AndAlso Nodo.Variable(17) <> -9999) And Nodo.Variable(18) <> -9999 AndAlso Nodo.Variable(18) > Nodo.Variable(17) Then
                                            For jk = 1 To funGrafoMuni.CONTCAL(nod1, 0, 0)
                                                codarc = funGrafoMuni.CONTCAL(nod1, jk, 1)
                                                nod2 = funGrafoMuni.CONTCAL(nod1, jk, 2)
                                                myArco = funGrafoMuni.aCONDUC(codarc)
                                                If funGrafoMuni.CONTCAL(nod1, jk, 0) = 1 And myArco.Variable(2) >= 0 Or funGrafoMuni.CONTCAL(nod1, jk, 0) = -1 And myArco.Variable(2) <= 0 Then
                                                    If CotaNudo(nod1) >= Nodo.Variable(18) - funGrafoMuni.CTOL Then
                                                        If CotaNudo(nod2) > Nodo.Variable(18) - funGrafoMuni.CTOL Then
                                                            PermiteConduc(codarc) = False
                                                        End If
                                                    ElseIf CotaNudo(nod1) <= Nodo.Variable(17) + funGrafoMuni.CTOL Then
                                                        PermiteConduc(codarc) = True
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                                'Estado de las conducciones según sus condiciones
                                For nRed = 1 To ARCORES
                                    numArco = RESARCO(nRed)
                                    nodFin = funGrafoMuni.CONARCO(numArco, SAENT.Entrada)
                                    NodoDestino = funGrafoMuni._miGrafo.OrdenNodo(nodFin)
                                    nodIni = funGrafoMuni.CONARCO(numArco, SAENT.Salida)
                                    NodoOrigen = funGrafoMuni._miGrafo.OrdenNodo(nodIni)
                                    myArco = funGrafoMuni._miGrafo.OrdenArco(numArco)
                                    Qa = V(nodIni)
                                    CoefPerd = myArco.Variable(1)
                                    If myArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
                                        nCond = myArco.Index
                                        If Not myArco.bActivo Then
                                            EstadoConduc(nCond) = False
                                        ElseIf myArco.misCondiciones.Count > 0 And myArco.bSeRepresenta Then
                                            ' A conditioned conduction whose set flow is almost
                                            ' zero is marked closed first, although the opening
                                            ' expression below can still open it.
                                            If Math.Abs(myArco.Variable(2)) < 0.0001 Then
                                                EstadoConduc(nCond) = False
                                            End If
                                            Periodo = PeriodoConduc(nCond)
                                            PeriodoAbre = 0
                                            PeriodoCierra = 0
                                            ' If any condition belongs to the current tariff
                                            ' period, it sets PeriodoAbre (types ending in 1) or
                                            ' PeriodoCierra (types ending in 2) to that period.
                                            ' Otherwise both stay 0, which selects the conditions
                                            ' and expressions stored for period 0.
                                            For Each oCondicion In myArco.misCondiciones
                                                If oCondicion.nPeri = Periodo Then
                                                    If oCondicion.nTipo Mod 10 = 1 Then
                                                        PeriodoAbre = Periodo
                                                    Else
                                                        PeriodoCierra = Periodo
                                                    End If
                                                End If
                                            Next
                                            ' Slots 1 to 5 receive condition results in list
                                            ' order, so at most five opening and five closing
                                            ' conditions per period are expected. Both arrays are
                                            ' cut to the counts actually filled before evaluation.
                                            ReDim CumpleCondicionAbre(5)
                                            ReDim CumpleCondicionCierra(5)
                                            For jk = 1 To 5
                                                CumpleCondicionAbre(jk) = True
                                                CumpleCondicionCierra(jk) = False
                                            Next
                                            nAbre = 0
                                            nCierra = 0
                                            For Each oCondicion In myArco.misCondiciones
                                                If oCondicion.nTipo Mod 10 = 1 And oCondicion.nPeri = PeriodoAbre Then
                                                    ' Type 1, and type 2 for closing, tests the volume
                                                    ' of node nDepo, an item number counted from 1,
                                                    ' through evaluaCondicion. Other types refer to
                                                    ' another conduction: nCondi = 11 requires it to be
                                                    ' open and any other value requires it closed. That
                                                    ' state is whatever EstadoConduc holds now, either
                                                    ' updated earlier in this step or kept from the last
                                                    ' one.
                                                    If oCondicion.nTipo = 1 Then
                                                        Nodo = CType(funGrafoMuni._miGrafo.Item(oCondicion.nDepo - 1), clsGrafoEleNodo)
                                                        Vaux = V(Nodo.Orden)
                                                        nAbre = nAbre + 1
                                                        CumpleCondicionAbre(nAbre) = oCondicion.evaluaCondicion(Vaux)
                                                    Else
                                                        Arco2 = CType(funGrafoMuni._miGrafo.Item(oCondicion.nDepo - 1), clsGrafoEleArco)
                                                        nAbre = nAbre + 1
                                                        If oCondicion.nCondi = 11 Then
                                                            CumpleCondicionAbre(nAbre) = EstadoConduc(Arco2.Index)
                                                        Else
                                                            CumpleCondicionAbre(nAbre) = Not EstadoConduc(Arco2.Index)
                                                        End If
                                                    End If
                                                ElseIf oCondicion.nTipo Mod 10 = 2 And oCondicion.nPeri = PeriodoCierra Then
                                                    If oCondicion.nTipo = 2 Then
                                                        Nodo = CType(funGrafoMuni._miGrafo.Item(oCondicion.nDepo - 1), clsGrafoEleNodo)
                                                        Vaux = V(Nodo.Orden)
                                                        nCierra = nCierra + 1
                                                        CumpleCondicionCierra(nCierra) = oCondicion.evaluaCondicion(Vaux)
                                                    Else
                                                        Arco2 = CType(funGrafoMuni._miGrafo.Item(oCondicion.nDepo - 1), clsGrafoEleArco)
                                                        nCierra = nCierra + 1
                                                        If oCondicion.nCondi = 11 Then
                                                            CumpleCondicionCierra(nCierra) = EstadoConduc(Arco2.Index)
                                                        Else
                                                            CumpleCondicionCierra(nCierra) = Not EstadoConduc(Arco2.Index)
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            ReDim Preserve CumpleCondicionAbre(nAbre)
                                            ReDim Preserve CumpleCondicionCierra(nCierra)
                                            ' Expressions are stored in pairs per period:
                                            ' sExpreBool(2p) opens and sExpreBool(2p + 1) closes,
                                            ' so period 3 uses entries 6 and 7. Closing is
                                            ' evaluated after opening, so when both hold the
                                            ' conduction ends closed.
                                            IndExpre = PeriodoAbre * 2
                                            If funGrafoMuni.BoolAnal(myArco.sExpreBool(IndExpre), CumpleCondicionAbre) Then
                                                EstadoConduc(nCond) = True
                                            End If
                                            IndExpre = PeriodoCierra * 2 + 1
                                            If funGrafoMuni.BoolAnal(myArco.sExpreBool(IndExpre), CumpleCondicionCierra) Then
                                                EstadoConduc(nCond) = False
                                            End If
                                        Else
                                            EstadoConduc(nCond) = True
                                        End If
                                        ' A conduction forbidden by a pressure or level band is
                                        ' closed whatever its conditions say.
                                        If Not PermiteConduc(nCond) Then
                                            EstadoConduc(nCond) = False
                                        End If
                                    End If
                                Next
                                'Depósitos por debajo del volumen necesario: se cierran sus salidas
                                For Each oNodo In funGrafoMuni._miGrafo.ListaNodos()
                                    ' When a deposit holds less than the demand of its next
                                    ' Variable(12) hours, all its outgoing conductions close and
                                    ' all its outgoing tomas are skipped for this step. The
                                    ' exception is the arc whose IDE matches the deposit's second
                                    ' associated element.
                                    If oNodo.TipoNodo = funGrafos.TipoNodos.Deposito AndAlso (oNodo.bActivo And oNodo.Variable(12) > 0 And oNodo.MisElementosAsociados.Count >= 1) Then
                                        nodAlm = oNodo.Orden
                                        nod1 = oNodo.Index
                                        If V(nodAlm) < MatrizIndicesPOND_Dep(nod1, Indice_Mes, hora2) Then
                                            For jk = 1 To funGrafoMuni.CONNUSA(nodAlm, 0)
                                                arcSal = funGrafoMuni.CONNUSA(nodAlm, jk)
                                                myArco = funGrafoMuni._miGrafo.OrdenArco(arcSal)
                                                If oNodo.MisElementosAsociados.Count < 2 OrElse myArco.IDE <> oNodo.MisElementosAsociados(1) Then
                                                    If myArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
                                                        EstadoConduc(myArco.Index) = False
                                                    ElseIf myArco.TipoArco = funGrafos.TipoArcos.Toma Then
                                                        TestSalida(myArco.Index) = False
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                                ' With RECAL on, each network up to NTS is re-solved through PPQQ
                                ' when one of its conductions changed state or a new hour began.
                                ' VariableAux(0) of each conduction keeps its last state as 1 or 0
                                ' for the comparison. Each change either counts an opening or
                                ' records the step of the closing.
                                If funGrafoMuni.RECAL Then
                                    For nRed = 1 To NTS
                                        FLAG = False
                                        For ArcRed = 1 To funGrafoMuni.NCONEC(nRed, 0, 0)
                                            codarc = funGrafoMuni.NCONEC(nRed, ArcRed, 0)
                                            myArco = funGrafoMuni._miGrafo.OrdenArco(codarc)
                                            nCond = myArco.Index
                                            If myArco.VariableAux(0) <> If(EstadoConduc(nCond), 1, 0) Then
                                                FLAG = True
                                                If EstadoConduc(nCond) Then
                                                    NumAperturas(nCond) += 1
                                                Else
                                                    IntervaloCierre(nCond) = ContadorIntervalos
                                                End If
                                                myArco.VariableAux(0) = If(EstadoConduc(nCond), 1, 0)
                                            End If
                                        Next
                                        ' DiaActualLocal holds the hour of the last recalculation,
                                        ' starting at -1, so the first step of every hour
                                        ' recalculates every network. It is updated only after all
                                        ' networks are done.
                                        If DiaActualLocal <> hora2 Then
                                            FLAG = True
                                        End If
                                        If FLAG Then
                                            ' DemandaRed(k) is the gross demand for this month and
                                            ' hour of a toma leaving the k-th node of the network.
                                            ' With several tomas the last one found is used, and
                                            ' nodes without a toma get 0.
                                            ReDim DemandaRed(funGrafoMuni.NNUDG(nRed))
                                            For nod1 = 1 To funGrafoMuni.NNUDG(nRed)
                                                DemandaRed(nod1) = 0
                                                nodAlm = funGrafoMuni.NUDRED(nRed, nod1)
                                                For ArcRed = 1 To funGrafoMuni.CONNUSA(nodAlm, 0)
                                                    arcSal = funGrafoMuni.CONNUSA(nodAlm, ArcRed)
                                                    myArco = funGrafoMuni._miGrafo.OrdenArco(arcSal)
                                                    If myArco.TipoArco = funGrafos.TipoArcos.Toma Then
                                                        DemandaRed(nod1) = MatrizIndices(myArco.Index, Indice_Mes, hora2)
                                                    End If
                                                Next
                                            Next
                                            funGrafoMuni.PPQQ(nRed, DemandaRed, PRESION, COTA)
                                        End If
                                    Next
                                    DiaActualLocal = hora2
                                End If
                                'Tomas
                                For Indice = 1 To funGrafoMuni.aTOMAS.GetUpperBound(0)
                                    If TestSalida(Indice) Then
                                        myArco = funGrafoMuni.aTOMAS(Indice)
                                        numArco = myArco.Orden
                                        nodFin = funGrafoMuni.CONARCO(numArco, SAENT.Entrada)
                                        NodoDestino = funGrafoMuni._miGrafo.OrdenNodo(nodFin)
                                        nodIni = funGrafoMuni.CONARCO(numArco, SAENT.Salida)
                                        NodoOrigen = funGrafoMuni._miGrafo.OrdenNodo(nodIni)
                                        CoefPerd = myArco.Variable(1)
                                        ' Each enabled toma withdraws its gross hourly demand
                                        ' scaled to the step. A deposit or arqueta that would be
                                        ' emptied gives only what it holds.
                                        Qint = MatrizIndices(myArco.Index, Indice_Mes, hora2) * funGrafoMuni.INTER / 3600
                                        If (NodoOrigen.TipoNodo = funGrafos.TipoNodos.Deposito Or NodoOrigen.TipoNodo = funGrafos.TipoNodos.Arqueta) AndAlso V(nodIni) - Qint <= 0 Then
                                            Qint = V(nodIni)
                                        End If
                                        ArcoPerd = funGrafoMuni._miGrafo.buscaArcoAux(myArco).Orden
                                        ' The loss goes through the toma's auxiliary arc: gross
                                        ' 2.5 with loss 0.2 sends 0.5 along the loss arc and
                                        ' delivers 2 through the toma. Each amount is taken from
                                        ' the origin of its own arc.
                                        Qperd = Qint * CoefPerd
                                        Qneto = Qint - Qperd
                                        nodOri = funGrafoMuni.CONARCO(numArco, SAENT.Salida)
                                        nodDes = funGrafoMuni.CONARCO(numArco, SAENT.Entrada)
                                        nodOriPerd = funGrafoMuni.CONARCO(ArcoPerd, SAENT.Salida)
                                        nodDesPerd = funGrafoMuni.CONARCO(ArcoPerd, SAENT.Entrada)
                                        V(nodOri) -= Qneto
                                        V(nodDes) += Qneto
                                        V(nodOriPerd) -= Qperd
                                        V(nodDesPerd) += Qperd
                                        Caudal(numArco) = Qneto
                                        Caudal(ArcoPerd) = Qperd
                                    End If
                                Next
                                'Conducciones
                                For nConduc = 1 To NCON
                                    myArco = funGrafoMuni.aCONDUC(nConduc)
                                    numArco = myArco.Orden
                                    nodFin = funGrafoMuni.CONARCO(numArco, SAENT.Entrada)
                                    nodIni = funGrafoMuni.CONARCO(numArco, SAENT.Salida)
                                    CoefPerd = myArco.Variable(1)
                                    ' With RECAL on, only conductions whose VariableAux(6) is 1
                                    ' have Variable(2) rebuilt from VariableAux(2) and their open
                                    ' state; the others keep their current Variable(2). Without
                                    ' RECAL, every conduction gets VariableAux(2) when open and 0
                                    ' when closed.
                                    If funGrafoMuni.RECAL Then
                                        If myArco.VariableAux(6) = 1 Then
                                            myArco.Variable(2) = myArco.VariableAux(2) * If(EstadoConduc(myArco.Index), 1, 0)
                                        End If
                                    Else
                                        myArco.Variable(2) = myArco.VariableAux(2) * If(EstadoConduc(myArco.Index), 1, 0)
                                    End If
                                    QCond = myArco.Variable(2) * funGrafoMuni.INTER / 3600
                                    FLAG = False
                                    ' A negative flow runs from the entry node to the exit node.
                                    ' The endpoints are swapped so the rest works with a positive
                                    ' amount, and FLAG restores the sign in Caudal at the end.
                                    If QCond < 0 Then
                                        Indice = nodFin
                                        nodFin = nodIni
                                        nodIni = Indice
                                        QCond = -QCond
                                        FLAG = True
                                    End If
                                    NodoDestino = funGrafoMuni._miGrafo.OrdenNodo(nodFin)
                                    NodoOrigen = funGrafoMuni._miGrafo.OrdenNodo(nodIni)
                                    Qint = QCond
                                    ' A receiving deposit or arqueta is never filled past
                                    ' Variable(4); the gross amount is cut so that what arrives
                                    ' after loss just fills it. Example: capacity 100, volume 95,
                                    ' loss 0 and 10 offered gives 5. With loss 0.5 only 5 would
                                    ' arrive, so nothing is cut.
                                    If (NodoDestino.TipoNodo = funGrafos.TipoNodos.Deposito Or NodoDestino.TipoNodo = funGrafos.TipoNodos.Arqueta) AndAlso V(nodFin) + QCond * (1 - CoefPerd) > NodoDestino.Variable(4) Then
                                        Qint = (NodoDestino.Variable(4) - V(nodFin)) / (1 - CoefPerd)
                                    End If
                                    ' From a Depuradora the amount is QCond * (2 - Variable(1)),
                                    ' which replaces any cap set just above. With Variable(1) =
                                    ' 0.8, it takes 1.2 times the set flow.
                                    If NodoOrigen.TipoNodo = funGrafos.TipoNodos.Depuradora Then
                                        Qint = QCond * (2 - NodoOrigen.Variable(1))
                                    End If
                                    If Qint <> 0 Then
                                        ArcoPerd = funGrafoMuni._miGrafo.buscaArcoAux(myArco).Orden
                                        CoefDep = 1
                                        ArcoDep = 0
                                        ' Treatment nodes split off a share through their own
                                        ' auxiliary arc, and CoefDep = Variable(1) is the share
                                        ' that continues. For any other origin, CoefDep = 1 and
                                        ' ArcoDep = 0, so the split is zero and arc 0 only
                                        ' receives 0.
                                        If NodoOrigen.TipoNodo = funGrafos.TipoNodos.Depuradora Or NodoOrigen.TipoNodo = funGrafos.TipoNodos.Planta_tratamiento Then
                                            ArcoDep = funGrafoMuni._miGrafo.buscaArcoAux(NodoOrigen).Orden
                                            CoefDep = NodoOrigen.Variable(1)
                                        End If
                                        If (NodoOrigen.TipoNodo = funGrafos.TipoNodos.Deposito Or NodoOrigen.TipoNodo = funGrafos.TipoNodos.Arqueta) AndAlso V(nodIni) - Qint <= 0 Then
                                            Qint = V(nodIni)
                                        End If
                                        ' Example: Qint 10, CoefDep 0.8 and loss 0.1 give QDepura
                                        ' 2, Qperd (10 - 2) * 0.1 = 0.8 and Qneto 7.2. Each amount
                                        ' moves between the endpoints of its own arc.
                                        QDepura = Qint * (1 - CoefDep)
                                        Qperd = (Qint - QDepura) * CoefPerd
                                        Qneto = Qint - QDepura - Qperd
                                        nodOriPerd = funGrafoMuni.CONARCO(ArcoPerd, SAENT.Salida)
                                        nodDesPerd = funGrafoMuni.CONARCO(ArcoPerd, SAENT.Entrada)
                                        nodOriDep = funGrafoMuni.CONARCO(ArcoDep, SAENT.Salida)
                                        nodDesDep = funGrafoMuni.CONARCO(ArcoDep, SAENT.Entrada)
                                        V(nodIni) -= Qneto
                                        V(nodFin) += Qneto
                                        V(nodOriPerd) -= Qperd
                                        V(nodDesPerd) += Qperd
                                        V(nodOriDep) -= QDepura
                                        V(nodDesDep) += QDepura
                                        Caudal(numArco) = Qneto
                                        Caudal(ArcoPerd) = Qperd
                                        Caudal(ArcoDep) = QDepura
                                        If FLAG Then
                                            Caudal(numArco) = -Caudal(numArco)
                                        End If
                                    End If
                                Next
                                funGrafoMuni.VACNUDO(Caudal, V)
                                'Vertidos de depósitos y arquetas
                                For Each oNodo In funGrafoMuni._miGrafo.ListaNodos()
                                    ' Any deposit or arqueta above its capacity Variable(4) spills
                                    ' the excess through its auxiliary arc. Volume 120 with
                                    ' capacity 100 sends 20 and leaves 100; otherwise the arc
                                    ' reports 0.
                                    If oNodo.TipoNodo = funGrafos.TipoNodos.Deposito Or oNodo.TipoNodo = funGrafos.TipoNodos.Arqueta Then
                                        nodIni = oNodo.Orden
                                        NodoOrigen = funGrafoMuni._miGrafo.OrdenNodo(nodIni)
                                        numArco = funGrafoMuni._miGrafo.buscaArcoAux(oNodo).Orden
                                        nodFin = funGrafoMuni.CONARCO(numArco, SAENT.Entrada)
                                        If V(nodIni) > NodoOrigen.Variable(4) Then
                                            Qa = V(nodIni) - NodoOrigen.Variable(4)
                                        Else
                                            Qa = 0
                                        End If
                                        V(nodIni) -= Qa
                                        V(nodFin) += Qa
                                        Caudal(numArco) = Qa
                                    End If
                                Next
                                'Resultados de los arcos
                                For Indice = 1 To NumeroArcos
                                    ' Flows are rounded to five decimals before going into the
                                    ' step, day and month sums. The log shows three decimals, with
                                    ' conductions also showing their tariff period.
                                    Qa = Math.Round(Caudal(Indice), 5)
                                    AUX1_Tempo(Indice) += Qa
                                    AUX1_H(Indice, IndiceH) = Qa
                                    AUX1_D(Indice, ContadorDias) += Qa
                                    AUX1_M(Indice, Indice_Mes) += Qa
                                    myArco = funGrafoMuni._miGrafo.OrdenArco(Indice)
                                    If myArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
                                        str2 = " " & PeriodoConduc(myArco.Index).ToString() & " " & PadFillRight(Format(Math.Round(Caudal(Indice), 3), "#,##0.000"), 12)
                                    Else
                                        str2 = PadFillRight(Format(Math.Round(Caudal(Indice), 3), "#,##0.000"), 15)
                                    End If
                                    str &= str2
                                    ' In hourly costing mode (MatrizMinu off), each non-zero flow
                                    ' is grossed up by the arc's loss and added to CaudalHora. For
                                    ' conductions, the ratio of gross flow to the set flow
                                    ' Variable(2) is also added to UsoHora.
                                    If Not funGrafoMuni.MatrizMinu AndAlso Qa <> 0 Then
                                        If myArco.TipoArco = funGrafos.TipoArcos.Toma Then
                                            Qa /= 1 - myArco.Variable(1)
                                        ElseIf myArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
                                            Qa /= 1 - myArco.Variable(1)
                                            UsoHora(Indice) += CSng(Math.Abs(Qa) / myArco.Variable(2))
                                        End If
                                        CaudalHora(Indice) += Qa
                                    End If
                                Next
                                If guarda Then
                                    sw.WriteLine(str)
                                End If
                                ' In step costing mode, costs are computed every step from Caudal.
                                ' Inflow nodes cost their arc's flow times Variable(7). For
                                ' conductions, QBruto grosses Caudal up by loss, and Uso is QBruto
                                ' over the set flow when that flow is positive and not -9999.
                                If funGrafoMuni.MatrizMinu Then
                                    For jk = 1 To funGrafoMuni.aAPORT.GetUpperBound(0)
                                        Nodo = funGrafoMuni.aAPORT(jk)
                                        numArco = funGrafoMuni.CONNUSA(Nodo.Orden, 1)
                                        CosteNodo(Nodo.Orden) = CSng(Caudal(numArco) * Nodo.Variable(7))
                                    Next
                                    For nConduc = 1 To NCON
                                        myArco = funGrafoMuni.aCONDUC(nConduc)
                                        numArco = myArco.Orden
                                        nodIni = funGrafoMuni.CONARCO(numArco, SAENT.Salida)
                                        NodoOrigen = funGrafoMuni._miGrafo.OrdenNodo(nodIni)
                                        QBruto = Caudal(numArco) / (1 - myArco.Variable(1))
                                        If Not (myArco.Variable(2) = -9999) And myArco.Variable(2) > 0 Then
                                            Uso = CSng(QBruto / myArco.Variable(2))
                                        Else
                                            Uso = 0
                                        End If
                                        nCond = myArco.Index
                                        If myArco.Variable(5) > 0 Then
                                            ' A tariffed conduction is charged its hourly
                                            ' CostosTotales prorated to the step (a quarter with
                                            ' INTER = 900) whatever its flow, plus Uso times
                                            ' CoefMinimo. An untariffed one is charged QBruto
                                            ' times Variable(10). Type 3 marks its period as used
                                            ' only when it carries flow; type 4 always marks it.
                                            ValorAux3(nCond) = CostosTotales(nCond) * funGrafoMuni.INTER / 3600
                                            If (QBruto <> 0 AndAlso myArco.Variable(5) = 3) Or myArco.Variable(5) = 4 Then
                                                SalidasAcuifero(nCond, PeriodoConduc(nCond), Indice_Mes) = True
                                            End If
                                            If Not (myArco.Variable(2) = -9999) And myArco.Variable(2) > 0 Then
                                                ValorAux4(nCond) = Uso * CoefMinimo(nCond)
                                            Else
                                                ValorAux4(nCond) = 0
                                            End If
                                        Else
                                            ValorAux3(nCond) = QBruto * CostosTotales(nCond)
                                            ValorAux4(nCond) = 0
                                        End If
                                        ' For a conduction leaving an aquifer, the aquifer's node
                                        ' cost for this step becomes its Variable(7) times QBruto.
                                        If NodoOrigen.TipoNodo = funGrafos.TipoNodos.Acuifero Then
                                            CosteNodo(nodIni) = CSng(NodoOrigen.Variable(7) * QBruto)
                                        End If
                                        ' AUX3_M is not added here because it is built once a day
                                        ' from AUX3_D after the daily adjustments.
                                        AUX3_Tempo(nCond) += ValorAux3(nCond)
                                        AUX3_H(nCond, IndiceH) = ValorAux3(nCond)
                                        AUX3_D(nCond, ContadorDias) += ValorAux3(nCond)
                                        AUX4_Tempo(nCond) += ValorAux4(nCond)
                                        AUX4_H(nCond, IndiceH) = ValorAux4(nCond)
                                        AUX4_D(nCond, ContadorDias) += ValorAux4(nCond)
                                        AUX4_M(nCond, Indice_Mes) += ValorAux4(nCond)
                                        AUX5_Tempo(nCond) += Uso
                                        AUX5_H(nCond, IndiceH) = Uso
                                        AUX5_D(nCond, ContadorDias) += Uso
                                        AUX5_M(nCond, Indice_Mes) += Uso
                                    Next
                                End If
                                'Mezcla en los nodos, en el orden de resolución
                                For Indice = 0 To NumeroNudos
                                    nod1 = OrdenNodos(Indice + 1)
                                    Nodo = funGrafoMuni._miGrafo.OrdenNodo(nod1)
                                    SumaPres = 0
                                    SumaCota = 0
                                    SumaEntra = 0
                                    SumaSale = 0
                                    ' For ordinary nodes, arcs whose flow runs into the node bring
                                    ' the Pres and CotaNudo of their far end, weighted by the
                                    ' flow. Those are incoming arcs with positive flow and
                                    ' outgoing arcs with negative flow; all other flow counts as
                                    ' leaving.
                                    If Not (Nodo.TipoNodo = funGrafos.TipoNodos.Depuradora) And Not (Nodo.TipoNodo = funGrafos.TipoNodos.Planta_tratamiento) Then
                                        For jk = 1 To funGrafoMuni.CONNUEN(nod1, 0)
                                            arcAdj = funGrafoMuni.CONNUEN(nod1, jk)
                                            If Caudal(arcAdj) > 0 Then
                                                PresAux = Pres(funGrafoMuni.CONARCO(arcAdj, SAENT.Salida))
                                                CotaAux = CotaNudo(funGrafoMuni.CONARCO(arcAdj, SAENT.Salida))
                                                NodoOrigen = funGrafoMuni._miGrafo.OrdenNodo(funGrafoMuni.CONARCO(arcAdj, SAENT.Salida))
                                                myArco = funGrafoMuni._miGrafo.OrdenArco(arcAdj)
                                                If (NodoOrigen.TipoNodo = funGrafos.TipoNodos.Depuradora Or NodoOrigen.TipoNodo = funGrafos.TipoNodos.Planta_tratamiento) And myArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria Then
                                                    ' Water from a treatment node through a
                                                    ' Conduccion_obligatoria has its value rescaled by 1
                                                    ' / (1 - Variable(1)) * (1 / (1 - Variable(5)) -
                                                    ' Variable(1)) of that node. Variable(1) = 0.5 and
                                                    ' Variable(5) = 0.5 give 2 * (2 - 0.5) = 3.
                                                    PresAux = PresAux / (1 - NodoOrigen.Variable(1)) * (1 / (1 - NodoOrigen.Variable(5)) - NodoOrigen.Variable(1))
                                                    CotaAux = CotaAux / (1 - NodoOrigen.Variable(1)) * (1 / (1 - NodoOrigen.Variable(5)) - NodoOrigen.Variable(1))
                                                End If
                                                SumaPres += Math.Abs(Caudal(arcAdj)) * PresAux
                                                SumaCota += Math.Abs(Caudal(arcAdj)) * CotaAux
                                                SumaEntra += Math.Abs(Caudal(arcAdj))
                                            Else
                                                SumaSale += Math.Abs(Caudal(arcAdj))
                                            End If
                                        Next
                                        For jk = 1 To funGrafoMuni.CONNUSA(nod1, 0)
                                            arcAdj = funGrafoMuni.CONNUSA(nod1, jk)
                                            If Caudal(arcAdj) < 0 Then
                                                NodoDestino = funGrafoMuni._miGrafo.OrdenNodo(funGrafoMuni.CONARCO(arcAdj, SAENT.Entrada))
                                                myArco = funGrafoMuni._miGrafo.OrdenArco(arcAdj)
                                                PresAux = Pres(funGrafoMuni.CONARCO(arcAdj, SAENT.Entrada))
                                                CotaAux = CotaNudo(funGrafoMuni.CONARCO(arcAdj, SAENT.Entrada))
                                                If (NodoDestino.TipoNodo = funGrafos.TipoNodos.Depuradora Or NodoDestino.TipoNodo = funGrafos.TipoNodos.Planta_tratamiento) And myArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria Then
                                                    PresAux = PresAux / (1 - NodoDestino.Variable(1)) * (1 / (1 - NodoDestino.Variable(5)) - NodoDestino.Variable(1))
                                                    CotaAux = CotaAux / (1 - NodoDestino.Variable(1)) * (1 / (1 - NodoDestino.Variable(5)) - NodoDestino.Variable(1))
                                                End If
                                                SumaPres += Math.Abs(Caudal(arcAdj)) * PresAux
                                                SumaCota += Math.Abs(Caudal(arcAdj)) * CotaAux
                                                SumaEntra += Math.Abs(Caudal(arcAdj))
                                            Else
                                                SumaSale += Math.Abs(Caudal(arcAdj))
                                            End If
                                        Next
                                        ' Storage nodes also mix with what they held before the
                                        ' step, rebuilt as V minus inflow plus outflow. Example: V
                                        ' 110 after the step, inflow 20 at Pres 1, outflow 10 and
                                        ' old Pres 0.5 give a held volume of 100 and (20 + 50) /
                                        ' 120 = 0.583. If held plus inflow is zero, the old values
                                        ' stay.
                                        If Nodo.TipoNodo = funGrafos.TipoNodos.Aportacion Or Nodo.TipoNodo = funGrafos.TipoNodos.Acuifero Or Nodo.TipoNodo = funGrafos.TipoNodos.Presa Or Nodo.TipoNodo = funGrafos.TipoNodos.Deposito Or Nodo.TipoNodo = funGrafos.TipoNodos.Arqueta Then
                                            VolNodo = V(nod1) - SumaEntra + SumaSale
                                            PresVol = VolNodo * Pres(nod1)
                                            CotaVol = VolNodo * CotaNudo(nod1)
                                            If Math.Abs(VolNodo + SumaEntra) > 0 Then
                                                Pres(nod1) = (SumaPres + PresVol) / (VolNodo + SumaEntra)
                                                CotaNudo(nod1) = (SumaCota + CotaVol) / (VolNodo + SumaEntra)
                                            End If
                                        ElseIf SumaEntra <> 0 Then
                                            Pres(nod1) = CSng(SumaPres / SumaEntra)
                                            CotaNudo(nod1) = CSng(SumaCota / SumaEntra)
                                        Else
                                            Pres(nod1) = -9999
                                            CotaNudo(nod1) = -9999
                                        End If
                                    Else
                                        ' Treatment nodes average their incoming arcs by signed
                                        ' flow and keep only the share (1 - Variable(5)). For
                                        ' example, Variable(5) = 0.9 leaves a tenth of the
                                        ' incoming mean.
                                        For jk = 1 To funGrafoMuni.CONNUEN(nod1, 0)
                                            arcAdj = funGrafoMuni.CONNUEN(nod1, jk)
                                            SumaPres += Caudal(arcAdj) * Pres(funGrafoMuni.CONARCO(arcAdj, SAENT.Salida))
                                            SumaCota += Caudal(arcAdj) * CotaNudo(funGrafoMuni.CONARCO(arcAdj, SAENT.Salida))
                                            SumaEntra += Caudal(arcAdj)
                                        Next
                                        If SumaEntra <> 0 Then
                                            Pres(nod1) = CSng(SumaPres * (1 - Nodo.Variable(5)) / SumaEntra)
                                            CotaNudo(nod1) = CSng(SumaCota * (1 - Nodo.Variable(5)) / SumaEntra)
                                        Else
                                            Pres(nod1) = -9999
                                            CotaNudo(nod1) = -9999
                                        End If
                                    End If
                                    ' Volumes are recorded by loop position rather than resolution
                                    ' order, which still covers every node once. AUX7_H and AUX8_H
                                    ' also keep -9999 values, while the sums for the means take
                                    ' only valid values and count them.
                                    AUX2_Tempo(Indice) = V(Indice)
                                    AUX2_H(Indice, IndiceH) = V(Indice)
                                    AUX6_Tempo(nod1) += CosteNodo(nod1)
                                    AUX6_H(nod1, IndiceH) = CosteNodo(nod1)
                                    AUX6_D(nod1, ContadorDias) += CosteNodo(nod1)
                                    AUX6_M(nod1, Indice_Mes) += CosteNodo(nod1)
                                    AUX7_H(nod1, IndiceH) = CSng(Pres(nod1))
                                    AUX8_H(nod1, IndiceH) = CSng(CotaNudo(nod1))
                                    If Pres(nod1) <> -9999 Then
                                        AUX7_Tempo(nod1) += CSng(Pres(nod1))
                                        AUX7_D(nod1, ContadorDias) += CSng(Pres(nod1))
                                        contarPresion(nod1) += 1
                                    End If
                                    If CotaNudo(nod1) <> -9999 Then
                                        AUX8_D(nod1, ContadorDias) += CSng(CotaNudo(nod1))
                                        AUX8_Tempo(nod1) += CSng(CotaNudo(nod1))
                                        Contadorcota(nod1) += 1
                                    End If
                                Next
                                If nTipoCorte = 1 Then
                                    Application.DoEvents()
                                    If bCortaYa Then GoTo Sale
                                    ' The step-level milestone passed is the current minute, the
                                    ' hour counted from 1, the day of the month and the month.
                                    ' When gestionInterrupcion returns true, the time loop is left
                                    ' for the shared exit.
                                    If gestionInterrupcion(New funDeclara.vHitoTempo With {.nMinuto = CByte(Segundo / 60), .nHora = CByte(hora2 + 1), .nDia = CByte(DiaMes), .nMes = CByte(Indice_Mes)}, ContadorDias) Then GoTo Sale
                                End If
                                'Puntos de parada definidos por el usuario
                                Indice = 0
                                For Each hito In _laListaHitos
                                    Indice = Indice + 1
                                    If hito.nMinuto = CInt(Segundo / 60) And hito.nHora = hora2 + 1 And hito.nDia = DiaMes And hito.nMes = Indice_Mes Then
                                        cambiaLinea(DataGridView_1, Indice)
                                        bPausa = True
                                        btnAccion_Click(btnAccion_2, New System.EventArgs)
                                        CtlXpProgressBar1.Text = Porcentaje.ToString() & " %" & If(bPausa, " en pausa", "")
                                        If gestionInterrupcion(New funDeclara.vHitoTempo With {.nMinuto = CByte(Segundo / 60), .nHora = CByte(hora2 + 1), .nDia = CByte(DiaMes), .nMes = CByte(Indice_Mes)}, ContadorDias) Then GoTo Sale
                                    End If
                                Next
                            Next Segundo
                            ' Once the hour is done, the same costs as in step mode are computed
                            ' from the hour's totals. A tariffed conduction is charged its full
                            ' hourly CostosTotales, and Uso is the hour's UsoHora. These values go
                            ' only to the running, day and month sums, not to the _H arrays.
                            If Not funGrafoMuni.MatrizMinu Then
                                For jk = 1 To funGrafoMuni.aAPORT.GetUpperBound(0)
                                    Nodo = funGrafoMuni.aAPORT(jk)
                                    numArco = funGrafoMuni.CONNUSA(Nodo.Orden, 1)
                                    CosteNodo(Nodo.Orden) = CSng(CaudalHora(numArco) * Nodo.Variable(7))
                                Next
                                For nConduc = 1 To NCON
                                    myArco = funGrafoMuni.aCONDUC(nConduc)
                                    numArco = myArco.Orden
                                    nodIni = funGrafoMuni.CONARCO(numArco, SAENT.Salida)
                                    NodoOrigen = funGrafoMuni._miGrafo.OrdenNodo(nodIni)
                                    QBruto = CaudalHora(numArco) / (1 - myArco.Variable(1))
                                    If Not (myArco.Variable(2) = -9999) And myArco.Variable(2) > 0 Then
                                        Uso = UsoHora(numArco)
                                    Else
                                        Uso = 0
                                    End If
                                    nCond = myArco.Index
                                    If myArco.Variable(5) > 0 Then
                                        ValorAux3(nCond) = CostosTotales(nCond)
                                        If (QBruto <> 0 AndAlso myArco.Variable(5) = 3) Or myArco.Variable(5) = 4 Then
                                            SalidasAcuifero(nCond, PeriodoConduc(nCond), Indice_Mes) = True
                                        End If
                                        If Not (myArco.Variable(2) = -9999) And myArco.Variable(2) > 0 Then
                                            ValorAux4(nCond) = Uso * CoefMinimo(nCond)
                                        Else
                                            ValorAux4(nCond) = 0
                                        End If
                                    Else
                                        ValorAux3(nCond) = QBruto * CostosTotales(nCond)
                                        ValorAux4(nCond) = 0
                                    End If
                                    If NodoOrigen.TipoNodo = funGrafos.TipoNodos.Acuifero Then
                                        CosteNodo(nodIni) = CSng(NodoOrigen.Variable(7) * QBruto)
                                    End If
                                    AUX3_Tempo(nCond) += ValorAux3(nCond)
                                    AUX3_D(nCond, ContadorDias) += ValorAux3(nCond)
                                    AUX4_Tempo(nCond) += ValorAux4(nCond)
                                    AUX4_D(nCond, ContadorDias) += ValorAux4(nCond)
                                    AUX4_M(nCond, Indice_Mes) += ValorAux4(nCond)
                                    AUX5_Tempo(nCond) += Uso
                                    AUX5_D(nCond, ContadorDias) += Uso
                                    AUX5_M(nCond, Indice_Mes) += Uso
                                Next
                            End If
                            If nTipoCorte = 2 Then
                                Application.DoEvents()
                                If bCortaYa Then GoTo Sale
                                ' Segundo has left its loop at 3600 + INTER here, so the minute
                                ' passed is (3600 + INTER) / 60, which is 75 with INTER = 900.
                                If gestionInterrupcion(New funDeclara.vHitoTempo With {.nMinuto = CByte(Segundo / 60), .nHora = CByte(hora2 + 1), .nDia = CByte(DiaMes), .nMes = CByte(Indice_Mes)}, ContadorDias) Then GoTo Sale
                            End If
                        Next hora2
                        'Valores diarios
                        For Indice = 0 To NumeroNudos
                            AUX2_D(Indice, ContadorDias) = V(Indice)
                            AUX2_Tempo(Indice) = AUX2_D(Indice, ContadorDias)
                            AUX6_D(Indice, ContadorDias) = AUX6_D(Indice, ContadorDias) / IntervalosDia
                            AUX6_Tempo(Indice) = AUX6_D(Indice, ContadorDias)
                            If contarPresion(Indice) > 0 Then
                                AUX7_D(Indice, ContadorDias) = AUX7_D(Indice, ContadorDias) / contarPresion(Indice)
                                AUX7_M(Indice, Indice_Mes) += AUX7_D(Indice, ContadorDias)
                                ContadorMesPres(Indice) += 1
                            Else
                                AUX7_D(Indice, ContadorDias) = -9999
                            End If
                            AUX7_Tempo(Indice) = AUX7_D(Indice, ContadorDias)
                            If Contadorcota(Indice) > 0 Then
                                AUX8_D(Indice, ContadorDias) = AUX8_D(Indice, ContadorDias) / Contadorcota(Indice)
                                AUX8_M(Indice, Indice_Mes) += AUX8_D(Indice, ContadorDias)
                                ContadorMesCota(Indice) += 1
                            Else
                                AUX8_D(Indice, ContadorDias) = -9999
                            End If
                            AUX8_Tempo(Indice) = AUX8_D(Indice, ContadorDias)
                        Next
                        For nCond = 1 To NCON
                            myArco = funGrafoMuni.aCONDUC(nCond)
                            ' Tariff types 3 and 4 get a daily adjustment per period 1 to 3. A
                            ' period not yet used this month, or Variable(3) below 85% of
                            ' Variable(4), lowers the day's cost by VolMax * Variable(4) * 0.15 /
                            ' 365. Variable(3) above 105% raises it by (3 * Variable(3) - 3.1 *
                            ' Variable(4)) * VolMax / 365. Example: VolMax 100, Variable(4) 10 and
                            ' Variable(3) 5 subtract 150 / 365 = 0.41.
                            If myArco.Variable(5) = 3 Or myArco.Variable(5) = 4 Then
                                For jk = 1 To 3
                                    If Not SalidasAcuifero(nCond, jk, Indice_Mes) Or myArco.Variable(3) < 0.85 * myArco.Variable(4) Then
                                        AUX3_D(nCond, ContadorDias) -= CSng(Math.Round(myArco.VolMax(jk - 1), 6) * myArco.Variable(4) * 0.15 / 365)
                                    ElseIf myArco.Variable(3) > 1.05 * myArco.Variable(4) Then
                                        AUX3_D(nCond, ContadorDias) += CSng((3 * myArco.Variable(3) - 3.1 * myArco.Variable(4)) * Math.Round(myArco.VolMax(jk - 1), 6) / 365)
                                    End If
                                Next
                            End If
                            AUX3_Tempo(nCond) = AUX3_D(nCond, ContadorDias)
                            AUX3_M(nCond, Indice_Mes) += AUX3_D(nCond, ContadorDias)
                        Next
                        If nTipoCorte <= 3 Then
                            Application.DoEvents()
                            If bCortaYa Then GoTo Sale
                            ' Day progress assumes a 365-day run, so day 73 shows 20 %.
                            Porcentaje = CInt(100 * (ContadorDias / 365))
                            CtlXpProgressBar1.Position = Porcentaje
                            CtlXpProgressBar1.Text = Porcentaje.ToString() & " %" & If(bPausa, " en pausa", "")
                            If nTipoCorte = 3 Then
                                If gestionInterrupcion(New funDeclara.vHitoTempo With {.nMinuto = CByte(Segundo / 60), .nHora = CByte(hora2 + 1), .nDia = CByte(DiaMes), .nMes = CByte(Indice_Mes)}, ContadorDias) Then GoTo Sale
                            End If
                        End If
                    Next DiaMes
                    'Valores mensuales
                    For Indice = 0 To NumeroNudos
                        ' At the end of the month, AUX2_M takes the closing volume. AUX6_M, summed
                        ' every step, is divided by the days and the steps per day to give a mean
                        ' cost per step; IntervalosDia holds the last day's count, which is the
                        ' same every day. AUX7_M and AUX8_M become means of the valid daily means,
                        ' or -9999 when there were none.
                        AUX2_M(Indice, Indice_Mes) = V(Indice)
                        AUX2_Tempo(Indice) = AUX2_M(Indice, Indice_Mes)
                        AUX6_M(Indice, Indice_Mes) = AUX6_M(Indice, Indice_Mes) / UltimoDiaAnt / IntervalosDia
                        AUX6_Tempo(Indice) = AUX6_M(Indice, Indice_Mes)
                        If ContadorMesPres(Indice) > 0 Then
                            AUX7_M(Indice, Indice_Mes) = AUX7_M(Indice, Indice_Mes) / ContadorMesPres(Indice)
                        Else
                            AUX7_M(Indice, Indice_Mes) = -9999
                        End If
                        AUX7_Tempo(Indice) = AUX7_M(Indice, Indice_Mes)
                        If ContadorMesCota(Indice) > 0 Then
                            AUX8_M(Indice, Indice_Mes) = AUX8_M(Indice, Indice_Mes) / ContadorMesCota(Indice)
                        Else
                            AUX8_M(Indice, Indice_Mes) = -9999
                        End If
                        AUX8_Tempo(Indice) = AUX8_M(Indice, Indice_Mes)
                    Next
                    For nCond = 1 To NCON
                        AUX3_Tempo(nCond) = AUX3_M(nCond, Indice_Mes)
                    Next
                    Application.DoEvents()
                    If bCortaYa Then GoTo Sale
                    If nTipoCorte = 4 Then
                        ' Month progress assumes twelve months, so month 3 shows 25 %.
                        Porcentaje = CInt(100 * (Indice_Mes / 12))
                        CtlXpProgressBar1.Position = Porcentaje
                        CtlXpProgressBar1.Text = Porcentaje.ToString() & " %" & If(bPausa, " en pausa", "")
                        If gestionInterrupcion(New funDeclara.vHitoTempo With {.nMinuto = CByte(Segundo / 60), .nHora = CByte(hora2 + 1), .nDia = CByte(DiaMes), .nMes = CByte(Indice_Mes)}, ContadorDias) Then GoTo Sale
                    End If
                    ' Only the year and month of FechaFutura are read, and they size the next
                    ' month's day loop.
                    FechaFutura = DateAdd(DateInterval.Month, 1, FechaFutura)
                Next
            Catch ex As Exception
                ' Any exception in the time loop is treated as a stop. bCortaYa is set, so no
                ' tables are built, but the log is still closed at the shared exit.
                bCortaYa = True
                GoTo Sale
            End Try
            Application.DoEvents()
            Porcentaje = 100
            If bCortaYa Then GoTo Sale
            lblAviso.Text = "Devuelve un conjunto de tablas resumen con los resultados del cálculo"
            CtlXpProgressBar1.Position = Porcentaje
            CtlXpProgressBar1.Text = Porcentaje.ToString() & " %"
            actualizaLabels(1, 60, 23, 31, 12)
            Application.DoEvents()
            lblAviso.Text = "FINAL"
        End If
' This is the shared exit for normal end, stop and error. Tables are built only when bCortaYa is
' false, the log writer is closed if it was opened, and the btnAccion_4 handler runs in every
' case.
Sale:
        descarta = bCortaYa
        If Not descarta Then
            sacaTablas()
        End If
        If guarda Then
            sw.Close()
        End If
        btnAccion_Click(btnAccion_4, New System.EventArgs)
    End Sub

End Class
