' Assembles the linear system for one network solve, rebuilds the working graph _miGrafo from a
' drawn graph, and updates valve states between solves. COEFMAT starts a fresh matrix A and a
' flow-balance array QN, then calls COEFCON and COEFVAL. COEFVAL sends each valve branch to
' COEFPCV, COEFQCV or COEFREV, which add that valve's terms according to the state held in
' VariableAux(0) of its arc. After a solve, CONTVAL reads the new heads COTHG and flows Q1 and
' rewrites those states, so the next COEFMAT call assembles a different system. CONIMP is run
' beforehand: it splits valve nodes and some arcs into extra nodes and arcs so that valves become
' arcs of types 3 to 5. FUNFRICconQ and FUNINTER are standalone numeric helpers.
Imports funGrafos.funGrafos

Partial Public Module funGrafoMuni

#Region "Generación de los coeficientes de la matriz "
    ''' <summary>
    ''' Builds the system for subnetwork NS. Column NNUDG(NS)+1 of A is used as the right-hand side,
    ''' and every contribution is added into A and QN, so the order of the calls below decides
    ''' nothing but what is summed.
    ''' </summary>
    Private Sub COEFMAT(ByVal NS As Integer, ByVal NCONG As Integer, ByVal DIAG() As Single, ByVal LONGC() As Single, ByVal RUGC() As Single, ByVal COTHG() As Single, ByVal Q1() As Double, ByVal DEMNUDG() As Single, ByRef P() As Double, ByRef YY() As Double, ByRef A(,) As Single, ByRef B() As Single, ByVal COTA() As Single, ByVal QFINUD() As Single)
        Dim II, NR As Integer
        ' NR sizes both QN and A. It must be at least NNUDG(NS), or the right-hand-side column
        ' NNUDG(NS)+1 falls outside A.
        NR = NUDRED(NS, 0)
        Dim QN(NR) As Double
        ' ReDim without Preserve drops the previous system, so A and B start at zero on every
        ' call.
        ReDim A(NR, NR + 1), B(NR)
        ' QN comes back from COEFCON and COEFVAL holding the net branch flow at each node, taken
        ' from the previous flows Q1. The demands are added to it afterwards.
        Call COEFCON(NS, DIAG, LONGC, RUGC, COTHG, Q1, QN, P, YY, A, B)
        Call COEFVAL(NS, DIAG, LONGC, Q1, QN, P, YY, A, B, COTA)

        'Consideramos las demandas en los nodos
        For II = 1 To NNUDG(NS)
            ' Demands are divided by 3600 to match the flow units of Q1. For example, a demand of
            ' 36 takes 0.01 off QN.
            QN(II) = QN(II) - DEMNUDG(II) / 3600
            A(II, NNUDG(NS) + 1) = A(II, NNUDG(NS) + 1) + CSng(QN(II))
            ' DEMNUDG is indexed by the local node number II, but QFINUD is indexed by the network
            ' node number that NUDRED maps II to.
            A(II, NNUDG(NS) + 1) = A(II, NNUDG(NS) + 1) + QFINUD(NUDRED(NS, II))
        Next

    End Sub
    ''' <summary>
    ''' Adds the terms of a pressure-setting valve arc between local nodes N1 and N2 for branch II.
    ''' The state in VariableAux(0) selects the case: 0 blocked, -1 holding the set head at N2, 1
    ''' acting as a linearised branch.
    ''' </summary>
    Private Sub COEFPCV(ByVal N1 As Integer, ByVal N2 As Integer, ByVal II As Integer, ByVal CONDUC As Integer, ByVal NS As Integer, ByVal DIAG() As Single, ByVal LONGC() As Single, ByVal Q1() As Double, ByRef QN() As Double, ByRef P() As Double, ByRef YY() As Double, ByRef A(,) As Single, ByRef B() As Single, ByVal COTA() As Single)
        Dim VALVN2 As Single
        Dim espesor As Single
        Dim EYmetro As Double
        Dim EY As Double
        Dim unArco As clsGrafoEleArco

        unArco = _miGrafo.OrdenArco(CONDUC)

        ' The head to be held at N2 is the elevation of N2's network node plus the setting in
        ' Variable(11).
        VALVN2 = COTA(NUDRED(NS, N2)) + unArco.Variable(11)

        '变变Conducto bloqueado (BREAK) change of direction(no), no return
        If (unArco.VariableAux(0) = 0) Then
            ' A blocked valve gets only the tiny conductance 1/CBIG and writes nothing into A. YY
            ' keeps the old flow.
            P(II) = 1 / CBIG
            YY(II) = Q1(II)

            '变变Conducto al descubierto(OPEN) change of direction(no) NO return
        ElseIf (unArco.VariableAux(0) = -1) Then
            P(II) = 0
            YY(II) = Q1(II) + QN(N2)
            ' Adding CBIG to the diagonal and CBIG*VALVN2 to the right-hand side makes row N2 read
            ' CBIG*h ≈ CBIG*VALVN2, which pins the head at N2 to VALVN2 whatever else is in that
            ' row.
            A(N2, NNUDG(NS) + 1) = A(N2, NNUDG(NS) + 1) + VALVN2 * CBIG
            A(N2, N2) = A(N2, N2) + CBIG

            '变变Conducto cerrado (CLOSED)
        ElseIf (unArco.VariableAux(0) = 1) Then

            EY = Math.Max(Math.Abs(Q1(II)), QTOL)  'Valor del gradiente hidráulico para tramo cerrado

            EYmetro = 0.02 'Valor del metro de columna de agua

            ' FUNPER gives the quadratic loss coefficient from the diameter and length of branch
            ' II. It is called with the fixed 0.02 passed as its first argument.
            espesor = FUNPER(EYmetro, DIAG(II), LONGC(II))

            ' This linearises a loss of espesor*Q^2 around the last flow, and P is the inverse of
            ' its slope 2*espesor*|Q|. With espesor 1000 and Q1 0.01, P is 0.05 and YY is 0.005,
            ' which is half of Q1 when |Q1| is at least QTOL. Smaller flows are taken as QTOL.
            P(II) = 1 / (2 * espesor * EY)

            YY(II) = Math.Sign(Q1(II)) * P(II) * espesor * EY ^ (2)

            ' These are the usual symmetric branch entries: -P off the diagonal and +P on both
            ' diagonals. The off-diagonal pair is assigned, while the diagonals accumulate.
            A(N1, N2) = -P(II)
            A(N2, N1) = -P(II)

            A(N1, N1) = A(N1, N1) + P(II)
            A(N2, N2) = A(N2, N2) + P(II)

            ' The right-hand side gets +YY at N1 and -YY at N2, so the flow term leaves one node
            ' and enters the other.
            A(N1, NNUDG(NS) + 1) = A(N1, NNUDG(NS) + 1) + YY(II)
            A(N2, NNUDG(NS) + 1) = A(N2, NNUDG(NS) + 1) - YY(II)

        End If

        ' This runs for every state, including blocked. The old flow is taken from N1's balance
        ' and given to N2.
        QN(N1) = QN(N1) - Q1(II)
        QN(N2) = QN(N2) + Q1(II)

    End Sub
    ''' <summary>
    ''' Adds the terms of a flow-setting valve arc for branch II. The set flow comes from
    ''' Variable(11), and the cases follow the same state codes as COEFPCV.
    ''' </summary>
    Private Sub COEFQCV(ByVal N1 As Integer, ByVal N2 As Integer, ByVal II As Integer, ByVal CONDUC As Integer, ByVal NS As Integer, ByVal DIAG() As Single, ByVal LONGC() As Single, ByVal Q1() As Double, ByRef QN() As Double, ByRef P() As Double, ByRef YY() As Double, ByRef A(,) As Single, ByRef B() As Single, ByVal COTA() As Single)
        Dim espesor As Single
        Dim QFIX As Single
        Dim EYmetro As Double
        Dim EY As Double
        Dim unArco As clsGrafoEleArco

        unArco = _miGrafo.OrdenArco(CONDUC)

        ' The setting is divided by 3600, as the demands are. For example, 36 gives QFIX 0.01.
        QFIX = unArco.Variable(11) / 3600

        ' In the blocked case this routine leaves QN untouched, unlike COEFPCV, which moves Q1
        ' between the nodes in every state.
        If (unArco.VariableAux(0) = 0) Then
            P(II) = 1 / CBIG
            YY(II) = Q1(II)

        ElseIf (unArco.VariableAux(0) = -1) Then
            'Calculan de nuevo los elementos de demanda 
            QN(N1) = QN(N1) - QFIX
            ' With the valve holding its set flow, QFIX leaves N1 and enters N2 as a fixed
            ' injection, whatever the heads are.
            QN(N2) = QN(N2) + QFIX

            ' Only the weak 1/CBIG conductance links N1 and N2 here, so the heads are almost
            ' decoupled and the flow is set by QFIX.
            P(II) = 1 / CBIG
            A(N1, N2) = -P(II)
            A(N2, N1) = -P(II)

            A(N1, N1) = A(N1, N1) + P(II)
            A(N2, N2) = A(N2, N2) + P(II)
            ' YY records how far the previous flow was from the setting.
            YY(II) = Q1(II) - QFIX

            '变变Conducto cerrado (CLOSED)
        ElseIf (unArco.VariableAux(0) = 1) Then

            EY = Math.Max(Math.Abs(Q1(II)), QTOL)  'Valor del gradiente hidráulico para tramo cerrado

            EYmetro = 0.02 'Valor del metro de columna de agua

            espesor = FUNPER(EYmetro, DIAG(II), LONGC(II))

            P(II) = 1 / (2 * espesor * EY)

            YY(II) = Math.Sign(Q1(II)) * P(II) * espesor * EY ^ (2)

            A(N1, N2) = -P(II)
            A(N2, N1) = -P(II)

            A(N1, N1) = A(N1, N1) + P(II)
            A(N2, N2) = A(N2, N2) + P(II)

            A(N1, NNUDG(NS) + 1) = A(N1, NNUDG(NS) + 1) + YY(II)
            A(N2, NNUDG(NS) + 1) = A(N2, NNUDG(NS) + 1) - YY(II)

            ' In the passing state the balance moves the actual previous flow Q1 rather than QFIX.
            QN(N1) = QN(N1) - Q1(II)
            QN(N2) = QN(N2) + Q1(II)

        End If


    End Sub
    ''' <summary>
    ''' Adds the terms of a type 5 valve arc. Only states 0 and 1 are handled. Any other state
    ''' leaves P, YY, A and QN for branch II unchanged.
    ''' </summary>
    Private Sub COEFREV(ByVal N1 As Integer, ByVal N2 As Integer, ByVal II As Integer, ByVal CONDUC As Integer, ByVal NS As Integer, ByVal DIAG() As Single, ByVal LONGC() As Single, ByVal Q1() As Double, ByRef QN() As Double, ByRef P() As Double, ByRef YY() As Double, ByRef A(,) As Single, ByRef B() As Single, ByVal COTA() As Single)
        Dim espesor As Single
        Dim EYmetro As Double
        Dim EY As Double
        Dim unArco As clsGrafoEleArco

        unArco = _miGrafo.OrdenArco(CONDUC)

        '变变Conducto bloqueado (BREAK) change of direction(no),  NO return
        If (unArco.VariableAux(0) = 0) Then
            P(II) = 1 / CBIG
            YY(II) = Q1(II)

            '变变Conducto cerrado (CLOSED)
        ElseIf (unArco.VariableAux(0) = 1) Then

            '变Valor del gradiente hidráulico para tramo cerrado
            EY = Math.Max(Math.Abs(Q1(II)), QTOL)

            EYmetro = 0.02 'Valor del metro de columna de agua

            espesor = FUNPER(EYmetro, DIAG(II), LONGC(II))

            P(II) = 1 / (2 * espesor * EY)

            YY(II) = Math.Sign(Q1(II)) * P(II) * espesor * EY ^ (2)

            A(N1, N2) = -P(II)
            A(N2, N1) = -P(II)

            A(N1, N1) = A(N1, N1) + P(II)
            A(N2, N2) = A(N2, N2) + P(II)

            A(N1, NNUDG(NS) + 1) = A(N1, NNUDG(NS) + 1) + YY(II)
            A(N2, NNUDG(NS) + 1) = A(N2, NNUDG(NS) + 1) - YY(II)

            QN(N1) = QN(N1) - Q1(II)
            QN(N2) = QN(N2) + Q1(II)

        End If

    End Sub
    ''' <summary>
    ''' Goes through the valve branches of subnetwork NS and adds each one's terms by the type in
    ''' Variable(0) of its arc.
    ''' </summary>
    Private Sub COEFVAL(ByVal NS As Integer, ByVal DIAG() As Single, ByVal LONGC() As Single, ByVal Q1() As Double, ByRef QN() As Double, ByRef P() As Double, ByRef YY() As Double, ByRef A(,) As Single, ByRef B() As Single, ByVal COTA() As Single)
        Dim III As Integer
        Dim N1, N2 As Integer
        Dim CONDUC As Integer
        Dim unArco As clsGrafoEleArco

        ' Valve branches come after the first NGCON(NS)+NGBOM(NS) branch indices. For example,
        ' with 10 and 2 before them and NGVAL 3, III runs from 13 to 15.
        For III = (NGCON(NS) + NGBOM(NS) + 1) To (NGCON(NS) + NGBOM(NS) + NGVAL(NS))
            ' NCONEC gives the local start node in slot 1, the local end node in slot 2, and the
            ' arc order in slot 0.
            N1 = NCONEC(NS, III, 1)
            N2 = NCONEC(NS, III, 2)
            CONDUC = NCONEC(NS, III, 0)
            unArco = _miGrafo.OrdenArco(CONDUC)
            ' Types 3, 4 and 5 are the ones CONIMP creates from a valve node's Variable(0)+2. Arcs
            ' of any other type add nothing.
            If unArco.Variable(0) = 3 Then                  '变变 es una valvula de control de presión
                Call COEFPCV(N1, N2, III, CONDUC, NS, DIAG, LONGC, Q1, QN, P, YY, A, B, COTA)
            ElseIf unArco.Variable(0) = 4 Then               '变变' es una valvula de control de caudal
                Call COEFQCV(N1, N2, III, CONDUC, NS, DIAG, LONGC, Q1, QN, P, YY, A, B, COTA)
            ElseIf unArco.Variable(0) = 5 Then
                Call COEFREV(N1, N2, III, CONDUC, NS, DIAG, LONGC, Q1, QN, P, YY, A, B, COTA)
            End If
        Next

    End Sub
#End Region


#Region "Condición de conducción unitaria (lineal)"

    ''' <summary>
    ''' Rebuilds _miGrafo from eseGrafo. Each valve node is split into two nodes joined by a valve
    ''' arc. Sondeo nodes and arcs with Variable(0)=1 get a hidden midpoint node that splits their
    ''' arc in two. Every reference held by an element is then remapped to the new arc IDs.
    ''' </summary>
    Friend Sub CONIMP(ByVal eseGrafo As clsCapaGrafo)
        Dim elUltimoNodo As Integer
        Dim byDepos As Integer
        Dim oBombN1, oBombN2 As clsGrafoEleNodo
        Dim difDiamA As Integer
        Dim encontrado As Boolean
        Dim colDeposN1 As New List(Of Point)
        Dim puParaX As Point
        Dim bActivar() As Boolean
        Dim conAcui As New List(Of Point)
        Dim oAcuifer As clsGrafoEleNodo
        Dim oSonda As clsGrafoEleNodo
        Dim unArco As clsGrafoEleArco
        Dim elArco As clsGrafoEleArco
        Dim unElemento As clsGrafoEle
        Dim otroElemento As clsGrafoEle
        Dim unSimbolo As funGDI.clsSimbolo
        Dim unNodo As clsGrafoEleNodo
        Dim unaCondi As funGrafoMuni.laCondicion
        Dim otroNodo As clsGrafoEleNodo
        Dim incByN, byN1, byAA, byNodo, incByNVirtual As Integer
        Dim lasCondis As List(Of clsGrafoEle)

        Dim elElem As clsGrafoEle

        ' New elements get IDs counting up from the size of eseGrafo, so they sit above the IDs of
        ' the copied elements.
        incByN = eseGrafo.Count
        ReDim bActivar(_miGrafo.ListaNodos.Count)
        ' _miGrafo is cleared before the copies are added. bActivar is sized from its node count
        ' just before this.
        Call _miGrafo.RemoveElementos()

        byDepos = 0
        incByNVirtual = 0

        For Each unNodo In eseGrafo.ListaNodos
            If (unNodo.TipoNodo = funGrafos.TipoNodos.Valvula) Then

                byDepos = byDepos + 1

                unSimbolo = funGrafos.queSimboloNodo(eseGrafo, funGrafos.TipoNodos.Nodo)

                ' The upstream copy of a valve node keeps the valve's IDE, so arcs that end at the
                ' valve still land on it unchanged.
                otroNodo = New clsGrafoEleNodo(funGrafos.TipoNodos.Nodo, unSimbolo, unNodo.xMin - 10, unNodo.yMin - 10, False)
                otroNodo.IDE = unNodo.IDE
                otroNodo.Cota = unNodo.Cota
                otroNodo.Prioridad = unNodo.Prioridad

                For byAA = 0 To 29
                    otroNodo.Variable(byAA) = unNodo.Variable(byAA)
                Next
                otroNodo.sMaterial = unNodo.sMaterial
                otroNodo.sPresion = unNodo.sPresion

                otroNodo.Tag = unNodo
                otroNodo.bSeRepresenta = False

                Call _miGrafo.Add(otroNodo, False)

                unSimbolo = Nothing
                otroNodo = Nothing
                ' bActivar is indexed by the valve's position among the valve nodes. colDeposN1 is
                ' filled in the same node order below, so its positions line up with bActivar.
                bActivar(byDepos) = True

            ElseIf (unNodo.TipoNodo = funGrafos.TipoNodos.Sondeo) Then

                unSimbolo = funGrafos.queSimboloNodo(eseGrafo, funGrafos.TipoNodos.Nodo)

                otroNodo = New clsGrafoEleNodo(funGrafos.TipoNodos.Nodo, unSimbolo, unNodo.xMin, unNodo.yMin, False)
                otroNodo.IDE = unNodo.IDE
                otroNodo.Texto = unNodo.Texto
                otroNodo.Prioridad = unNodo.Prioridad
                otroNodo.Cota = unNodo.Cota

                For byAA = 0 To 29
                    otroNodo.Variable(byAA) = unNodo.Variable(byAA)
                Next

                otroNodo.Tag = unNodo

                Call _miGrafo.Add(otroNodo, False)

                unSimbolo = Nothing
                otroNodo = Nothing

                ' NodoRelacionado holds a 1-based ID, so 1 is subtracted to index eseGrafo.
                oSonda = eseGrafo.Item(unNodo.NodoRelacionado - 1)

                unArco = eseGrafo.buscaArco(oSonda, unNodo)

                incByNVirtual = incByNVirtual + 1

                puParaX = New Point

                puParaX.X = unArco.IDE

                unSimbolo = funGrafos.queSimboloNodo(eseGrafo, funGrafos.TipoNodos.Nodo)
                otroNodo = New clsGrafoEleNodo(funGrafos.TipoNodos.Nodo, unSimbolo, unArco.xMed, unArco.yMed, False)
                incByN = incByN + 1
                otroNodo.IDE = incByN
                ' For an aquifer, the midpoint node takes its level from Variable(2) of that node
                ' rather than its Cota.
                If (oSonda.TipoNodo = funGrafos.TipoNodos.Acuifero) Then
                    otroNodo.Cota = oSonda.Variable(2)
                Else
                    otroNodo.Cota = oSonda.Cota
                End If

                otroNodo.Tag = unArco
                otroNodo.bSeRepresenta = False
                Call _miGrafo.Add(otroNodo, False)

                puParaX.Y = otroNodo.IDE
                ' conAcui pairs the ID of the arc being split (X) with the ID of its new midpoint
                ' node (Y).
                conAcui.Add(puParaX)

                unSimbolo = Nothing
                oSonda = Nothing
                otroNodo = Nothing
                puParaX = Nothing
            Else
                otroNodo = New clsGrafoEleNodo(unNodo)
                otroNodo.Tag = unNodo
                Call _miGrafo.Add(otroNodo, False)
                otroNodo = Nothing
            End If
        Next

        '变Divide los arcos de la valvula en dos: antes y después

        If (byDepos > 0) Then

            For Each unNodo In eseGrafo.ListaNodos
                If (unNodo.TipoNodo = funGrafos.TipoNodos.Valvula) Then

                    puParaX = New Point
                    ' colDeposN1 pairs the valve's original ID (X) with the ID of its downstream
                    ' twin (Y).
                    puParaX.X = unNodo.IDE

                    unSimbolo = funGrafos.queSimboloNodo(eseGrafo, funGrafos.TipoNodos.Nodo)

                    otroNodo = New clsGrafoEleNodo(funGrafos.TipoNodos.Nodo, unSimbolo, unNodo.xMin + 10, unNodo.yMin + 10, False)
                    incByN = incByN + 1
                    otroNodo.IDE = incByN
                    otroNodo.Cota = unNodo.Cota

                    otroNodo.Prioridad = unNodo.Prioridad

                    For byAA = 0 To 29
                        otroNodo.Variable(byAA) = unNodo.Variable(byAA)
                    Next
                    otroNodo.sMaterial = unNodo.sMaterial
                    otroNodo.sPresion = unNodo.sPresion

                    otroNodo.Tag = unNodo

                    otroNodo.bSeRepresenta = False

                    Call _miGrafo.Add(otroNodo, False)

                    puParaX.Y = otroNodo.IDE
                    colDeposN1.Add(puParaX)

                    unSimbolo = Nothing
                    otroNodo = Nothing
                    puParaX = Nothing

                End If
            Next
        End If

        For Each unArco In eseGrafo.ListaArcos
            ' Arcs of type Conduccion_obligatoria are left out here, because the ones ending at a
            ' Sondeo node were already split by the loop above.
            If (unArco.Variable(0) = 1) And Not (unArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria) Then
                incByNVirtual = incByNVirtual + 1
                '变'Introduce un acuifero virtual
                puParaX = New Point
                puParaX.X = unArco.IDE
                unSimbolo = funGrafos.queSimboloNodo(eseGrafo, funGrafos.TipoNodos.Nodo)
                otroNodo = New clsGrafoEleNodo(funGrafos.TipoNodos.Nodo, unSimbolo, unArco.xMed, unArco.yMed, False)
                incByN = incByN + 1
                otroNodo.IDE = incByN
                oAcuifer = eseGrafo.Item(unArco.ElementoInicial - 1)
                If (oAcuifer.TipoNodo = funGrafos.TipoNodos.Acuifero) Then
                    otroNodo.Cota = oAcuifer.Variable(2)
                Else
                    otroNodo.Cota = oAcuifer.Cota
                End If

                otroNodo.Tag = unArco
                otroNodo.bSeRepresenta = False
                Call _miGrafo.Add(otroNodo, False)

                puParaX.Y = otroNodo.IDE
                conAcui.Add(puParaX)

                unSimbolo = Nothing
                otroNodo = Nothing
                puParaX = Nothing
            End If
        Next

        '// salidas

        For Each elArco In eseGrafo.ListaArcos
            ' A Conduccion_obligatoria arc is rebuilt only when it ends at a Sondeo node and
            ' conAcui has an entry for it. Otherwise it is not copied into _miGrafo.
            If elArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria Then
                unNodo = eseGrafo.Item(elArco.ElementoFinal - 1)
                If unNodo.TipoNodo = funGrafos.TipoNodos.Sondeo Then
                    oSonda = eseGrafo.Item(elArco.ElementoInicial - 1)
                    For Each puParaX In conAcui
                        If (puParaX.X = elArco.IDE) Then
                            'Crea Nodo auxiliar
                            elArco.Variable(0) = 1
                            unSimbolo = funGrafos.queSimboloArco(eseGrafo, funGrafos.TipoArcos.Conduccion, funGrafos.TipoNodos.Nodo)
                            unArco = New clsGrafoEleArco(funGrafos.TipoArcos.Conduccion, unSimbolo, oSonda, unNodo, False)

                            unArco.copiaPropiedades(unNodo)

                            ' The "Bb" arc runs from the related node to the midpoint node.
                            unArco.ElementoFinal = puParaX.Y
                            unArco.NodoRelacionado = 0

                            ' The next ID is taken above both the running counter and the highest
                            ' ID already in _miGrafo, so it cannot clash with either.
                            incByN = funGene.funMates.fMax(incByN, _miGrafo.ultimoIDE) + 1
                            unArco.IDE = incByN
                            unArco.Texto = "Bb " + unNodo.Texto
                            unArco.Prioridad = 1

                            unArco.Variable(0) = 2 'acuifero
                            unArco.Variable(1) = 0
                            unArco.Variable(2) = -9999

                            unArco.Variable(6) = 2 '变变Debe ser acuífero!! 
                            unArco.Variable(7) = 0  '变cota del nodo final o acuifero

                            unArco.Variable(8) = unNodo.Variable(6)

                            unArco.Tag = elArco
                            unArco.bSeRepresenta = False
                            Call _miGrafo.Add(unArco, False)
                            unSimbolo = Nothing
                            unArco = Nothing


                            unSimbolo = funGrafos.queSimboloArco(eseGrafo, funGrafos.TipoArcos.Conduccion, funGrafos.TipoNodos.Nodo)
                            unArco = New clsGrafoEleArco(funGrafos.TipoArcos.Conduccion, unSimbolo, oSonda, unNodo, False)

                            unArco.copiaPropiedades(unNodo)

                            ' The "Tb" arc runs from the midpoint node to the Sondeo node.
                            unArco.ElementoInicial = puParaX.Y
                            unArco.NodoRelacionado = 0

                            incByN = incByN + 1
                            unArco.IDE = incByN
                            unArco.Texto = "Tb " + unNodo.Texto
                            unArco.Prioridad = 1
                            unArco.Variable(0) = 0 'tapón

                            unArco.Variable(1) = 0

                            unArco.Variable(2) = unNodo.Variable(12)
                            ' Values below 0.1 make the arc inactive. The value -9999 is exempt
                            ' from this check.
                            If (unArco.Variable(2) <> -9999) And (unArco.Variable(2) < 0.1) Then
                                unArco.bActivo = False
                            End If
                            unArco.Variable(6) = unNodo.Variable(13)
                            unArco.Variable(7) = 0

                            unArco.Variable(8) = unNodo.Variable(6)

                            unArco.Tag = elArco
                            Call _miGrafo.Add(unArco, False)
                            unSimbolo = Nothing
                            unArco = Nothing

                        End If
                    Next 'conAcui
                End If

            Else

                ' The split is the same as for a Sondeo node. The first copy ends at the midpoint
                ' node, and the second starts there with Variable(0) set to 0.
                If (elArco.Variable(0) = 1) Then
                    '变变noexiste un arco aparentemente
                    For Each puParaX In conAcui
                        If (puParaX.X = elArco.IDE) Then

                            unArco = New clsGrafoEleArco(elArco)
                            unArco.ElementoFinal = puParaX.Y

                            '变变ElementoFinal
                            incByN = funGene.funMates.fMax(incByN, _miGrafo.ultimoIDE) + 1
                            unArco.IDE = incByN
                            unArco.Texto = "Bb " + elArco.Texto
                            unArco.Prioridad = 1
                            unArco.Variable(0) = 2
                            unArco.Variable(1) = 0
                            unArco.Variable(2) = -9999
                            unArco.Variable(6) = 2 '变变Debe ser acuífero!!
                            unArco.Variable(7) = 0   '变cota del nodo final o acuifero
                            unArco.Tag = elArco
                            unArco.bSeRepresenta = False

                            Call _miGrafo.Add(unArco, False)

                            unArco = Nothing

                            unArco = New clsGrafoEleArco(elArco)
                            unArco.ElementoInicial = puParaX.Y

                            '变变ElementoInicial
                            incByN = incByN + 1
                            unArco.IDE = incByN
                            unArco.Variable(0) = 0


                            unArco.Tag = elArco
                            Call _miGrafo.Add(unArco, False)

                            unArco = Nothing
                        End If
                    Next
                Else '   ------------------ otro antes ahora era  sino

                    unArco = New clsGrafoEleArco(elArco)

                    ' An arc that ends at a valve stays on its upstream copy, which keeps the
                    ' valve's ID. An arc that starts at a valve is moved to start from the
                    ' downstream twin. An inactive arc on either side marks that valve's bActivar
                    ' entry False.
                    If (byDepos > 0) Then

                        difDiamA = 0
                        encontrado = False

                        For Each puParaX In colDeposN1 '销 Pareceria que esto solo influye en bActivar()
                            difDiamA = difDiamA + 1

                            If (puParaX.X = unArco.ElementoFinal) Then
                                If Not (unArco.bActivo) Then
                                    bActivar(difDiamA) = False
                                End If
                                encontrado = True
                                Exit For

                            ElseIf (puParaX.X = unArco.ElementoInicial) Then
                                unArco.ElementoInicial = puParaX.Y
                                If Not (unArco.bActivo) Then
                                    bActivar(difDiamA) = False
                                End If
                                encontrado = True
                                Exit For

                            End If

                        Next

                    End If

                    unArco.IDE = 0
                    unArco.Tag = elArco
                    Call _miGrafo.Add(unArco, False)
                    unArco = Nothing
                End If

            End If

        Next

        '变变DEPOSITO virtual con arcos entre deposito-virtual y virtual-valvula

        If (byDepos > 0) Then

            difDiamA = 0

            ' Each valve gets one arc from its upstream copy to its downstream twin.
            ' _miGrafo.Item(ID-1) relies on the IDs matching positions in _miGrafo.
            For Each puParaX In colDeposN1 '销 Pareceria que esto solo influye en bActivar()
                difDiamA = difDiamA + 1

                unSimbolo = funGrafos.queSimboloArco(eseGrafo, funGrafos.TipoArcos.Conduccion, funGrafos.TipoNodos.Nodo)

                oBombN1 = _miGrafo.Item(puParaX.X - 1)
                oBombN2 = _miGrafo.Item(puParaX.Y - 1)


                unArco = New clsGrafoEleArco(funGrafos.TipoArcos.Conduccion, unSimbolo, oBombN1, oBombN2, False)

                incByN = incByN + 1
                unArco.IDE = incByN
                ' The arc type is the valve's Variable(0)+2. For example, 1 gives 3 (the pressure
                ' case in COEFVAL), 2 gives 4 and 3 gives 5.
                unArco.Variable(0) = oBombN1.Variable(0) + 2
                unArco.Variable(2) = -9999
                unArco.Variable(7) = 0

                unArco.sMaterial = oBombN1.sMaterial
                unArco.sPresion = oBombN1.sPresion

                unArco.Variable(8) = oBombN1.Variable(6)
                unArco.Variable(9) = oBombN1.Variable(9)

                ' For example, a Variable(6) of 150 gives 0.3 on the arc.
                unArco.Variable(6) = 2 * oBombN1.Variable(6) / 1000

                ' Variable(11) carries the setting that COEFPCV and CONTVAL read as head and
                ' COEFQCV reads as flow.
                unArco.Variable(11) = oBombN1.Variable(11)
                ' The valve arc is inactive when an inactive arc was attached to this valve.
                unArco.bActivo = bActivar(difDiamA)

                unArco.Tag = oBombN1
                unArco.bSeRepresenta = False

                Call _miGrafo.Add(unArco, False)

                unSimbolo = Nothing
                unArco = Nothing
            Next
        End If

        ' References stored on elements still use eseGrafo IDs. Node IDs were kept, so only
        ' references to arcs are changed.
        For Each elElem In _miGrafo.Enumera
            'Comprueba los asociados
            If (elElem.MisElementosAsociados.Count > 0) Then
                For byNodo = 0 To elElem.MisElementosAsociados.Count - 1
                    byN1 = elElem.MisElementosAsociados(byNodo)

                    otroElemento = eseGrafo.Item(byN1 - 1)

                    If TypeOf (otroElemento) Is clsGrafoEleArco Then
                        unArco = otroElemento
                        ' The first arc in ListaArcos whose Tag is an arc with the old ID wins.
                        ' For a split arc, that is one of its two halves. When nothing matches,
                        ' the old ID is kept.
                        For Each unElemento In _miGrafo.ListaArcos
                            If (TypeOf (unElemento.Tag) Is clsGrafoEleArco) Then
                                If (DirectCast(unElemento.Tag, clsGrafoEle).IDE = byN1) Then
                                    byN1 = unElemento.IDE
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    elElem.MisElementosAsociados(byNodo) = byN1

                Next
            End If

            'Comprueba los cauces
            If (elElem.misCondiciones.Count > 0) Then

                For byNodo = 0 To elElem.misCondiciones.Count - 1

                    If (Not elElem.misCondiciones(byNodo).SoyDeposito) Then

                        unaCondi = elElem.misCondiciones(byNodo)

                        unArco = eseGrafo.Item(unaCondi.nDepo - 1)

                        For Each unElemento In _miGrafo.ListaArcos
                            If (TypeOf (unElemento.Tag) Is clsGrafoEleArco) Then
                                If (DirectCast(unElemento.Tag, clsGrafoEle).IDE = unaCondi.nDepo) Then
                                    unaCondi.nDepo = unElemento.IDE
                                    Exit For
                                End If
                            End If
                        Next

                        ' The changed condition is stored back at the same position, since
                        ' unaCondi was read out as a separate value.
                        elElem.misCondiciones(byNodo) = unaCondi

                    End If
                Next

            End If
        Next

        ' The final node is read before reordenaElementos runs.
        elUltimoNodo = _miGrafo.NodoFinal

        Call _miGrafo.reordenaElementos()

        lasCondis = New List(Of clsGrafoEle)
        For Each unElemento In _miGrafo.Enumera

            ' The rules apply in order. A self-reference becomes 0. Then 0 or less becomes the
            ' final node, except on the final node itself. Then nodes of type Nodo or Valvula are
            ' forced back to 0. For example, element 7 pointing to 7 ends up pointing to
            ' elUltimoNodo, unless it is a Nodo or a Valvula.
            If (unElemento.IDE = unElemento.NodoRelacionado) Then
                unElemento.NodoRelacionado = 0
            End If

            If (unElemento.NodoRelacionado <= 0) And (unElemento.IDE <> elUltimoNodo) Then
                unElemento.NodoRelacionado = elUltimoNodo
            End If

            If (unElemento.TipoNodo = funGrafos.TipoNodos.Nodo) Or (unElemento.TipoNodo = funGrafos.TipoNodos.Valvula) Then
                unElemento.NodoRelacionado = 0
            End If

            lasCondis.Add(unElemento)
        Next

        ' The loop runs over a separate list rather than _miGrafo itself, so changes that
        ' añadeConduccionAux makes to _miGrafo do not alter the collection being looped.
        For Each unElemento In lasCondis
            Call funGrafos.añadeConduccionAux(_miGrafo, unElemento)
        Next

        For Each unArco In _miGrafo.ListaArcos
            If (unArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria) Then
                unArco.bSeRepresenta = False
            End If
        Next

    End Sub

#End Region

#Region "Validación de condición de CV"

    ''' <summary>
    ''' Runs after a solve. It sets the next state of each valve arc from the new heads COTHG and
    ''' flows Q1, which the next COEFMAT call then assembles.
    ''' </summary>
    Private Sub CONTVAL(ByVal NS As Integer, ByVal COTHG() As Single, ByVal Q1() As Double, ByVal COTA() As Single)
        Dim III As Integer
        Dim N1, N2 As Integer
        Dim CONDUC As Integer
        Dim NOD1_dred As Integer
        Dim NOD2_dred As Integer
        Dim VALVN2 As Single
        Dim QFIX As Single
        Dim unArco, unArco1, unArco2 As clsGrafoEleArco
        Dim unNodo As clsGrafoEleNodo

        For III = (NGCON(NS) + NGBOM(NS) + 1) To (NGCON(NS) + NGBOM(NS) + NGVAL(NS))
            N1 = NCONEC(NS, III, 1)
            N2 = NCONEC(NS, III, 2)
            CONDUC = NCONEC(NS, III, 0)
            unArco = _miGrafo.OrdenArco(CONDUC)
            If unArco.Variable(0) = 3 Then

                ' The target head is computed as in COEFPCV. Each switch must pass it by HTOL. For
                ' example, with a target of 50 and HTOL 0.01, the valve leaves state -1 below
                ' 49.99 and only returns from state 1 at 50.01 or above.
                VALVN2 = COTA(NUDRED(NS, N2)) + unArco.Variable(11)

                ' The states are 0 blocked, -1 holding the set head and 1 passing flow as a
                ' linearised branch. A reverse flow beyond QTOL blocks the valve before its current
                ' state is looked at.
                If Q1(III) < -QTOL Then
                    unArco.VariableAux(0) = 0
                ElseIf (unArco.VariableAux(0) = -1) Then
                    If Q1(III) < -QTOL Then
                        unArco.VariableAux(0) = 0
                    ElseIf COTHG(N1) < VALVN2 - HTOL Then
                        unArco.VariableAux(0) = 1
                    Else
                        unArco.VariableAux(0) = -1
                    End If

                ElseIf (unArco.VariableAux(0) = 1) Then
                    If Q1(III) < -QTOL Then
                        unArco.VariableAux(0) = 0
                    ElseIf COTHG(N1) >= VALVN2 + HTOL Then
                        unArco.VariableAux(0) = -1
                    Else
                        unArco.VariableAux(0) = 1
                    End If

                ElseIf unArco.VariableAux(0) = 0 Then
                    ' A blocked valve starts holding the set head when N1 is above the target and
                    ' N2 below it. For example, with a target of 50, heads of 52 and 45 give -1.
                    ' It starts passing flow when N1 is below the target but still above N2 by
                    ' more than HTOL.
                    If (COTHG(N1) >= VALVN2 + HTOL) And (COTHG(N2) < VALVN2 - HTOL) Then
                        unArco.VariableAux(0) = -1
                    ElseIf (COTHG(N1) < VALVN2 - HTOL) And (COTHG(N1) > COTHG(N2) + HTOL) Then
                        unArco.VariableAux(0) = 1
                    Else
                        unArco.VariableAux(0) = 0
                    End If
                End If

            ElseIf unArco.Variable(0) = 4 Then

                QFIX = unArco.Variable(11) / 3600

                ' Reverse flow, or a lower head upstream, makes the valve pass flow. So does a
                ' flow below the setting. For example, with QFIX 0.01, Q1 of 0.005 gives 1 and
                ' 0.012 gives -1.
                If Q1(III) < -QTOL Or COTHG(N1) < COTHG(N2) Then
                    unArco.VariableAux(0) = 1
                ElseIf Q1(III) < QFIX Then
                    unArco.VariableAux(0) = 1
                Else
                    unArco.VariableAux(0) = -1
                End If
            ElseIf unArco.Variable(0) = 5 Then

                ' Reverse flow beyond QTOL, or N1 lower than N2 by more than HTOL, blocks the arc.
                ' Anything else lets it pass.
                If Q1(III) < -QTOL Or COTHG(N1) < COTHG(N2) - HTOL Then
                    unArco.VariableAux(0) = 0
                Else
                    unArco.VariableAux(0) = 1
                End If

            End If

            NOD1_dred = NUDRED(NS, N1)
            NOD2_dred = NUDRED(NS, N2)
            ' The arc at position 1 of CONNUEN for N1's network node and the arc at position 1 of
            ' CONNUSA for N2's network node are checked. If either is blocked, this valve is
            ' blocked too, whatever its type.
            unArco1 = _miGrafo.OrdenArco(CONNUEN(NOD1_dred, 1))
            unArco2 = _miGrafo.OrdenArco(CONNUSA(NOD2_dred, 1))
            If (unArco1.VariableAux(0) = 0) Or (unArco2.VariableAux(0) = 0) Then
                unArco.VariableAux(0) = 0
            End If
        Next

        '/ comprueba si algun arco de bomba impulsa erroneamente agua desde un deposito

        For III = 1 To NGCON(NS)
            N2 = NCONEC(NS, III, 2)
            CONDUC = NCONEC(NS, III, 0)
            unArco = _miGrafo.OrdenArco(CONDUC)
            unNodo = _miGrafo.OrdenNodo(CONARCO(unArco.Orden, SAENT.Entrada))
            ' Only the first NGCON(NS) branches are checked. The arc is blocked when its flow is
            ' negative, its end node lies beyond the first NNUDG(NS) nodes that COEFMAT builds
            ' equations for, its start node is a Deposito, and its Variable(12) is 1.
            If (Q1(III) < 0) And (N2 > NNUDG(NS)) Then
                If (unNodo.TipoNodo = funGrafos.TipoNodos.Deposito) And (unArco.Variable(12) = 1) Then
                    unArco.VariableAux(0) = 0
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns a friction factor from flow XQ, roughness XR and diameter XD. A zero flow returns 0,
    ''' so Re is never divided into.
    ''' </summary>
    Private Function FUNFRICconQ(ByVal XQ As Double, ByVal XR As Double, ByVal XD As Double) As Double
        Dim Re As Double
        Dim V As Double
        Dim BETA As Double
        Dim Fric As Double

        'Número de Reynolds
        V = (1.273239545 * Math.Abs(XQ) / XD ^ 2)
        ' Re = V*D divided by 1.24e-6, the kinematic viscosity in the Reynolds formula. For
        ' example, XQ 0.01 and XD 0.1 give V ≈ 1.273 and Re ≈ 102,700, which falls in the last
        ' branch.
        Re = (V * XD / (0.00000124))

        If (V > 0) Then
            If (Re < 2000) Then
                ' Laminar flow uses 64/Re. For example, Re 1000 gives 0.064.
                Fric = (64 / Re)
            ElseIf (Re < 4000) Then
                ' Between Re 2000 and 4000 an explicit formula is used, with the exponent 0.3333
                ' standing for a cube root.
                Fric = 0.001375 * (1 + ((200 * XR + 10000000 / Re) ^ (0.3333)))
            Else
                BETA = ((XR / (3.7 * XD)) + 5.74 / Re ^ 0.9)
                ' This is the Swamee-Jain form. Multiplying the natural log by 0.4342945 (1/ln 10)
                ' turns it into log10.
                Fric = (0.25 / (System.Math.Log(BETA) * 0.4342945) ^ 2)
            End If
            FUNFRICconQ = Fric
        Else
            FUNFRICconQ = 0
        End If

    End Function

#End Region


    ''' <summary>
    ''' Linear interpolation through (XX1, YY1) and (XX2, YY2). For example, XX 2 between (1, 10)
    ''' and (3, 30) gives 20. Equal XX1 and XX2 make the division by zero return a non-finite
    ''' Double.
    ''' </summary>
    Private Function FUNINTER(ByVal XX As Double, ByVal XX1 As Double, ByVal YY1 As Double, ByVal XX2 As Double, ByVal YY2 As Double) As Double

        FUNINTER = (YY2 - YY1) * (XX - XX1) / (XX2 - XX1) + YY1

    End Function


End Module
