' Checks a water-network graph held in _miGrafo and supplies the numeric steps of a gravity-flow
' head solve. Three checks each build an RTF report on the same header and return it only when
' something was flagged, otherwise an empty string. The first covers data-entry gaps in nodes and
' arcs, the second equal-priority ambiguities found through the per-node arc lists CONNUSA and
' CONNUEN, and the third negative flows in conductions. meteArco fills the incidence Matriz and
' the CONARCO start/end table, which the second check and fAltuPerCarga read back. CALINI must run
' before ESTIM, CALFUN and CALJAC, because it builds the free-node list CONUD and the counts
' NCONUD that they index; DERQQ and CALQQ give the flow derivatives, and CALERR turns a residual
' vector into one norm.
Imports funSuiteCH

Partial Module funGrafoMuni

#Region "HIDRAULICO"

  ''' <summary>
  ''' Walks every node and then every arc, adding one RTF paragraph per missing-data problem; K
  ''' stays True only if no check fires, and in that case the caller gets an empty string instead of
  ''' the report.
  ''' </summary>
  Friend Function grafoOK_1conTexto() As String
    Dim K As Boolean, K1 As Boolean
    Dim SACAEX As String, ULTIMO As Integer
    Dim strAcu1 As String
    Dim strIniGrafo As String, strFinGrafo As String

    ' The \cf1, \cf4 and \cf6 codes used below pick entries from this colour table by position, so
    ' the table order has to stay as it is.
    strAcu1 = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
    'COMENZAMOS A CHEQUEAR LOS NODOS
    K = True
    ' Every element name is wrapped in these delimiters, which render it underlined in colour 4
    ' (the 0,0,255 entry) inside square brackets.
    strIniGrafo = "[{\cf4\ul " : strFinGrafo = "}]"

    ' ID of the final node; it is exempt from the connection check, and arcs ending there never
    ' count as a connection for other nodes.
    ULTIMO = _miGrafo.NodoFinal

    strAcu1 += "\uc1\pard\f0\fs18\cf1\b - ERRORES EN LA ENTRADA DE DATOS - \par"
    strAcu1 += "\fs16\cf6 "
    If Not _miGrafo.hayNodoFinal Then
      strAcu1 += ("{\pard\ql\b El sistema no tiene Nodo Final.}\par ")
      K = False
    End If

    strAcu1 += (" \par")
    Dim eseNodo As clsGrafoEleNodo, eseArco As clsGrafoEleArco
    For Each eseNodo In _miGrafo.ListaNodos
      ' Las aportaciones y evaporaciones deben tener una columna de aportación asignada
      If (eseNodo.TipoNodo = funGrafos.TipoNodos.Aportacion Or eseNodo.TipoNodo = funGrafos.TipoNodos.Evaporacion) And
                    eseNodo.ColumnaAportDeman <= 0 Then
        strAcu1 += ("{\pard\ql\b El nodo " & strIniGrafo & eseNodo.Texto & strFinGrafo & " no tiene columna de aportación asignada.}\par ")
        K = False
      End If
      ' Demand nodes need a demand column, except ecological-flow and hydroelectric nodes, which
      ' skip this check.
      If eseNodo.soyDemanda And eseNodo.ColumnaAportDeman <= 0 And eseNodo.TipoNodo <> funGrafos.TipoNodos.Caudal_ecologico _
                    And eseNodo.TipoNodo <> funGrafos.TipoNodos.Central_hidroelectrica Then
        strAcu1 += ("{\pard\ql\b El nodo " & strIniGrafo & eseNodo.Texto & strFinGrafo & " no tiene columna de demanda asignada.}\par ")
        K = False
      End If
      ' Los equipos deben tener un nodo receptor asociado
      If (eseNodo.TipoNodo = funGrafos.TipoNodos.Deposito Or eseNodo.TipoNodo = funGrafos.TipoNodos.Presa Or
                    eseNodo.TipoNodo = funGrafos.TipoNodos.Arqueta Or eseNodo.TipoNodo = funGrafos.TipoNodos.Depuradora Or
                    eseNodo.TipoNodo = funGrafos.TipoNodos.Planta_tratamiento) And
                    Not eseNodo.Auxiliar And (eseNodo.NodoRelacionado <= 0) Then
        ' Only non-auxiliary nodes of the five equipment types are held to this rule; a
        ' NodoRelacionado of zero or less counts as unset.
        strAcu1 += ("{\pard\ql\b El nodo " & strIniGrafo & eseNodo.Texto & strFinGrafo & " no tiene nodo receptor asociado.}\par ")
        K = False
      End If
      ' A curve value of 0 is treated as unassigned.
      If eseNodo.TipoNodo = funGrafos.TipoNodos.Sondeo And eseNodo.CurvaCaracteristica = 0 Then
        strAcu1 += ("{\pard\ql\b El sondeo " & strIniGrafo & eseNodo.Texto & strFinGrafo & " no tiene curva característica asignada.}\par ")
        K = False
      End If

      ' El resto de nodos menos el Nodo Final deberán tener conexiones
      If eseNodo.IDE <> ULTIMO Then
        ' K1 turns True at the first arc that counts as a connection, and the arc scan stops
        ' there.
        K1 = False
        For Each eseArco In _miGrafo.ListaArcos
          ' Demands need an arc ending at them; other nodes need an arc leaving them that does not
          ' end at the final node, so a node whose only outgoing arc goes to the final node is
          ' still reported.
          If eseNodo.soyDemanda Then
            ' las demandas sólo tienen elementos de ENTRADA menos por el NODO FINAL
            If eseArco.ElementoFinal <> ULTIMO And eseArco.ElementoFinal = eseNodo.IDE Then
              K1 = True : Exit For
            End If
          Else
            ' soyBi is evaluated for each arc; for such a node a conduction touching it at either
            ' end is enough, but any other arc type still has to leave the node to count.
            If soyBi(eseNodo) And eseArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
              If eseArco.ElementoFinal <> ULTIMO And (eseArco.ElementoInicial = eseNodo.IDE Or eseArco.ElementoFinal = eseNodo.IDE) Then
                K1 = True : Exit For
              End If
            Else
              If eseArco.ElementoFinal <> ULTIMO And eseArco.ElementoInicial = eseNodo.IDE Then
                K1 = True : Exit For
              End If
            End If

          End If

        Next
        If Not K1 Then
          If eseNodo.soyDemanda Then SACAEX = " no tiene arco de entrada." Else SACAEX = " no tiene arco de salida."
          strAcu1 += ("{\pard\ql\b El nodo " & strIniGrafo & eseNodo.Texto & strFinGrafo & SACAEX & "}\par ")
          K = False
        End If
      End If

    Next

    strAcu1 += (" \par")
    ' Ahora seguimos con los ARCOS ***************************************
    For Each eseArco In _miGrafo.ListaArcos
      ' Todos los arcos DEBERAN tener elemento inicial y elemento final
      If eseArco.ElementoInicial <= 0 Or eseArco.ElementoFinal <= 0 Then
        strAcu1 += ("{\pard\ql\b El arco " & strIniGrafo & eseArco.Texto & strFinGrafo & " no tiene nodo inicial o final asociado.}\par ")
        K = False
      End If
      If eseArco.TipoArco = funGrafos.TipoArcos.Toma Or eseArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
        If eseArco.NodoRelacionado <= 0 Then
          strAcu1 += ("{\pard\ql\b El arco " & strIniGrafo & eseArco.Texto & strFinGrafo & " no tiene nodo receptor asociado.}\par ")
          K = False
        End If
      End If
      If eseArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
        ' Length, diameter and Variable(9) must all be positive; a zero or negative value in any
        ' one of them flags the conduction.
        If Not (eseArco.Variable(CONDPOS.Longitud) > 0 And eseArco.Variable(CONDPOS.Diametro) > 0 And eseArco.Variable(9) > 0) Then
          strAcu1 += ("{\pard\ql\b El arco " & strIniGrafo & eseArco.Texto & strFinGrafo & " no tiene definidas sus características.}\par ")
          K = False
        End If
        ' Only conductions marked IMPULSION need a curve; AndAlso skips the curve test for all
        ' others.
        If eseArco.Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.IMPULSION AndAlso eseArco.CurvaCaracteristica = 0 Then
          strAcu1 += ("{\pard\ql\b La impulsión " & strIniGrafo & eseArco.Texto & strFinGrafo & " no tiene curva característica asignada.}\par ")
          K = False
        End If
      End If
    Next
    strAcu1 += (" \par")


    ' When K is True the report built so far, which then holds only headers and spacing, is
    ' dropped.
    If K Then
      Return ""
    Else
      Return strAcu1
    End If

  End Function

  ''' <summary>
  ''' Runs two ambiguity scans over node orders 1 to ListaNodos.Count - 1 and returns the RTF
  ''' report, or an empty string if neither scan nor any RASTREOenTexto trace flagged a problem.
  ''' </summary>
  Private Function grafoOK_2conTexto() As String

    Dim I As Integer, IC As Integer, IC1 As Integer, IC2 As Integer, JUR As Integer
    Dim K As Boolean
    Dim ARCO1 As clsGrafoEleArco, ARCO2 As clsGrafoEleArco
    Dim N1 As clsGrafoEleNodo, N2 As clsGrafoEleNodo
    Dim ENC As Integer, ENC2 As Integer, NUDEM As Integer
    Dim PRI1 As Integer, PRI2 As Integer, PRI01 As Integer, PRI02 As Integer
    Dim PRIOR1 As Integer, PRIOR2 As Integer, NARC As Integer
    Dim NUD1 As Integer, NUD2 As Integer, NULDO As Integer
    Dim ARCO As Integer, ARCOF As Integer, NSU As Integer, TAM As Integer
    Dim ENCON() As Integer
    Dim ARC As clsGrafoEleArco, NODO As clsGrafoEleNodo
    Dim strCuerpo As String
    Dim strIniGrafo As String, strFinGrafo As String
    Dim S4 As String, S5 As String
    Dim NNUDO As Integer

    strCuerpo = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
    strIniGrafo = "[{\cf4\ul " : strFinGrafo = "}]"

    'COMENZAMOS A CHEQUEAR LAS MALLAS
    K = True
    NNUDO = _miGrafo.ListaNodos.Count - 1

    ' Scratch table reused for every trace; only row 1 is written here before each RASTREOenTexto
    ' call.
    Dim REDCAU(_miGrafo.ListaArcos.Count, 2) As Integer

    ' CARACTERIZACION DE ORDEN DE PRIORIDADES DE LAS CONDUCCIONES CONECTADAS AGUAS ABAJO
    ' POR CADA NODO
    strCuerpo += ("\uc1\pard\f0\fs18\cf1\b - ERRORES EN EL DISEÑO DEL GRAFO - \par")
    strCuerpo += ("\uc1\pard\f0\fs17\cf4\b 1º.- Rastreo de incertidumbres en suministros con varias tomas y conducciones de igual prioridad.")
    strCuerpo += ("\fs16\cf6\par ")
    For I = 1 To NNUDO
      ' Rastreamos cuando un equipo entrega agua a más de una conducción
      If CONNUSA(I, 0) > 0 Then
        For IC1 = 1 To CONNUSA(I, 0)
          ARCO1 = _miGrafo.OrdenArco(CONNUSA(I, IC1))

          If ARCO1.bActivo Then
            For IC2 = IC1 + 1 To CONNUSA(I, 0)
              ARCO2 = _miGrafo.OrdenArco(CONNUSA(I, IC2))
              If ARCO2.bActivo Then
                If ARCO1.TipoArco = funGrafos.TipoArcos.Toma Or ARCO1.TipoArco = funGrafos.TipoArcos.Conduccion Then
                  If ARCO2.TipoArco = funGrafos.TipoArcos.Toma Or ARCO2.TipoArco = funGrafos.TipoArcos.Conduccion Then
                    ' CONDICION DE IGUAL ORDEN DE PRIORIDAD
                    PRI1 = ARCO1.Prioridad
                    PRI2 = ARCO2.Prioridad
                    If PRI1 = PRI2 Then
                      NODO = _miGrafo.OrdenNodo(I)
                      S4 = "Igual prioridad de conducciones salientes. \par " &
          "\tab Nodo: " & strIniGrafo & NODO.Texto & strFinGrafo & " \par " &
          "\tab Conducciones: " & strIniGrafo & ARCO1.Texto & strFinGrafo & " y " & strIniGrafo & ARCO2.Texto & strFinGrafo & " \par " &
          "\tab Prioridad: " & PRI1
                      strCuerpo += "{\pard\ql\b " & S4 & "}\par "
                      K = False
                    End If
                  End If
                End If
              End If
            Next IC2
          End If
        Next IC1
      End If
    Next I

    'RASTREAMOS SI COINCIDEN DOS RAMAS ALIMENTADORAS EN LA MISMA DEMANDA
    strCuerpo += " \par\par "
    strCuerpo += ("\uc1\pard\f0\fs17\cf4\b 2º.- Rastreo de incertidumbres en demandas con varias fuentes de suministro.")
    strCuerpo += ("\fs16\cf6\par ")
    For I = 1 To NNUDO

      ' Only nodes with at least two arcs listed in CONNUEN are examined. ENCON collects the Toma
      ' and Conduccion arcs among them from index 1 up, and is then trimmed to NULDO.
      If CONNUEN(I, 0) > 1 Then
        ReDim ENCON(_miGrafo.ListaArcos.Count)
        NULDO = 0
        For IC = 1 To CONNUEN(I, 0) 'miramos cuáles son las conducciones que llegan al nudo examinado
          ' TOMAS Y CONDUCCIONES
          ARC = _miGrafo.OrdenArco(CONNUEN(I, IC))
          If ARC.TipoArco = funGrafos.TipoArcos.Toma Or ARC.TipoArco = funGrafos.TipoArcos.Conduccion Then
            NULDO += 1
            ENCON(NULDO) = CONNUEN(I, IC)
          End If
        Next IC
        ReDim Preserve ENCON(NULDO)

        If NULDO >= 2 Then
          For IC = 1 To NULDO
            For IC1 = IC + 1 To NULDO
              ' CONARCO(arc, SAENT.Salida) is the order of the arc's start node as meteArco stored
              ' it, so N1 and N2 are the source nodes feeding this node.
              NUD1 = CONARCO(ENCON(IC), SAENT.Salida)
              N1 = _miGrafo.OrdenNodo(NUD1)
              ' Exit For leaves only the IC1 loop, so a source that is not a production node skips
              ' every remaining pair for this IC.
              If Not N1.soyProduccion Then Exit For
              PRI1 = N1.Prioridad
              ARCO1 = _miGrafo.OrdenArco(ENCON(IC))
              If Not (ARCO1.TipoArco = funGrafos.TipoArcos.Toma Or ARCO1.TipoArco = funGrafos.TipoArcos.Conduccion) Then Exit For
              PRI01 = ARCO1.Prioridad
              NUD2 = CONARCO(ENCON(IC1), SAENT.Salida)
              N2 = _miGrafo.OrdenNodo(NUD2)
              If Not N2.soyProduccion Then Exit For
              PRI2 = N2.Prioridad
              ARCO2 = _miGrafo.OrdenArco(ENCON(IC1))
              If Not (ARCO2.TipoArco = funGrafos.TipoArcos.Toma Or ARCO2.TipoArco = funGrafos.TipoArcos.Conduccion) Then Exit For
              PRI02 = ARCO2.Prioridad

              ' The priorities compared here are those of the two source nodes, not of the arcs; a
              ' message also needs the two arcs to serve different NodoRelacionado.
              If PRI1 = PRI2 And
                ARCO1.NodoRelacionado <> ARCO2.NodoRelacionado Then
                ' es decir, TIENEN IGUAL PRIORIDAD Y ATIENDEN DISTINTAS DEMANDAS
                S4 = "Igual prioridad (" & PRI1 & "). \par " &
          "\tab Suministros: " & strIniGrafo & N1.Texto & strFinGrafo & " y " & strIniGrafo & N2.Texto & strFinGrafo _
          & " \par " & "\tab Demada: " & strIniGrafo & _miGrafo.OrdenNodo(I).Texto & strFinGrafo
                strCuerpo += ("{\pard\ql\b " & S4 & "}\par ")
                K = False
              End If

              NUDEM = I
              ' This runs whether or not a message was written. ENC gets the source with the lower
              ' priority number and ENC2 the other, with NUD1 as ENC on a tie, and NARC is always
              ' the priority of the arc coming from ENC2. For example, PRI1 = 3 and PRI2 = 1 give
              ' ENC = NUD2, ENC2 = NUD1, NARC = PRI01, PRIOR1 = 1 and PRIOR2 = 3.
              If PRI1 > PRI2 Then
                ENC = NUD2 : ENC2 = NUD1
                NARC = PRI01
                PRIOR1 = PRI2 : PRIOR2 = PRI1
              Else
                ENC = NUD1 : ENC2 = NUD2
                NARC = PRI02
                PRIOR1 = PRI1 : PRIOR2 = PRI2
              End If

              ' RASTREAMOS LAS CONDUCCIONES QUE LLEGAN AL SUMINISTRO
              NSU = CONNUEN(ENC, 0)
              For JUR = 1 To NSU
                ' For each arc listed in CONNUEN for ENC, ARCO holds that arc's start-node order,
                ' not an arc; REDCAU row 1 seeds the trace with that node and its CONNUEN count.
                ARCOF = CONNUEN(ENC, JUR)
                ARCO = CONARCO(ARCOF, SAENT.Salida)
                TAM = 1
                REDCAU(TAM, 1) = ARCO
                REDCAU(TAM, 2) = CONNUEN(ARCO, 0)
                S5 = RASTREOenTexto(REDCAU, TAM, ENC2, ARCOF, NARC, ENC, NUDEM, PRIOR1, PRIOR2)
                ' The separator is appended even when S5 is empty; only a non-empty result marks
                ' the graph as failing.
                strCuerpo = strCuerpo & " \par " & S5
                If S5 <> "" Then
                  K = False
                End If
              Next JUR
            Next IC1
          Next IC
        End If
      End If

    Next I

    If K Then
      Return ""
    Else
      Return strCuerpo
    End If

  End Function

  ''' <summary>
  ''' Reports each conduction 1..NCON whose flow is negative. Qimpo = -9999 means no imposed flow,
  ''' and then QGRAV(I) is tested; otherwise the imposed Qimpo itself is tested.
  ''' </summary>
  Private Function grafoOK_3conTexto(ByVal NCON As Integer, ByVal QGRAV() As Single) As String

    Dim K As Boolean
    Dim ARCO1 As clsGrafoEleArco
    Dim I As Integer
    Dim strIniGrafo As String, strFinGrafo As String
    Dim strAcu1 As String

    strAcu1 = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
    K = True
    strIniGrafo = "[{\cf4\ul " : strFinGrafo = "}]"

    strAcu1 += ("\uc1\pard\f0\fs18\cf1\b - CAUDALES NEGATIVOS EN CONDUCCIONES - \par")
    strAcu1 += ("\fs16\cf6  \par")
    For I = 1 To NCON
      ARCO1 = _miGrafo.buscaPorIndex(funGrafos.TipoArcos.Conduccion, I)
      If (ARCO1.Variable(CONDPOS.Qimpo) = -9999 And QGRAV(I) < 0) Or
            (ARCO1.Variable(CONDPOS.Qimpo) <> -9999 AndAlso ARCO1.Variable(CONDPOS.Qimpo) < 0) Then
        ' ha existido alguna incoherencia en los caudales
        K = False
        Dim caudal As Single
        ' QGRAV(I) is printed whenever it is negative, otherwise Qimpo; the format keeps three
        ' decimals, so -12.5 prints as -12.500.
        If QGRAV(I) < 0 Then caudal = QGRAV(I) Else caudal = ARCO1.Variable(CONDPOS.Qimpo)
        strAcu1 += ("{\pard\ql\b " _
          & strIniGrafo & ARCO1.Texto & strFinGrafo & ": " & funGene.funExtensiones.PadFillRight(Format(caudal, "#,##0.000"), 12) _
          & " m³/hora}\par ")
      End If
    Next
    strAcu1 += (" \par")

    If K Then
      Return ""
    Else
      Return strAcu1
    End If

  End Function

#Region "RED DE RASTREO"
  'DADO UN ARCO LO METO EN LA MATRIZ DE CONEXIONES ENTRE NUDOS
  Private Function meteArco(ByVal eseEle As clsGrafoEleArco, ByVal nEle As Integer) As Integer
    ' Adds one arc as the next column of the incidence matrix. nEle is ByVal, so the caller must
    ' keep the returned count; for example, nEle = 4 stores the arc in column 5 and returns 5.
    Dim NDG As Integer, ELEMINI As Integer
    Dim ELEMFIN As Integer
    Dim ESDG As Integer

    nEle = nEle + 1

    ' TENGO QUE BUSCAR QUIEN ES EL ELEMENTO INICIAL Y FINAL PARA ASIGNARLE LOS NODOS
    ELEMINI = eseEle.ElementoInicial
    ' Item is indexed from zero while element IDs start at 1, hence ELEMINI - 1; the element's
    ' Orden becomes the row used in Matriz and CONARCO.
    NDG = CType(_miGrafo.Item(ELEMINI - 1), clsGrafoEle).Orden
    ' Incidence rule: +1 at the start node and -1 at the end node, one column per arc.
    Matriz(NDG, nEle) = 1
    CONARCO(nEle, SAENT.Salida) = NDG
    ELEMFIN = eseEle.ElementoFinal
    ESDG = CType(_miGrafo.Item(ELEMFIN - 1), clsGrafoEle).Orden
    Matriz(ESDG, nEle) = -1
    CONARCO(nEle, SAENT.Entrada) = ESDG
    Return nEle

  End Function
#End Region

#Region "CALCULO ALMACENAMIENTO"
  ''' <summary>
  ''' Returns what leaves storage. For Toma and Conduccion arcs the outflow is cut so that volume
  ''' does not fall below VOLMIN. For example, ALMA = 100, VOLMIN = 20 and DEMANDA = 90 give 100 -
  ''' 90 = 10 &lt;= 20, so 80 leaves; with ALMA = 15 the available 15 - 20 is negative, so 0 leaves.
  ''' </summary>
  Private Function ALMACEN(ByVal ALMA As Double, ByVal eseArco As clsGrafoEleArco, ByVal VOLMIN As Single, ByVal DEMANDA As Double) As Double
    Dim SALE As Double
    ' RESUELVE EL VOLUMEN DEL ALMACENAMIENTO VARIABLE DEBIDO A DEMANDAS

    SALE = (DEMANDA)
    ' Other arc types always take the full demand.
    If eseArco.TipoArco = funGrafos.TipoArcos.Toma Or eseArco.TipoArco = funGrafos.TipoArcos.Conduccion Then
      ' METEMOS COMO RESTRICIÓN EL VOLUMEN MÍNIMO DEL TANQUE
      If ((ALMA) - (DEMANDA)) <= VOLMIN Then
        If ((ALMA) - (VOLMIN)) >= 0 Then
          SALE = ((ALMA) - (VOLMIN))
        Else
          SALE = (0.0)
        End If
      End If
    End If
    Return SALE
  End Function
#End Region

#Region "PROCESO ITERACIÓN HARDY CROSS"

  ''' <summary>
  ''' Fills CONEX with each node's active gravity conductions, then groups them into networks in
  ''' REDGRAV by seeding SEMILLA from every conduction not yet visited.
  ''' </summary>
  Private Sub BUSGRAV(ByRef CONEX(,) As Integer, ByRef REDGRAV(,) As Integer)
    ' rastrea aguas abajo las conducciones activas gravitacionales desde cada equipo
    Dim IC As Integer, ICC1 As Integer
    Dim ARC As Integer, j1 As Integer
    Dim ARCO As clsGrafoEleArco, NNUDO As Integer
    Dim TAMACO As Integer, TONO As Integer
    Dim TAM As Integer
    Dim VISTO() As Boolean

    NNUDO = _miGrafo.ListaNodos.Count - 1

    TAMACO = _miGrafo.ListaArcos.Count
    ' VISTO is shared across all seeds, so a conduction already marked, here or by SEMILLA, never
    ' starts a network of its own, and its REDGRAV row keeps whatever it held before.
    ReDim VISTO(TAMACO)
    ' BUSCAMOS LAS CONDUCCIONES ACTIVAS GRAVITACIONALES QUE ENTRAN Y SALEN DE CADA NODO
    For IC = 1 To NNUDO
      TONO = 0
      For ICC1 = 1 To CONNUEN(IC, 0)
        ARC = CONNUEN(IC, ICC1)
        ARCO = _miGrafo.OrdenArco(ARC)
        If ARCO.TipoArco = funGrafos.TipoArcos.Conduccion And ARCO.Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.GRAVEDAD And ARCO.bActivo Then
          ' ES UNA CONDUCCION GRAVITACIONAL AGUAS ARRIBA DEL EQUIPO
          TONO = TONO + 1
          ' Upstream gravity conductions fill CONEX(IC, 1..) first and downstream ones follow
          ' after them; the total is stored in column 0.
          CONEX(IC, TONO) = ARC
        End If
      Next ICC1
      For j1 = 1 To CONNUSA(IC, 0)
        ARC = CONNUSA(IC, j1)
        ARCO = _miGrafo.OrdenArco(ARC)
        If ARCO.TipoArco = funGrafos.TipoArcos.Conduccion And ARCO.Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.GRAVEDAD And ARCO.bActivo Then
          ' ES UNA CONDUCCION GRAVITACIONAL AGUAS ABAJO DEL EQUIPO
          TONO = TONO + 1
          CONEX(IC, TONO) = ARC
        End If

      Next j1
      CONEX(IC, 0) = TONO
    Next IC
    ' AHORA RASTREAMOS DESDE CADA CONDUCCIÓN EL CONJUNTO DE CONDUCCIONES GRAVITACIONALES
    ' que CONECTA AGUAS ABAJO desde su NODO FINAL
    For IC = 1 To TAMACO
      ' VISTO(ARC) = CHECABLE DE HABER RECORRIDO YA LA CONDUCCIÓN ARC
      ARC = IC
      ARCO = _miGrafo.OrdenArco(ARC)
      If ARCO.TipoArco = funGrafos.TipoArcos.Conduccion And ARCO.Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.GRAVEDAD And ARCO.bActivo And Not VISTO(ARC) Then
        VISTO(ARC) = True
        TAM = 1
        ' Row IC of REDGRAV starts with the conduction itself; the count left in TAM after SEMILLA
        ' goes into column 0.
        REDGRAV(IC, TAM) = ARC
        SEMILLA(ARC, ARC, CONEX, VISTO, REDGRAV, TAM)
        REDGRAV(IC, 0) = TAM
      End If
    Next IC
  End Sub

  '**************** CÁLCULO DEL ERROR **************
  Private Function CALERR(ByVal AUX() As Single) As Single
    ' CALCULA EL ERROR
    Dim I As Integer, NNUDO As Integer
    ' Euclidean norm of AUX(1..upper bound), with index 0 skipped; for example, AUX = {x, 3, 4}
    ' gives 5.
    NNUDO = AUX.GetUpperBound(0)
    CALERR = 0.0#
    For I = 1 To NNUDO
      CALERR += CSng(AUX(I) ^ 2.0#)
    Next I
    CALERR = CALERR ^ 0.5
  End Function

  ''' <summary>
  ''' Computes the flow balance at each free node. Each arc's flow QQ is signed by head: it counts
  ''' as leaving the node whose head is higher. For example, an arc from a (head 100) to b (head 90)
  ''' with QQ = 5 adds -5 at a and +5 at b; with the heads swapped, the signs swap too.
  ''' </summary>
  Private Function CALFUN(ByVal NNUDG As Integer, ByVal NCONUD() As Integer, ByVal CONUD(,) As Integer, _
                 ByVal COTHG() As Single, ByVal CONG(,) As Integer, ByVal QQ() As Single) As Single()
    ' CALCULA LAS FUNCIONES EN LOS NUDOS NO FIJOS

    Dim F() As Single
    Dim INUDO As Integer
    Dim IC As Integer, ARC As Integer
    Dim SENU As Single
    ReDim F(NNUDG)

    For INUDO = 1 To NNUDG
      F(INUDO) = 0.0#
      For IC = 1 To NCONUD(INUDO)
        SENU = 1.0#
        ARC = CONUD(INUDO, IC)
        If COTHG(CONG(ARC, 1)) < COTHG(CONG(ARC, 2)) Then SENU = -SENU
        ' CONUD(INUDO, 0) is the node's position in NUDOSG, which is the same numbering CONG uses
        ' for arc ends.
        If CONUD(INUDO, 0) = CONG(ARC, 1) Then
          F(INUDO) = F(INUDO) - QQ(ARC) * SENU
        Else
          F(INUDO) = F(INUDO) + QQ(ARC) * SENU
        End If
      Next IC
    Next INUDO
    Return F
  End Function

  ''' <summary>
  ''' Marks Nodo and Valvula entries as free nodes, records each free node's NUDOSG position in
  ''' CONUD(J, 0), and lists in CONUD(J, 1..) every conduction touching it, with the count in
  ''' NCONUD.
  ''' </summary>
  Private Sub CALINI(ByVal NCONG As Integer, ByVal NUDOSG() As Integer, ByVal NNUDG As Integer, ByVal CONG(,) As Integer, _
    ByRef CONUD(,) As Integer, ByRef NCONUD() As Integer, ByRef TIPNUDG() As Boolean)
    ' determina TIPNUDG(), NCONUD() y CONUD()

    Dim I As Integer, J As Integer, K As Integer
    Dim NUDN As Integer
    Dim eleNodo As clsGrafoEleNodo

    NUDN = NUDOSG.GetUpperBound(0)

    J = 1
    ReDim CONUD(NNUDG, NCONG)
    ReDim TIPNUDG(NUDN)
    For I = 1 To NUDN
      ' Los nudos y las válvulas son nudos no fijos
      eleNodo = _miGrafo.OrdenNodo(NUDOSG(I))
      ' TIPNUDG is indexed by position in NUDOSG, not by node order. NNUDG must be at least the
      ' number of free nodes, or the write to CONUD(J, 0) leaves the array bounds.
      TIPNUDG(I) = eleNodo.TipoNodo = funGrafos.TipoNodos.Nodo Or eleNodo.TipoNodo = funGrafos.TipoNodos.Valvula
      If TIPNUDG(I) Then
        CONUD(J, 0) = I
        J = J + 1
      End If
    Next I

    ' HACEMOS LISTADO DE CONDUCCIONES QUE INCIDEN EN LOS NUDOS

    ReDim NCONUD(NNUDG)
    For I = 1 To NNUDG
      ' K ES LA VARIABLE DE CONMUTACIÓN
      K = 1
      For J = 1 To NCONG
        ' An arc is listed when either end, CONG(J, 1) or CONG(J, 2), is this node; K is the next
        ' free column.
        If CONG(J, 1) = CONUD(I, 0) Or CONG(J, 2) = CONUD(I, 0) Then
          CONUD(I, K) = J
          K = K + 1
        End If
      Next
      NCONUD(I) = K - 1
    Next I
  End Sub

  ''' <summary>
  ''' Builds the symmetric Jacobian of the nodal flow balance with respect to free-node heads; every
  ''' entry comes from DERQQ evaluated at the arc's current head difference.
  ''' </summary>
  Private Sub CALJAC(ByVal NNUDG As Integer, ByVal MATNUD(,) As Integer, _
    ByVal COTHG() As Single, ByVal CONG(,) As Integer, ByVal NCONUD() As Integer, _
    ByVal CONUD(,) As Integer, ByVal NARCQQ(,) As Integer, ByVal TIPNUDG() As Boolean, _
    ByRef A(,) As Single)
    ' calcula el JACOBIANO: derivadas parciales del caudal respecto a las cotas
    Dim I As Integer, J As Integer, K As Integer, ARC As Integer
    Dim DQ As Single, H1 As Single, H2 As Single, DH As Single

    ' One extra column beyond NNUDG is allocated and left at zero here.
    ReDim A(NNUDG, NNUDG + 1)
    For I = 1 To NNUDG
      For J = I To NNUDG
        A(I, J) = 0.0#
        If I <> J Then
          If MATNUD(I, J) Then
            K = MATNUD(I, J)
            H1 = COTHG(CONG(K, 1))
            H2 = COTHG(CONG(K, 2))
            DH = H1 - H2
            DQ = DERQQ(K, DH, CONG, NARCQQ, TIPNUDG)
            A(I, J) = DQ
          End If
          A(J, I) = A(I, J)
        Else
          ' The diagonal is minus the sum of the derivatives of every conduction incident to the
          ' node.
          For K = 1 To NCONUD(I)
            ARC = CONUD(I, K)
            H1 = COTHG(CONG(ARC, 1))
            H2 = COTHG(CONG(ARC, 2))
            DH = H1 - H2
            DQ = DERQQ(ARC, DH, CONG, NARCQQ, TIPNUDG)
            A(I, J) = A(I, J) + DQ
          Next K
          A(I, J) = -A(I, J)
        End If
      Next J
    Next I

  End Sub

  ''' <summary>
  ''' A zero head difference returns the small positive flow 0.001 without calling either solver;
  ''' otherwise CFIC 1 or 2 selects OPTQQ and any other value selects OPTQQ2.
  ''' </summary>
  Private Function CALQQ(ByVal CONDUC As Integer, ByRef HGEO As Single, ByVal KVEL As Boolean, ByVal NARCQQ(,) As Integer) As Single
    ' calcula el caudal de una conduccion en funcion de las perdidas de altura
    If HGEO = 0.0# Then
      CALQQ = 0.001
    ElseIf CFIC = 1 Or CFIC = 2 Then
      CALQQ = OPTQQ(CONDUC, HGEO, KVEL, NARCQQ)
    Else
      CALQQ = OPTQQ2(CONDUC, HGEO, KVEL, NARCQQ)
    End If
  End Function

  ''' <summary>
  ''' Gives dQ/dh for one conduction, either numerically through CALQQ or in closed form from a
  ''' Darcy-Weisbach resistance summed over its equivalent arcs in NARCQQ.
  ''' </summary>
  Private Function DERQQ(ByVal CONDUC As Integer, ByVal HGEO As Single, ByVal CONG(,) As Integer, _
                      ByVal NARCQQ(,) As Integer, ByVal TIPNUDG() As Boolean) As Single

    ' Calcula la derivada del caudal respecto a la perdida de altura geometrica en un arco.
    ' CONDUC=NÚMERO DE CONDUCTO...NARCQQ=ARRAY DE ARCOS EQUIVALENTES A UN ARCO

    Dim KVEL As Boolean = False
    Dim DIFE As Single, QC1 As Single, QC2 As Single
    Dim D As Double, LONGITUD As Double, RUGOSI As Double, FRIC As Double
    Dim SUMA As Double, RESIS As Double, SINGULAR As Double
    Dim eleArco As clsGrafoEleArco, fila() As DataRow
    Dim CAUDAL As Single
    Dim i As Integer

    ' KVEL adds the singular (velocity) term only when the arc's end node is not free and the head
    ' difference is positive.
    If Not TIPNUDG(CONG(CONDUC, 2)) And HGEO > 0 Then
      KVEL = True
    End If

    ' Secant slope between h and h/1.1; the denominator 1.1·(h/1.1) - h/1.1 equals h - h/1.1. For
    ' example, h = 11 compares CALQQ at 11 and at 10 over a span of 1.
    If CFIC = 1 Or CFIC = 2 Then
      DIFE = 1.1
      QC1 = CALQQ(CONDUC, HGEO, KVEL, NARCQQ)
      HGEO = HGEO / DIFE
      QC2 = CALQQ(CONDUC, HGEO, KVEL, NARCQQ)

      If HGEO = 0 Then
        DERQQ = 0
      Else
        DERQQ = (QC1 - QC2) / (DIFE * HGEO - HGEO)
      End If
    Else
      ' DARCY WEISBACH
      HGEO = Math.Abs(HGEO)
      SUMA = 0.0#
      For i = 1 To NARCQQ(CONDUC, 0)
        eleArco = _miGrafo.OrdenArco(NARCQQ(CONDUC, i))
        LONGITUD = eleArco.Variable(CONDPOS.Longitud) + eleArco.Variable(CONDPOS.Long_Equival)
        D = eleArco.Variable(CONDPOS.Diametro)
        ' Roughness is column 1 of the matching material row, or 0.0001 when none is found; single
        ' quotes are doubled so the Select filter stays well formed.
        fila = miTablaMaterial.Select("codigo = '" & Replace(eleArco.sMaterial, "'", "''") & "'")
        RUGOSI = If(fila.Count > 0, CSng(fila(0)(1)), 0.0001F)
        D = D / 1000.0#
        FRIC = FUNFRIC3(RUGOSI, D)
        SUMA = SUMA + 0.08262686 * FRIC * LONGITUD / D ^ 5
      Next i
      RESIS = SUMA
      If KVEL Then
        ' Uses the D left over from the last equivalent arc processed in the loop.
        SINGULAR = 0.08262686 / D ^ 4
        RESIS = RESIS + SINGULAR
      End If
      ' 12960000 is 3600², which rescales the resistance so that flows are in per-hour units.
      RESIS = RESIS / 12960000.0#
      CAUDAL = CSng((HGEO / RESIS) ^ 0.5)
      ' From h = R·Q², Q = (h/R)^0.5 and dQ/dh = 1/(2·Q·R); for example, h = 4 and R = 1 give Q =
      ' 2 and a derivative of 0.25.
      DERQQ = CSng(1.0# / (2.0F * CAUDAL * RESIS))
    End If

  End Function

  ''' <summary>
  ''' Fills in unset heads of free nodes from the conductions ending at them, in node order, so a
  ''' node estimated earlier can feed a later one.
  ''' </summary>
  Private Sub ESTIM(ByVal NNUDG As Integer, ByVal NCONG As Integer, ByVal CONUD(,) As Integer, ByVal NCONUD() As Integer, _
                ByVal CONG(,) As Integer, ByRef COTHG() As Single)

    ' ESTIMACION DE COTAS EN NUDOS NO FIJOS

    Dim INUDO As Integer, IC As Integer
    Dim ARC As Integer, HMIN As Single

    For INUDO = 1 To NNUDG
      ' -9999, or anything below -9000, marks an unset head.
      If COTHG(CONUD(INUDO, 0)) = -9999 OrElse COTHG(CONUD(INUDO, 0)) < -9000 Then
        HMIN = 10000.0#
        For IC = 1 To NCONG
          ' A candidate replaces HMIN only if its upstream head's magnitude is below the current
          ' HMIN; for example, upstream heads 120 and then 95 give 119.9 and then 94.9.
          If CONUD(INUDO, 0) = CONG(IC, 2) AndAlso HMIN > Math.Abs(COTHG(CONG(IC, 1))) Then
            ARC = IC
            HMIN = COTHG(CONG(ARC, 1)) - 0.1F
          End If
        Next IC
        ' If no conduction ends at the node, HMIN stays at 10000 and that value is written.
        COTHG(CONUD(INUDO, 0)) = HMIN
      End If
    Next INUDO
  End Sub
#End Region

#Region "ELEMENTOS QUE FLUYEN POR GRAVEDAD"
  ''' <summary>
  ''' For each conduction it takes the imposed or gravity flow, computes head difference, velocity,
  ''' losses through FUNHP and the resulting manometric height, and the velocity-limit flows.
  ''' </summary>
  Private Sub fAltuPerCarga(ByVal NCON As Integer, ByVal QGRAV() As Single, _
            ByVal ALMENCON() As Single, ByVal ALMSACON() As Single, _
            ByVal COTA() As Single, ByRef ALTGEO() As Single, ByRef QEXTCON(,) As Single, _
            ByRef VELE() As Single, ByRef PCE() As Single, ByRef ALTMAN() As Single)
    ' RUTINA PARA OBTENER LAS COTAS DINÁMICAS EN LAS CONDUCCIONES
    ' PARÁMETROS:
    '  NCON: NUMERO DE CONDUCCIONES
    ' QGRAV: ARRAY DE CAUDALES QUE FLUYEN POR GRAVEDAD
    ' ALTGEO: ARRAY QUE NOS RETORNA LA ALTURA GEOMÉTRICA DE LA CONDUCCIÓN,
    '         ES DECIR, LA DIFERENCIA DE COTAS ENTRE EL FINAL
    '         DE LA CONDUCCIÓN Y EL INICIO.
    ' QEXTCON: NOS RETORNA LOS CAUDALES PARA VELOCIDADES DE 0,3 Y 2,5
    ' VELE: NOS DEVUELVE LA VELOCIDAD EN CADA ELEMENTO
    ' PCE: AQUÍ NOS DEVUELVE LA ALTURA DE PERDIDAS DE CARGA DE CADA ELEMENTO
    ' ALTMAN: ALTURA MANOMÉTRICA RESULTANTE
    Dim hGeo As Single, temp2 As Single
    Dim nodoI As Integer, nodoF As Integer
    Dim ARCO As clsGrafoEleArco
    Dim caudal As Single, RUGOSI As Double, DIAMETRO As Double
    Dim LONGITUDTOTAL As Double, eleNodoInicial As clsGrafoEleNodo
    Dim elemFinal As clsGrafoEleNodo
    Dim dtFiltro() As DataRow
    Dim IE As Integer

    For IE = 1 To NCON
      ARCO = _miGrafo.buscaPorIndex(funGrafos.TipoArcos.Conduccion, IE)

      ' Entrada is the end node and Salida the start node as meteArco stored them, so
      ' eleNodoInicial holds the end node and elemFinal the start node.
      nodoF = CONARCO(ARCO.Orden, SAENT.Entrada)
      eleNodoInicial = _miGrafo.OrdenNodo(nodoF)
      nodoI = CONARCO(ARCO.Orden, SAENT.Salida)
      elemFinal = _miGrafo.OrdenNodo(nodoI)

      If ARCO.Variable(CONDPOS.Qimpo) = -9999 Then
        caudal = QGRAV(IE)
      Else
        caudal = ARCO.Variable(CONDPOS.Qimpo)
      End If

      ALTGEO(IE) = COTA(nodoF) - COTA(nodoI)

      ' For example, diameter 100 gives 0.3·100²/353.678 ≈ 8.48 for the low limit and
      ' 2.5·100²/353.678 ≈ 70.7 for the high one.
      QEXTCON(QREFCONDU.MinimoVelo, IE) = FUNCAU(0.3, ARCO.Variable(CONDPOS.Diametro))
      QEXTCON(QREFCONDU.MaximoVelo, IE) = FUNCAU(2.5, ARCO.Variable(CONDPOS.Diametro))

      ' Pasamos el caudal de m³/hora a m³/seg
      hGeo = caudal / 3600.0F

      'Calculamos las pérdidas de carga para cada conducción
      LONGITUDTOTAL = ARCO.Variable(CONDPOS.Longitud) + ARCO.Variable(CONDPOS.Long_Equival)
      DIAMETRO = ARCO.Variable(CONDPOS.Diametro) / 1000.0F
      'Coeficiente de rugosidad
      dtFiltro = miTablaMaterial.Select("codigo = '" & Replace(ARCO.sMaterial, "'", "''") & "'")
      RUGOSI = If(dtFiltro.Count > 0, CSng(dtFiltro(0)(1)), 0.0001F)

      ' hGeo holds the flow in per-second units at this point; velocity uses its absolute value,
      ' so 0.01 with DIAMETRO 0.1 gives about 1.27.
      VELE(IE) = 1.273239545 * Math.Abs(hGeo) / DIAMETRO ^ 2
      PCE(IE) = FUNHP(hGeo, DIAMETRO, LONGITUDTOTAL, RUGOSI)
      ' Arrays are reference types, so this swap on the ByVal ALMENCON and ALMSACON changes the
      ' caller's arrays, and a reversed flow measures ALTMAN from the other end.
      If hGeo < 0 Then
        temp2 = ALMENCON(IE)
        ALMENCON(IE) = ALMSACON(IE)
        ALMSACON(IE) = temp2
      End If
      ALTMAN(IE) = ALMENCON(IE) - ALMSACON(IE) - PCE(IE)
    Next IE

  End Sub
#End Region 'ELEMENTOS QUE FLUYEN POR GRAVEDAD

#End Region

#Region "ERROR"

  ''' <summary>
  ''' Flow from velocity X and diameter Y; it grows with the square of Y.
  ''' </summary>
  Friend Function FUNCAU(ByVal X As Double, ByVal Y As Double) As Double

    Return X * Y ^ 2 / 353.678

  End Function

  ''' <summary>
  ''' Friction factor by regime of Reynolds number X: 64/X below 2000, so X = 1000 gives 0.064; a
  ''' transitional formula from 2000 up to 4000; and the explicit turbulent formula at 4000 and
  ''' above, which uses Y over 3.7·Z.
  ''' </summary>
  Private Function _FUNFRIC(ByVal X As Double, _
                        ByVal Y As Double, ByVal Z As Double) As Double

    ' REYNOLDS
    If X < 2000 Then _FUNFRIC = 64.0# / X
    If X >= 2000 And X < 4000 Then
      _FUNFRIC = (0.001375 * (1.0# + (200.0# * Y + 10000000.0# / X) ^ 0.3333))
    End If
    ' COLEBROOK Y WHITE
    If X >= 4000 Then
      ' Multiplying by 0.4342945 turns the natural log into a base-10 log.
      _FUNFRIC = 0.25 / (Math.Log((Y / (3.7 * Z)) + (5.74 / X ^ 0.9)) * 0.4342945) ^ 2

    End If

  End Function

  ''' <summary>
  ''' The same turbulent expression as _FUNFRIC, applied without the Reynolds check, so it is used
  ''' even when X is below 4000.
  ''' </summary>
  Public Function FUNFRIC2(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Double

    ' COLEBROOK Y WHITE
    FUNFRIC2 = 0.25 / (Math.Log((Y / (3.7 * Z)) + (5.74 / X ^ 0.9)) * 0.4342945) ^ 2

  End Function

#End Region

End Module
