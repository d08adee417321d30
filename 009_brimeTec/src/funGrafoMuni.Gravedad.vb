Imports System.Windows.Forms
Imports funGene.funMates

Partial Public Module funGrafoMuni

    '---------------------------------------------------------------------------------------
    '  VARIABLES
    '---------------------------------------------------------------------------------------



#Region "Simulación general "


    '=================================================================================================================
    '   FUNCIONES DE PERDIDA DE CARGA
    '=================================================================================================================

    ''' <summary>Factor de fricción para régimen turbulento rugoso</summary>
    Public Function FUNFRIC3(ByVal X As Double, ByVal Y As Double) As Double

        ' Dividing the natural log by 2.302585 gives log10. With Y = 0.1 and X = 0.0001,
        ' log10(3710) ≈ 3.569, so f ≈ 1/7.139² ≈ 0.0196. A ratio 3.71*Y/X equal to 1 makes the
        ' denominator zero.
        Return 1 / (2 * (Math.Log(3.71 * Y / X) / 2.302585)) ^ 2

    End Function

    ''' <summary>Pérdida de carga en un arco según el caudal, el diámetro, la longitud y la rugosidad</summary>
    Private Function FUNHP(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal W As Double) As Double

        Dim friccion As Double, perdida As Double, reynolds As Double
        ' 1.273239545 is 4/π, so this is flow over pipe area. Abs makes the loss sign-free, so
        ' the caller must apply the flow direction. For X = 0.01 and Y = 0.1, velocity ≈
        ' 1.273.
        Dim velocidad As Double = 1.273239545 * Math.Abs(X) / Y ^ 2

        ' Reynolds number V·D over the kinematic viscosity. The example above gives about
        ' 102,700.
        reynolds = velocidad * Y / 0.00000124

        ' CFIC 1 and 2 use Reynolds-dependent factors. Any other value, including 0, uses
        ' FUNFRIC3, which takes roughness before diameter.
        If CFIC = 1 Then
            friccion = _FUNFRIC(reynolds, W, Y)
        ElseIf CFIC = 2 Then
            friccion = FUNFRIC2(reynolds, W, Y)
        Else
            friccion = FUNFRIC3(W, Y)
        End If

        ' Darcy-Weisbach with 2g = 19.62. Taking f = 0.0196, V = 1.273, Z = 100 and Y = 0.1
        ' gives a loss of about 1.62.
        perdida = friccion * velocidad ^ 2 * Z / (19.62 * Y)
        Return perdida

    End Function


    '=================================================================================================================
    '   FUNCION DE RESOLUCION HIDRAULICA DE UN GRAFO POR GRAVEDAD
    '=================================================================================================================

    ''' <summary>Calcula el régimen hidráulico de las subredes de gravedad del grafo</summary>
    Private Function GRAVEDAD(ByVal COTA() As Single, _
                              ByRef QGRAV() As Single, ByRef PRESNUD() As Single, _
                              ByRef ALMSACON() As Single, ByRef ALMENCON() As Single, _
                              ByRef esasNotas_RTF As String) As Boolean

        '********************************************************************************************
        '           SUBRUTINA PARA CALCULAR UNA RED POR GRAVEDAD PURA
        '********************************************************************************************

        Dim JACOBI(,) As Single, ALFA As Single, ARCOSG() As Integer
        Dim FG() As Single, ZAUX() As Single
        Dim ERRORMAX As Boolean, ERROR_ROJO As Boolean, REDUCIR As Boolean, NOCONVERGE As Boolean
        Dim SIGNO As Single
        Dim NODGRAV(,) As Integer, CONG(,) As Integer, REDG(,) As Integer, CONNUD(,) As Integer
        Dim COTHG() As Single
        Dim TEOR As Single, ERRTEO As Single
        Dim COTACT() As Single, COTINI() As Single
        Dim miarco As clsGrafoEleArco, m1nudo As clsGrafoEleNodo, m2nudo As clsGrafoEleNodo
        Dim i As Integer, j As Integer, llg As Integer, iter As Integer
        Dim SOLUCION As Boolean
        Dim CONARCO_tcor(,) As Integer, CONARCO_tver(,) As Integer, REDG_tcor(,) As Integer
        Dim i_grafo As Integer, i_arco As Integer
        Dim NCOMIG As Integer, NARCOSG As Integer, NARCOSINI As Integer
        Dim ORDNUD() As Integer, SENTID() As Boolean
        Dim NNUDG As Integer, NDEPG As Integer, NCOMTTVER As Integer, NCOMTTCOR As Integer
        Dim NUDTOT As Integer, NDREF As Integer
        Dim NDRG() As Integer, NUDG() As Integer, n_comp_grf() As Integer, NUDOSG() As Integer
        Dim kk As Integer, jj As Integer
        Dim QTEOR() As Single
        Dim REDGRAV(,) As Integer
        Dim rslt As DialogResult
        Dim dmp As String
        Dim rtf As String


        '***********************************************************************

        i_grafo = _miGrafo.ListaNodos.Count - 1

        i_arco = _miGrafo.ListaArcos.Count

        ERROR_ROJO = True

        ' In this color table \cf1 is the 192,0,0 red used for headings and \cf6 is the
        ' 64,64,64 grey used for arc lists and advice.
        rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
        ERRORMAX = False
        GRAVEDAD = False

        '*********************************************************************************************

        ' IDENTIFICACION DE LAS SUBREDES DE GRAVEDAD QUE COMPONEN LA RED

        ReDim QTEOR(0)

        ' One row per arc, since each arc could form its own subnetwork. Column 0 holds the
        ' arc count and columns 1 onward hold arc orders. Row 0 is never used.
        ReDim NODGRAV(i_grafo, 2 * i_arco)
        ReDim REDGRAV(i_arco, 2 * i_arco)

        Call BUSGRAV(NODGRAV, REDGRAV)

        '*********************************************************************************************
        '              INICIO DEL CALCULO

        ' COMIENZA EL PROCESO ITERATIVO PARA CADA SUBRED DE GRAVEDAD

        For llg = 1 To i_arco

            ' Rows with no arcs are skipped. With no arcs at all, the function returns True
            ' and empty notes.
            If REDGRAV(llg, 0) > 0 Then

                '**********************************************************************************************
                '            INICIALIZACION DE VARIABLES SEGUN LOS VECTORES DE LA RED

                ReDim ARCOSG(0)
                ReDim NUDOSG(0)
                ReDim COTHG(0)
                ReDim CONG(0, 0)

                Call GRAVINI(llg, REDGRAV, COTA, ARCOSG, NUDOSG, COTHG, CONG, NNUDG, NDEPG)

                '*************************************************************************************
                'INICIO 0 - CALCULO DE LA RED

                NARCOSG = REDGRAV(llg, 0)

                ReDim CONNUD(0, 0)
                ReDim ORDNUD(0)
                ReDim SENTID(0)

                Call CALINI(NARCOSG, NUDOSG, NNUDG, CONG, CONNUD, ORDNUD, SENTID)
                ' Keeps the arc count read from REDGRAV. QTEOR is always sized from it, and
                ' REORIG receives both counts.
                NARCOSINI = NARCOSG

                ' REDG keeps CONG as it stood before REAGRUP. REORIG receives both.
                ReDim REDG(NARCOSG, 2)
                For i = 1 To NARCOSG
                    REDG(i, 0) = CONG(i, 0)
                    REDG(i, 1) = CONG(i, 1)
                    REDG(i, 2) = CONG(i, 2)
                Next


                '*************************************************************************************
                '          DEFINICION DE LOS VECTORES PARA LA SUBRED

                NUDTOT = NUDOSG.GetUpperBound(0)
                NDREF = NUDTOT

                ReDim NDRG(NUDTOT)
                ReDim NUDG(NUDTOT)

                For i = 1 To NUDTOT
                    NUDG(i) = i
                    NDRG(i) = i
                Next

                '*************************************************************************************
                '                   REAGRUPACION DE LA SUBRED

                ReDim n_comp_grf(0)
                ReDim CONARCO_tcor(0, 0)
                ReDim CONARCO_tver(0, 0)
                ReDim REDG_tcor(0, 0)

                Call REAGRUP(ARCOSG, NARCOSG, NNUDG, CONNUD, ORDNUD, CONG, SENTID, NDRG, COTHG, _
                             n_comp_grf, CONARCO_tcor, CONARCO_tver, _
                             NCOMTTVER, NCOMTTCOR, REDG_tcor)

                ' LAS COTAS DESCONOCIDAS SE MARCAN PARA SER ESTIMADAS

                For i = 1 To NNUDG
                    ' -9999 marks a head as unknown. A real head equal to -9999 would be taken
                    ' as unknown too.
                    COTHG(CONNUD(i, 0)) = -9999
                Next i

                SOLUCION = False

                ' SE ESTIMAN LAS COTAS
                While Not SOLUCION
                    ' This loop has no other exit: it repeats until ESTIM has given a value to
                    ' every unknown head.
                    Call ESTIM(NNUDG, NARCOSG, CONNUD, ORDNUD, CONG, COTHG)
                    SOLUCION = True
                    For j = 1 To NNUDG
                        If COTHG(CONNUD(j, 0)) = -9999 Then
                            SOLUCION = False
                            Exit For
                        End If
                    Next
                End While

                ReDim COTINI(NNUDG)
                For i = 1 To NNUDG
                    COTINI(i) = COTHG(CONNUD(i, 0))
                Next i

                'FIN 0 - CALCULO DE LA RED
                '*************************************************************************************

                '***************************************************************************
                '      INICIO 1 - CALCULO DE LA RED CON UN ALGORITMO MULTILAZO
                'Condiciones de partida para el algoritmo de calculo

                ALFA = ALFAINI

                ' 10000 is above the 1000 threshold, so at least one pass always runs.
                ERRTEO = 10000
                REDUCIR = False
                ERROR_ROJO = False

                '*************************************************************************************
                '              BUCLE PARA LA SOLUCION DE UN SUBSISTEMA

                While ERRTEO > 1000 And Not ERROR_ROJO

                    NOCONVERGE = False

                    ' Se parte de las cotas estimadas
                    ReDim COTACT(NNUDG)
                    For i = 1 To NNUDG
                        ' Every pass restarts from the estimated heads in COTINI, not from the
                        ' last iterate, so each ALFA is tried from the same start.
                        COTHG(CONNUD(i, 0)) = COTINI(i)
                        COTACT(i) = COTHG(CONNUD(i, 0))
                    Next

                    ReDim FG(0)
                    ' ReDim clears QTEOR, so each TEORICA call starts from zeroed flows sized
                    ' by the original arc count.
                    ReDim QTEOR(NARCOSINI)
                    ERRTEO = TEORICA(NARCOSG, NNUDG, COTHG, CONG, ORDNUD, CONNUD, CONARCO_tver, SENTID, _
                                     QTEOR, FG)
                    TEOR = ERRTEO

                    iter = 0
                    SIGNO = -1

                    '*******************************************************************************
                    '     CRITERIO DE CONTROL DEL FACTOR DE GIRO ALFA
                    '*******************************************************************************
                    If REDUCIR Then
                        ALFA = ALFA / 10
                        ALFA = fMax(Of Single)(LimiteALFA, ALFA)
                    End If

                    If NNUDG > 0 Then

                        While Math.Abs(ERRTEO) > CERR And iter < ITEMAX

                            iter = iter + 1

                            ' CALCULO DE LA MATRIZ JACOBIANA 

                            ReDim JACOBI(0, 0)
                            ReDim ZAUX(0)

                            Call CALJAC(NNUDG, CONARCO_tcor, COTHG, CONG, ORDNUD, CONNUD, CONARCO_tver, SENTID, _
                                        JACOBI)

                            ' INTRODUCCION DEL VECTOR DE TERMINOS INDEPENDIENTES EN LA MATRIZ JACOBIANA 

                            For i = 1 To NNUDG
                                ' Column NNUDG+1 carries FG, the residuals from the last
                                ' TEORICA call, so JACOBI goes to SISTEMA as an augmented
                                ' matrix.
                                JACOBI(i, NNUDG + 1) = FG(i)
                            Next

                            ' RESOLUCION DEL SISTEMA LINEAL DE ECUACIONES

                            If Not SISTEMA(NNUDG, JACOBI, ZAUX) Then
                                REDUCIR = True
                                Exit While
                            End If

                            ' ACTUALIZACION DEL VECTOR DE COTAS
                            For i = 1 To NNUDG
                                ' With SIGNO = -1 this is the damped Newton step COTACT -
                                ' ALFA*ZAUX; ALFA = 1 takes the full step and smaller values
                                ' shorten it.
                                COTHG(CONNUD(i, 0)) = COTACT(i) + SIGNO * ALFA * ZAUX(i)
                            Next

                            ' ACTUALIZACION DEL ERROR DEL SISTEMA

                            ReDim QTEOR(NARCOSINI)
                            ERRTEO = TEORICA(NARCOSG, NNUDG, COTHG, CONG, ORDNUD, CONNUD, CONARCO_tver, SENTID, _
                                             QTEOR, FG)

                            For i = 1 To NNUDG
                                COTACT(i) = COTHG(CONNUD(i, 0))
                            Next

                            TEOR = ERRTEO
                            ' Cleared after every successful step, so REDUCIR marks only a
                            ' failure of the latest solve.
                            REDUCIR = False

                        End While

                        ' REDUCIR is still True here only when SISTEMA failed on the last
                        ' step. Otherwise the loop ended on CERR or on ITEMAX, and the next
                        ' pass must still reduce ALFA.
                        If Not REDUCIR Then
                            If ERRTEO > 10 Then
                                NOCONVERGE = True
                            End If
                            REDUCIR = True
                        End If

                    End If

                    ' A new pass runs only while UsoALFA is set, ALFA is still above
                    ' LimiteALFA, unknown heads exist and ERRTEO stays above 1000. With
                    ' ALFAINI = 1 and LimiteALFA = 0.001 the passes use 1, 0.1, 0.01 and
                    ' 0.001, and then stop.
                    ERROR_ROJO = Not (UsoALFA And ALFA > LimiteALFA And NNUDG > 0)

                End While

                ' Al salir, si el error es grande se considera que no converge
                If ERRTEO > 10 Then
                    ' The final check uses the signed ERRTEO from the last pass.
                    NOCONVERGE = True
                End If

                ' FIN 1 - CALCULO DE LA RED CON UN ALGORITMO MULTILAZO
                '***************************************************************************

                ' DEVOLUCION DE LAS COTAS Y CAUDALES ESTIMADOS AL VECTOR TOTAL
                Call REORIG(NARCOSG, NARCOSINI, NDREF, CONG, REDG, NCOMTTVER, REDG_tcor, NCOMTTCOR, _
                            n_comp_grf, ARCOSG, COTHG, QTEOR)

                ' These -9999 values still reach QGRAV and PRESNUD through TRASLADO. Retry
                ' does not recompute this subnetwork; it only moves on.
                If NOCONVERGE Then

                    For i = 1 To NARCOSINI
                        QTEOR(i) = -9999
                    Next

                    For i = 1 To NNUDG
                        COTHG(CONNUD(i, 0)) = -9999
                    Next i

                    For i = 1 To NCOMTTCOR
                        COTHG(n_comp_grf(i)) = -9999
                    Next i

                    'NO CONVERGE. Mensaje al usuario
                    dmp = "No converge el sistema:" & vbNewLine
                    For i = 1 To ARCOSG.GetUpperBound(0)
                        miarco = _miGrafo.OrdenArco(ARCOSG(i))
                        dmp &= vbTab & miarco.Texto & vbNewLine
                    Next
                    dmp &= vbNewLine & "CONSEJO: Comprobar el diseño del sistema o" & vbNewLine & _
                           "activar el módulo de aproximación y disminuir" & vbNewLine & _
                           " el límite de aproximación (ALFA)."

                    rslt = MessageBox.Show(dmp, "********* NO CONVERGE **********", _
                                           MessageBoxButtons.RetryCancel, _
                                           MessageBoxIcon.Exclamation)

                    ' Cancel skips the remaining subnetworks and returns False. Notes already
                    ' gathered for earlier subnetworks are still returned.
                    If rslt = DialogResult.Cancel Then
                        GRAVEDAD = False
                        GoTo FIN_GRAVEDAD
                    End If

                ElseIf Math.Abs(ERRTEO) > CERR And iter >= ITEMAX Then

                    ' SI HAY ERROR MAXIMO GENERA EL MENSAJE CORRESPONDIENTE

                    rtf &= "\fs17\cf1 Se han superado las " & ITEMAX.ToString & " iteraciones \par con un error de " & _
                           ERRTEO.ToString & "( > " & CERR.ToString & " ) en el sistema de gravedad: \par "

                    rtf &= "\fs17\cf6 "
                    For i = 1 To ARCOSG.GetUpperBound(0)
                        miarco = _miGrafo.OrdenArco(ARCOSG(i))
                        rtf &= "\tab {\pard\ql\b " & miarco.Texto & " (" & QTEOR(i).ToString & " m3/h)}\par "
                    Next

                    rtf &= "\par "

                    ' This branch runs only when ERRTEO is 10 or less but still above CERR
                    ' after ITEMAX steps. The results are kept and only reported. The flag
                    ' persists across subnetworks, so one report gathers all of them.
                    ERRORMAX = True

                End If

                '*********************************************************************************************
                ' ACTUALIZACION DE LA LINEA PIEZOMETRICA Y DE LOS CAUDALES EN LA RED

                Call TRASLADO(NARCOSINI, NUDTOT, ARCOSG, NUDOSG, QTEOR, COTHG, QGRAV, PRESNUD)

                '*********************************************************************************************
                ' Guarda la posición del piezométrico en los arcos de conducción, en ambos nudos

                NCOMIG = _miGrafo.TotalSegunTipo(funGrafos.TipoArcos.Conduccion)

                ' This loop covers every conduction arc in the graph. An entry is written only
                ' when its end node belongs to this subnetwork, so later subnetworks overwrite
                ' shared nodes. Both arrays are indexed by position among conduction arcs, 1
                ' to NCOMIG.
                For i = 1 To NCOMIG
                    miarco = _miGrafo.buscaPorIndex(funGrafos.TipoArcos.Conduccion, i)

                    kk = CONARCO(miarco.Orden, SAENT.Entrada)
                    m1nudo = _miGrafo.OrdenNodo(kk)

                    jj = CONARCO(miarco.Orden, SAENT.Salida)
                    m2nudo = _miGrafo.OrdenNodo(jj)

                    For j = 1 To NDREF

                        ' COTHG is indexed by local node number, which matches NUDOSG(j).
                        ' CONARCO column 2 goes to ALMSACON and column 1 goes to ALMENCON.
                        If kk = NUDOSG(j) Then
                            ALMSACON(i) = COTHG(j)
                        End If

                        If jj = NUDOSG(j) Then
                            ALMENCON(i) = COTHG(j)
                        End If

                    Next

                Next

            End If

        Next

        GRAVEDAD = True

FIN_GRAVEDAD:

        '*********************************************************************************************
        ' SI EXISTE AL MENOS UN ERROR MAXIMO GENERA EN LA CUARTILLA RTF EL MENSAJE CORRESPONDIENTE

        If ERRORMAX Then

            rtf &= " \fs18\cf6\b CONSEJO: Aumentar el número de iteraciones o el error máximo admisible. \par "
            ' The report is returned only when at least one subnetwork hit ITEMAX. Otherwise
            ' the notes are empty.
            esasNotas_RTF = rtf

        Else

            esasNotas_RTF = ""

        End If

    End Function


    '=================================================================================================================
    '   FUNCION DE INICIALIZACION DE LAS RED DE GRAVEDAD
    '=================================================================================================================

    Private Sub GRAVINI(ByVal LL As Integer, ByVal REDGRAV(,) As Integer, ByVal COTA() As Single, _
                        ByRef ARCOSG() As Integer, ByRef NUDOSG() As Integer, ByRef COTHG() As Single, _
                        ByRef CONG(,) As Integer, ByRef NNUDG As Integer, ByRef NDEPG As Integer)

        ' FUNCION QUE INICIALIZA LA RED DE GRAVEDAD LL DEFINIDA EN EL ARRAY REDGRAV(I,J)


        '******************************************************************************************************
        '                       INICIALIZACION DE VARIABLES

        '******************************************************************************************************
        '         ARCOS DE LA RED DE GRAVEDAD
        '         Cada red contiene como primer elemento el número de arcos
        Dim NARCOSG As Integer
        NARCOSG = REDGRAV(LL, 0)

        ' NUDOSG holds up to NARCOSG+1 distinct nodes, which is enough when the arcs of row LL
        ' are connected. For example, a chain of 3 arcs has 4 nodes.
        ReDim ARCOSG(NARCOSG)
        'Debido a que la numeración se hace empezando en 0 para el n_arcos, el vector tendra n_arcos+1
        ReDim NUDOSG(NARCOSG + 1)


        '********************************************************************************************
        '              DETERMINACION DE LOS ARCOS Y SUS NUDOS FINAL E INICIAL

        ' NUDOS es el contador de nudos o puntos de unión de varios tubos a determinar
        Dim i As Integer, k As Integer, jjg As Integer, NUDOS As Integer, NODO As Integer
        Dim minudo As clsGrafoEleNodo
        NUDOS = 0


        '*******************************************************************************************
        ' Arcos (SOLO LOS DE LA RED DE GRAVEDAD, LL)

        For jjg = 1 To NARCOSG

            ARCOSG(jjg) = REDGRAV(LL, jjg)

            ' Determina si los nudos final e inicial estan ya establecidos en la red

            Dim EXISTE As Boolean
            EXISTE = False
            For i = 1 To NUDOS
                If CONARCO(REDGRAV(LL, jjg), SAENT.Salida) = NUDOSG(i) Then
                    EXISTE = True
                End If
            Next

            ' Nodes are added in order of first appearance, column 1 before column 2, with no
            ' duplicates.
            If Not (EXISTE) Then NUDOS = NUDOS + 1 : NUDOSG(NUDOS) = CONARCO(REDGRAV(LL, jjg), SAENT.Salida)

            EXISTE = False
            For i = 1 To NUDOS
                If CONARCO(REDGRAV(LL, jjg), SAENT.Entrada) = NUDOSG(i) Then
                    EXISTE = True
                End If
            Next

            If Not (EXISTE) Then NUDOS = NUDOS + 1 : NUDOSG(NUDOS) = CONARCO(REDGRAV(LL, jjg), SAENT.Entrada)

        Next

        '*********************************************************************************************
        '      DETERMINACION DE LOS NUDOS EN LA RED DE GRAVEDAD Y DE LOS PUNTOS
        '      DE DEPENDENCIAS

        ReDim Preserve NUDOSG(NUDOS)
        ' After the trim, NUDOSG's upper bound equals the number of distinct nodes, which
        ' GRAVEDAD reads back as NUDTOT.
        ReDim COTHG(NUDOS)
        NDEPG = 0
        NNUDG = 0

        For k = 1 To NUDOS

            NODO = NUDOSG(k)

            minudo = _miGrafo.OrdenNodo(NODO)

            ' Only Nodo and Valvula heads are unknowns. Presa, Deposito and Arqueta count as
            ' fixed heads, and any other type counts in neither.
            If (minudo.TipoNodo = funGrafos.TipoNodos.Nodo Or minudo.TipoNodo = funGrafos.TipoNodos.Valvula) Then NNUDG = NNUDG + 1

            ' SI ES UNA FUENTE DE DEPENDENCIA CON COTA FIJA, INCREMENTA EL VALOR DE LA VARIABLE QUE LO IDENTIFICA
            If (minudo.TipoNodo = funGrafos.TipoNodos.Presa Or minudo.TipoNodo = funGrafos.TipoNodos.Deposito _
                Or minudo.TipoNodo = funGrafos.TipoNodos.Arqueta) Then NDEPG = NDEPG + 1

            ' ACTUALIZACION DE NUDOS EN LA RED CON ALMACENAMIENTO DE LA COTA 
            COTHG(k) = COTA(NODO)

        Next

        '*********************************************************************************************
        '      DETERMINACIÓN DE LAS MATRICES CON LA COMPOSICIÓN DE LOS ARCOS
        ' *********************************************************************************************

        ReDim CONG(NARCOSG, 2)

        ' CONG columns 1 and 2 hold local indices into NUDOSG, and column 0 holds the arc
        ' order. Both ends are always found because the nodes were gathered from these same
        ' arcs.
        For jjg = 1 To NARCOSG

            For k = 1 To NUDOS

                If CONARCO(ARCOSG(jjg), SAENT.Salida) = NUDOSG(k) Then
                    CONG(jjg, 1) = k
                End If

                If CONARCO(ARCOSG(jjg), SAENT.Entrada) = NUDOSG(k) Then
                    CONG(jjg, 2) = k
                End If

            Next

            CONG(jjg, 0) = ARCOSG(jjg)

        Next

    End Sub


#End Region

End Module
