' Computes steady flows and heads in the conduction network held in _miGrafo. ORDENCON must run
' first: starting at each Deposito, Presa, Arqueta or Acuifero node it uses REDO to gather the
' connected conduction arcs. GENSIS then stores each group as a subsystem in the shared tables
' NCONEC, NUDRED, NGCON, NGBOM, NGVAL and NNUDG, with arcs grouped by Variable(0) and plain
' junctions listed before fixed-head nodes. PPQQ then iterates on one subsystem: COEFMAT builds
' and SISTEMA solves for the junction heads, and QNUEVO corrects each arc flow from P and YY
' coefficients of the kind PYCON and PYBOM compute; pumps outside their curve are shut and the
' solve is repeated. LIMNUDO, VACNEN and VACNSA move fractions of arc flows between the stored
' amounts in ALMA.
Imports funGene.funMates
Imports funGene.funArrays
Imports funTrasero.funTraseros
Imports funTrasero.funTrazado
Imports funTrasero.fungrafos
Imports braraZo.braraZo

Partial Public Module funGrafoMuni

#Region " PARA REALIZAR EL CALCULO (PPQQ) "

    ''' <summary>
    ''' Finds the flow that head difference HGEO drives through a pipe of length L, diameter D and
    ''' roughness RUG by fixed-point iteration: friction from the current flow gives resistance PER,
    ''' and the new flow is sqrt(|HGEO|/PER). It stops when successive flows differ by at most
    ''' 0.0001 or after 100 passes; the sign of HGEO is applied at the end, so HGEO = 0 returns 0.
    ''' </summary>
    Private Function FUNQQ(ByVal HGEO As Double, ByVal L As Double, ByVal D As Double, ByVal RUG As Double) As Double

        Dim Q0, QO, PER, FRIC, PF As Double
        Dim TOLER As Single
        Dim ITER, ITEMAX As Integer
        Dim ERROR1 As Double
        Dim SG As Integer

        ' The starting guess D^2/1.273239545 equals numerically the 0.785398163*D^2 used in PPQQ;
        ' e.g. D = 0.2 gives about 0.0314.
        Q0 = D ^ 2 / 1.273239545
        TOLER = 0.0001
        ITEMAX = 100
        ITER = 0
        ERROR1 = 1000
        PF = Math.Abs(HGEO)

        ' ERROR1 starts at 1000 so the body runs at least once and QO is always set before it is
        ' returned.
        Do While (Math.Abs(ERROR1) > TOLER) And (ITER < ITEMAX)
            FRIC = FUNFRICconQ(Q0, RUG, D)
            PER = FUNPER(FRIC, D, L)
            QO = (PF / PER) ^ 0.5
            ERROR1 = Math.Abs(Q0 - QO)
            Q0 = QO
            ITER = ITER + 1
        Loop

        SG = Math.Sign(HGEO)
        FUNQQ = SG * QO

    End Function

    ''' <summary>
    ''' Resistance coefficient such that head loss equals the result times Q^2, which is how FUNQQ
    ''' and PYCON use it. Example: XF = 0.02, XL = 100, XD = 0.1 gives 0.08262686*2/0.00001 ≈ 16525;
    ''' the fifth power makes it very sensitive to XD.
    ''' </summary>
    Private Function FUNPER(ByVal XF As Double, ByVal XD As Double, ByVal XL As Double) As Double

        FUNPER = 0.08262686 * XF * XL / XD ^ 5

    End Function

    ''' <summary>
    ''' Registers arcs RESARCO(ARCI+1)..RESARCO(ARCI+NUMARC) as a new subsystem after incrementing
    ''' NTS. Arcs are copied into NCONEC(NTS, j, 0) grouped by Variable(0): value 0 first, then 2,
    ''' then 3, 4 or 5, with NGCON, NGBOM and NGVAL holding the group sizes; arcs with other values
    ''' are not copied. It then builds the node list NUDRED and the local end indices that PPQQ and
    ''' QNUEVO read.
    ''' </summary>
    Private Sub GENSIS(ByVal NUMARC As Integer, ByVal ARCI As Integer, ByVal RESARCO() As Integer, ByRef NTS As Integer)

        Dim I, J, J2, N, II, ARCOE, ARCOS, NUDEN, NUDSA, NUDIN, NUDFI As Integer
        Dim ARCO As clsGrafoEleArco
        Dim NUDO As clsGrafoEleNodo
        Dim CONTROL() As Integer
        '
        N = 0
        J2 = 0
        ' CONTROL gets two entries (both ends) per copied arc, so its size bounds how many arcs
        ' one subsystem can hold.
        ReDim CONTROL(_miGrafo.TotalSegunTipo(TipoArcos.Conduccion) * 2)
        '
        NTS = NTS + 1
        NCONEC(NTS, 0, 0) = 0
        NCONEC(NTS, 0, 0) = NUMARC
        N = 0
        J2 = 0
        '
        For II = 1 To NCONEC(NTS, 0, 0)
            J = RESARCO(ARCI + II)
            ARCO = _miGrafo.OrdenArco(J)
            If ARCO.Variable(0) = 0 Then
                J2 = J2 + 1
                NCONEC(NTS, J2, 0) = RESARCO(ARCI + II)
                N = N + 1
                ' Each arc contributes its Salida then its Entrada node; a node shared by several
                ' arcs appears several times until the pass below marks repeats.
                CONTROL(N) = CONARCO(RESARCO(ARCI + II), SAENT.Salida)
                N = N + 1
                CONTROL(N) = CONARCO(RESARCO(ARCI + II), SAENT.Entrada)
            End If
        Next II
        'TRAMOS DE CONDUCCION
        NGCON(NTS) = J2
        ' The second pass continues from J2 = NGCON, so group sizes are differences of the running
        ' count; e.g. 5 arcs with value 0 and 2 with value 2 give NGCON = 5 and NGBOM = 7 - 5 = 2.
        For II = 1 To NCONEC(NTS, 0, 0)
            J = RESARCO(ARCI + II)
            ARCO = _miGrafo.OrdenArco(J)
            If ARCO.Variable(0) = 2 Then
                J2 = J2 + 1
                NCONEC(NTS, J2, 0) = RESARCO(ARCI + II)
                N = N + 1
                CONTROL(N) = CONARCO(RESARCO(ARCI + II), SAENT.Salida)
                N = N + 1
                CONTROL(N) = CONARCO(RESARCO(ARCI + II), SAENT.Entrada)
            End If
        Next II
        'CONDUCCION BOMBEO
        NGBOM(NTS) = J2 - NGCON(NTS)
        For II = 1 To NCONEC(NTS, 0, 0)
            J = RESARCO(ARCI + II)
            ARCO = _miGrafo.OrdenArco(J)
            ' Values 3, 4 and 5 share the last group, which keeps the value-2 arcs at positions
            ' NGCON+1..NGCON+NGBOM where PPQQ checks pumps.
            If ARCO.Variable(0) = 3 Or ARCO.Variable(0) = 4 Or ARCO.Variable(0) = 5 Then
                J2 = J2 + 1
                NCONEC(NTS, J2, 0) = RESARCO(ARCI + II)
                N = N + 1
                CONTROL(N) = CONARCO(RESARCO(ARCI + II), SAENT.Salida)
                N = N + 1
                CONTROL(N) = CONARCO(RESARCO(ARCI + II), SAENT.Entrada)
            End If
        Next II
        'CONDUCCION CON VALVULA
        NGVAL(NTS) = J2 - NGCON(NTS) - NGBOM(NTS)

        Dim extremo As Integer = N
        ' Every later copy of a node number is replaced by minus the index of its first
        ' occurrence, so only first occurrences stay positive; e.g. 7, 9, 9, 4 becomes 7, 9, -2,
        ' 4.
        For I = 1 To extremo
            For J2 = I + 1 To extremo
                If CONTROL(J2) = CONTROL(I) Then CONTROL(J2) = -I
            Next
        Next I

        ' NUDRED(NTS, 0) is the running count; entries from 1 hold global node numbers.
        NUDRED(NTS, 0) = 0

        ' Plain Nodo junctions are listed first and their count is kept in NNUDG; PPQQ solves only
        ' for these first NNUDG heads, so this order must be kept.
        For J = 1 To N
            If CONTROL(J) > 0 Then
                NUDO = _miGrafo.OrdenNodo(CONTROL(J))
                If NUDO.TipoNodo = TipoNodos.Nodo Then
                    NUDRED(NTS, 0) += 1
                    NUDRED(NTS, NUDRED(NTS, 0)) = CONTROL(J)
                End If
            End If
        Next J

        'PARA UBICAR LOS NUDOS DE CABECERA....

        NNUDG(NTS) = NUDRED(NTS, 0)

        ' Deposito, Presa, Arqueta and Acuifero nodes follow the junctions, and their heads keep
        ' the COTA values PPQQ seeds them with; nodes of any other type are not listed.
        For J = 1 To N
            If CONTROL(J) > 0 Then
                NUDO = _miGrafo.OrdenNodo(CONTROL(J))
                If NUDO.TipoNodo = TipoNodos.Deposito Or NUDO.TipoNodo = TipoNodos.Presa _
                   Or NUDO.TipoNodo = TipoNodos.Arqueta Or NUDO.TipoNodo = TipoNodos.Acuifero Then
                    NUDRED(NTS, 0) += 1
                    NUDRED(NTS, NUDRED(NTS, 0)) = CONTROL(J)
                End If
            End If
        Next J

        'ASIGNÓ EL ORDEN DE LOS NUDOS DE EXTREMO PARA SUBCONJUNTOS DE ARCO

        Dim extremo2 As Integer = NCONEC(NTS, 0, 0)
        ' Translates each arc's global end nodes into positions in NUDRED: NCONEC(NTS, j, 1) for
        ' the Salida end and (j, 2) for the Entrada end; an end not in NUDRED leaves its entry as
        ' it was.
        For II = 1 To extremo2
            For I = 1 To NUDRED(NTS, 0)
                If NUDRED(NTS, I) = CONARCO(NCONEC(NTS, II, 0), SAENT.Salida) Then NCONEC(NTS, II, 1) = I
                If NUDRED(NTS, I) = CONARCO(NCONEC(NTS, II, 0), SAENT.Entrada) Then NCONEC(NTS, II, 2) = I
            Next I
        Next II

    End Sub

    ''' <summary>
    ''' Takes the fraction FACREL of the flow of arc ARCO1 and of its auxiliary arc out of PASOARCO
    ''' and moves the same absolute amounts from ALMA of the NUDOSAL nodes to ALMA of the NUDOENT
    ''' nodes. Example: PASOARCO(ARCO1) = -10 and FACREL = 0.3 give Q1 = -3, the arc keeps -7, and 3
    ''' units pass from NUDOSAL1 to NUDOENT1 whatever the flow sign.
    ''' </summary>
    Friend Sub LIMNUDO(ByVal ARCO1 As Integer, ByVal FACREL As Double, ByVal NUDOSAL1 As Integer, _
                       ByVal NUDOENT1 As Integer, ByVal NUDOSAL2 As Integer, ByVal NUDOENT2 As Integer, _
                       ByRef PASOARCO() As Double, ByRef ALMA() As Double)
        Dim ARCO As clsGrafoEleArco
        Dim ARCO2 As Integer
        Dim Q1, Q2 As Double

        ARCO = _miGrafo.OrdenArco(ARCO1)
        ARCO2 = _miGrafo.buscaArcoAux(ARCO).Orden
        Q1 = PASOARCO(ARCO1) * FACREL
        Q2 = PASOARCO(ARCO2) * FACREL
        PASOARCO(ARCO1) = PASOARCO(ARCO1) - Q1
        PASOARCO(ARCO2) = PASOARCO(ARCO2) - Q2
        ALMA(NUDOSAL1) = ALMA(NUDOSAL1) - Math.Abs(Q1)
        ALMA(NUDOSAL2) = ALMA(NUDOSAL2) - Math.Abs(Q2)
        ALMA(NUDOENT1) = ALMA(NUDOENT1) + Math.Abs(Q1)
        ALMA(NUDOENT2) = ALMA(NUDOENT2) + Math.Abs(Q2)

    End Sub

    ''' <summary>
    ''' Fills RESARCO with arc numbers and creates the subsystems; NTS and ARCORES are reset, so
    ''' each call rebuilds everything, and the caller must size RESARCO for every arc appended.
    ''' </summary>
    Private Sub ORDENCON(ByRef NTS As Integer, ByRef ARCORES As Integer, ByRef RESARCO() As Integer)

        Dim I, J, K, N, NUDFI As Integer
        Dim NUDO As clsGrafoEleNodo
        Dim ARCO2 As clsGrafoEleArco
        Dim CONTROL() As Boolean

        N = _miGrafo.ListaArcos.Count
        ' CONTROL marks assigned arcs by Orden, so an arc reachable from two head nodes goes only
        ' to the first search that reaches it.
        ReDim CONTROL(N)

        NTS = 0
        ARCORES = 0

        ' Toma arcs go first in RESARCO and are never part of a subsystem.
        For Each ARCO As clsGrafoEleArco In _miGrafo.ListaArcos
            If ARCO.TipoArco = TipoArcos.Toma Then
                ARCORES = ARCORES + 1
                RESARCO(ARCORES) = ARCO.Orden
            End If
        Next

        For Each NUDO In _miGrafo.ListaNodos

            If NUDO.TipoNodo = TipoNodos.Deposito Or NUDO.TipoNodo = TipoNodos.Presa _
               Or NUDO.TipoNodo = TipoNodos.Arqueta Or NUDO.TipoNodo = TipoNodos.Acuifero Then

                I = NUDO.Orden

                ' Each arc leaving the head node starts its own search; K records the RESARCO
                ' position before it, so the arcs found are RESARCO(K+1..ARCORES).
                For J = 1 To CONNUSA(I, 0)

                    K = ARCORES
                    N = CONNUSA(I, J)
                    ARCO2 = _miGrafo.OrdenArco(N)
                    If ARCO2.TipoArco = TipoArcos.Conduccion Then
                        If Not CONTROL(N) Then
                            ARCORES = ARCORES + 1
                            RESARCO(ARCORES) = N
                            CONTROL(N) = True
                            ' The search goes on through the far end only when it is a plain Nodo;
                            ' another head node ends the branch, so subsystems are bounded by head
                            ' nodes.
                            NUDFI = CONARCO(N, SAENT.Entrada)
                            NUDO = _miGrafo.OrdenNodo(NUDFI)
                            If NUDO.TipoNodo = TipoNodos.Nodo Then
                                REDO(NUDFI, ARCORES, RESARCO, CONTROL)
                            End If
                        End If
                    End If

                    ' A search that found one arc, or none because the arc was already taken,
                    ' creates no subsystem; such an arc stays only in RESARCO.
                    Dim NUMARC As Integer = ARCORES - K
                    If NUMARC > 1 Then
                        GENSIS(NUMARC, K, RESARCO, NTS)
                    End If

                Next J

            End If
        Next

        'PARA LAS CONDUCCIONES DE TIPO 7
        For Each ARCO2 In _miGrafo.ListaArcos
            ' Conduccion_obligatoria arcs whose first element (ElementoInicial is 1-based, hence I
            ' - 1) has base type Puntos are appended after all subsystems without joining one.
            If ARCO2.TipoArco = TipoArcos.Conduccion_obligatoria Then
                I = ARCO2.ElementoInicial
                If CType(_miGrafo.Item(I - 1), clsGrafoEle).TipoBase = funCapas.TipoFormas.Puntos Then
                    ARCORES = ARCORES + 1
                    RESARCO(ARCORES) = ARCO2.Orden
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Solves subsystem NS: an inner loop alternates head solves and flow corrections until the
    ''' relative flow change is at most CERR or ITEMAX is passed, and an outer loop repeats it
    ''' whenever a pump is shut. Flows go to each arc's Variable(2) per hour and heads to PRESION by
    ''' global node number; junction flows are then rebalanced against DEMNUDG, indexed by junction
    ''' position in NUDRED.
    ''' </summary>
    Friend Sub PPQQ(ByVal NS As Integer, ByRef DEMNUDG() As Single, ByRef PRESION() As Single, ByVal COTA() As Single)

        Dim MATCON(,) As Single
        Dim VECTER() As Single
        Dim UNNUDG As Integer
        Dim HAZIN As Boolean
        Dim RES() As Single
        Dim INCREM() As Single
        Dim COTHG() As Single
        Dim NUDCOT() As Single
        Dim DIAG(), LONGC(), RUGC() As Single
        Dim UNCAU() As Double
        Dim i, J, N, ARCO, NUDO, EXTIND, IP, NUDFI As Integer
        Dim ERROR1 As Single
        Dim NINCRE As Integer
        'ACTUALIZACION
        Dim ARC, ARC2 As clsGrafoEleArco
        Dim UNCURVA As belroNor.clsCurvaBomba
        Dim VARACION() As Single
        Dim HAYANT, ENSEG As Boolean
        Dim LIN1() As Data.DataRow
        Dim P2, PI, PF As Integer
        Dim DIF As Single
        '
        Dim H1() As Single
        Dim YY() As Single
        Dim RESUL As DialogResult
        '
        Dim MF As Single
        ' se inserta --------> 13-06-2.005
        Dim Perdida_total() As Double
        Dim Demanda_total() As Double
        Dim ARCPRUEBA, NUDI, l, x As Integer
        Dim QG1, AUG_P, FACTOR, AUX, RITMO As Single


        N = NCONEC(NS, 0, 0)
        ReDim DIAG(N)
        ReDim LONGC(N)
        ReDim RUGC(N)
        ReDim UNCAU(N)

        ' Perdida_total and Demanda_total are sized by the three group counts and are passed to
        ' QNUEVO as its P and YY coefficient arrays.
        UNNUDG = NGCON(NS) + NGBOM(NS) + NGVAL(NS)
        ReDim Perdida_total(UNNUDG)

        ReDim Demanda_total(UNNUDG)

        '******************************************************************************
        ' se inserta --------> 13-06-2.005
        HAYANT = False
        For J = 1 To N
            ARCO = NCONEC(NS, J, 0)
            ARC = _miGrafo.OrdenArco(ARCO)
            ' The stored diameter is divided by 1000, e.g. 150 becomes 0.15; length is Variable(6)
            ' plus Variable(7).
            DIAG(J) = ARC.Variable(8) / 1000

            LONGC(J) = ARC.Variable(6) + ARC.Variable(7)

            ' Single quotes are doubled so a material code containing one still forms a valid
            ' DataTable.Select filter; the second column of the first match is the roughness,
            ' 0.0001 when no row matches.
            LIN1 = miTablaMaterial.Select("codigo = '" & Replace(ARC.sMaterial, "'", "''") & "'")

            If LIN1.Count > 0 Then
                RUGC(J) = LIN1(0)(1)
            Else
                RUGC(J) = 0.0001
            End If

            ' A closed arc gets a tiny nonzero starting flow and VariableAux(5) cleared; an open
            ' arc starts at 0.785398163*D^2 unless VariableAux(5) is set, when the fixed flow in
            ' VariableAux(7) is used.
            If ARC.VariableAux(0) = 0 Then
                UNCAU(J) = 0.000000001
                ARC.VariableAux(5) = 0
            Else
                If ARC.VariableAux(5) = 0 Then
                    UNCAU(J) = 0.785398163 * DIAG(J) ^ 2
                Else
                    UNCAU(J) = ARC.VariableAux(7)
                End If
            End If

            ' HAYANT records whether any open arc has Variable(0) = 2; only then does the low-flow
            ' pump check below run.
            If ARC.VariableAux(0) = 1 And ARC.Variable(0) = 2 Then
                HAYANT = True
            End If
            ' se inserta --------> 13-06-2.005
        Next J

        ReDim H1(NUDRED(NS, 0))
        ReDim NUDCOT(_miGrafo.ListaNodos.Count)

        ' H1 is indexed by position in NUDRED; seeding all positions with COTA leaves the head
        ' nodes after NNUDG at that value, since the solve overwrites only 1..NNUDG.
        For i = 1 To NUDRED(NS, 0)
            H1(i) = COTA(NUDRED(NS, i))
            NUDCOT(NUDRED(NS, i)) = 0
        Next i

        ENSEG = True
        Do While ENSEG
            NINCRE = 0
            ERROR1 = 100000000
            ' ERROR1 starts huge so the body runs at least once; NINCRE is incremented before the
            ' work, so at most ITEMAX + 1 passes run.
            Do While (ERROR1 > CERR) And (NINCRE <= ITEMAX)
                NINCRE += 1
                ReDim MATCON(0, 0)
                ReDim VECTER(0)
                COEFMAT(NS, N, DIAG, LONGC, RUGC, H1, UNCAU, DEMNUDG, Perdida_total, Demanda_total, _
                        MATCON, VECTER, COTA, NUDCOT)
                EXTIND = NNUDG(NS)
                SISTEMA(EXTIND, MATCON, VECTER)
                For i = 1 To NNUDG(NS)
                    H1(i) = VECTER(i)
                Next i
                ' QNUEVO updates UNCAU in place from the new heads and returns the relative flow
                ' change used as the stop test.
                ERROR1 = QNUEVO(NS, H1, UNCAU, Perdida_total, Demanda_total)
                CONTVAL(NS, H1, UNCAU, COTA)
                ' se inserta ------------> 13-06-2.005
                If HAYANT = True Then
                    ' After convergence, an open pump-group arc for which InterCerrado(QTOL, flow,
                    ' 10*QTOL) holds forces another pass by lifting ERROR1 above CERR; on the pass
                    ' where NINCRE exceeds ITEMAX this is skipped and the loop ends.
                    If ERROR1 <= CERR Then
                        For J = NGCON(NS) + 1 To NGCON(NS) + NGBOM(NS)
                            ARCO = NCONEC(NS, J, 0)
                            ARC = _miGrafo.OrdenArco(ARCO)
                            If ARC.VariableAux(0) = 1 And _
                               InterCerrado(QTOL, UNCAU(J), 10 * QTOL) Then
                                If NINCRE <= ITEMAX Then
                                    ERROR1 = CERR + 1
                                    Exit For
                                End If
                            End If
                        Next J
                    End If
                End If
            Loop

            ENSEG = False

            ' Each open pump-group arc with flow above QTOL is checked against its curve: flow
            ' must lie within misVaris(4)..misVaris(6) widened by QTOL, and head rise DIF within
            ' misVaris(7)..misVaris(5).
            For J = NGCON(NS) + 1 To NGCON(NS) + NGBOM(NS)
                ARCO = NCONEC(NS, J, 0)
                ARC = _miGrafo.OrdenArco(ARCO)
                If ARC.VariableAux(0) = 1 And UNCAU(J) > QTOL Then
                    UNCURVA = _miGrafo.CurvasBomba.LasCurvas(ARC.CurvaCaracteristica - 1)

                    PI = NCONEC(NS, J, 1)
                    PF = NCONEC(NS, J, 2)
                    DIF = H1(PF) - H1(PI)
                    If UNCAU(J) < UNCURVA.misVaris(4) - QTOL Or _
                         UNCAU(J) > UNCURVA.misVaris(6) + QTOL Or _
                         (DIF < UNCURVA.misVaris(7) Or DIF > UNCURVA.misVaris(5)) Then

                        ' la bomba sale de rango !!

                        ARC.VariableAux(0) = 0
                        ARC.bActivo = False

                        ' The first arc leaving the pump's end node gets VariableAux(5) cleared,
                        ' so its computed flow is written back below instead of being kept fixed.
                        NUDFI = NUDRED(NS, PF)
                        ARCO = CONNUSA(NUDFI, 1)
                        ARC2 = _miGrafo.OrdenArco(ARCO)
                        ARC2.VariableAux(5) = 0

                        ' A shut pump no longer has VariableAux(0) = 1, so the outer loop repeats
                        ' at most once per pump plus one final pass.
                        ENSEG = True

                        ' MessageBox.Show blocks the solve until the user confirms, once per shut
                        ' pump.
                        RESUL = MessageBox.Show("La impulsión " & ARC.Texto & " está fuera del rango de la" & _
                            " curva característica de la bomba." & vbCr & vbLf & _
                            "LA BOMBA SE VA A CERRAR", "Impulsión insuficiente", MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning)

                    End If
                End If
            Next J

        Loop

        ' Flows in UNCAU are stored multiplied by 3600, e.g. 0.0125 becomes 45; arcs with
        ' VariableAux(5) set keep their Variable(2), and stored values below QTOL*3600 are zeroed.
        For i = 1 To N

            ARCO = NCONEC(NS, i, 0)
            PI = NCONEC(NS, i, 1)
            PF = NCONEC(NS, i, 2)

            NUDI = NUDRED(NS, PI)
            NUDFI = NUDRED(NS, PF)

            ARC = _miGrafo.OrdenArco(ARCO)

            If ARC.VariableAux(5) = 0 Then
                ARC.Variable(2) = Math.Round(3600 * UNCAU(i), 6)
            End If

            ' PRESION receives the solved H1 value at both ends, keyed by global node number.
            PRESION(NUDI) = H1(PI)
            PRESION(NUDFI) = H1(PF)

            If Math.Abs(ARC.Variable(2)) < QTOL * 3600 Then ARC.Variable(2) = 0

        Next i

        ' AUX sums conduction flow arriving at the junction (positive on incoming arcs, reversed
        ' on outgoing), RITMO sums its demand and the flow leaving. Arcs are shared, so changes at
        ' one junction are seen by later ones in NUDRED order.
        For i = 1 To NNUDG(NS)

            NUDI = NUDRED(NS, i)
            AUX = 0
            RITMO = DEMNUDG(i)  ' demanda de un nudo

            For l = 1 To CONNUEN(NUDI, 0)    ' en caudal de ese nudo suma los caudales de los arcos entrantes
                x = CONNUEN(NUDI, l)
                ARC = _miGrafo.OrdenArco(x)
                If ARC.TipoArco = TipoArcos.Conduccion Then
                    If ARC.Variable(2) > 0 Then
                        AUX += ARC.Variable(2)
                    Else
                        RITMO += Math.Abs(ARC.Variable(2))
                    End If
                End If
            Next l

            For l = 1 To CONNUSA(NUDI, 0)
                x = CONNUSA(NUDI, l)
                ARC = _miGrafo.OrdenArco(x)
                If ARC.TipoArco = TipoArcos.Conduccion Then
                    If ARC.Variable(2) > 0 Then
                        RITMO += ARC.Variable(2)
                    Else
                        AUX += Math.Abs(ARC.Variable(2))
                    End If
                End If
            Next l

            If RITMO > 0 Then
                ' Only flows leaving are scaled, by 1 + FACTOR; e.g. AUX = 12, demand 4 and
                ' outflow 6 give RITMO = 10 and FACTOR = 0.2, so outflow becomes 7.2 while the
                ' demand is unchanged.
                FACTOR = (AUX - RITMO) / RITMO

                'Acota caudal de los arcos salientes
                For l = 1 To CONNUSA(NUDI, 0)
                    x = CONNUSA(NUDI, l)
                    ARC = _miGrafo.OrdenArco(x)
                    If ARC.TipoArco = TipoArcos.Conduccion Then
                        If ARC.Variable(2) > 0 Then
                            ARC.Variable(2) = ARC.Variable(2) + Math.Abs(ARC.Variable(2)) * FACTOR
                        End If
                    End If
                Next l

                'Acota caudal de los arcos entrantes
                For l = 1 To CONNUEN(NUDI, 0)
                    x = CONNUEN(NUDI, l)
                    ARC = _miGrafo.OrdenArco(x)
                    If ARC.TipoArco = TipoArcos.Conduccion Then
                        If ARC.Variable(2) < 0 Then
                            ARC.Variable(2) = ARC.Variable(2) - Math.Abs(ARC.Variable(2)) * FACTOR
                        End If
                    End If
                Next l

            Else

                ' A junction with neither demand nor outflow has every incoming conduction arc set
                ' to zero, whatever its sign.
                For l = 1 To CONNUEN(NUDI, 0)
                    x = CONNUEN(NUDI, l)
                    ARC = _miGrafo.OrdenArco(x)
                    If ARC.TipoArco = TipoArcos.Conduccion Then
                        ARC.Variable(2) = 0
                    End If
                Next l

            End If

        Next i

    End Sub

    ''' <summary>
    ''' Linearizes the pump curve of arc CONDUC at flow Q1(II): P(II) is the magnitude of dQ/dH on
    ''' the curve and YY(II) is -P(II) times the curve head there. A closed arc, missing curve, zero
    ''' or NaN flow gets conductance 1/CBIG and YY = Q1.
    ''' </summary>
    Private Sub PYBOM(ByVal II As Integer, ByVal CONDUC As Integer, ByRef Q1() As Double, _
                      ByRef P() As Double, ByRef YY() As Double)

        Dim VX2, VY2, VX1, VY1 As Double

        'CURVA REAL DE LA BOMBA
        Dim x1, x2, y, q0 As Double
        Dim J, II1 As Integer
        Dim CAUDAL As Double
        'ACTUALIZACION
        Dim UNARCO As belroNor.clsCurvaBomba
        Dim UNPUNTO0 As PointF
        Dim UNPUNTO As PointF
        Dim UNARCO0 As clsGrafoEleArco

        UNARCO0 = _miGrafo.OrdenArco(CONDUC)

        'si el arco no está abierto colocamos conductividad cero
        If UNARCO0.VariableAux(0) = 0 Or UNARCO0.CurvaCaracteristica = 0 _
        Or _miGrafo.CurvasBomba.countCurvas = 0 Or Q1(II) = 0 Or isNaN(Q1(II)) Then
            P(II) = 1 / CBIG
            YY(II) = Q1(II)
            Exit Sub
        End If

        CAUDAL = Math.Abs(Q1(II))

        UNARCO = _miGrafo.CurvasBomba.LasCurvas(UNARCO0.CurvaCaracteristica - 1)

        ' A nonzero exponent misVaris(3) selects the curve misVaris(1) +
        ' misVaris(2)*Q^misVaris(3), whose derivative gives P directly.
        If UNARCO.misVaris(3) <> 0 Then

            P(II) = Math.Abs(1 / ( _
                                UNARCO.misVaris(2) * UNARCO.misVaris(3) * _
                                CAUDAL ^ (UNARCO.misVaris(3) - 1) _
                               ))

            YY(II) = -P(II) * (UNARCO.misVaris(1) + UNARCO.misVaris(2) * CAUDAL ^ UNARCO.misVaris(3))

            Exit Sub

        End If

        ' Otherwise tabulated points are used, X divided by 3600 to match the flow; the search
        ' stops at the first point beyond CAUDAL or at the last point, so larger flows extrapolate
        ' along the last segment.
        For J = 1 To UNARCO.LosPuntos.Count - 1
            UNPUNTO0 = UNARCO.LosPuntos.Item(J)
            If UNPUNTO0.X / 3600 > CAUDAL Or J >= (UNARCO.LosPuntos.Count - 1) Then
                Exit For
            End If
        Next

        UNPUNTO = UNARCO.LosPuntos.Item(J - 1)

        x2 = UNPUNTO0.X / 3600
        y = UNPUNTO0.Y

        x1 = UNPUNTO.X / 3600
        q0 = UNPUNTO.Y

        'FUNCION LINEAL DE PASO POR LOS DOS PUNTOS
        '-----------------------------------------
        'Y = Q0 + (Y2-Y1)*(X-X1)/(X2-X1)
        '-----------------------------------------
        VY2 = y
        VY1 = q0
        VX1 = x1
        VX2 = x2

        Dim PENDIENTE As Double
        PENDIENTE = VY2 - VY1
        ' A flat segment would divide by zero, so HTOL replaces the head difference.
        If PENDIENTE = 0 Then PENDIENTE = HTOL

        ' Example: points (0, 50) and (36, 40) give x1 = 0, x2 = 0.01 and PENDIENTE = -10, so P =
        ' 0.001; at CAUDAL = 0.005 a linear funInter gives 45 and YY = -0.045.
        P(II) = Math.Abs((VX2 - VX1) / PENDIENTE)

        YY(II) = -P(II) * funInter(CAUDAL, VX1, VY1, VX2, VY2)

    End Sub

    ''' <summary>
    ''' Newton linearization of a pipe with head loss PER*Q^2: slope 2*PER*Q gives P = 1/(2*PER*Q)
    ''' and YY = sign(Q)*Q/2, so QNUEVO's update Q - (YY - P*dH) becomes Q/2 + dH/(2*PER*Q).
    ''' </summary>
    Private Sub PYCON(ByVal II As Integer, ByVal CONDUC As Integer, ByVal DIAG() As Single, ByVal LONGC() As Single, _
                      ByVal RUGC() As Single, ByVal Q1() As Double, ByRef P() As Double, ByRef YY() As Double)

        Dim Q, F, PER As Double
        Dim UNARCO As clsGrafoEleArco

        UNARCO = _miGrafo.OrdenArco(CONDUC)

        If UNARCO.VariableAux(0) = 0 Or Q1(II) = 0 Or isNaN(Q1(II)) Then
            P(II) = 1 / CBIG
            YY(II) = Q1(II)
            Exit Sub
        End If

        Q = Math.Abs(Q1(II))
        F = FUNFRICconQ(Q, RUGC(II), DIAG(II))
        PER = FUNPER(F, DIAG(II), LONGC(II))

        ' Zero resistance or flow would divide by zero, so the arc falls back to conductance
        ' 1/CBIG.
        If PER * Q = 0 Then
            P(II) = 1 / CBIG
            YY(II) = Q1(II)
            Exit Sub
        End If

        ' Example: PER = 16525, Q = 0.01 and head drop 2 give P ≈ 0.003026, YY = 0.005, DQ ≈
        ' -0.00105 and a new flow near 0.01105, close to sqrt(2/16525) ≈ 0.0110.
        P(II) = 1 / (2 * PER * Q)
        YY(II) = Math.Sign(Q1(II)) * Q / 2

    End Sub

    ''' <summary>
    ''' Applies DQ = YY - P*dH to each arc of subsystem NS, dH being the head at the Salida position
    ''' minus that at the Entrada position in NUDRED, and returns sum|DQ|/sum|Q|, or sum|Q| when
    ''' that is not above CERR; e.g. 0.002 over 0.1 returns 0.02.
    ''' </summary>
    Private Function QNUEVO(ByVal NS As Integer, ByVal COTHG() As Single, ByRef Q1() As Double, _
                           ByVal P() As Double, ByVal YY() As Double) As Single

        Dim ARCO, NARCO, NUDI, NUDFI, X1 As Integer
        Dim ERROR1, PER As Single
        Dim X2, NUM1, DQ As Double
        Dim UNARCO As clsGrafoEleArco
        '
        Dim UNNUDO As clsGrafoEleNodo
        Dim COTA_NUDO_DOCK As Single
        '
        X1 = NCONEC(NS, 0, 0)
        NUM1 = 0
        X2 = 0

        For ARCO = 1 To X1

            NARCO = NCONEC(NS, ARCO, 0)
            NUDI = NCONEC(NS, ARCO, 1)
            NUDFI = NCONEC(NS, ARCO, 2)

            UNARCO = _miGrafo.OrdenArco(NARCO)

            '--------------------------------------------------
            UNNUDO = _miGrafo.OrdenNodo(CONARCO(UNARCO.Orden, SAENT.Entrada))
            ' When the arc enters a Deposito and its Variable(12) is 1, the node's Variable(3) is
            ' added to the downstream head.
            If UNNUDO.TipoNodo = TipoNodos.Deposito And UNARCO.Variable(12) = 1 Then
                COTA_NUDO_DOCK = COTHG(NUDFI) + UNNUDO.Variable(3)
            Else
                COTA_NUDO_DOCK = COTHG(NUDFI)
            End If
            PER = COTHG(NUDI) - COTA_NUDO_DOCK
            '--------------------------------------------------

            DQ = YY(ARCO) - P(ARCO) * PER
            Q1(ARCO) = Q1(ARCO) - DQ

            X2 = X2 + Math.Abs(DQ)
            NUM1 = NUM1 + Math.Abs(Q1(ARCO))

        Next ARCO

        If NUM1 > CERR Then
            ERROR1 = X2 / NUM1
        Else
            ERROR1 = NUM1
        End If

        QNUEVO = ERROR1

    End Function

    ''' <summary>
    ''' Depth-first search from junction NUD: each unvisited conduction arc touching it is appended
    ''' to RESARCO and marked, and the search recurses into its other end (Salida for incoming,
    ''' Entrada for outgoing) only when that end is a plain Nodo. Recursion depth grows with the
    ''' length of the junction chain.
    ''' </summary>
    Private Sub REDO(ByVal NUD As Integer, ByRef ARCORES As Integer, ByRef RESARCO() As Integer, _
                     ByRef CONTROL() As Boolean)

        Dim ILOC, I, II, J, K As Integer
        Dim ARCO As clsGrafoEleArco
        Dim NUDO As clsGrafoEleNodo

        For II = 1 To CONNUEN(NUD, 0)
            I = CONNUEN(NUD, II)
            ARCO = _miGrafo.OrdenArco(I)
            If ARCO.TipoArco = TipoArcos.Conduccion Then
                If Not CONTROL(I) Then
                    ARCORES = ARCORES + 1
                    RESARCO(ARCORES) = I
                    CONTROL(I) = True
                    J = CONARCO(I, SAENT.Salida)
                    NUDO = _miGrafo.OrdenNodo(J)
                    If NUDO.TipoNodo = TipoNodos.Nodo Then
                        REDO(J, ARCORES, RESARCO, CONTROL)
                    End If
                End If
            End If
        Next II

        For II = 1 To CONNUSA(NUD, 0)
            I = CONNUSA(NUD, II)
            ARCO = _miGrafo.OrdenArco(I)
            If ARCO.TipoArco = TipoArcos.Conduccion Then
                If Not CONTROL(I) Then
                    ARCORES = ARCORES + 1
                    RESARCO(ARCORES) = I
                    CONTROL(I) = True
                    J = CONARCO(I, SAENT.Entrada)
                    NUDO = _miGrafo.OrdenNodo(J)
                    If NUDO.TipoNodo = TipoNodos.Nodo Then
                        REDO(J, ARCORES, RESARCO, CONTROL)
                    End If
                End If
            End If
        Next II

    End Sub

    ''' <summary>
    ''' Pushes ALMA(NUDO) back along arcs carrying flow into NUDO (incoming positive, outgoing
    ''' negative): each such arc and its auxiliary arc are scaled down by |ALMA(NUDO)| over total
    ''' inflow, and the amounts taken pass from NUDO to the far end.
    ''' </summary>
    Friend Sub VACNEN(ByVal NUDO As Integer, ByRef PASOARCO() As Double, ByRef ALMA() As Double)

        Dim ARCO, ARCO2, ARCO3(), NUDOSAL2, NUDOENT2 As Integer
        Dim Q1, Q2, R1, R2 As Double
        Dim A1 As clsGrafoEleArco
        Dim FINI, FLOST, ASI, D1, FRST As Integer
        Dim N As Integer
        Dim RFLOST As Double

        N = _miGrafo.ListaArcos.Count
        ReDim ARCO3(N)
        R1 = 0
        '
        For ARCO = 1 To CONNUSA(NUDO, 0)
            If PASOARCO(CONNUSA(NUDO, ARCO)) < 0 Then R1 = R1 + Math.Abs(PASOARCO(CONNUSA(NUDO, ARCO)))
        Next ARCO
        '
        For ARCO = 1 To CONNUEN(NUDO, 0)
            If PASOARCO(CONNUEN(NUDO, ARCO)) > 0 Then R1 = R1 + Math.Abs(PASOARCO(CONNUEN(NUDO, ARCO)))
        Next ARCO
        '
        RFLOST = Math.Abs(ALMA(NUDO) / R1)
        ASI = 0
        '
        For ARCO = 1 To CONNUEN(NUDO, 0)
            ARCO2 = CONNUEN(NUDO, ARCO)
            If PASOARCO(ARCO2) > 0 Then
                ASI = ASI + 1
                ARCO3(ASI) = ARCO2
            End If
        Next ARCO
        '
        FLOST = ASI
        '
        For ARCO = 1 To CONNUSA(NUDO, 0)
            ARCO2 = CONNUSA(NUDO, ARCO)
            If PASOARCO(ARCO2) < 0 Then
                ASI = ASI + 1
                ARCO3(ASI) = ARCO2
            End If
        Next ARCO
        '
        For ARCO = 1 To ASI
            ARCO2 = ARCO3(ARCO)
            ' Entries up to FLOST are incoming arcs, the rest outgoing; each branch picks the end
            ' on NUDO's side as FINI and the far end as NUDOSAL2, following the end convention
            ' REDO uses.
            If ARCO <= FLOST Then
                FINI = CONARCO(ARCO2, SAENT.Entrada)
                NUDOSAL2 = CONARCO(ARCO2, SAENT.Salida)
            Else
                FINI = CONARCO(ARCO2, SAENT.Salida)
                NUDOSAL2 = CONARCO(ARCO2, SAENT.Entrada)
            End If
            '
            FRST = 0
            NUDOENT2 = NUDOSAL2
            A1 = _miGrafo.OrdenArco(ARCO2)
            D1 = _miGrafo.buscaArcoAux(A1).Orden
            '
            Q1 = PASOARCO(ARCO2) * RFLOST
            Q2 = PASOARCO(D1) * RFLOST
            PASOARCO(ARCO2) = PASOARCO(ARCO2) - Q1
            PASOARCO(D1) = PASOARCO(D1) - Q2
            ALMA(FINI) = ALMA(FINI) - Math.Abs(Q1)
            ALMA(FRST) = ALMA(FRST) - Math.Abs(Q2)
            ALMA(NUDOSAL2) = ALMA(NUDOSAL2) + Math.Abs(Q1)
            ALMA(NUDOENT2) = ALMA(NUDOENT2) + Math.Abs(Q2)
        Next ARCO

    End Sub

    ''' <summary>
    ''' Mirror of VACNEN for flow leaving NUDO (outgoing positive, incoming negative): the arcs are
    ''' scaled by |ALMA(NUDO)| over total outflow, the amounts taken are added to ALMA at NUDO's end
    ''' and removed from the far end, and ALMA(0) again takes the auxiliary arc's share.
    ''' </summary>
    Friend Sub VACNSA(ByVal NUDO As Integer, ByRef PASOARCO() As Double, ByRef ALMA() As Double)

        Dim ARCO, ARCO2, ARCO3(), NUDOSAL2, NUDOENT2 As Integer
        Dim Q1, Q2, R1, R2 As Double
        Dim A1 As clsGrafoEleArco
        Dim FINI, FLOST, ASI, D1, FRST As Integer
        Dim N As Integer
        Dim RFLOST As Double

        N = _miGrafo.ListaArcos.Count
        ReDim ARCO3(N)
        R1 = 0
        '
        For ARCO = 1 To CONNUSA(NUDO, 0)
            If PASOARCO(CONNUSA(NUDO, ARCO)) > 0 Then R1 = R1 + Math.Abs(PASOARCO(CONNUSA(NUDO, ARCO)))
        Next ARCO
        '
        For ARCO = 1 To CONNUEN(NUDO, 0)
            If PASOARCO(CONNUEN(NUDO, ARCO)) < 0 Then R1 = R1 + Math.Abs(PASOARCO(CONNUEN(NUDO, ARCO)))
        Next ARCO
        '
        RFLOST = Math.Abs(ALMA(NUDO) / R1)
        ASI = 0
        '
        For ARCO = 1 To CONNUEN(NUDO, 0)
            ARCO2 = CONNUEN(NUDO, ARCO)
            If PASOARCO(ARCO2) < 0 Then
                ASI = ASI + 1
                ARCO3(ASI) = ARCO2
            End If
        Next ARCO
        '
        FLOST = ASI
        '
        For ARCO = 1 To CONNUSA(NUDO, 0)
            ARCO2 = CONNUSA(NUDO, ARCO)
            If PASOARCO(ARCO2) > 0 Then
                ASI = ASI + 1
                ARCO3(ASI) = ARCO2
            End If
        Next ARCO
        '
        For ARCO = 1 To ASI
            ARCO2 = ARCO3(ARCO)
            If ARCO <= FLOST Then
                FINI = CONARCO(ARCO2, SAENT.Entrada)
                NUDOSAL2 = CONARCO(ARCO2, SAENT.Salida)
            Else
                FINI = CONARCO(ARCO2, SAENT.Salida)
                NUDOSAL2 = CONARCO(ARCO2, SAENT.Entrada)
            End If
            '
            FRST = 0
            NUDOENT2 = NUDOSAL2
            A1 = _miGrafo.OrdenArco(ARCO2)
            D1 = _miGrafo.buscaArcoAux(A1).Orden
            '
            Q1 = PASOARCO(ARCO2) * RFLOST
            Q2 = PASOARCO(D1) * RFLOST
            PASOARCO(ARCO2) = PASOARCO(ARCO2) - Q1
            PASOARCO(D1) = PASOARCO(D1) - Q2
            ALMA(FINI) = ALMA(FINI) + Math.Abs(Q1)
            ALMA(FRST) = ALMA(FRST) + Math.Abs(Q2)
            ALMA(NUDOSAL2) = ALMA(NUDOSAL2) - Math.Abs(Q1)
            ALMA(NUDOENT2) = ALMA(NUDOENT2) - Math.Abs(Q2)
        Next ARCO

    End Sub

#End Region

#Region "PARA EL MUESTREO EN CAMPO DEL GRAFO"

#End Region

End Module
