' Prepares a conduit-and-node network for a hydraulic run and supplies the helpers that solve it.
' infoCOPULA_2 rebuilds the auxiliary arcs and copies the graph into _miGrafo. It then loads
' material roughness and demand series, and fills the module arrays (CONARCO, CONNUSA, CONNUEN,
' CONTCAL, COTA, PRESION, APORT) that the other routines read. ejecutaCOPULA_2 needs infoCOPULA_2
' to succeed first, then hands those arrays to the execution form, whose close and table events
' open the output window. CALPPQQ, COEFCON, SISTEMA, TEORICA, TRASLADO and SEMILLA assign or solve
' flows and heads per subsystem and map results back to graph indexes, with -9999 marking values
' that were not given.
Imports funGene
Imports Microsoft.VisualBasic.Strings
Imports funTrasero.funTrasero
Imports belroNor.funDeclara
Imports System.Windows.Forms
Imports funGene.clsGeoPunto
Imports funGene.clsGeoSegmento
Imports funTrasero.clsSerieDatos

Partial Public Module funGrafoMuni

    ''' <summary>
    ''' Recursive depth-first spread from arc KK through plain nodes and valves at both ends,
    ''' appending to row NSISG of REDGRAV every active conduction arc with Variable(0) = 0. CONTROL
    ''' records arcs already taken, so each is stored once and cycles end. NG is the running fill
    ''' count and carries across calls. KK itself is neither marked nor stored here, so the caller
    ''' does that. Other node types stop the spread.
    ''' </summary>
    Private Sub SEMILLA(NSISG As Integer, KK As Integer, ByRef CONEX(,) As Integer, ByRef CONTROL() As Boolean, ByRef REDGRAV(,) As Integer, ByRef NG As Integer)
        Dim nArco As Integer
        Dim K As Integer
        Dim eseArco As clsGrafoEleArco
        Dim eseNodo As clsGrafoEleNodo
        Dim nNudo As Integer = CONARCO(KK, SAENT.Salida)
        eseNodo = _miGrafo.OrdenNodo(nNudo)
        If eseNodo.TipoNodo = TipoNodos.Nodo Or eseNodo.TipoNodo = TipoNodos.Valvula Then
            For K = 1 To CONEX(nNudo, 0)
                nArco = CONEX(nNudo, K)
                eseArco = _miGrafo.OrdenArco(nArco)
                ' The And operators do not short-circuit, so every test is evaluated. CONTROL is
                ' set before the recursive call so deeper levels cannot add this arc again.
                If eseArco.TipoArco = TipoArcos.Conduccion And eseArco.Variable(0) = 0 And eseArco.bActivo And Not CONTROL(nArco) Then
                    CONTROL(nArco) = True
                    NG = NG + 1
                    REDGRAV(NSISG, NG) = nArco
                    SEMILLA(NSISG, nArco, CONEX, CONTROL, REDGRAV, NG)
                End If
            Next
        End If
        ' Same scan from the arc's other end node, so the spread runs both ways along the network.
        nNudo = CONARCO(KK, SAENT.Entrada)
        eseNodo = _miGrafo.OrdenNodo(nNudo)
        If eseNodo.TipoNodo = TipoNodos.Nodo Or eseNodo.TipoNodo = TipoNodos.Valvula Then
            For K = 1 To CONEX(nNudo, 0)
                nArco = CONEX(nNudo, K)
                eseArco = _miGrafo.OrdenArco(nArco)
                If eseArco.TipoArco = TipoArcos.Conduccion And eseArco.Variable(0) = 0 And eseArco.bActivo And Not CONTROL(nArco) Then
                    CONTROL(nArco) = True
                    NG = NG + 1
                    REDGRAV(NSISG, NG) = nArco
                    SEMILLA(NSISG, nArco, CONEX, CONTROL, REDGRAV, NG)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Gauss-Jordan elimination with partial pivoting on the augmented matrix A (rows and columns
    ''' 1..CALNP, right-hand side in column CALNP+1); A is overwritten. Example: rows [2,1|5] and
    ''' [1,3|10] pick row 1 for column 1, giving row 2 = [_,2.5|7.5]. Row 2 is then used for column
    ''' 2, leaving row 1's right side at 2, so B(1) = 2/2 = 1 and B(2) = 7.5/2.5 = 3. Returns False
    ''' on a column with no nonzero candidate, before B is touched.
    ''' </summary>
    Private Function SISTEMA(CALNP As Integer, ByRef A(,) As Single, ByRef B() As Single) As Boolean
        Dim I As Integer
        Dim USADO(CALNP) As Boolean
        Dim K, L As Integer
        Dim IPIV As Integer
        Dim ORDEN(CALNP) As Integer
        Dim PIVOTE As Single
        For I = 1 To CALNP
            PIVOTE = 0
            For K = 1 To CALNP
                ' Because PIVOTE starts at 0 and the test is strict, zero entries are never chosen
                ' and ties keep the lowest row.
                If Not USADO(K) AndAlso Math.Abs(A(K, I)) > Math.Abs(PIVOTE) Then
                    PIVOTE = A(K, I)
                    IPIV = K
                End If
            Next
            If PIVOTE = 0 Then
                Return False
            End If
            USADO(IPIV) = True
            ORDEN(I) = IPIV
            For K = 1 To CALNP
                If K <> IPIV Then
                    For L = I + 1 To CALNP + 1
                        A(K, L) = A(K, L) - A(IPIV, L) * A(K, I) / PIVOTE
                    Next
                End If
            Next
        Next
        ' ReDim without Preserve drops B's old contents; B is 1-based with index 0 unused.
        ReDim B(CALNP)
        For I = 1 To CALNP
            IPIV = ORDEN(I)
            ' Each unknown comes from its pivot row alone, since elimination removed the other
            ' columns from that row's right side.
            B(I) = A(IPIV, CALNP + 1) / A(IPIV, I)
        Next
        Return True
    End Function

    ''' <summary>
    ''' For each of the NCONG subsystem arcs, takes the head difference between end nodes CONG(I,1)
    ''' and CONG(I,2) from COTHG and gets the arc flow from CALQQ into QQ. CALFUN then turns those
    ''' flows and the node connectivity into AUX, which CALERR reduces to the returned error. QQ
    ''' must hold at least NCONG entries.
    ''' </summary>
    Private Function TEORICA(NCONG As Integer, NNUDG As Integer, COTHG() As Single, CONG(,) As Integer, NCONUD() As Integer, CONUD(,) As Integer, NARCQQ(,) As Integer, TIPNUDG() As Boolean, ByRef QQ() As Single, ByRef AUX() As Single) As Single
        Dim NARCO As Integer
        Dim ERRORT As Single
        Dim COTAINI, COTAFIN, DIF As Single
        Dim I As Integer
        Dim BCAIDA As Boolean
        Dim Q As Single
        For I = 1 To NCONG
            NARCO = I
            COTAINI = COTHG(CONG(I, 1))
            COTAFIN = COTHG(CONG(I, 2))
            DIF = COTAINI - COTAFIN
            BCAIDA = False
            ' A drop is flagged only when the end node's TIPNUDG flag is False and head falls,
            ' e.g. heads 105 and 100 give DIF = 5.
            If Not TIPNUDG(CONG(NARCO, 2)) And DIF > 0 Then
                BCAIDA = True
            End If
            Q = CALQQ(NARCO, DIF, BCAIDA, NARCQQ)
            QQ(I) = Q
        Next
        AUX = CALFUN(NNUDG, NCONUD, CONUD, COTHG, CONG, QQ)
        ERRORT = CALERR(AUX)
        Return ERRORT
    End Function

    ''' <summary>
    ''' Copies subsystem-local results to graph-wide arrays. Local arc I's flow goes to QGRAV at
    ''' that arc's Index, and local node I's head to PRESNUD at the node's Index, for plain nodes
    ''' and valves only, so other node types keep earlier values.
    ''' </summary>
    Private Sub TRASLADO(NCONGO As Integer, NTNUDG As Integer, ARCOSG() As Integer, NUDOSG() As Integer, QQ() As Single, COTHG() As Single, ByRef QGRAV() As Single, ByRef PRESNUD() As Single)
        Dim NARCO As Integer
        Dim I As Integer
        Dim eseArco As clsGrafoEleArco
        Dim eseNodo As clsGrafoEleNodo
        For I = 1 To NCONGO
            NARCO = ARCOSG(I)
            eseArco = _miGrafo.OrdenArco(NARCO)
            QGRAV(eseArco.Index) = QQ(I)
        Next
        For I = 1 To NTNUDG
            eseNodo = _miGrafo.OrdenNodo(NUDOSG(I))
            If eseNodo.TipoNodo = TipoNodos.Nodo Or eseNodo.TipoNodo = TipoNodos.Valvula Then
                PRESNUD(eseNodo.Index) = COTHG(I)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Volume between levels HI and HF, scaled by SS·CC·1e6 and clamped at zero so a rise returns
    ''' 0. Example: HI=2, HF=1.5, SS=0.1, CC=1 gives 50000.
    ''' </summary>
    Friend Function VOLACU(HI As Double, HF As Double, SS As Double, CC As Double) As Double
        Dim VOL As Double = (HI - HF) * (SS * CC) * 1000000.0
        VOL = fMax(Of Double)(0.0, VOL)
        Return VOL
    End Function

    ''' <summary>
    ''' On the execution form's close, keeps its milestone list for the next run, re-enables the
    ''' toolbar and shows any returned tables in the shared output window owned by the toolbar's
    ''' view.
    ''' </summary>
    Private Sub fControl_MeHeCerrado() Handles fControl.MeHeCerrado
        laListaHitos = fControl.ListaHitos
        fControl.Close()
        fControl.Dispose()
        lasHerramientas.Enabled = True
        lasHerramientas.hemosTerminao()
        lasHerramientas.Focus()
        misTablasGrafo = fControl.LasTablas
        If Not misTablasGrafo Is Nothing Then
            ' The shared instance is recreated when it was never made or has been closed.
            If fGrafoSalida Is Nothing OrElse fGrafoSalida.IsDisposed Then
                fGrafoSalida = frmGrafoSalida.Instance
            End If
            fGrafoSalida.Tablas(misTablasGrafo)
            If Not fGrafoSalida.Visible Then
                fGrafoSalida.Show(lasHerramientas.Vista)
            End If
        End If
    End Sub

    ''' <summary>
    ''' bModoFijo selects a new modal output window owned by fControl, disposed afterwards.
    ''' Otherwise the shared modeless window is reused and owned by elMandaor. Only the modeless
    ''' path checks for missing tables.
    ''' </summary>
    Private Sub fControl_MostrarTablas(elMandaor As System.Windows.Forms.Form, bModoFijo As Boolean) Handles fControl.MostrarTablas
        misTablasGrafo = fControl.LasTablas
        If bModoFijo = True Then
            Dim fSalida As New frmGrafoSalida
            fSalida.Tablas(misTablasGrafo)
            If fSalida.ShowDialog(fControl) = Windows.Forms.DialogResult.OK Then
            End If
            fSalida.Close()
            fSalida.Dispose()
            fControl.BringToFront()
        Else
            If Not misTablasGrafo Is Nothing Then
                If fGrafoSalida Is Nothing OrElse fGrafoSalida.IsDisposed Then
                    fGrafoSalida = frmGrafoSalida.Instance
                End If
                fGrafoSalida.Tablas(misTablasGrafo)
                If Not fGrafoSalida.Visible Then
                    fGrafoSalida.Show(elMandaor)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the supplied tables modally; the dialog result is not acted on, and focus returns to
    ''' the execution form.
    ''' </summary>
    Private Sub fControl_MostrarTablasMinu(elMandaor As System.Windows.Forms.Form, misTablas As clsGrafoSalida, bModoFijo As Boolean) Handles fControl.MostrarTablasMinu
        Dim fSalida As New frmGrafoSalida
        fSalida.Tablas(misTablas)
        If fSalida.ShowDialog(fControl) = Windows.Forms.DialogResult.OK Then
        End If
        fSalida.Close()
        fSalida.Dispose()
        fControl.BringToFront()
    End Sub

    ''' <summary>
    ''' Runs the full preparation and stops with the toolbar untouched if it fails. Otherwise it
    ''' locks the toolbar and creates or refreshes the execution form with the module arrays just
    ''' filled. fControl_MeHeCerrado unlocks the toolbar again.
    ''' </summary>
    Public Sub ejecutaCOPULA_2(laBarraHerra As frmHerraGrafo, ByRef eseGrafo As clsCapaGrafo)
        lasHerramientas = laBarraHerra
        If Not infoCOPULA_2(eseGrafo, False) Then Exit Sub
        lasHerramientas.Enabled = False
        lasHerramientas.hemosEmpezao()
        If fControl Is Nothing OrElse fControl.IsDisposed Then
            fControl = frmControlEjecucion_2.Instance(eseGrafo, NTS, NCON, APORT, TIPAPO, COTA, ARCORES, RESARCO, PRESION)
        Else
            fControl.actualizaVariables(eseGrafo, NTS, NCON, APORT, TIPAPO, COTA, ARCORES, RESARCO, PRESION)
        End If
        ' Milestones saved when the form last closed are handed back, so they carry over between
        ' runs.
        fControl.ListaHitos = laListaHitos

        fControl.Show()
        ' Restoring a minimised form first makes BringToFront visible to the user.
        If fControl.WindowState = FormWindowState.Minimized Then
            fControl.WindowState = FormWindowState.Normal
        End If
        fControl.BringToFront()
    End Sub

    ''' <summary>
    ''' Builds every module-level array used by the run. Returns True only in full mode after all
    ''' steps pass. With bSoloImpres it writes the result table through IMPRESUL_TABLAPlus and
    ''' returns False. Every failure jumps to Salida, which restores the cursor.
    ''' </summary>
    Public Function infoCOPULA_2(ByRef eseGrafo As clsCapaGrafo, bSoloImpres As Boolean) As Boolean
        Dim nn As Integer
        Dim N As Integer
        Dim fope() As Single
        Dim SEC() As Single
        Dim iNS As Integer
        Dim i As Integer
        Dim Q1() As Single
        Dim LIMPOS() As Single
        Dim LIMPO() As Single
        Dim DELH() As Single
        Dim PERMENOR() As Single
        Dim texto As String = "[{\cf4\ul "
        Dim textoAntes As String = "}]"

        Dim matrizRefe As Single(,)

        Dim aCond As clsGrafoEleArco

        Dim sError As String = ""

        Dim cs As Integer

        Dim cursorSalva As System.Windows.Forms.Cursor


        ' Starts False so every GoTo Salida reports failure.
        infoCOPULA_2 = False

        cursorSalva = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If Not conectaBD_Tubos() Then GoTo Salida

        ' CALPPQQ later looks up a conduit's material by codigo and reads column 1 (k) as
        ' roughness.
        miTablaMaterial = SacaTabla(miConexionBD_Tubos.Conexion, "SELECT codigo, k, k0 FROM [Materiales];")
        If miTablaMaterial Is Nothing OrElse miTablaMaterial.Rows.Count = 0 Then
            MessageBox.Show(APLI_IXSAVEL_AVISO3, APLI_GENE_AVISO36, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Salida
        End If


        'Ponemos estructura de arcos y nodos relacionados con el 
        'Pensando en posible error del usuario en la entrada de datos.
        'quito los arcos auxiliares
        nn = eseGrafo.NodoFinal
        ' Counts down from the size taken at loop start, so elements added above that position
        ' during the loop are not visited.
        For i = eseGrafo.Count - 1 To 0 Step -1
            Dim eseE As clsGrafoEle
            eseE = eseGrafo.Enumera(i)
            ' Storage-type nodes and conduction or intake arcs get a fresh auxiliary arc when
            ' linked to a node other than NodoFinal or when they have none. Any existing one is
            ' removed first, leaving at most one per element.
            If (eseE.TipoNodo = TipoNodos.Deposito Or
                eseE.TipoNodo = TipoNodos.Presa Or
                eseE.TipoNodo = TipoNodos.Arqueta Or
                eseE.TipoNodo = TipoNodos.Depuradora Or
                eseE.TipoNodo = TipoNodos.Planta_tratamiento Or eseE.TipoArco = TipoArcos.Conduccion Or eseE.TipoArco = TipoArcos.Toma) AndAlso (eseE.NodoRelacionado <> nn Or
                eseGrafo.buscaArcoAux(eseE) Is Nothing) Then

                If eseE.NodoRelacionado > 0 Then
                    Dim closi As clsGrafoEleArco = eseGrafo.buscaArcoAux(eseE)
                    If Not closi Is Nothing Then
                        eseGrafo.Remove(closi)
                    End If
                End If
                eseE.NodoRelacionado = nn
                añadeConduccionAux(eseGrafo, eseE)
            End If
        Next

        ' Works on a copy; every routine below reads _miGrafo, not eseGrafo.
        _miGrafo = New clsCapaGrafo(eseGrafo, True)

        Dim textError As String = grafoOK_1conTexto()
        If textError <> "" Then
            muestraNotas(textError, ("Error en la entrada de datos de - " & eseGrafo.Nombre & " -"), New Rectangle(10, 10, 475, 550), Nothing)
            GoTo Salida
        End If

        CONIMP(eseGrafo)

        Dim NUDMAX As Integer


        Dim NCONSIG As Integer

        Dim Ñ As Integer
        Dim I1 As Integer
        Dim J1 As Integer
        ' Nodes are indexed 0..NUDMAX and arcs 1..NCONSIG in the arrays below.
        NUDMAX = _miGrafo.ListaNodos.Count - 1
        NCONSIG = _miGrafo.ListaArcos.Count

        Dim numIntervalos As Integer
        numIntervalos = numeroIntervalos(_miGrafo)
        ' Having no intervals aborts only a full run; print mode continues.
        If numIntervalos = 0 And Not bSoloImpres Then GoTo Salida

        Dim clisi As List(Of funTrasero.clsSerieDatosTempo) = _miGrafo.SeriesTemporalesSegunTipo(3) ' 3: demand series
        Dim eseHid As funTrasero.clsSerieDatosTempo
        If clisi.Count > 0 Then
            ' Only the first series' length is compared with the interval count.
            If numIntervalos <> clisi(0).NumeroDatos Then
                MessageBox.Show("El número de datos de las series de demanda no coincide con el número de intervalos.", APLI_GENE_AVISO36, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Salida
            End If
            ' APORT and TIPAPO are sized by the highest series IDE, so each series is stored at
            ' its own IDE, with row N being interval N.
            nn = _miGrafo.ultimoIDESegunTipo(funTrasero.funDeclara.Tipo_Serie_Temporal.Aportaciones)
            ReDim APORT(numIntervalos, nn)
            ReDim TIPAPO(nn)
            For Each eseHid In clisi
                iNS = eseHid.IDE
                For N = 1 To (numIntervalos)
                    APORT(N, iNS) = eseHid.valor(N)
                Next
                ' Unit codes stored per series in TIPAPO: mm=1, l/s=2, m3/h=3, m3/dia=4.
                Select Case eseHid.Unidades
                    Case "mm" : nn = 1
                    Case "l/s" : nn = 2
                    Case "m3/h" : nn = 3
                    Case "m3/dia" : nn = 4
                End Select
                TIPAPO(iNS) = CByte(nn)
            Next
        Else
            ' Without demand series, minimal arrays still give the execution form valid bounds.
            ReDim APORT(0, 0)
            ReDim TIPAPO(0)
        End If

        'Dimensionalizar
        ReDim Matriz(NUDMAX, NCONSIG)
        ReDim CONARCO(NCONSIG, 2)
        ReDim COTA(0 To NUDMAX)
        'En esta subrutina también asignamos las cotas del grafo
        reordenaGrafo(COTA, cs)
        Dim conNU As Integer

        ReDim CONNUEN(NUDMAX, NCONSIG)
        ReDim CONNUSA(NUDMAX, NCONSIG)

        'Ponemos conectividades de arcos
        For J1 = 0 To NUDMAX
            ' For each node, column 0 holds the count and columns 1.. the arc numbers. Matriz
            ' entries of 1 go to CONNUSA and -1 to CONNUEN. Example: Matriz(3,2)=1 and
            ' Matriz(3,5)=1 give CONNUSA(3,0)=2, CONNUSA(3,1)=2, CONNUSA(3,2)=5.
            conNU = 0
            Dim conNE As Integer = 0
            For I1 = 1 To NCONSIG
                If Matriz(J1, I1) = 1 Then
                    conNU = conNU + 1
                    CONNUSA(J1, conNU) = I1
                End If
                If Matriz(J1, I1) = -1 Then
                    conNE = conNE + 1
                    CONNUEN(J1, conNE) = I1
                End If
            Next
            CONNUSA(J1, 0) = conNU
            CONNUEN(J1, 0) = conNE
        Next

        ' NCON counts conduction arcs; aCONDUC(1..NCON) is iterated throughout.
        Dim nArcoTubo As Integer = _miGrafo.TotalSegunTipo(TipoArcos.Conduccion)

        'Damos valor a las variables del MODULO 'CONTROLES'
        NCON = nArcoTubo
        NTS = 0
        ARCORES = 0
        ReDim RESARCO(NCONSIG)
        ReDim PRESION(NUDMAX)

        'ORDEN='DECLARACION DE VARIABLES'

        ReDim LIMPOS(0 To nArcoTubo)
        ReDim LIMPO(0 To nArcoTubo)
        ReDim SEC(0 To nArcoTubo)
        ReDim matrizRefe(0 To 2, 0 To nArcoTubo)
        ReDim Q1(0 To nArcoTubo)
        ReDim DELH(0 To nArcoTubo)
        ReDim PERMENOR(0 To nArcoTubo)

        ' Subsystem tables have fixed bounds of 50 subsystems by 50 entries.
        ReDim NCONEC(50, 50, 2)
        ReDim NUDRED(50, 50)
        ReDim NGCON(50)
        ReDim NGBOM(50)
        ReDim NGVAL(50)
        ReDim NNUDG(50)

        ReDim fope(0 To nArcoTubo)


        'OJO: CONTCAL is NOT THE MATRIX CONTROL

        ReDim CONTCAL(NUDMAX, NUDMAX, 2)
        ' Per conduit, counts conditions per slot nPeri*2 plus 0 for odd nTipo or 1 for even. Each
        ' used sExpreBool slot is then rewritten through chequeaExpresBool, joined with "y" in
        ' even slots and "o" in odd ones, and unused slots are cleared. Example: nPeri=1, nTipo=2
        ' goes to slot 3 with "o".
        For Ñ = 1 To nArcoTubo
            aCond = aCONDUC(Ñ)

            If Not (aCond Is Nothing) Then

                Dim iDE As Integer
                iDE = CONARCO(aCond.Orden, SAENT.Entrada)
                Dim nudoFin As clsGrafoEleNodo = _miGrafo.OrdenNodo(iDE)
                Dim iDEIni As Integer
                iDEIni = CONARCO(aCond.Orden, SAENT.Salida)
                Dim nudoInicio As clsGrafoEleNodo = _miGrafo.OrdenNodo(iDEIni)


                'LEEMOS CONDICIONES
                LIMPOS(Ñ) = COTA(iDEIni)
                LIMPO(Ñ) = COTA(iDE)
                Dim nTipoCondi(aCond.sExpreBool.GetUpperBound(0)) As Integer
                For Each laCond In aCond.misCondiciones
                    Dim nnn As Integer = laCond.nPeri * 2
                    Dim n2 As Integer
                    If (laCond.nTipo Mod 2) <> 0 Then
                        n2 = 0
                    Else
                        n2 = 1
                    End If
                    Dim mmm As Integer
                    mmm = nnn + n2
                    nTipoCondi(mmm) += 1
                Next
                For Q As Integer = 0 To nTipoCondi.GetUpperBound(0)
                    If nTipoCondi(Q) > 0 Then
                        Dim eseTexto As String
                        eseTexto = aCond.sExpreBool(Q)
                        aCond.sExpreBool(Q) = chequeaExpresBool(eseTexto, nTipoCondi(Q), (If(Q Mod 2 = 0, "y", "o")))
                    Else
                        aCond.sExpreBool(Q) = ""
                    End If
                Next
            End If
        Next


        ' -9999 marks nodes with no computed pressure; node 0 is not reset here.
        For N = 1 To NUDMAX
            PRESION(N) = -9999
        Next

        ' Must follow the resets above and precede CALPPQQ, which loops over NTS subsystems and
        ' the NCONEC tables.
        ORDENCON(NTS, ARCORES, RESARCO)

        _miGrafo.calculaCurvas()
        CALPPQQ(NCON, NTS, PRESION, COTA)

        ' Each conduit stores its outlet and inlet heights in VariableAux(3) and (4). Its pressure
        ' limits fall back to those heights where CALPPQQ left -9999.
        For N = 1 To NCON
            aCond = aCONDUC(N)
            I1 = aCond.Orden
            J1 = CONARCO(I1, SAENT.Entrada)
            I = CONARCO(I1, SAENT.Salida)

            aCond.VariableAux(3) = COTA(I)
            aCond.VariableAux(4) = COTA(J1)


            LIMPOS(N) = PRESION(I)
            LIMPO(N) = PRESION(J1)
            If PRESION(I) = -9999 Then LIMPOS(N) = COTA(I)
            If PRESION(J1) = -9999 Then LIMPO(N) = COTA(J1)


            'NUDO FINAL Y NUDO INICIO CRUCEROS
            Dim nudoInicio As clsGrafoEleNodo = _miGrafo.OrdenNodo(I)

            Dim nudoInicio_Deposito = False
            Dim nudoInicio_Cruceta = False

            ' When InterCerrado accepts Variable(19) with bounds 1 and 11, a ones digit of 1 sets
            ' the deposit flag and values of 10 or more the cruceta flag. So 11 sets both, 10 only
            ' cruceta, and 1 only deposit.
            If InterCerrado(1.0F, nudoInicio.Variable(19), 11.0F) Then
                nudoInicio_Deposito = nudoInicio.Variable(19) Mod 10 = 1
                nudoInicio_Cruceta = nudoInicio.Variable(19) >= 10
            End If

            ' Qualifies when the deposit pair 15/16 is set with 16 > 15, or the cruceta pair 17/18
            ' is set with 18 > 17.
            If (nudoInicio_Deposito AndAlso
                nudoInicio.Variable(15) <> -9999 And
                nudoInicio.Variable(16) <> -9999) AndAlso nudoInicio.Variable(16) > nudoInicio.Variable(15) OrElse
               (nudoInicio_Cruceta AndAlso
                nudoInicio.Variable(17) <> -9999 And
                nudoInicio.Variable(18) <> -9999) AndAlso nudoInicio.Variable(18) > nudoInicio.Variable(17) Then


                ' CONTCAL(node,0,0) is the entry count. Each entry holds a side marker (-1 here at
                ' the Salida end, +1 below at the Entrada end), the conduit number N and the
                ' opposite node.
                CONTCAL(I, 0, 0) += 1
                Dim iALFA As Integer = CONTCAL(I, 0, 0)
                CONTCAL(I, iALFA, 0) = -1
                CONTCAL(I, iALFA, 1) = N
                CONTCAL(I, iALFA, 2) = J1


            End If


            Dim NudoFin As clsGrafoEleNodo = _miGrafo.OrdenNodo(J1)

            Dim nudoFin_Deposito = False
            Dim nudoFin_Cruceta = False

            If InterCerrado(1.0F, NudoFin.Variable(19), 11.0F) Then
                nudoFin_Deposito = NudoFin.Variable(19) Mod 10 = 1
                nudoFin_Cruceta = NudoFin.Variable(19) >= 10
            End If

            If (nudoFin_Deposito AndAlso
                NudoFin.Variable(15) <> -9999 And
                NudoFin.Variable(16) <> -9999) AndAlso NudoFin.Variable(16) > NudoFin.Variable(15) OrElse
               (nudoFin_Cruceta AndAlso
                NudoFin.Variable(17) <> -9999 And
                NudoFin.Variable(18) <> -9999) AndAlso NudoFin.Variable(18) > NudoFin.Variable(17) Then


                CONTCAL(J1, 0, 0) += 1
                Dim iBETA As Integer = CONTCAL(J1, 0, 0)
                CONTCAL(J1, iBETA, 0) = 1
                CONTCAL(J1, iBETA, 1) = N
                CONTCAL(J1, iBETA, 2) = I

            End If


        Next

        For N = 1 To NCON
            aCond = aCONDUC(N)
            'DISCRETIZACIONES NECESARIAS
            SEC(N) = aCond.VariableAux(3) - aCond.VariableAux(4)
            matrizRefe(1, N) = FUNCAU(0.3, aCond.Variable(8))
            matrizRefe(2, N) = FUNCAU(2.5, aCond.Variable(8))

            ' Only conduits with a given flow get Q1 and DELH; the others get -9999 in both.
            If aCond.Variable(2) <> -9999 Then
                Q1(N) = 353.677651 * Math.Abs(aCond.Variable(2)) / (aCond.Variable(8) ^ 2)
                DELH(N) = LIMPOS(N) - LIMPO(N)
            Else
                Q1(N) = -9999
                DELH(N) = -9999
            End If
        Next

        ' Print mode writes the table and returns False; full mode returns True without printing.
        If bSoloImpres Then
            IMPRESUL_TABLAPlus(eseGrafo, NCON, SEC, matrizRefe, fope, Q1, LIMPO, LIMPOS, COTA, DELH, PERMENOR, sError)
        Else
            infoCOPULA_2 = True
        End If

Salida:
        ' Reached on every path, so the wait cursor is always restored.
        System.Windows.Forms.Cursor.Current = cursorSalva

    End Function

    ''' <summary>
    ''' First marks each conduit's activity in VariableAux(0) and clears its subsystem flag
    ''' VariableAux(1). Each subsystem then flags its arcs, sets VariableAux(5) when a flow is given
    ''' and VariableAux(7) to that flow divided by 3600, and runs PPQQ. Active conduits in no
    ''' subsystem get either a flow from the head difference or a downstream pressure from their
    ''' given flow, marked in VariableAux(6). VariableAux(2) finally keeps the resulting
    ''' Variable(2).
    ''' </summary>
    Friend Sub CALPPQQ(NCON As Integer, NTS As Integer, ByRef PRESION() As Single, COTA() As Single)
        Dim QQ() As Single
        Dim N As Integer
        Dim I1 As Integer
        Dim DIF As Double
        Dim FQQ As Double
        Dim NN1 As Integer
        Dim NN2 As Integer
        Dim DZ As Double
        Dim HF As Double
        Dim aCond As clsGrafoEleArco
        Dim eseN As clsGrafoEleNodo
        Dim DIF2 As Double
        Dim KSG As Single
        Dim RUG0 As Single
        Dim [LONG] As Single
        Dim dr() As DataRow
        Dim DIF4 As Single

        For N = 1 To NCON
            aCond = aCONDUC(N)
            aCond.VariableAux(0) = If(aCond.bActivo, 1, 0)
            aCond.VariableAux(1) = 0
        Next
        For NS As Integer = 1 To NTS
            For PP1 As Integer = 1 To NCONEC(NS, 0, 0)
                I1 = NCONEC(NS, PP1, 0)
                aCond = _miGrafo.OrdenArco(I1)
                aCond.VariableAux(1) = 1
                ' Example: Variable(2)=36 gives VariableAux(7)=0.01.
                If aCond.Variable(2) <> -9999 Then
                    aCond.VariableAux(5) = 1
                    aCond.VariableAux(7) = aCond.Variable(2) / 3600
                Else
                    aCond.VariableAux(5) = 0
                    aCond.VariableAux(7) = 0
                End If
            Next PP1
            ' QQ is resized for this subsystem's NNUDG(NS) nodes before PPQQ fills it.
            ReDim QQ(NNUDG(NS))
            PPQQ(NS, QQ, PRESION, COTA)
        Next NS
        For N = 1 To NCON
            aCond = aCONDUC(N)
            ' Only active conduits left out of every subsystem are computed directly here.
            If aCond.VariableAux(1) = 0 And aCond.VariableAux(0) <> 0 Then
                I1 = aCond.Orden

                NN1 = CONARCO(I1, SAENT.Salida)
                NN2 = CONARCO(I1, SAENT.Entrada)
                eseN = _miGrafo.OrdenNodo(NN2)
                ' Variable(8) is scaled by 1/1000, e.g. 2500 becomes 2.5.
                [LONG] = aCond.Variable(8) / 1000
                KSG = aCond.Variable(6) + aCond.Variable(7)

                ' Quotes are doubled for the DataTable.Select filter; an unknown material falls
                ' back to roughness 0.0001.
                dr = miTablaMaterial.Select("codigo = '" + Replace(aCond.sMaterial, "'", "''") + "'")
                RUG0 = (If(dr.Count > 0, CSng(dr(0)(1)), 0.0001F))

                If aCond.Variable(2) = -9999 Then
                    ' An inlet deposit with Variable(12)=1 adds its Variable(3) to the downstream
                    ' head. Example: height 100 plus 4 gives 104, so an outlet at 110 yields
                    ' DIF=6.
                    If eseN.TipoNodo = TipoNodos.Deposito And
                       aCond.Variable(12) = 1 Then

                        DIF4 = COTA(NN2) + eseN.Variable(3)
                    Else
                        DIF4 = COTA(NN2)
                    End If

                    DIF = COTA(NN1) - DIF4
                    FQQ = FUNQQ(DIF, KSG, [LONG], RUG0)
                    ' FUNQQ's result is multiplied by 3600, matching the division by 3600 used
                    ' when reading Variable(2).
                    aCond.Variable(2) = CSng(FQQ * 3600)
                Else
                    ' Given flow: head loss is DZ·Q² from the friction and loss-coefficient
                    ' helpers, and the inlet node pressure is the outlet height minus that loss.
                    ' Example: DZ=2000 and Q=0.05 give HF=5, so a height of 120 becomes 115.
                    FQQ = Math.Abs(aCond.Variable(2)) / 3600
                    DIF2 = FUNFRICconQ(FQQ, RUG0, [LONG])
                    DZ = FUNPER(DIF2, [LONG], KSG)
                    HF = DZ * FQQ ^ 2
                    PRESION(NN2) = COTA(NN1) - HF
                End If
                aCond.VariableAux(6) = 1
            Else
                aCond.VariableAux(6) = 0
            End If

        Next N
        For N = 1 To NCON
            aCond = aCONDUC(N)
            aCond.VariableAux(2) = aCond.Variable(2)
        Next

    End Sub

    ''' <summary>
    ''' Assembles subsystem NS's linear system. Nodes 1..NNUDG(NS) are unknowns and higher indexes
    ''' are fixed heads taken from COTHG. Conduits (first NGCON rows of NCONEC) and pumps (next
    ''' NGBOM) each add their conductance P(N) to both diagonals and -P(N) off-diagonal, with YY and
    ''' fixed-head terms in column NNUDG(NS)+1, the right side SISTEMA reads. Diagonals, right side
    ''' and QN are accumulated, so they must start from zero.
    ''' </summary>
    Private Sub COEFCON(NS As Integer, DIAG() As Single, LONGC() As Single, RUGC() As Single, COTHG() As Single, Q1() As Double, ByRef QN() As Double, ByRef P() As Double, ByRef YY() As Double, ByRef A(,) As Single, ByRef B() As Single)
        Dim N As Integer
        Dim NCONECO As Integer
        Dim NNUD As Integer
        Dim NNUDE As Integer
        Dim NARCO1 As Integer
        Dim aCond As clsGrafoEleArco
        Dim eseN As clsGrafoEleNodo
        Dim CAUDALFIJO As Double

        NCONECO = NGCON(NS) + NGBOM(NS)
        For N = 1 To NCONECO
            NNUD = NCONEC(NS, N, 1)
            NNUDE = NCONEC(NS, N, 2)
            NARCO1 = NCONEC(NS, N, 0)
            aCond = _miGrafo.OrdenArco(NARCO1)
            ' VariableAux(5)=0, set by CALPPQQ, means the arc has no given flow.
            If aCond.VariableAux(5) = 0 Then
                If N <= NGCON(NS) Then
                    PYCON(N, NARCO1, DIAG, LONGC, RUGC, Q1, P, YY)
                Else
                    PYBOM(N, NARCO1, Q1, P, YY)
                End If

                ' Off-diagonal terms exist only when both ends are unknowns; a fixed end
                ' contributes to the other node's right side instead.
                If Not (NNUD > NNUDG(NS) Or NNUDE > NNUDG(NS)) Then
                    A(NNUD, NNUDE) = -P(N)
                    A(NNUDE, NNUD) = -P(N)
                End If


                If NNUD <= NNUDG(NS) Then QN(NNUD) = QN(NNUD) - Q1(N)
                If NNUDE <= NNUDG(NS) Then QN(NNUDE) = QN(NNUDE) + Q1(N)
                If NNUD <= NNUDG(NS) Then
                    A(NNUD, NNUD) = A(NNUD, NNUD) + P(N)
                    A(NNUD, NNUDG(NS) + 1) = A(NNUD, NNUDG(NS) + 1) + YY(N)
                Else
                    ' Example: P=0.2 and a fixed outlet head of 50 add 10 to the inlet row's right
                    ' side.
                    A(NNUDE, NNUDG(NS) + 1) = A(NNUDE, NNUDG(NS) + 1) + P(N) * COTHG(NNUD)
                End If
                If NNUDE <= NNUDG(NS) Then
                    A(NNUDE, NNUDE) = A(NNUDE, NNUDE) + P(N)
                    A(NNUDE, NNUDG(NS) + 1) = A(NNUDE, NNUDG(NS) + 1) - YY(N)
                Else
                    ' A fixed inlet deposit with Variable(12)=1 has Variable(3) added to its head,
                    ' the same rule CALPPQQ applies.
                    Dim DIFCOTAR1 As Single
                    eseN = _miGrafo.OrdenNodo(CONARCO(aCond.Orden, SAENT.Entrada))
                    If eseN.TipoNodo = TipoNodos.Deposito And
                        aCond.Variable(12) = 1 Then
                        DIFCOTAR1 = COTHG(NNUDE) + eseN.Variable(3)

                    Else
                        DIFCOTAR1 = COTHG(NNUDE)
                    End If
                    A(NNUD, NNUDG(NS) + 1) = A(NNUD, NNUDG(NS) + 1) + P(N) * DIFCOTAR1
                End If
            Else
                ' A given flow moves CAUDALFIJO out of NNUD into NNUDE in QN. The arc is coupled
                ' only by conductance 1/CBIG, and YY keeps the difference between Q1 and the given
                ' flow.
                CAUDALFIJO = aCond.VariableAux(7)
                If NNUD <= NNUDG(NS) Then QN(NNUD) = QN(NNUD) - CAUDALFIJO
                If NNUDE <= NNUDG(NS) Then QN(NNUDE) = QN(NNUDE) + CAUDALFIJO
                P(N) = 1 / CBIG
                If Not (NNUD > NNUDG(NS) Or NNUDE > NNUDG(NS)) Then
                    A(NNUD, NNUDE) = -P(N)
                    A(NNUDE, NNUD) = -P(N)
                End If
                If NNUD <= NNUDG(NS) Then A(NNUD, NNUD) = A(NNUD, NNUD) + P(N)
                If NNUDE <= NNUDG(NS) Then A(NNUDE, NNUDE) = A(NNUDE, NNUDE) + P(N)
                YY(N) = Q1(N) - CAUDALFIJO
            End If
        Next

    End Sub

End Module
