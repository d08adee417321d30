' Orders graph nodes for solving, maps flows and heads computed on a reduced network back onto the
' full network, and sums a year of time steps into daily and monthly figures. reordenaNudos ranks
' nodes through VariableAux(10) and lists them in that order. REORIG and _REORIG give each reduced
' pipe's flow to the pipes merged into it and rebuild the heads of eliminated nodes from pipe
' friction losses, using FUNHP and the material table. SALIDA walks months, days and steps with
' one running step index. Both head-rebuilding routines and SALIDA read the module's shared graph
' _miGrafo.
Imports System.Data
Imports System.Data.SqlClient
Imports funTrasero.clsTrasero
Imports funGrafos.funGrafos
Imports belroNor.belroNor
Imports System.io
Imports funSuite
Imports funGene

Partial Public Module funGrafoMuni

    ''' <summary>
    ''' Ranks each node in VariableAux(10) from 1, then appends the nodes to laLista in rank order.
    ''' A node is ranked only once every node at the Salida end of each of its arcs (found through
    ''' CONNUEN and CONARCO) is ranked, so nodes with no arcs rank first. Ranks given earlier in the
    ''' same pass already count, so one pass can rank a whole chain that follows list order. A node
    ''' holding 0 counts as unranked.
    ''' </summary>
    Private Sub reordenaNudos(ByVal elGrafo As clsCapaGrafo, ByRef laLista As List(Of clsGrafoEleNodo))
        Dim CONTINUAR As Boolean
        Dim miNudo As clsGrafoEleNodo
        Dim miVecino As clsGrafoEleNodo

        Dim K As Integer
        Dim L As Integer
        Dim I As Integer
        Dim J As Integer
        Dim N As Integer
        Dim ULTIMOINTERNO As Integer
        Dim ULTIMOPOSIBLE As Integer


        ' Reordena los nudos de manera que se puedan resolver las celdas en el orden adecuado a lo largo de un día
        N = elGrafo.TotalSegunTipo(funGrafos.TipoNodos.Aportacion) + elGrafo.TotalSegunTipo(funGrafos.TipoNodos.Acuifero)
        ULTIMOPOSIBLE = elGrafo.TotalSegunTipo(funGrafos.TipoNodos.Demanda) + 1
        ULTIMOINTERNO = elGrafo.ListaNodos.Count
        CONTINUAR = False
        L = 0
        ' Passes repeat until a full check finds no node still at 0. After the For Each, CONTINUAR
        ' reflects only the last unranked node tried, which is why the second scan is needed.
        Do
            For Each miNudo In elGrafo.ListaNodos
                If miNudo.VariableAux(10) = 0 Then
                    I = miNudo.Orden
                    CONTINUAR = True
                    For J = 1 To CONNUEN(I, 0)
                        K = CONNUEN(I, J)
                        miVecino = elGrafo.OrdenNodo(CONARCO(K, SAENT.Salida))
                        If miVecino.VariableAux(10) = 0 Then
                            CONTINUAR = False
                            Exit For
                        End If
                    Next
                    If CONTINUAR Then
                        L = L + 1
                        miNudo.VariableAux(10) = L
                    End If
                End If
            Next
            If CONTINUAR Then
                For Each miNudo In elGrafo.ListaNodos
                    If miNudo.VariableAux(10) = 0 Then
                        CONTINUAR = False
                        Exit For
                    End If
                Next
            End If
        Loop Until CONTINUAR

        ' Each scan takes the ranks that follow on in list order. Nodes ranked 2, 1, 3 yield the
        ' second node on the first scan, then the first and third on the next. The loop stops once
        ' laLista holds as many entries as the graph has nodes, including any it held on entry.
        L = 1
        While laLista.Count < ULTIMOINTERNO
            For Each miNudo In elGrafo.ListaNodos
                If miNudo.VariableAux(10) = L Then
                    laLista.Add(miNudo)
                    L = L + 1
                End If
            Next
        End While
    End Sub

    ''' <summary>
    ''' Spreads flows from the reduced pipes CONG to the original pipes CONGO in sequence. Each
    ''' eliminated node then takes its head from the end-1 node of the original pipes that end at
    ''' it, in a single pass over the nodes.
    ''' </summary>
    Private Sub _REORIG(ByVal NCONG As Integer, ByVal NCONGO As Integer, ByVal NTNUDGO As Integer, ByVal CONG(,) As Integer, ByVal CONGO(,) As Integer, ByVal NRAMAS As Integer, ByVal RECONELI(,) As Integer, ByVal NELI As Integer, ByVal NUDOELI() As Integer, ByVal ARCOSG() As Integer, ByRef COTHG() As Single, ByRef QQ() As Single)
        Dim FLAG() As Single
        Dim NMNP As Integer
        Dim JKL As Double
        Dim K As Integer
        Dim L As Integer
        Dim JK As Integer
        Dim IJK As Integer
        Dim Longitud As Double
        Dim DIAM As Double
        Dim VEL As Double
        Dim CFric As Double
        Dim mimaterial As DataRow()
        Dim TM As Integer
        Dim LOGIC As Boolean
        Dim miARCO As clsGrafoEleArco

        'C 1ºFASE.- CALCULO DE LOS CAUDALES EN LAS CONDUCCIONES
        TM = {NTNUDGO, NCONG, CInt(NCONG * NRAMAS * 20)}.Max
        ReDim FLAG(TM)

        JK = 0
        ' JK numbers original pipes in sequence. Each reduced pipe takes the next slot, and each
        ' nonzero entry of the RECONELI row whose column 0 matches its id takes one more slot with
        ' the same flow. A reduced pipe whose row lists two merged pipes fills three consecutive
        ' slots.
        For K = 1 To NCONG

            JK = JK + 1
            If COTHG(CONG(K, 1)) < COTHG(CONG(K, 2)) Then QQ(JK) = -QQ(JK)
            FLAG(JK) = QQ(K)

            For L = 1 To NRAMAS
                If CONG(K, 0) = RECONELI(L, 0) Then
                    IJK = 1
                    Do While RECONELI(L, IJK) <> 0
                        IJK = IJK + 1
                        JK = JK + 1
                        FLAG(JK) = QQ(K)
                    Loop
                End If
            Next L

        Next K

        For K = 1 To NCONGO
            QQ(K) = FLAG(K)
        Next

        'C 2ºFASE.- CALCULO DE LAS COTAS PIEZOMETRICAS
        JK = 0
        ' COTHG arrives holding only the kept nodes' heads, so nodes not in NUDOELI take the next
        ' COTHG head in turn. Eliminated nodes are marked -9999 until they are rebuilt.
        For K = 1 To NTNUDGO
            LOGIC = False
            For L = 1 To NELI
                If K = NUDOELI(L) Then LOGIC = True
            Next L
            If Not (LOGIC) Then
                JK = JK + 1
                FLAG(K) = COTHG(JK)
            Else
                FLAG(K) = -9999
            End If
        Next K

        ' For each original pipe ending at an eliminated node K, the FUNHP friction loss is added
        ' to the end-1 head when the flow is negative and subtracted otherwise. A later matching
        ' pipe overwrites an earlier result.
        For K = 1 To NTNUDGO
            If FLAG(K) = -9999 Then
                For L = 1 To NCONGO
                    If K = CONGO(L, 2) Then
                        JK = CONGO(L, 0)
                        miARCO = _miGrafo.OrdenArco(JK)
                        Longitud = miARCO.Variable(CONDPOS.Longitud) + miARCO.Variable(CONDPOS.Long_Equival)
                        DIAM = miARCO.Variable(CONDPOS.Diametro)
                        DIAM = DIAM / 1000
                        VEL = Math.Abs(QQ(L) / 3600)
                        ' Apostrophes in the material code are doubled so the DataTable filter
                        ' expression stays valid. With no matching row the friction coefficient
                        ' defaults to 0.0001; otherwise it comes from column 1 of the first match.
                        mimaterial = miTablaMaterial.Select("codigo = '" & Replace(miARCO.sMaterial, "'", "''") & "'")
                        CFric = If(mimaterial.Count > 0, CSng(mimaterial(0)(1)), 0.0001F)

                        JKL = FUNHP(VEL, DIAM, Longitud, CFric)
                        NMNP = K

                        If (QQ(L) < 0) Then
                            FLAG(NMNP) = FLAG(CONGO(L, 1)) + CSng(JKL)
                        Else
                            FLAG(NMNP) = FLAG(CONGO(L, 1)) - CSng(JKL)
                        End If

                    End If
                Next L
            End If
        Next K

        'C 3ºFASE - SALIDA
        For K = 1 To NTNUDGO
            COTHG(K) = FLAG(K)
        Next K
    End Sub
    ''' <summary>
    ''' Does the same job as _REORIG, but places flows by pipe identifier through ARCOSG rather than
    ''' in sequence. Heads are rebuilt in repeated passes, so eliminated nodes can take heads from
    ''' one another. COTHG and QQ are overwritten in place with full-network heads and flows.
    ''' </summary>
    Private Sub REORIG(ByVal NCONG As Integer, ByVal NCONGO As Integer, ByVal NTNUDGO As Integer, ByVal CONG(,) As Integer, ByVal CONGO(,) As Integer, ByVal NRAMAS As Integer, ByVal RECONELI(,) As Integer, ByVal NELI As Integer, ByVal NUDOELI() As Integer, ByVal ARCOSG() As Integer, ByRef COTHG() As Single, ByRef QQ() As Single)
        Dim FLAG() As Single
        Dim JKL As Double
        Dim K As Integer
        Dim L As Integer
        Dim JK As Integer
        Dim IJK As Integer
        Dim Longitud As Double
        Dim DIAM As Double
        Dim VEL As Double
        Dim CFric As Double
        Dim mimaterial As DataRow()
        Dim TM As Integer
        Dim I As Integer
        Dim LOGIC As Boolean
        Dim miARCO As clsGrafoEleArco

        'C 1ºFASE.- CALCULO DE LOS CAUDALES EN LAS CONDUCCIONES
        TM = {NTNUDGO, NCONG, CInt(NCONG * NRAMAS * 20)}.Max
        ReDim FLAG(TM)

        ' Signs are fixed for all reduced pipes before any copying, so every copied flow carries
        ' its direction. A flow turns negative when end 1 has the lower head: heads 40 and 45 make
        ' it negative.
        For K = 1 To NCONG
            If COTHG(CONG(K, 1)) < COTHG(CONG(K, 2)) Then QQ(K) = -QQ(K)
        Next K

        JK = 0
        For K = 1 To NCONG

            JK = JK + 1

            For I = 1 To ARCOSG.GetUpperBound(0)
                If ARCOSG(I) = CONG(K, 0) Then
                    FLAG(I) = QQ(K)
                    Exit For
                End If
            Next

            ' Each pipe listed in the matching RECONELI row, read from column 1 up to the first 0,
            ' receives the flow of the reduced pipe it was merged into.
            For L = 1 To NRAMAS
                If CONG(K, 0) = RECONELI(L, 0) Then
                    IJK = 1
                    Do While RECONELI(L, IJK) <> 0
                        JK = JK + 1

                        For I = 1 To ARCOSG.GetUpperBound(0)
                            If ARCOSG(I) = RECONELI(L, IJK) Then
                                FLAG(I) = QQ(K)
                                Exit For
                            End If
                        Next
                        IJK = IJK + 1
                    Loop
                End If
            Next L

        Next K

        ' The first NCONGO entries of QQ now hold flows in ARCOSG order, so QQ needs room for
        ' NCONGO entries.
        For K = 1 To NCONGO
            QQ(K) = FLAG(K)
        Next

        'C 2ºFASE.- CALCULO DE LAS COTAS PIEZOMETRICAS
        JK = 0
        ' As in _REORIG, kept nodes take COTHG heads in turn and eliminated nodes are marked
        ' -9999; Exit For only ends the search at the first match.
        For K = 1 To NTNUDGO
            LOGIC = False
            For L = 1 To NELI
                If K = NUDOELI(L) Then
                    LOGIC = True
                    Exit For
                End If
            Next L
            If Not (LOGIC) Then
                JK = JK + 1
                FLAG(K) = COTHG(JK)
            Else
                FLAG(K) = -9999
            End If
        Next K
        ' Each pass fills any pipe end still at -9999 whose other end is known, so heads spread
        ' outward from known nodes through chains of eliminated ones. A pipe with both ends
        ' unknown requests another pass, and the loop ends after a pass that finds none.
        LOGIC = True
        While LOGIC
            LOGIC = False
            For L = 1 To NCONGO
                If FLAG(CONGO(L, 1)) = -9999 And FLAG(CONGO(L, 2)) = -9999 Then
                    LOGIC = True
                ElseIf FLAG(CONGO(L, 1)) = -9999 Or FLAG(CONGO(L, 2)) = -9999 Then

                    JK = CONGO(L, 0)
                    miARCO = _miGrafo.OrdenArco(JK)
                    Longitud = miARCO.Variable(CONDPOS.Longitud) + miARCO.Variable(CONDPOS.Long_Equival)
                    DIAM = miARCO.Variable(CONDPOS.Diametro)
                    DIAM = DIAM / 1000
                    VEL = Math.Abs(QQ(L) / 3600)
                    mimaterial = miTablaMaterial.Select("codigo = '" & Replace(miARCO.sMaterial, "'", "''") & "'")
                    CFric = If(mimaterial.Count > 0, CSng(mimaterial(0)(1)), 0.0001F)

                    JKL = FUNHP(VEL, DIAM, Longitud, CFric)
                    ' Reversing the loss sign for negative flow lets the two assignments below use
                    ' one formula for either direction.
                    If QQ(L) < 0 Then JKL = -JKL

                    ' The head falls along the flow by the friction loss: with flow from end 1 to
                    ' end 2, end 2 at 50 and a loss of 2, end 1 gets 52. A real head of exactly
                    ' -9999 would be read as unknown.
                    If FLAG(CONGO(L, 1)) = -9999 Then FLAG(CONGO(L, 1)) = FLAG(CONGO(L, 2)) + JKL
                    If FLAG(CONGO(L, 2)) = -9999 Then FLAG(CONGO(L, 2)) = FLAG(CONGO(L, 1)) - JKL
                End If
            Next L
        End While

        'C 3ºFASE - SALIDA
        For K = 1 To NTNUDGO
            COTHG(K) = FLAG(K)
        Next K
    End Sub
    ''' <summary>
    ''' Walks every time step of the year in month, day and step order. It sums per-step arc flows,
    ''' node costs and qualities, and result-arc terms into daily and monthly totals, and writes one
    ''' line per step to kk3.txt in the temp folder. It returns a new clsGrafoSalida for _miGrafo
    ''' with four tab titles set.
    ''' </summary>
    Private Function SALIDA(ByVal PASOARCO(,) As Double, ByVal ALMA(,) As Single, ByVal RESARCO() As Integer, ByVal CONELEC(,) As Single, ByVal TERPOT(,) As Double, ByVal TERENE(,) As Double, ByVal COSTE(,) As Single, ByVal CALIDAD(,) As Single, ByVal INTER As Integer, ByVal eseGrafo As clsCapaGrafo) As clsGrafoSalida
        Dim AVOLUMEN(,) As Double
        Dim AMESVOL(,) As Double
        Dim TERVOLU(,) As Double
        Dim TERMVOL(,) As Double
        Dim ACCOSTE(,) As Single
        Dim ACCALIDAD(,) As Single
        Dim ACCOSTEMES(,) As Single
        Dim ACCALIDADMES(,) As Single
        Dim ALMADIARIO(,) As Double
        Dim ALMADIARMES(,) As Double
        Dim ARESDENE(,) As Double
        Dim ARESDENEMES(,) As Double

        Dim TIEMPO As Integer
        Dim I As Integer
        Dim K, L As Integer
        Dim NNUD As Integer
        Dim MES As Integer
        Dim NDIA As Integer
        Dim NHOR As Integer
        Dim ARC As Integer
        Dim ARCO As Integer
        Dim miarco As clsGrafoEleArco
        Dim miGrafosalida As clsGrafoSalida
        Dim escribo As String

        miGrafosalida = New clsGrafoSalida(_miGrafo)

        ' Nodes run from 0 to NNUD and arcs from 1 to L, matching the first index of COSTE,
        ' CALIDAD, ALMA and PASOARCO.
        NNUD = _miGrafo.ListaNodos.Count - 1
        L = _miGrafo.ListaArcos.Count
        I = PASOARCO.GetUpperBound(1)

        ' Daily arrays take days 1 to 365; monthly arrays take months 1 to NMESES.
        ReDim AVOLUMEN(L, 365)
        ReDim AMESVOL(L, NMESES)
        ReDim ALMADIARIO(NNUD, 365)
        ReDim ALMADIARMES(NNUD, NMESES)

        ReDim TERVOLU(L, 365)
        ReDim TERMVOL(L, NMESES)
        ReDim ARESDENE(L, 365)
        ReDim ARESDENEMES(L, NMESES)

        ReDim ACCOSTE(NNUD, 365)
        ReDim ACCOSTEMES(NNUD, NMESES)
        ReDim ACCALIDAD(NNUD, 365)
        ReDim ACCALIDADMES(NNUD, NMESES)

        ' The file is overwritten on each call rather than appended to.
        Using ArchivoDeAlgo As New StreamWriter(Path.Combine(Path.GetTempPath(), "kk3.txt"), False)

            NDIA = 0

            TIEMPO = 0

            For MES = 1 To NMESES
                For I = 1 To NDIAS(MES)
                    NDIA = NDIA + 1
                    ' A day has 1440 \ INTER steps, so INTER 60 gives 24. TIEMPO keeps counting
                    ' across days and months and is the column index into every per-step input.
                    For NHOR = 1 To 1440 \ INTER

                        TIEMPO = TIEMPO + 1

                        escribo = TIEMPO.ToString().PadFillRight(7)

                        For ARC = 1 To L
                            AVOLUMEN(ARC, NDIA) = AVOLUMEN(ARC, NDIA) + PASOARCO(ARC, TIEMPO)
                            AMESVOL(ARC, MES) = AMESVOL(ARC, MES) + PASOARCO(ARC, TIEMPO)
                        Next ARC

                        For K = 0 To NNUD
                            ACCOSTE(K, NDIA) = ACCOSTE(K, NDIA) + COSTE(K, TIEMPO)
                            ACCOSTEMES(K, MES) = ACCOSTEMES(K, MES) + COSTE(K, TIEMPO)
                            ACCALIDAD(K, NDIA) = ACCALIDAD(K, NDIA) + CALIDAD(K, TIEMPO)
                            ACCALIDADMES(K, MES) = ACCALIDADMES(K, MES) + CALIDAD(K, TIEMPO)
                        Next K


                        ' RESARCO holds arc order numbers. Each is mapped through OrdenArco to the
                        ' arc's Index, which is the row used in TERPOT and TERENE.
                        For ARC = 1 To RESARCO.GetUpperBound(0)

                            ARCO = RESARCO(ARC)

                            miarco = _miGrafo.OrdenArco(ARCO)

                            ARCO = miarco.Index

                            TERVOLU(ARCO, NDIA) = TERVOLU(ARCO, NDIA) + TERPOT(ARCO, TIEMPO)
                            TERMVOL(ARCO, MES) = TERMVOL(ARCO, MES) + TERPOT(ARCO, TIEMPO)
                            ARESDENE(ARCO, NDIA) = ARESDENE(ARCO, NDIA) + TERENE(ARCO, TIEMPO)
                            ARESDENEMES(ARCO, MES) = ARESDENEMES(ARCO, MES) + TERENE(ARCO, TIEMPO)

                            ' Each line holds the step number, then the TERENE value of each
                            ' result arc rounded to seven decimals, passed through PadFillRight
                            ' with widths 7 and 13.
                            escribo = escribo & Format$(Math.Round(TERENE(ARCO, TIEMPO), 7), "0.0000000").PadFillRight(13)


                        Next ARC

                        ArchivoDeAlgo.WriteLine(escribo)


                    Next NHOR
                    ' After the step loop, NHOR stands one past its last value, so NHOR - 1 is the
                    ' day's step count; with INTER 60 the daily cost and quality sums are divided
                    ' by 24. Storage is read from ALMA column TIEMPO - 1, one below the day's last
                    ' step number.
                    For K = 0 To NNUD
                        ALMADIARIO(K, NDIA) = ALMA(K, TIEMPO - 1)
                        ACCOSTE(K, NDIA) = ACCOSTE(K, NDIA) / (NHOR - 1)
                        ACCALIDAD(K, NDIA) = ACCALIDAD(K, NDIA) / (NHOR - 1)
                    Next K
                Next I
                ' Monthly storage is read the same way, using the month's last step number.
                For K = 0 To NNUD
                    ALMADIARMES(K, MES) = ALMA(K, TIEMPO - 1)
                    ' Monthly cost and quality sum every step, so dividing by the month's steps gives
                    ' a per-step average: 30 days of 96 steps at cost 1 give 1, like each daily figure.
                    ACCOSTEMES(K, MES) = ACCOSTEMES(K, MES) / (NDIAS(MES) * (1440 \ INTER))
                    ACCALIDADMES(K, MES) = ACCALIDADMES(K, MES) / (NDIAS(MES) * (1440 \ INTER))
                Next K
            Next MES

            ArchivoDeAlgo.Close()
        End Using

        ' The four tab titles are stored at the positions given by their enuPestas values.
        miGrafosalida.misPestas(CInt(funGrafos.enuPestas.ResultadosMensuales)) = "Resumen Mensual"
        miGrafosalida.misPestas(CInt(funGrafos.enuPestas.ResultadosDiarios)) = "Resumen Diario"
        miGrafosalida.misPestas(CInt(funGrafos.enuPestas.BalanceMensualNudos)) = "Balance Mensual Nudos"
        miGrafosalida.misPestas(CInt(funGrafos.enuPestas.BalanceDiarioNudos)) = "Balance Diario Nudos"

        Return miGrafosalida
    End Function

End Module
