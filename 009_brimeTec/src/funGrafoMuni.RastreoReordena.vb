Imports System.Windows.Forms
Imports funGene.funMates

Partial Public Module funGrafoMuni

    '(ordenada respecto a elementos finales (lineas o puntos) segun funGrafos.xmlGrafo).
    '-------------------------------------------------
    '***********para la red SUPER-arcos***************
    '-------------------------------------------------------------------------
    'LISTADO DE ARISTAS DE LA CONFIGURACIÓN ACTUAL DE SUPERNODOS SELECCIONADA
    'DESCRIPCION DE LA GENERACION:
    '-------------------------------------------------------------------------
    'CONARCO(1:N,0) representa el identificador del arco                      
    'CONARCO(1:N,1) representa el identificador del nodo inicial del arco     
    'CONARCO(1:N,2) representa el identificador del nodo final del arco       
    '-------------------------------------------------------------------------
    '---------------------------------------------------------------------

#Region "Configuración optima aristas"

    'funcion encargada de buscar el caudal de una tuberia que 
    'optimiza gastos de conduccion.
    '----------------------------------------------------------------------
    '| NUMA = IDENT. ARCO |                                               |
    '---------------------                                                |
    '| DESCRIPCION DE CADA ARCO                                           |
    '----------------------------------------------------------------------
    'DESCRIPCION DE IRUGOS: VALOR(IRUGOS) REPRESENTA EL VALOR DE EPSILON PARA TUBOS NUEVOS
    '----------------------------------------------------------------------
    Private Function OPTQQ(CONDUC As Integer, ByRef HGEO As Single, KVEL As Boolean, NARCQQ(,) As Integer) As Single
        Dim ALFA As Double
        Dim DIAM As Double
        Dim COTINI As Double
        Dim COTFIN As Double
        Dim COTINI2 As Double
        Dim COTFIN2 As Double
        Dim ESPE As Single
        Dim VMAY As Double = 0
        Dim VMEN As Double = 5000
        Dim CONT As Integer
        Dim NITER As Integer
        Dim ENTRO As Double
        Dim PERDIDAS As Double
        Dim PERDLOC As Double
        Dim ARCOB As clsGrafoEleArco
        Dim FILARU() As DataRow
        Dim VINI As Double
        ' The bracket starts as 0 to 5000 m3/h, here turned into m3/s: 0 to 1.3889.
        VMAY /= 3600
        VMEN /= 3600
        ' HGEO is ByRef, so the caller's value is replaced by its absolute value too.
        HGEO = Math.Abs(HGEO)
        ESPE = 0.00001
        NITER = 100
        VINI = 100
        CONT = 0
        ' Golden-section search for the flow, in m3/s, whose summed losses come closest to HGEO.
        ' It stops when the probe step falls below ESPE or after NITER passes.
        Do While Math.Abs(VINI) > ESPE And CONT < NITER
            ' First pass: VINI = 0.618034 * 1.3889 = 0.8584, so the probes are 0.5305 and 0.8584
            ' m3/s.
            VINI = 0.618034 * (VMEN - VMAY)
            CONT += 1
            'asume valor inicial
            COTINI = VMEN - VINI
            COTINI2 = VMAY + VINI
            PERDIDAS = 0
            PERDLOC = 0
            For ii = 1 To NARCQQ(CONDUC, 0)                               'recorre cada arco del grupo que nos llega en la variable
                ARCOB = _miGrafo.OrdenArco(NARCQQ(CONDUC, ii))        'busco el arco en el elemento "Grafo del Grupo"
                ENTRO = ARCOB.Variable(RegimenCaudalesArco.q_av) + ARCOB.Variable(RegimenCaudalesArco.q_bv)
                DIAM = ARCOB.Variable(Kvar.Diam)
                FILARU = miTablaMaterial.Select("codigo = '" & ARCOB.sMaterial & "'") 'selecciona la fila del material
                ' Column 1 of the first matching row is the roughness; a material code not in
                ' miTablaMaterial falls back to 0.0001.
                Dim RUGOS As Double = If(FILARU.Count > 0, CSng(FILARU(0)(1)), 0.0001F)
                ' Diameters are stored in mm and the loss formulas take metres.
                DIAM /= 1000
                'con la Ecuacion Colebrook, me saca un valor de lambda
                PERDIDAS += FUNHP(COTINI, DIAM, ENTRO, RUGOS)
                PERDLOC += FUNHP(COTINI2, DIAM, ENTRO, RUGOS)
            Next
            If KVEL Then
                'aplicamos otro sistema
                ALFA = 0.0826269 * (COTINI ^ 2) / (DIAM ^ 4)
                PERDIDAS += ALFA
                ALFA = 0.0826269 * (COTINI2 ^ 2) / (DIAM ^ 4)
                PERDLOC += ALFA
            End If
            COTFIN = Math.Abs(PERDIDAS - HGEO)
            COTFIN2 = Math.Abs(PERDLOC - HGEO)
            ' Keeps the sub-interval around the probe whose loss is nearer HGEO. A better upper
            ' probe raises the lower bound to COTINI; otherwise the upper bound drops to COTINI2.
            If COTFIN2 < COTFIN Then
                VMAY = COTINI
            Else
                VMEN = COTINI2
            End If
        Loop
        ' Returns the midpoint of the last two probes, converted from m3/s back to m3/h.
        OPTQQ = (COTINI + COTINI2) * 3600 / 2 'en m3/h
    End Function
    Private Function OPTQQ2(CONDUC As Integer, ByRef HGEO As Single, KVEL As Boolean, NARCQQ(,) As Integer) As Single
        Dim DIAM As Double
        HGEO = Math.Abs(HGEO)
        Dim ALFA2, PERDLOC As Double
        Dim NARCOS As Integer
        Dim Cte As Double = 0
        Dim COEFICIENTES2 As Double
        Dim ARCOB As clsGrafoEleArco
        Dim FILARU() As DataRow
        '.   ESTUDIO U.D.HIDRAULICA
        '
        '.BUCLE DE ARCOS (CADA ARCO QUE CONSTITUYE EL TRAMO)
        'arcos en paralelo
        For NARCOS = 1 To NARCQQ(CONDUC, 0) '  ARCOS DEL TRAMO
            ARCOB = _miGrafo.OrdenArco(NARCQQ(CONDUC, NARCOS)) 'busco el arco en el elemento "Grafo del Grupo"
            PERDLOC = ARCOB.Variable(RegimenCaudalesArco.q_av) + ARCOB.Variable(RegimenCaudalesArco.q_bv)
            DIAM = ARCOB.Variable(Kvar.Diam) 'DEL ARCO
            FILARU = miTablaMaterial.Select("codigo = '" & ARCOB.sMaterial & "'") 'selecciona la fila de los parámetros que tienen el mismo código
            Dim ESPE As Double = If(FILARU.Count > 0, CSng(FILARU(0)(1)), 0.0001F)
            DIAM /= 1000
            ALFA2 = FUNFRIC3(ESPE, DIAM) 'FUNCION PARA EL CÁLCULO DEL FACTOR EN DONDE ENTRAN: RUGOSIDAD Y DIAMETRO
            ' Darcy-Weisbach form: each arc adds 8·f·(q_av+q_bv)/(g·π²·D⁵), and the terms add as
            ' losses in series along the group.
            Cte += 0.08262686 * ALFA2 * PERDLOC / DIAM ^ 5
        Next
        COEFICIENTES2 = Cte
        If KVEL Then
            'aplicamos otro sistema
            Dim ALFA As Double
            ' The velocity head term uses DIAM of the last arc of the group.
            ALFA = 0.08262686 / DIAM ^ 4
            COEFICIENTES2 += ALFA
        End If
        ' Solves HGEO = COEFICIENTES2·Q² for Q in m3/s. Example: HGEO 10 and a coefficient of 1000
        ' give 0.1 m3/s, returned as 360 m3/h.
        OPTQQ2 = 3600 * (HGEO / COEFICIENTES2) ^ 0.5 'en m3/h
    End Function
#End Region
    Private Function RASTREOenTexto(ByRef VISITA(,) As Integer, ByVal kk As Integer, ByVal NUDRA1 As Integer, ByVal ARCO As Integer,
                                    ByVal PRITORAS As Integer, ByVal NUDRA0 As Integer, ByVal DEMAN0 As Integer,
                                    ByVal PRISUMAX As Integer, ByVal PRISUMIN As Integer) As String
        Dim LT As String = ""
        Dim PRIORI As Integer
        Dim KV As Integer
        Dim Lin As String
        Dim A1 As Integer 'arco a visitar
        Dim LIN1 As String = "[{\cf4\ul "
        Dim LIN2 As String = "}]"
        Dim RECORR As Boolean = True
        '**************************************************************************
        Dim iArco As clsGrafoEleArco = _miGrafo.OrdenArco(ARCO)
        Dim iNodo As clsGrafoEleNodo = _miGrafo.OrdenNodo(VISITA(kk, 1))

        ' Only intakes, conductions, and obligatory conductions not entering an agricultural
        ' demand are followed; any other arc ends this branch with the text gathered so far.
        If iArco.TipoArco = funGrafos.TipoArcos.Toma Or iArco.TipoArco = funGrafos.TipoArcos.Conduccion Or (iArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria And Not iNodo.TipoNodo = funGrafos.TipoNodos.Demanda_agricola) Then
            If VISITA(kk, 1) = NUDRA1 And iArco.bActivo Then 'mira si el nudo que llega está activo.
                If iArco.soyNoObligada Then
                    PRIORI = iArco.Prioridad
                Else
                    ' Obligatory arcs count as priority 99, so they outrank any PRITORAS below 99.
                    PRIORI = 99
                End If
                If PRIORI > PRITORAS Then 'el nuevo nudo tiene más prioridad que la toma
                    Lin = "Incertidumbre en el suministro con un mismo destino: Nudos conectados. \par \tab Nodo dador: " & LIN1 & _miGrafo.OrdenNodo(NUDRA1).Texto & LIN2 & _
                            ". \par \tab \tab Prior. Sum. a demanda (" & LIN1 & _miGrafo.OrdenNodo(DEMAN0).Texto & LIN2 & ") = " & PRISUMIN & _
                            " \par \tab " & vbTab & "Prior. Toma a demanda (" & LIN1 & _miGrafo.OrdenNodo(DEMAN0).Texto & LIN2 & ") = " & PRITORAS & _
                            " \par \tab \tab Prior. Conducción a nudo receptor (" & LIN1 & _miGrafo.OrdenNodo(NUDRA0).Texto & LIN2 & ") = " & PRIORI & _
                            vbCrLf & "\tab Nodo receptor: " & LIN1 & _miGrafo.OrdenNodo(NUDRA0).Texto & LIN2 & _
                            ". \par \tab " & vbTab & "Prior. Sum. a demanda (" & LIN1 & _miGrafo.OrdenNodo(DEMAN0).Texto & LIN2 & ") = " & PRISUMAX
                    LT &= Lin & " \par "
                    RECORR = False
                End If
            End If
            'mira donde puede ir.
            Do While VISITA(kk, 2) = 0
                kk -= 1
                If kk = 0 Then
                    Return LT
                End If
            Loop
            ' Arcs are taken from the last CONNUEN column downward. The decrement below is written
            ' into the shared VISITA, so each arc is tried once even across recursion levels.
            A1 = CONNUEN(VISITA(kk, 1), VISITA(kk, 2))
            ' The walk moves to the arc's initial node, so it runs upstream against the arc
            ' direction.
            KV = CONARCO(A1, SAENT.Salida)
            VISITA(kk, 2) -= 1 'disminuyo narc del nudo en 1
            'ahora lo visito.
            kk += 1 'considero el nuevo arco
            ' A full stack is reported in the same warning format.
            If kk > VISITA.GetUpperBound(0) Then 'demasiado arriba
                Lin = "Incertidumbre en el suministro con un mismo destino: Nudos conectados. \par \tab Nodo dador: [" & LIN1 & _miGrafo.OrdenNodo(NUDRA1).Texto & LIN2 & _
                        ". \par \tab \tab Prior. Sum. a demanda (" & LIN1 & _miGrafo.OrdenNodo(DEMAN0).Texto & LIN2 & ") = " & PRISUMIN & _
                        " \par \tab \tab Prior. Toma a demanda (" & LIN1 & _miGrafo.OrdenNodo(DEMAN0).Texto & LIN2 & ") = " & PRITORAS & _
                        " \par \tab \tab Prior. Conducción a nudo receptor (" & LIN1 & _miGrafo.OrdenNodo(NUDRA0).Texto & LIN2 & ") = " & PRIORI & _
                        " \par \tab Nodo receptor: " & LIN1 & _miGrafo.OrdenNodo(NUDRA0).Texto & LIN2 & _
                        ". \par \tab \tab Prior. Sum. a demanda (" & LIN1 & _miGrafo.OrdenNodo(DEMAN0).Texto & LIN2 & ") = " & PRISUMAX
                LT &= Lin & " \par "
                RECORR = False
            Else
                VISITA(kk, 1) = KV
                VISITA(kk, 2) = CONNUEN(KV, 0)
                Lin = RASTREOenTexto(VISITA, kk, NUDRA1, A1, PRITORAS, NUDRA0, DEMAN0, PRISUMAX, PRISUMIN)
                ' An empty result from the deeper call ends the text at this level.
                If Lin = "" Then Return LT
                LT &= " \par" & Lin
            End If
        End If
        Return LT
    End Function
    ''' <summary>
    ''' Merges arcs in series. Every node with exactly two connections is removed, and the arc
    ''' ending at it is extended to the far end of the arc leaving it. The absorbed arcs are
    ''' recorded in branches, so NARCQQ lists, for each surviving arc, every arc that now forms it.
    ''' </summary>
    Private Sub REAGRUP(ByVal ARCOSG() As Integer, ByRef NCONG As Integer, ByRef NNUDG As Integer,
                        ByRef CONUD(,) As Integer, ByRef NCONUD() As Integer, ByRef CONG(,) As Integer,
                        ByRef TIPNUDG() As Boolean, ByRef NUDG() As Integer, ByRef COTHG() As Single,
                        ByRef NUDOELI() As Integer, ByRef MATNUD(,) As Integer, ByRef NARCQQ(,) As Integer,
                        ByRef NRAMAS As Integer, ByRef NELI As Integer, ByRef RECONELI(,) As Integer)
        '*************************************
        Dim NARPOS As Integer
        Dim NING, NUDINI, NUDFIN As Integer
        Dim J, I, JJ, III, ITO, IV, V, JCON As Integer

        Dim diiima As Integer = NUDG.GetUpperBound(0)

        'REAGRUPAMIENTO EN EL GRUPO IG***************************

        'BUCLE DE NUDOS ELIMINADOS********************
        ReDim NUDOELI(NNUDG)
        J = 0
        For I = 1 To NNUDG
            If NCONUD(I) = 2 Then
                J += 1
                NUDOELI(J) = CONUD(I, 0)
            End If
        Next
        ReDim Preserve NUDOELI(J)
        NELI = J
        NRAMAS = 0
        NING = 1
        '-------------------------------------------
        'BUCLE PARA REAGRUPAR CONDUCCCIONES ******************
        'se hará cuando la matriz no sea cuadrada(nudos<arcos)
        'pone en línea todos los arcos.
        'pone la matriz de conduc a conduc(arcos entrant: para localizar ramales.
        ReDim RECONELI(NELI, NELI + 1)
        For I = 1 To NELI
            For II = 1 To NCONG
                If NUDOELI(I) = CONG(II, 2) Then
                    JJ = CONG(II, 0)
                    NARPOS = II
                End If
                If NUDOELI(I) = CONG(II, 1) Then 'ens quedem amb una posició de nudsortim
                    ' NUDINI holds the id of the arc leaving the node, not a node; this is the arc
                    ' that gets absorbed.
                    NUDINI = CONG(II, 0)
                    'si no és divisió, es queda amb el mateix arc.
                    NUDFIN = CONG(II, 2)
                End If
            Next II
            ' The incoming arc takes over the end node of the absorbed arc.
            CONG(NARPOS, 2) = NUDFIN
            'VERIFICA SI CONTINUA EL RAMAL
            'AÑADE EL ARCO AL RAMAL EN EL QUE ESTA
            If RECONELI(NRAMAS, 0) <> JJ And RECONELI(NRAMAS, 0) <> NUDINI Then
                'EmPIEZA UN NUEVO RAMAL DE CONDUCCIONES
                NRAMAS += 1
                NING = 1
            Else
                NING += 1
            End If
            RECONELI(NRAMAS, 0) = JJ
            RECONELI(NRAMAS, NING) = NUDINI
            J = 0
            ' Removes the absorbed arc from CONG by shifting later rows up; rows past the new
            ' NCONG keep stale data.
            For III = 1 To NCONG
                If CONG(III, 0) <> NUDINI Then
                    J += 1
                    CONG(J, 0) = CONG(III, 0)
                    CONG(J, 1) = CONG(III, 1)
                    CONG(J, 2) = CONG(III, 2)
                End If
            Next III
            NCONG -= 1
        Next I
        '-------------------------------------------
        'BUCLE QUE REAGRUPA CADA NUDO IG(I)************************************
        For I = 1 To NELI
            J = 0
            ' Removes the node from NUDG, COTHG and TIPNUDG by shifting. The arrays keep their
            ' length, and diiima tracks the valid part.
            For ITO = 1 To diiima
                If NUDOELI(I) <> NUDG(ITO) Then
                    J += 1
                    NUDG(J) = NUDG(ITO)
                    COTHG(J) = COTHG(ITO)
                    TIPNUDG(J) = TIPNUDG(ITO)
                End If
            Next ITO
            diiima -= 1
        Next I
        'BUCLE QUE REAGRUPA CADA NUDO CEN(I)***************************************
        J = 0
        For I = 1 To NNUDG
            If NCONUD(I) <> 2 Then
                J += 1
                CONUD(J, 0) = CONUD(I, 0)
                NCONUD(J) = NCONUD(I)
            End If
        Next I
        NNUDG = J
        '-------------------------------------------
        For I = 1 To NNUDG
            J = 0
            For JCON = 1 To NCONG
                'hay un error, podría ser que fuera a más de un nudo, no hace por curso
                If CONG(JCON, 1) = CONUD(I, 0) Or CONG(JCON, 2) = CONUD(I, 0) Then
                    J += 1
                    CONUD(I, J) = JCON
                End If
                NCONUD(I) = J
            Next JCON
        Next I
        '--------------------------------------------------------------------------
        For I = 1 To NNUDG
            J = 0
            For V = 1 To NELI
                ' Renumbers nodes to close the gaps left by removed ones: with nodes 3 and 5
                ' removed, node 7 becomes 5. CONG gets the same renumbering below, so both stay
                ' consistent.
                If NUDOELI(V) < CONUD(I, 0) Then
                    J += 1
                End If
            Next V
            CONUD(I, 0) -= J
        Next I
        '-------------------------------------------
        'ACTUALIZA LOS NUDOS DE LA MATRIZ CON DEMANDAS EN PARALELO
        For I = 1 To NCONG
            For IV = 1 To 2
                J = 0
                For V = 1 To NELI
                    If NUDOELI(V) < CONG(I, IV) Then
                        J += 1
                    End If
                Next V
                CONG(I, IV) -= J
            Next IV
        Next I
        '-------------------------------------------
        'MATRIZ DE CONEXIONES ENTRE NUDOS (MATNUD)
        ReDim MATNUD(NNUDG, NNUDG)
        For I = 1 To NNUDG
            For J = I + 1 To NNUDG
                MATNUD(I, J) = 0
                For JJ = 1 To NCONUD(I)
                    'MIRA PUEDE ENTRAR EL CAUDAL
                    If CONG(CONUD(I, JJ), 1) = CONUD(I, 0) And TIPNUDG(CONG(CONUD(I, JJ), 2)) = True Then
                        If CONG(CONUD(I, JJ), 2) = CONUD(J, 0) Then
                            'PUEDE SALIR
                            MATNUD(I, J) = CONUD(I, JJ)
                        End If
                    End If
                    'MIRA SI PUEDE SALIR
                    If CONG(CONUD(I, JJ), 2) = CONUD(I, 0) And TIPNUDG(CONG(CONUD(I, JJ), 1)) = True Then
                        If CONG(CONUD(I, JJ), 1) = CONUD(J, 0) Then
                            'SALIDA DEL CAUDAL :(ARRIBA PUEDE ENTRAR)
                            MATNUD(I, J) = CONUD(I, JJ)
                        End If
                    End If
                Next JJ
            Next J
        Next I
        '-------------------------------------------
        'RECALCULO LOS ARCOS EN PARALELO ENTRE NUDOS (NARCQQ(;))-V.2)
        'el segundo indice es el numero maximo de arcos en paralelo que puede haber
        ReDim NARCQQ(NCONG, funGene.funMates.fMax(Of Integer)(NCONG, NCONG * NRAMAS * (NELI + 1)))
        For JCON = 1 To NCONG
            NARCQQ(JCON, 0) = 1 'RASTREO
            NARCQQ(JCON, 1) = CONG(JCON, 0)
            'entrará por los nudos del ramal(RECONELI(nudo a nudo de ramas)
            For I = 1 To NRAMAS
                If RECONELI(I, 0) = CONG(JCON, 0) Then
                    IV = 1
                    ' A branch row ends at its first zero column.
                    Do Until RECONELI(I, IV) = 0
                        NARCQQ(JCON, 0) += 1
                        NARCQQ(JCON, NARCQQ(JCON, 0)) = RECONELI(I, IV)
                        IV += 1
                    Loop
                End If
            Next I
        Next JCON

    End Sub
    '------------------------------------------------------------------------------
    Private Function __RECORRER(ByRef VISITA(,) As Integer, ByVal kk As Integer, ByVal NUDO1 As Integer) As Boolean
        'COMPROBAMOS UNA VEZ MAS QUE NO ESTAMOS INTRODUCINDO UN NODO QUE ESTA YA EN LA LISTA:
        Dim Lin As String
        ' Compares every pair in the stack, so each step costs about kk² comparisons.
        For K = 1 To kk
            For J = K + 1 To kk
                If VISITA(K, 1) = VISITA(J, 1) Then 'EXISTE EL NODO.
                    MessageBox.Show("El sistema entra en un circuito cerrado.", "Error en el diseño del grafo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
            Next J
        Next K
        '----------------------------------------------------------------------------
        'IDENTIFICA EL NUDO ACTUAL (PRIMER SUMINISTRADOR -DEMANDA)
        If VISITA(kk, 1) = NUDO1 Then 'busca el nudo1 y se para
            Lin = "Incertidumbre en el suministro: Recorrido circular." & vbCrLf & "Circuito cerrado entre los nudos: " & vbCrLf & "(" & NUDO1 & "-" & _miGrafo.OrdenNodo(NUDO1).Texto & ")"
            For K = 1 To kk
                Lin &= "->(" & VISITA(K, 1) & "-" & _miGrafo.OrdenNodo(VISITA(K, 1)).Texto & ")"
            Next K
            MessageBox.Show(Lin & ".", "Error en el diseño del grafo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Function
        End If
        '----------------------------------------------

        'EXISTE ENTONCES EL NODO
        '***************************************
        Dim A1 As Integer 'arco a visitar
        Dim NUDRA As Integer
        Dim iArco As clsGrafoEleArco
        Dim iNodo As clsGrafoEleNodo

        Do While VISITA(kk, 2) = 0 'busca un nudo con arcos pendientes
            kk -= 1
            If kk = 0 Then
                Return True
            End If
        Loop
        A1 = CONNUEN(VISITA(kk, 1), VISITA(kk, 2))
        iArco = _miGrafo.OrdenArco(A1)
        NUDRA = CONARCO(A1, SAENT.Salida) 'nudo a dar(origen)
        iNodo = _miGrafo.OrdenNodo(NUDRA)
        ' Unlike RASTREOenTexto, river conductions are followed here as well.
        If iArco.TipoArco = funGrafos.TipoArcos.Toma Or
            iArco.TipoArco = funGrafos.TipoArcos.Conduccion Or
            iArco.TipoArco = funGrafos.TipoArcos.Conduccion_rio Or
            (iArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria And Not iNodo.TipoNodo = funGrafos.TipoNodos.Demanda_agricola) Then

            VISITA(kk, 2) -= 1 'disminuyo narc del nudo en 1
            'ahora lo visito.
            kk += 1 'considero el nuevo arco
            VISITA(kk, 1) = NUDRA
            VISITA(kk, 2) = CONNUEN(NUDRA, 0)
        Else
            ' The first pending arc of any other type ends the walk with True.
            Return True
        End If
        Return __RECORRER(VISITA, kk, NUDO1)
    End Function
    ''' <summary>
    ''' Gives nodes Orden in a fixed type order: the final node at 0, then inputs and evaporation,
    ''' nodes and valves, tanks, dams and chambers, aquifers, demands, treatment plants. Index
    ''' restarts per group, and COTA is filled per Orden, with -9999 where a type has no elevation.
    ''' Arcs follow: obligatory conductions starting at a point, then intakes, then conductions, and
    ''' last obligatory conductions starting on another arc. The COTA parameter hides the module
    ''' field of the same name.
    ''' </summary>
    Friend Sub reordenaGrafo(ByRef COTA() As Single, ByRef nIndarco4 As Integer)
        'ORDENACION(4)*************************************
        Dim iNod, x As Integer
        Dim NARCO, NUDI, NUDF, totElementos As Integer
        Dim iEva, iNud, iAcu, iDep, iCon, iCon2, iTom As Integer
        Dim inicNodos As Integer = 0
        '***************

        x = 0
        For Each oNodo As clsGrafoEleNodo In _miGrafo.ListaNodos
            If oNodo.TipoNodo = funGrafos.TipoNodos.Nodo_final Then
                oNodo.Orden = inicNodos
                oNodo.Index = 1
                COTA(inicNodos) = -9999
                ' Only the first final node gets Orden 0.
                Exit For
            End If
        Next
        totElementos = _miGrafo.TotalSegunTipo(funGrafos.TipoNodos.Aportacion)
        ' aAPORT, aNODOS, aDEMAN, aTOMAS and aCONDUC are filled from index 1. Evaporation nodes
        ' share the Orden run but are not put in aAPORT.
        ReDim aAPORT(totElementos)
        For Each oNodo As clsGrafoEleNodo In _miGrafo.ListaNodos
            If oNodo.TipoNodo = funGrafos.TipoNodos.Aportacion Or oNodo.TipoNodo = funGrafos.TipoNodos.Evaporacion Then

                inicNodos += 1
                oNodo.Orden = inicNodos
                If oNodo.TipoNodo = funGrafos.TipoNodos.Aportacion Then
                    x += 1
                    oNodo.Index = x
                    aAPORT(x) = oNodo
                Else
                    iEva += 1
                    oNodo.Index = iEva
                End If
                COTA(inicNodos) = -9999
            End If
        Next
        '**************************************
        'ORDEN DE LOS NODOS DE TIPO NODO
        totElementos = _miGrafo.TotalSegunTipo(funGrafos.TipoNodos.Nodo)
        totElementos = totElementos + _miGrafo.TotalSegunTipo(funGrafos.TipoNodos.Valvula)
        ReDim aNODOS(totElementos)
        x = 0
        For Each oNodo As clsGrafoEleNodo In _miGrafo.ListaNodos
            If oNodo.TipoNodo = funGrafos.TipoNodos.Nodo Or oNodo.TipoNodo = funGrafos.TipoNodos.Valvula Then
                inicNodos += 1
                oNodo.Orden = inicNodos
                'ahora los ordena.
                x += 1
                oNodo.Index = x
                aNODOS(x) = oNodo
                COTA(inicNodos) = oNodo.Cota
            End If
        Next
        For Each oNodo As clsGrafoEleNodo In _miGrafo.ListaNodos
            If oNodo.TipoNodo = funGrafos.TipoNodos.Deposito Or oNodo.TipoNodo = funGrafos.TipoNodos.Presa Or oNodo.TipoNodo = funGrafos.TipoNodos.Arqueta Then
                inicNodos += 1
                oNodo.Orden = inicNodos
                ' Tanks, dams and chambers share one Index counter.
                iNud += 1
                oNodo.Index = iNud
                COTA(inicNodos) = oNodo.Cota
            End If
        Next
        For Each oNodo As clsGrafoEleNodo In _miGrafo.ListaNodos
            If oNodo.TipoNodo = funGrafos.TipoNodos.Acuifero Then
                inicNodos += 1
                oNodo.Orden = inicNodos
                iAcu += 1
                oNodo.Index = iAcu
                ' The aquifer level comes from Variable(2), not Cota.
                COTA(inicNodos) = oNodo.Variable(2)
            End If
        Next
        'NODOS DE CONSUMO (DEMANDAS):
        totElementos = _miGrafo.TotalSegunTipo(funGrafos.TipoNodos.Demanda)
        totElementos = totElementos + _miGrafo.TotalSegunTipo(funGrafos.TipoNodos.Demanda_urbana)
        ReDim aDEMAN(totElementos)
        x = 0
        For Each oNodo As clsGrafoEleNodo In _miGrafo.ListaNodos
            If oNodo.TipoNodo = funGrafos.TipoNodos.Demanda Or oNodo.TipoNodo = funGrafos.TipoNodos.Demanda_urbana Then
                inicNodos += 1
                oNodo.Orden = inicNodos
                'ahora los ordena.
                x += 1
                oNodo.Index = x
                aDEMAN(x) = oNodo
                COTA(inicNodos) = -9999
            End If
        Next
        For Each oNodo As clsGrafoEleNodo In _miGrafo.ListaNodos
            If oNodo.TipoNodo = funGrafos.TipoNodos.Depuradora Or oNodo.TipoNodo = funGrafos.TipoNodos.Planta_tratamiento Then
                inicNodos += 1
                oNodo.Orden = inicNodos
                iDep += 1
                oNodo.Index = iDep
                COTA(inicNodos) = oNodo.Cota
            End If
        Next

        NARCO = 0
        For Each oArco As clsGrafoEleArco In _miGrafo.ListaArcos
            If oArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria Then
                NUDI = oArco.ElementoInicial
                ' ElementoInicial is 1-based while Item is 0-based. Obligatory conductions that
                ' start on a line wait for the last pass.
                If CType(_miGrafo.Item(NUDI - 1), clsGrafoEle).TipoBase = funCapas.TipoFormas.Puntos Then
                    NARCO = meteArco(oArco, NARCO)
                    oArco.Orden = NARCO
                    iCon2 += 1
                    oArco.Index = iCon2
                End If
            End If
        Next

        'ordena proyectos toma
        totElementos = _miGrafo.TotalSegunTipo(funGrafos.TipoArcos.Toma)
        ReDim aTOMAS(totElementos)
        For Each oArco As clsGrafoEleArco In _miGrafo.ListaArcos
            If oArco.TipoArco = funGrafos.TipoArcos.Toma Then
                NARCO = meteArco(oArco, NARCO)
                oArco.Orden = NARCO
                iTom += 1
                oArco.Index = iTom
                aTOMAS(iTom) = oArco
            End If
        Next
        'se ordenan arcos conducción.
        totElementos = _miGrafo.TotalSegunTipo(funGrafos.TipoArcos.Conduccion)
        ReDim aCONDUC(totElementos)
        For Each oArco As clsGrafoEleArco In _miGrafo.ListaArcos
            If oArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
                NARCO = meteArco(oArco, NARCO)
                oArco.Orden = NARCO
                iCon += 1
                oArco.Index = iCon
                aCONDUC(iCon) = oArco
            End If
        Next
        ' nIndarco4 is the first Orden given to obligatory conductions that start on another arc.
        nIndarco4 = NARCO + 1
        'con arcos dobles puede cambiar el orden de los arcos en el grafo.
        For Each oArco As clsGrafoEleArco In _miGrafo.ListaArcos
            If oArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria Then

                NUDI = oArco.ElementoInicial
                If CType(_miGrafo.Item(NUDI - 1), clsGrafoEle).TipoBase = funCapas.TipoFormas.Lineas Then
                    'y ahora es realmente un arco.
                    NUDI = CType(_miGrafo.Item(NUDI - 1), clsGrafoEleArco).ElementoInicial
                    'reenumera_____________________________________________________
                    NARCO += 1
                    oArco.Orden = NARCO
                    ' iCon2 continues from the first pass, so all obligatory conductions share one
                    ' Index sequence.
                    iCon2 += 1
                    oArco.Index = iCon2
                    'busca el orden en el grafo más externo del nudo.
                    iNod = CType(_miGrafo.Item(NUDI - 1), clsGrafoEle).Orden
                    ' Incidence matrix indexed by node Orden and arc Orden: +1 at the start node,
                    ' -1 at the end node.
                    Matriz(iNod, NARCO) = 1
                    'matriz Primaria
                    CONARCO(NARCO, SAENT.Salida) = iNod
                    'EN DONDE ENTRA (NUDO INICIAL,ARCO FINAL)

                    'reenumera _____________________________________________________
                    NUDF = oArco.ElementoFinal
                    iNod = CType(_miGrafo.Item(NUDF - 1), clsGrafoEle).Orden
                    Matriz(iNod, NARCO) = -1
                    'EN DONDE SALE (NUDO  FINAL,ARCO FINAL)
                    CONARCO(NARCO, SAENT.Entrada) = iNod
                    '****************************************
                End If
            End If
        Next

    End Sub
End Module
