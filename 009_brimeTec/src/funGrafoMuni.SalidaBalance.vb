' Builds the daily and monthly water-balance report tables for each represented node of _miGrafo
' and adds them to misTablas. For each time step it also builds a combined table of the
' represented inflow and evaporation nodes. Per-arc values come from PasoDia (arc order by day)
' and PasoMes (arc order by month). Each node's incoming and outgoing arcs come from CONNUEN and
' CONNUSA, and CONARCO gives the node at an arc end. The daily pass must run first: it flags
' inflow and evaporation nodes in susNodos for the combined table and starts the table ID counter
' that the monthly pass continues. Both passes write totals onto the nodes and link eseGrafo
' elements to table IDs, and the monthly pass writes last.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports funGene

Imports funTrasero.funDeclara
Imports brimeTec.funGrafos

Imports funGene.eventos

Partial Public Module funGrafoMuni



#Region "Elaboración de informes / Salida_1"


    ''' <summary>
    ''' Tables reach misTablas in a fixed order: daily node tables, the daily combined table,
    ''' monthly node tables, then the monthly combined table. The monthly combined table carries an
    ''' ID reserved before the monthly node tables. eseGrafo is used in two ways: its elements label
    ''' the columns of arcs that touch a non-represented node, and buscaPorIndex links each node to
    ''' the layer element that stores its table ID. The single Return statement yields True, so no
    ''' path returns False.
    ''' </summary>
    Friend Function SALIDA_1(ByVal eseGrafo As clsCapaGrafo, ByRef misTablas As clsGrafoSalida, ByVal PasoDia As Double(,), ByVal PasoMes As Double(,)) As Boolean

        ' Holds the current node's Orden, which is the row used in CONNUEN and CONNUSA to find
        ' that node's arcs.
        Dim i As Integer

        Dim i_elem As Integer
        Dim i_nodo As Integer
        Dim i_coef As Integer
        Dim i_aviso As Integer

        Dim miArco As clsGrafoEleArco
        Dim miNodo As clsGrafoEleNodo
        Dim miPadre As clsGrafoEleNodo
        Dim deNodo As clsGrafoEleNodo
        Dim haciaNodo As clsGrafoEleNodo
        Dim haciaApadr As clsGrafoEleNodo

        Dim miFecha As Date
        Dim demanMes As Double

        Dim eseCampo As braraZo.clsCampoGrid
        Dim esaTabla As funGene.clsTabla
        Dim eseTabla As funGene.clsTabla
        Dim miFila As DataRow
        Dim miValor As Single
        Dim otroValor As Single
        Dim totSalidas As Single
        Dim miNombre As String
        ' Indexed by node Orden. True marks a represented inflow or evaporation node that needs a
        ' column in a combined table. Once the columns are built, each entry holds addCampo's
        ' result, so a node whose column was not added is skipped when rows are filled.
        Dim susNodos() As Boolean
        Dim iHasta As Integer

        Dim ultimo_aporta As Integer
        Dim ultimo_evapora As Integer
        Dim maxUltimo As Integer
        Dim totCol As Object

        ' Layer element number read from a virtual neighbour's arc tag; 1 is subtracted before
        ' indexing eseGrafo. It keeps the last value set in the column loops and is also passed to
        ' totalColu when the total rows are built.
        Dim elemFinActual As Integer

        ' NFORMATOS is the number of decimals passed to Math.Round for every cell value. N1 is the
        ' display format of data columns: two decimals in the daily tables and one in the monthly
        ' tables.
        Dim NFORMATOS As Integer = 3
        Dim N1 As String = "#0.00"
        ' Running table ID counter shared by both passes. It grows only when a table is added, so
        ' monthly IDs continue after the daily ones instead of restarting at 1.
        Dim RECORDARNODOS As Integer
        Dim miAcumulado As Single
        ' Running stored volume of a storage node. It is reset from the node's initial volume when
        ' the ALMACEN column is created, and then carried from row to row.
        Dim volIniEmbal As Double
        Dim conSatisf As Double

        Dim numiTabla As Integer


        Dim nmbrTabla As String
        Dim textoTabla As String

        ' susNodos must be indexable by the Orden of every inflow and evaporation node, so it is
        ' sized from the larger of the two highest orders. If both are 3 and 7, ReDim gives
        ' indices 0 to 7.
        ultimo_aporta = _miGrafo.ultimoOrdenSegunTipo(TipoNodos.Aportacion)
        ultimo_evapora = _miGrafo.ultimoOrdenSegunTipo(TipoNodos.Evaporacion)
        maxUltimo = fMax(ultimo_aporta, ultimo_evapora)
        ReDim susNodos(maxUltimo)

        NFORMATOS = 3
        N1 = "#0.00"
        ' One row per day of a 365-day year. The date loop below skips 29 February so that the 365
        ' rows never include it.
        numiTabla = 365
        RECORDARNODOS = 0

        ' Nodes are visited in the order that OrdenNodo maps positions to nodes. Only nodes
        ' flagged bSeRepresenta get a balance table; the others only appear as labels of arcs.
        For i_nodo = 0 To _miGrafo.ListaNodos.Count - 1
            miNodo = _miGrafo.OrdenNodo(i_nodo)
            If miNodo.bSeRepresenta Then
                i = miNodo.Orden

                ' The _D suffix keeps each node's daily table name apart from its monthly table,
                ' which uses _M.
                nmbrTabla = miNodo.Nombre & "_D"
                textoTabla = "Balance diario de " & miNodo.Texto
                esaTabla = New funGene.clsTabla(New DataTable(nmbrTabla), 1)
                With esaTabla
                    .Titulo = textoTabla
                    .Contenido = miNodo
                End With
                With esaTabla
                    ' The Tag carries the time-axis settings of the table: miTipo "4" with cubic
                    ' metres here, against miTipo "3" with an explicit monthly treatment and an
                    ' MM/yyyy date format in the monthly pass.
                    .Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "4", .misUnidades = "m3"}
                End With

                ' The row number and the date string are the first two columns. The combined
                ' tables depend on this when they write node values by position starting at index
                ' 2.
                eseCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11)
                With eseCampo
                    .PermiteNulo = True
                    .Titulo = ""
                    .Alineacion = HorizontalAlignment.Right
                    .Ancho = 30
                End With
                esaTabla.addCampo(eseCampo)
                eseCampo = Nothing
                eseCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7)
                With eseCampo
                    .PermiteNulo = True
                    .ParaEjeTemporal = True
                    .Alineacion = HorizontalAlignment.Center
                    .Ancho = 75
                End With
                esaTabla.addCampo(eseCampo)
                eseCampo = Nothing

                'ENTRADAS
                If CONNUEN(i, 0) > 0 Then
                    For i_elem = 1 To CONNUEN(i, 0)
                        miArco = _miGrafo.OrdenArco(CONNUEN(i, i_elem))
                        miNombre = miArco.Nombre
                        haciaNodo = _miGrafo.OrdenNodo(CONARCO(miArco.Orden, SAENT.Salida))
                        deNodo = Nothing
                        ' A neighbour that is not represented has no table of its own. The column
                        ' title is then built from a layer element or node stored in its Tag. When
                        ' no such Tag applies, deNodo stays Nothing and the neighbour itself is
                        ' used.
                        If Not haciaNodo.bSeRepresenta Then
                            'el arco de salida del nodo virtual y sus coeficientes
                            If TypeOf haciaNodo.Tag Is clsGrafoEleArco Then
                                ' Only an arc tag whose Variable(0) equals 1 is followed. Inflows
                                ' take the arc's ElementoInicial and outflows its ElementoFinal,
                                ' each minus 1, as the index into eseGrafo.
                                If CType(haciaNodo.Tag, clsGrafoEleArco).Variable(0) = 1 Then
                                    elemFinActual = CType(haciaNodo.Tag, clsGrafoEleArco).ElementoInicial
                                    deNodo = eseGrafo.Item(elemFinActual - 1)
                                End If
                            ElseIf TypeOf haciaNodo.Tag Is clsGrafoEleNodo Then
                                deNodo = haciaNodo.Tag
                            End If
                        End If

                        eseCampo = New braraZo.clsCampoGrid(miNombre, "System.Single", 19)
                        eseCampo.SeSuma = True
                        eseCampo.TipoTotalizacion = 1
                        eseCampo.ParaDatos = True
                        With eseCampo
                            .MiFormato = N1
                            ' The alias copies the title, so both show the same LETRERO label for
                            ' the arc and its chosen end node.
                            If deNodo Is Nothing Then .Titulo = LETRERO(_miGrafo, miArco, haciaNodo) Else .Titulo = LETRERO(_miGrafo, miArco, deNodo)
                            eseCampo.MiAlias = .Titulo
                            .Alineacion = HorizontalAlignment.Right
                            .AutoSize = 1
                            ' Columns of obligatory-conduction arcs are marked hideable. The total
                            ' row then hides any such column whose total is zero.
                            .Ocultable = miArco.TipoArco = TipoArcos.Conduccion_obligatoria
                            .Contenido = haciaNodo
                        End With
                        esaTabla.addCampo(eseCampo)
                        eseCampo = Nothing
                    Next i_elem
                End If
                ' TOTAL_E receives the sum of this node's inflow columns for each row. It is added
                ' even when the node has no inflows, so every table has it.
                eseCampo = New braraZo.clsCampoGrid("TOTAL_E", "System.Single", 19)
                eseCampo.SeSuma = True
                eseCampo.ParaDatos = True
                With eseCampo
                    .MiFormato = N1
                    eseCampo.TipoTotalizacion = 1
                    .Titulo = "TOTAL|ENTRADAS"
                    .Alineacion = HorizontalAlignment.Right
                    .Resaltado = True
                End With
                esaTabla.addCampo(eseCampo)
                eseCampo = Nothing

                ' A narrow blank column of width 2 that visually separates the inflow block from
                ' the outflow block.
                eseCampo = New braraZo.clsCampoGrid("SEPARADOR_1", "System.Exception", 7)
                With eseCampo
                    .PermiteNulo = True
                    .Titulo = ""
                    .Ancho = 2
                End With
                esaTabla.addCampo(eseCampo)
                eseCampo = Nothing

                'SALIDAS
                If CONNUSA(i, 0) > 0 Then
                    For i_elem = 1 To CONNUSA(i, 0)
                        miArco = _miGrafo.OrdenArco(CONNUSA(i, i_elem))
                        miNombre = miArco.Nombre
                        haciaApadr = _miGrafo.OrdenNodo(CONARCO(miArco.Orden, SAENT.Entrada))
                        deNodo = Nothing
                        If Not haciaApadr.bSeRepresenta Then
                            'el arco de salida del nodo virtual y sus coeficientes
                            If TypeOf haciaApadr.Tag Is clsGrafoEleArco Then
                                If CType(haciaApadr.Tag, clsGrafoEleArco).Variable(0) = 1 Then
                                    elemFinActual = CType(haciaApadr.Tag, clsGrafoEleArco).ElementoFinal
                                    deNodo = eseGrafo.Item(elemFinActual - 1)
                                End If
                            ElseIf TypeOf haciaApadr.Tag Is clsGrafoEleNodo Then
                                deNodo = haciaApadr.Tag
                            End If
                        End If
                        eseCampo = New braraZo.clsCampoGrid(miNombre, "System.Single", 19)
                        eseCampo.SeSuma = True
                        eseCampo.TipoTotalizacion = 1
                        eseCampo.ParaDatos = True
                        With eseCampo
                            .MiFormato = N1
                            If deNodo Is Nothing Then .Titulo = LETRERO(_miGrafo, miArco, haciaApadr) Else .Titulo = LETRERO(_miGrafo, miArco, deNodo)
                            eseCampo.MiAlias = .Titulo
                            .Alineacion = HorizontalAlignment.Right
                            .AutoSize = 1
                            .Ocultable = miArco.TipoArco = TipoArcos.Conduccion_obligatoria
                            .Contenido = haciaApadr
                        End With
                        esaTabla.addCampo(eseCampo)
                        eseCampo = Nothing
                    Next i_elem
                End If
                eseCampo = New braraZo.clsCampoGrid("TOTAL_S", "System.Single", 19)
                eseCampo.SeSuma = True
                eseCampo.TipoTotalizacion = 1
                eseCampo.ParaDatos = True
                With eseCampo
                    .MiFormato = N1
                    .Titulo = "TOTAL|SALIDAS"
                    .Alineacion = HorizontalAlignment.Right
                    ' Unlike TOTAL_E, TOTAL_S is hideable. For a node whose outflows total zero
                    ' over the period, the column is hidden by the total row.
                    .Ocultable = True
                    .Resaltado = True
                End With
                esaTabla.addCampo(eseCampo)
                eseCampo = Nothing

                'Ahora lo que varía un pelín es el almacen y la satisfacción de la demanda
                'el caudal circulante en el nodo y algunos parámetros interesantes
                If miNodo.TipoNodo = TipoNodos.Presa Or
                            miNodo.TipoNodo = TipoNodos.Acuifero Or
                            miNodo.TipoNodo = TipoNodos.Deposito Or
                            miNodo.TipoNodo = TipoNodos.Arqueta Or
                            miNodo.TipoNodo = TipoNodos.Humedal Or
                            miNodo.soyDemanda Then
                    eseCampo = New braraZo.clsCampoGrid("SEPARADOR_2", "System.Exception", 7)
                    With eseCampo
                        .PermiteNulo = True
                        .Titulo = ""
                        .Ancho = 2
                    End With
                    esaTabla.addCampo(eseCampo)
                    eseCampo = Nothing
                End If

                ' Storage types are tested before soyDemanda. A node that is both a storage type
                ' and a demand therefore gets only the ALMACEN column and no satisfaction column.
                If miNodo.TipoNodo = TipoNodos.Presa Or
                    miNodo.TipoNodo = TipoNodos.Acuifero Or
                    miNodo.TipoNodo = TipoNodos.Deposito Or
                    miNodo.TipoNodo = TipoNodos.Arqueta Or
                            miNodo.TipoNodo = TipoNodos.Humedal Then
                    eseCampo = New braraZo.clsCampoGrid("ALMACEN", "System.Single", 19)
                    eseCampo.PermiteNulo = True
                    eseCampo.TipoTotalizacion = 2
                    eseCampo.ParaDatos = True
                    With eseCampo
                        .MiFormato = N1
                        If miNodo.TipoNodo = TipoNodos.Presa Or
                            miNodo.TipoNodo = TipoNodos.Deposito Or
                            miNodo.TipoNodo = TipoNodos.Arqueta Then
                            ' The initial volume comes from Variable(2) for dams, tanks and
                            ' chambers. For an aquifer, VOLACU computes it from Variable(2),
                            ' Variable(4), Variable(5) and Variable(1). For a wetland it is 0. The
                            ' value is shown in the column title as "ALMACEN|Vol Inicial: "
                            ' followed by the number.
                            volIniEmbal = miNodo.Variable(2)
                        ElseIf miNodo.TipoNodo = TipoNodos.Acuifero Then
                            volIniEmbal = VOLACU(miNodo.Variable(2), miNodo.Variable(4), miNodo.Variable(5), miNodo.Variable(1))
                        Else
                            volIniEmbal = 0
                        End If
                        .Titulo = .Nombre & "|Vol Inicial: " & volIniEmbal.ToString
                        .Alineacion = HorizontalAlignment.Right
                        .AutoSize = 1
                        .Resaltado = True
                    End With
                    esaTabla.addCampo(eseCampo)
                    eseCampo = Nothing
                ElseIf miNodo.soyDemanda Then
                    ' DEMANDA is summed in the total row. C_SATIS holds the percentage of demand
                    ' met by the inflows, with totalisation type 2 instead of 1.
                    eseCampo = New braraZo.clsCampoGrid("DEMANDA", "System.Single", 19)
                    With eseCampo
                        .PermiteNulo = True
                        .SeSuma = True
                        eseCampo.TipoTotalizacion = 1
                        .ParaDatos = True
                        .MiFormato = N1
                        .Alineacion = HorizontalAlignment.Right
                        .Resaltado = False
                    End With
                    esaTabla.addCampo(eseCampo)
                    eseCampo = Nothing
                    eseCampo = New braraZo.clsCampoGrid("C_SATIS", "System.Int32", 11)
                    With eseCampo
                        .PermiteNulo = True
                        .SeSuma = True
                        eseCampo.TipoTotalizacion = 2
                        .Titulo = "GARANTIA|(%)"
                        .Alineacion = HorizontalAlignment.Right
                        .Resaltado = True
                    End With
                    esaTabla.addCampo(eseCampo)
                    eseCampo = Nothing
                End If

                ' Rows start at the graph's FechaInicio and advance one day per row.
                miFecha = _miGrafo.FechaInicio
                For i_aviso = 1 To numiTabla
                    miFila = esaTabla.nuevaFila(False)

                    miFila.Item(sCampo1) = i_aviso
                    miFila.Item(sCampo2) = Format(miFecha, "dd/MM/yyyy")

                    ' miValor accumulates the day's inflows and totSalidas its outflows. Both are
                    ' needed for the storage balance, and miValor also drives the satisfaction
                    ' percentage.
                    miValor = 0
                    'ENTRADAS
                    If CONNUEN(i, 0) > 0 Then
                        For i_elem = 1 To CONNUEN(i, 0)
                            miArco = _miGrafo.OrdenArco(CONNUEN(i, i_elem))
                            miNombre = miArco.Nombre
                            ' PasoDia is indexed by arc order and day number 1 to 365. Each value
                            ' is rounded to three decimals before it is stored and added, so
                            ' TOTAL_E is the sum of the rounded cells.
                            otroValor = Math.Round(PasoDia(CONNUEN(i, i_elem), i_aviso), NFORMATOS)
                            miFila.Item(miNombre) = otroValor
                            miValor = miValor + otroValor
                        Next i_elem
                    End If
                    miFila.Item("TOTAL_E") = miValor

                    totSalidas = 0
                    'SALIDAS
                    If CONNUSA(i, 0) > 0 Then
                        For i_elem = 1 To CONNUSA(i, 0)
                            miArco = _miGrafo.OrdenArco(CONNUSA(i, i_elem))
                            miNombre = miArco.Nombre
                            otroValor = Math.Round(PasoDia(CONNUSA(i, i_elem), i_aviso), NFORMATOS)
                            miFila.Item(miNombre) = otroValor
                            totSalidas = totSalidas + otroValor
                        Next i_elem
                    End If
                    miFila.Item("TOTAL_S") = totSalidas

                    'almacén y/o demanda satisfecha
                    If miNodo.TipoNodo = TipoNodos.Presa Or
                            miNodo.TipoNodo = TipoNodos.Acuifero Or
                            miNodo.TipoNodo = TipoNodos.Deposito Or
                            miNodo.TipoNodo = TipoNodos.Arqueta Or
                            miNodo.TipoNodo = TipoNodos.Humedal Then
                        ' The unclamped running balance carries to the next day, and only the
                        ' written cell is floored at 0. With an initial 100, inflow 20 and outflow
                        ' 150, the running value becomes -30 and the cell shows 0. A next day with
                        ' inflow 50 and no outflow shows 20, not 50.
                        volIniEmbal = miValor - totSalidas + volIniEmbal
                        miFila.Item("ALMACEN") = fMax(0, volIniEmbal)
                    ElseIf miNodo.soyDemanda Then
                        ' The demand is chosen by the calendar month of the row's date. VolMin and
                        ' VolMax are read with month minus 1 (0 to 11). aDemanMes is read with the
                        ' month itself (1 to 12) and converted with ToNumber.
                        iHasta = miFecha.Month
                        Select Case miNodo.TipoNodo
                            Case TipoNodos.Caudal_ecologico
                                demanMes = Math.Round(miNodo.VolMin(iHasta - 1), 6)
                            Case TipoNodos.Central_hidroelectrica
                                demanMes = Math.Round(miNodo.VolMax(iHasta - 1), 6)
                            Case Else
                                demanMes = miNodo.aDemanMes(iHasta).ToNumber
                        End Select
                        miFila.Item("DEMANDA") = demanMes
                        ' The satisfaction is inflow over demand as a rounded percentage. Inflow
                        ' 45 with demand 60 gives 75. With zero inflow the result is 0 when demand
                        ' is positive. With zero demand it is 100, whatever the inflow.
                        If miValor <> 0 And demanMes <> 0 Then
                            conSatisf = CSng(Math.Round(miValor * 100 / demanMes))
                        Else
                            conSatisf = If(demanMes > 0, 0, 100)
                        End If

                        ' Clamps to the range 0 to 100. Inflow 90 against demand 60 gives 150 and
                        ' is stored as 100, and a negative ratio is stored as 0.
                        conSatisf = fMax(0, fMin(conSatisf, 100))
                        miFila.Item("C_SATIS") = conSatisf
                    End If

                    esaTabla.addFila(miFila)

                    miFecha = DateAdd(DateInterval.Day, 1, miFecha)

                    ' In a leap year the day after 28 February lands on 29 February and is moved
                    ' on to 1 March. This keeps every row on a day that exists in a 365-day year.
                    If miFecha.Month = 2 AndAlso miFecha.Day = 29 Then miFecha = DateAdd(DateInterval.Day, 1, miFecha)
                    miFila = Nothing
                Next i_aviso

                'La fila de la cantidad total de agua que circula por el nodo
                miFila = esaTabla.nuevaFila(False)
                ' The extra row carries the word TOTAL in the date column and the column totals in
                ' the summed columns; the row-number cell is left empty.
                miFila.Item(sCampo2) = "TOTAL"
                ' Only columns flagged SeSuma get a total. That covers the arc columns, TOTAL_E,
                ' TOTAL_S, DEMANDA and C_SATIS, but not ALMACEN or the separators.
                For Each eseCampo In esaTabla.camposTabla(False)
                    If eseCampo.SeSuma Then
                        totCol = esaTabla.totalColu(eseCampo, False, elemFinActual)
                        If Not totCol Is Nothing Then
                            miValor = Math.Round(CSng(totCol), NFORMATOS)
                            miFila.Item(eseCampo.Nombre) = miValor
                            ' A hideable column is shown only when the absolute value of its
                            ' rounded total exceeds 0.000001. Arcs and totals with no flow over
                            ' the whole year are hidden this way.
                            If eseCampo.Ocultable Then eseCampo.Visible = Math.Abs(miValor) > 0.000001
                            ' The node keeps its inflow, outflow and demand totals in
                            ' VariableAux(1), VariableAux(2) and VariableAux(3). The monthly pass
                            ' later writes the same slots on the same node.
                            Select Case eseCampo.Nombre
                                Case "TOTAL_E"
                                    miNodo.VariableAux(1) = miValor
                                Case "TOTAL_S"
                                    miNodo.VariableAux(2) = miValor
                                Case "DEMANDA"
                                    miNodo.VariableAux(3) = miValor
                            End Select

                        End If
                    End If
                Next eseCampo
                esaTabla.addFila(miFila)
                miFila = Nothing
                esaTabla.HayFilaTotal = True

                ' Flags represented inflow and evaporation nodes so that they get a column in the
                ' combined daily table built after this loop.
                If miNodo.TipoNodo = TipoNodos.Aportacion Or miNodo.TipoNodo = TipoNodos.Evaporacion Then _
                    susNodos(miNodo.Orden) = True

                ' The table gets the next ID only when it is added. Inflow and evaporation node
                ' tables are added but made invisible, since their values also appear in the
                ' combined table.
                If esaTabla.camposTabla(False).Count > 0 Then
                    RECORDARNODOS += 1
                    esaTabla.ID = RECORDARNODOS
                    esaTabla.Visible = Not (miNodo.TipoNodo = TipoNodos.Aportacion) _
                            And Not (miNodo.TipoNodo = TipoNodos.Evaporacion)
                    misTablas.Add(esaTabla)
                End If

                ' The layer element that matches the node stores the table ID in aTablas(2), or 0
                ' when no table was added. The monthly pass writes the same slot, so the monthly
                ' ID is the one left there.
                miPadre = eseGrafo.buscaPorIndex(miNodo)
                If Not miPadre Is Nothing Then _
                    If esaTabla.camposTabla(False).Count > 0 Then _
                            miPadre.aTablas(2) = RECORDARNODOS Else _
                            miPadre.aTablas(2) = 0

                esaTabla = Nothing

            End If
        Next i_nodo

        ' The combined daily table is built only when the upper bound of susNodos is above 0. If
        ' both highest orders are 0, no combined table is produced.
        If UBound(susNodos) > 0 Then
            eseTabla = New funGene.clsTabla(New DataTable("Aportaciones_D"), 1)
            With eseTabla
                .Titulo = "Aportaciones diarias"
                .Contenido = Nothing
            End With
            With eseTabla
                .Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "4", .misUnidades = "m3"}
            End With

            ' As in the node tables, the row number and date occupy columns 0 and 1, which is why
            ' node values start at index 2.
            eseCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11)
            With eseCampo
                .PermiteNulo = True
                .Titulo = ""
                .Alineacion = HorizontalAlignment.Right
                .Ancho = 30
            End With
            eseTabla.addCampo(eseCampo)
            eseCampo = Nothing
            eseCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7)
            With eseCampo
                .PermiteNulo = True
                .ParaEjeTemporal = True
                .Alineacion = HorizontalAlignment.Center
                .Ancho = 75
            End With
            eseTabla.addCampo(eseCampo)
            eseCampo = Nothing
            ' Columns are created in ListaNodos order, and the row loop walks ListaNodos in the
            ' same order with the same tests. This keeps each node's value aligned with its
            ' positional column.
            For Each miNodo In _miGrafo.ListaNodos
                If miNodo.TipoNodo = TipoNodos.Aportacion Or _
                    miNodo.TipoNodo = TipoNodos.Evaporacion Then
                    If susNodos(miNodo.Orden) Then
                        miNombre = miNodo.Nombre
                        eseCampo = New braraZo.clsCampoGrid(miNombre, "System.Single", 19)
                        eseCampo.SeSuma = True
                        eseCampo.TipoTotalizacion = 1
                        eseCampo.ParaDatos = True
                        With eseCampo
                            .MiFormato = N1
                            .Titulo = miNodo.Texto & "|(m3)"
                            eseCampo.MiAlias = miNodo.Texto
                            .Alineacion = HorizontalAlignment.Right
                            .AutoSize = 1
                        End With
                        ' Storing addCampo's result means the row loop skips any node whose column
                        ' was not added. That keeps the position count from running past the real
                        ' columns.
                        susNodos(miNodo.Orden) = eseTabla.addCampo(eseCampo)
                        eseCampo = Nothing
                    End If
                End If
            Next miNodo
            eseCampo = New braraZo.clsCampoGrid("TOTAL", "System.Single", 19)
            eseCampo.SeSuma = True
            eseCampo.TipoTotalizacion = 1
            eseCampo.ParaDatos = True
            With eseCampo
                .MiFormato = N1
                .Titulo = "TOTAL|ENTRADAS"
                .Alineacion = HorizontalAlignment.Right
                .Resaltado = True
            End With
            eseTabla.addCampo(eseCampo)
            eseCampo = Nothing
            miFecha = _miGrafo.FechaInicio
            For i_aviso = 1 To numiTabla
                miFila = eseTabla.nuevaFila(False)
                miFila.Item(sCampo1) = i_aviso
                miFila.Item(sCampo2) = Format(miFecha, "dd/MM/yyyy")

                miValor = 0
                i_elem = 2 'porque las dos primeras son los de calle
                'ENTRADAS
                For Each miNodo In _miGrafo.ListaNodos
                    If miNodo.TipoNodo = TipoNodos.Aportacion Or _
                        miNodo.TipoNodo = TipoNodos.Evaporacion Then
                        ' i_elem advances only for nodes that got a column, so each node writes
                        ' into the column created for it.
                        If susNodos(miNodo.Orden) Then
                            i = miNodo.Orden
                            ' A node's series is read from its first outgoing arc, CONNUSA(i, 1),
                            ' for the given day.
                            otroValor = Math.Round(PasoDia(CONNUSA(i, 1), i_aviso), NFORMATOS)
                            ' A rounded value of -9999 is written as 0 and does not count toward
                            ' TOTAL.
                            If otroValor = -9999 Then
                                miAcumulado = 0
                            Else
                                miAcumulado = Math.Round(otroValor, NFORMATOS)
                            End If
                            ' Writes by column position rather than name. This relies on the
                            ' column order set when the columns were added.
                            miFila.Item(i_elem) = miAcumulado
                            miValor += miAcumulado
                            i_elem += 1
                        End If
                    End If
                Next miNodo
                miFila.Item("TOTAL") = miValor
                eseTabla.addFila(miFila)
                miFecha = DateAdd(DateInterval.Day, 1, miFecha)
                If miFecha.Month = 2 AndAlso miFecha.Day = 29 Then miFecha = DateAdd(DateInterval.Day, 1, miFecha)
                miFila = Nothing
            Next i_aviso

            ' The total row is computed the same way as in the node tables, but no totals are
            ' written back to any node.
            miFila = eseTabla.nuevaFila(False)
            miFila.Item(sCampo2) = "TOTAL"
            For Each eseCampo In eseTabla.camposTabla(False)
                If eseCampo.SeSuma Then
                    totCol = eseTabla.totalColu(eseCampo, False, elemFinActual)
                    If Not totCol Is Nothing Then
                        miValor = Math.Round(CSng(totCol), NFORMATOS)
                        miFila.Item(eseCampo.Nombre) = miValor
                        If eseCampo.Ocultable Then eseCampo.Visible = Math.Abs(miValor) > 0.000001
                    End If
                End If
            Next eseCampo
            eseTabla.addFila(miFila)
            miFila = Nothing
            eseTabla.HayFilaTotal = True

            ' All statements after Then belong to the single-line If, so the ID is taken and
            ' the table added only when it has columns.
            If eseTabla.camposTabla(False).Count > 0 Then RECORDARNODOS += 1 : eseTabla.ID = RECORDARNODOS : misTablas.Add(eseTabla)
            eseTabla = Nothing
        End If
        '--------------------------------------------------MENSUAL
        NFORMATOS = 3
        ' The monthly pass keeps three decimals for rounding but shows values with one decimal.
        N1 = "#0.0"
        ' One row per month of the simulated period. PasoMes must have at least NMESES time
        ' columns for each arc order.
        numiTabla = NMESES
        ' Reserves the next ID for the monthly combined table before the monthly node tables
        ' take theirs. With four daily node tables (IDs 1 to 4) and no daily combined table,
        ' the combined monthly table gets 5 and the monthly node tables start at 6.
        RECORDARNODOS += 1
        i_coef = RECORDARNODOS

        ' The same node traversal as the daily pass, rebuilding each represented node's table from
        ' the monthly series.
        For i_nodo = 0 To _miGrafo.ListaNodos.Count - 1
            miNodo = _miGrafo.OrdenNodo(i_nodo)
            If miNodo.bSeRepresenta Then
                i = miNodo.Orden

                nmbrTabla = miNodo.Nombre & "_M"
                textoTabla = "Balance mensual de " & miNodo.Texto
                esaTabla = New funGene.clsTabla(New DataTable(nmbrTabla), 1)
                With esaTabla
                    .Titulo = textoTabla
                    .Contenido = miNodo
                End With
                With esaTabla
                    ' The monthly Tag tells the consumer to treat the axis as monthly with a
                    ' one-month step and MM/yyyy dates.
                    .Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "3",
                                                          .misUnidades = "m3",
                                                          .TratamientoTemporal = Tratamiento_Temporal.Mensual,
                                                          .Intervalo = 1,
                                                          .FormatoFecha = "MM/yyyy"}
                End With
                eseCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11)
                With eseCampo
                    .PermiteNulo = True
                    .Titulo = ""
                    .Alineacion = HorizontalAlignment.Right
                    .Ancho = 30
                End With
                esaTabla.addCampo(eseCampo)
                eseCampo = Nothing
                eseCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7)
                With eseCampo
                    .PermiteNulo = True
                    .ParaEjeTemporal = True
                    .Alineacion = HorizontalAlignment.Center
                    ' The date column is narrower than in the daily tables because MM/yyyy is
                    ' shorter than dd/MM/yyyy.
                    .Ancho = 60
                End With
                esaTabla.addCampo(eseCampo)
                eseCampo = Nothing

                'ENTRADAS
                If CONNUEN(i, 0) > 0 Then
                    For i_elem = 1 To CONNUEN(i, 0)
                        miArco = _miGrafo.OrdenArco(CONNUEN(i, i_elem))
                        miNombre = miArco.Nombre
                        haciaNodo = _miGrafo.OrdenNodo(CONARCO(miArco.Orden, SAENT.Salida))
                        deNodo = Nothing
                        If Not haciaNodo.bSeRepresenta Then
                            'el arco de salida del nodo virtual y sus coeficientes
                            If TypeOf haciaNodo.Tag Is clsGrafoEleArco Then
                                If CType(haciaNodo.Tag, clsGrafoEleArco).Variable(0) = 1 Then
                                    elemFinActual = CType(haciaNodo.Tag, clsGrafoEleArco).ElementoInicial
                                    deNodo = eseGrafo.Item(elemFinActual - 1)
                                End If
                            ElseIf TypeOf haciaNodo.Tag Is clsGrafoEleNodo Then
                                deNodo = haciaNodo.Tag
                            End If
                        End If
                        eseCampo = New braraZo.clsCampoGrid(miNombre, "System.Single", 19)
                        eseCampo.SeSuma = True
                        eseCampo.TipoTotalizacion = 1
                        eseCampo.ParaDatos = True
                        With eseCampo
                            .MiFormato = N1
                            If deNodo Is Nothing Then .Titulo = LETRERO(_miGrafo, miArco, haciaNodo) Else .Titulo = LETRERO(_miGrafo, miArco, deNodo)
                            eseCampo.MiAlias = .Titulo
                            .Alineacion = HorizontalAlignment.Right
                            .AutoSize = 1
                            .Ocultable = miArco.TipoArco = TipoArcos.Conduccion_obligatoria
                            .Contenido = haciaNodo
                        End With
                        esaTabla.addCampo(eseCampo)
                        eseCampo = Nothing
                    Next i_elem
                End If
                eseCampo = New braraZo.clsCampoGrid("TOTAL_E", "System.Single", 19)
                eseCampo.SeSuma = True
                eseCampo.ParaDatos = True
                With eseCampo
                    .MiFormato = N1
                    eseCampo.TipoTotalizacion = 1
                    .Titulo = "TOTAL|ENTRADAS"
                    .Alineacion = HorizontalAlignment.Right
                    .Resaltado = True
                End With
                esaTabla.addCampo(eseCampo)
                eseCampo = Nothing

                eseCampo = New braraZo.clsCampoGrid("SEPARADOR_1", "System.Exception", 7)
                With eseCampo
                    .PermiteNulo = True
                    .Titulo = ""
                    .Ancho = 2
                End With
                esaTabla.addCampo(eseCampo)
                eseCampo = Nothing

                'SALIDAS
                If CONNUSA(i, 0) > 0 Then
                    For i_elem = 1 To CONNUSA(i, 0)
                        miArco = _miGrafo.OrdenArco(CONNUSA(i, i_elem))
                        miNombre = miArco.Nombre
                        haciaApadr = _miGrafo.OrdenNodo(CONARCO(miArco.Orden, SAENT.Entrada))
                        deNodo = Nothing
                        If Not haciaApadr.bSeRepresenta Then
                            'el arco de salida del nodo virtual y sus coeficientes
                            If TypeOf haciaApadr.Tag Is clsGrafoEleArco Then
                                If CType(haciaApadr.Tag, clsGrafoEleArco).Variable(0) = 1 Then
                                    elemFinActual = CType(haciaApadr.Tag, clsGrafoEleArco).ElementoFinal
                                    deNodo = eseGrafo.Item(elemFinActual - 1)
                                End If
                            ElseIf TypeOf haciaApadr.Tag Is clsGrafoEleNodo Then
                                deNodo = haciaApadr.Tag
                            End If
                        End If
                        eseCampo = New braraZo.clsCampoGrid(miNombre, "System.Single", 19)
                        eseCampo.SeSuma = True
                        eseCampo.TipoTotalizacion = 1
                        eseCampo.ParaDatos = True
                        With eseCampo
                            .MiFormato = N1
                            If deNodo Is Nothing Then .Titulo = LETRERO(_miGrafo, miArco, haciaApadr) Else .Titulo = LETRERO(_miGrafo, miArco, deNodo)
                            eseCampo.MiAlias = .Titulo
                            .Alineacion = HorizontalAlignment.Right
                            .AutoSize = 1
                            .Ocultable = miArco.TipoArco = TipoArcos.Conduccion_obligatoria
                            .Contenido = haciaApadr
                        End With
                        esaTabla.addCampo(eseCampo)
                        eseCampo = Nothing
                    Next i_elem
                End If
                eseCampo = New braraZo.clsCampoGrid("TOTAL_S", "System.Single", 19)
                eseCampo.SeSuma = True
                eseCampo.TipoTotalizacion = 1
                eseCampo.ParaDatos = True
                With eseCampo
                    .MiFormato = N1
                    .Titulo = "TOTAL|SALIDAS"
                    .Alineacion = HorizontalAlignment.Right
                    .Ocultable = True
                    .Resaltado = True
                End With
                esaTabla.addCampo(eseCampo)
                eseCampo = Nothing

                'Ahora lo que varía un pelín es el almacen y la satisfacción de la demanda
                'el caudal circulante en el nodo y algunos parámetros interesantes
                If miNodo.TipoNodo = TipoNodos.Presa Or
                            miNodo.TipoNodo = TipoNodos.Acuifero Or
                            miNodo.TipoNodo = TipoNodos.Deposito Or
                            miNodo.TipoNodo = TipoNodos.Arqueta Or
                            miNodo.TipoNodo = TipoNodos.Humedal Or
                            miNodo.soyDemanda Then
                    eseCampo = New braraZo.clsCampoGrid("SEPARADOR_2", "System.Exception", 7)
                    With eseCampo
                        .PermiteNulo = True
                        .Titulo = ""
                        .Ancho = 2
                    End With
                    esaTabla.addCampo(eseCampo)
                    eseCampo = Nothing
                End If

                If miNodo.TipoNodo = TipoNodos.Presa Or
                            miNodo.TipoNodo = TipoNodos.Acuifero Or
                            miNodo.TipoNodo = TipoNodos.Deposito Or
                            miNodo.TipoNodo = TipoNodos.Arqueta Or
                            miNodo.TipoNodo = TipoNodos.Humedal Then
                    eseCampo = New braraZo.clsCampoGrid("ALMACEN", "System.Single", 19)
                    eseCampo.PermiteNulo = True
                    eseCampo.TipoTotalizacion = 2
                    eseCampo.ParaDatos = True
                    With eseCampo
                        .MiFormato = N1
                        If miNodo.TipoNodo = TipoNodos.Presa Or
                            miNodo.TipoNodo = TipoNodos.Deposito Or
                            miNodo.TipoNodo = TipoNodos.Arqueta Then
                            ' The running storage restarts from the node's initial volume here.
                            ' The monthly balance therefore does not continue from the end of the
                            ' daily balance.
                            volIniEmbal = miNodo.Variable(2)
                        ElseIf miNodo.TipoNodo = TipoNodos.Acuifero Then
                            volIniEmbal = VOLACU(miNodo.Variable(2), miNodo.Variable(4), miNodo.Variable(5), miNodo.Variable(1))
                        Else
                            volIniEmbal = 0
                        End If
                        .Titulo = .Nombre & "|Vol Inicial: " & volIniEmbal.ToString
                        .Alineacion = HorizontalAlignment.Right
                        .AutoSize = 1
                        .Resaltado = True
                    End With
                    esaTabla.addCampo(eseCampo)
                    eseCampo = Nothing
                ElseIf miNodo.soyDemanda Then
                    eseCampo = New braraZo.clsCampoGrid("DEMANDA", "System.Single", 19)
                    With eseCampo
                        .PermiteNulo = True
                        .SeSuma = True
                        eseCampo.TipoTotalizacion = 1
                        .ParaDatos = True
                        .MiFormato = N1
                        .Alineacion = HorizontalAlignment.Right
                        .Resaltado = False
                    End With
                    esaTabla.addCampo(eseCampo)
                    eseCampo = Nothing
                    eseCampo = New braraZo.clsCampoGrid("C_SATIS", "System.Int32", 11)
                    With eseCampo
                        .PermiteNulo = True
                        .SeSuma = True
                        eseCampo.TipoTotalizacion = 2
                        .Titulo = "GARANTIA|(%)"
                        .Alineacion = HorizontalAlignment.Right
                        .Resaltado = True
                    End With
                    esaTabla.addCampo(eseCampo)
                    eseCampo = Nothing
                End If

                miFecha = _miGrafo.FechaInicio
                For i_aviso = 1 To numiTabla
                    miFila = esaTabla.nuevaFila(False)

                    miFila.Item(sCampo1) = i_aviso
                    ' Rows are labelled by month and year only. The starting day of FechaInicio is
                    ' kept internally by DateAdd but is not shown.
                    miFila.Item(sCampo2) = Format(miFecha, "MM/yyyy")

                    miValor = 0
                    'ENTRADAS
                    If CONNUEN(i, 0) > 0 Then
                        For i_elem = 1 To CONNUEN(i, 0)
                            miArco = _miGrafo.OrdenArco(CONNUEN(i, i_elem))
                            miNombre = miArco.Nombre
                            ' PasoMes is indexed by arc order and month number 1 to NMESES, with
                            ' the same three-decimal rounding as the daily pass.
                            otroValor = Math.Round(PasoMes(CONNUEN(i, i_elem), i_aviso), NFORMATOS)
                            miFila.Item(miNombre) = otroValor
                            miValor = miValor + otroValor
                        Next i_elem
                    End If
                    miFila.Item("TOTAL_E") = miValor

                    totSalidas = 0
                    'SALIDAS
                    If CONNUSA(i, 0) > 0 Then
                        For i_elem = 1 To CONNUSA(i, 0)
                            miArco = _miGrafo.OrdenArco(CONNUSA(i, i_elem))
                            miNombre = miArco.Nombre
                            otroValor = Math.Round(PasoMes(CONNUSA(i, i_elem), i_aviso), NFORMATOS)
                            miFila.Item(miNombre) = otroValor
                            totSalidas = totSalidas + otroValor
                        Next i_elem
                    End If
                    miFila.Item("TOTAL_S") = totSalidas

                    'almacén y/o demanda satisfecha
                    If miNodo.TipoNodo = TipoNodos.Presa Or
                            miNodo.TipoNodo = TipoNodos.Acuifero Or
                            miNodo.TipoNodo = TipoNodos.Deposito Or
                            miNodo.TipoNodo = TipoNodos.Arqueta Or
                            miNodo.TipoNodo = TipoNodos.Humedal Then
                        ' The same running balance as the daily pass, now one step per month. A
                        ' negative running value is kept, and only the cell is floored at 0.
                        volIniEmbal = miValor - totSalidas + volIniEmbal
                        miFila.Item("ALMACEN") = fMax(0, volIniEmbal)
                    ElseIf miNodo.soyDemanda Then
                        ' The demand month here is the row position i_aviso, not the calendar
                        ' month of miFecha. VolMin(i_aviso - 1) and aDemanMes(i_aviso) therefore
                        ' follow the period's own month numbering from its first month.
                        iHasta = i_aviso
                        Select Case miNodo.TipoNodo
                            Case TipoNodos.Caudal_ecologico
                                demanMes = Math.Round(miNodo.VolMin(iHasta - 1), 6)
                            Case TipoNodos.Central_hidroelectrica
                                demanMes = Math.Round(miNodo.VolMax(iHasta - 1), 6)
                            Case Else
                                ' The generic demand is multiplied by NDIAS for that month. A
                                ' value of 2 with NDIAS(3) equal to 31 gives 62 for row 3.
                                ' Ecological-flow and hydroelectric demands use VolMin and VolMax
                                ' directly, without this factor.
                                demanMes = miNodo.aDemanMes(iHasta).ToNumber * NDIAS(iHasta)
                        End Select
                        miFila.Item("DEMANDA") = demanMes
                        If miValor <> 0 And demanMes <> 0 Then
                            conSatisf = CSng(Math.Round(miValor * 100 / demanMes))
                        Else
                            conSatisf = If(demanMes > 0, 0, 100)
                        End If

                        conSatisf = fMax(0, fMin(conSatisf, 100))
                        miFila.Item("C_SATIS") = conSatisf
                    End If

                    esaTabla.addFila(miFila)

                    miFila = Nothing
                    ' Steps one calendar month per row. No leap-day adjustment is needed here
                    ' because rows do not stand for individual days.
                    miFecha = DateAdd(DateInterval.Month, 1, miFecha)
                Next i_aviso

                'La fila de la cantidad total de agua que circula por el nodo
                miFila = esaTabla.nuevaFila(False)
                miFila.Item(sCampo2) = "TOTAL"
                For Each eseCampo In esaTabla.camposTabla(False)
                    If eseCampo.SeSuma Then
                        totCol = esaTabla.totalColu(eseCampo, False, elemFinActual)
                        If Not totCol Is Nothing Then
                            miValor = Math.Round(CSng(totCol), NFORMATOS)
                            miFila.Item(eseCampo.Nombre) = miValor
                            If eseCampo.Ocultable Then eseCampo.Visible = Math.Abs(miValor) > 0.000001
                            Select Case eseCampo.Nombre
                                Case "TOTAL_E"
                                    ' Overwrites the daily totals stored on the node. After this
                                    ' function returns, VariableAux(1) to VariableAux(3) hold the
                                    ' monthly totals.
                                    miNodo.VariableAux(1) = miValor
                                Case "TOTAL_S"
                                    miNodo.VariableAux(2) = miValor
                                Case "DEMANDA"
                                    miNodo.VariableAux(3) = miValor
                            End Select

                        End If
                    End If
                Next eseCampo
                esaTabla.addFila(miFila)
                miFila = Nothing
                esaTabla.HayFilaTotal = True

                ' Sets the flag again for represented inflow and evaporation nodes. This restores
                ' entries that the daily combined table may have replaced with addCampo's result.
                If miNodo.TipoNodo = TipoNodos.Aportacion Or miNodo.TipoNodo = TipoNodos.Evaporacion Then _
                    susNodos(miNodo.Orden) = True

                If esaTabla.camposTabla(False).Count > 0 Then
                    RECORDARNODOS += 1
                    esaTabla.ID = RECORDARNODOS
                    esaTabla.Visible = Not (miNodo.TipoNodo = TipoNodos.Aportacion) _
                            And Not (miNodo.TipoNodo = TipoNodos.Evaporacion)
                    misTablas.Add(esaTabla)
                End If

                ' Overwrites the daily ID in aTablas(2), so the linked layer element ends up
                ' pointing to the node's monthly table.
                miPadre = eseGrafo.buscaPorIndex(miNodo)
                If Not miPadre Is Nothing Then _
                    If esaTabla.camposTabla(False).Count > 0 Then _
                            miPadre.aTablas(2) = RECORDARNODOS Else _
                            miPadre.aTablas(2) = 0

                esaTabla = Nothing

            End If
        Next i_nodo

        ' The same bound test as the daily pass decides whether the combined monthly table is
        ' built.
        If UBound(susNodos) > 0 Then
            eseTabla = New funGene.clsTabla(New DataTable("Aportaciones_M"), 1)
            With eseTabla
                .Titulo = "Aportaciones mensuales"
                .Contenido = Nothing
            End With
            With eseTabla
                .Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "3",
                                                      .misUnidades = "m3",
                                                      .TratamientoTemporal = Tratamiento_Temporal.Mensual,
                                                      .Intervalo = 1,
                                                      .FormatoFecha = "MM/yyyy"}
            End With
            eseCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11)
            With eseCampo
                .PermiteNulo = True
                .Titulo = ""
                .Alineacion = HorizontalAlignment.Right
                .Ancho = 30
            End With
            eseTabla.addCampo(eseCampo)
            eseCampo = Nothing
            eseCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7)
            With eseCampo
                .PermiteNulo = True
                .ParaEjeTemporal = True
                .Alineacion = HorizontalAlignment.Center
                .Ancho = 60
            End With
            eseTabla.addCampo(eseCampo)
            eseCampo = Nothing
            For Each miNodo In _miGrafo.ListaNodos
                If miNodo.TipoNodo = TipoNodos.Aportacion Or _
                    miNodo.TipoNodo = TipoNodos.Evaporacion Then
                    If susNodos(miNodo.Orden) Then
                        miNombre = miNodo.Nombre
                        eseCampo = New braraZo.clsCampoGrid(miNombre, "System.Single", 19)
                        eseCampo.SeSuma = True
                        eseCampo.TipoTotalizacion = 1
                        eseCampo.ParaDatos = True
                        With eseCampo
                            .MiFormato = N1
                            .Titulo = miNodo.Texto & "|(m3)"
                            eseCampo.MiAlias = miNodo.Texto
                            .Alineacion = HorizontalAlignment.Right
                            .AutoSize = 1
                        End With
                        susNodos(miNodo.Orden) = eseTabla.addCampo(eseCampo)
                        eseCampo = Nothing
                    End If
                End If
            Next miNodo
            eseCampo = New braraZo.clsCampoGrid("TOTAL", "System.Single", 19)
            eseCampo.SeSuma = True
            eseCampo.TipoTotalizacion = 1
            eseCampo.ParaDatos = True
            With eseCampo
                .MiFormato = N1
                .Titulo = "TOTAL|ENTRADAS"
                .Alineacion = HorizontalAlignment.Right
                .Resaltado = True
            End With
            eseTabla.addCampo(eseCampo)
            eseCampo = Nothing
            miFecha = _miGrafo.FechaInicio
            For i_aviso = 1 To numiTabla
                miFila = eseTabla.nuevaFila(False)
                miFila.Item(sCampo1) = i_aviso
                miFila.Item(sCampo2) = Format(miFecha, "MM/yyyy")

                miValor = 0
                i_elem = 2 'porque las dos primeras son los de calle
                'ENTRADAS
                For Each miNodo In _miGrafo.ListaNodos
                    If miNodo.TipoNodo = TipoNodos.Aportacion Or _
                        miNodo.TipoNodo = TipoNodos.Evaporacion Then
                        If susNodos(miNodo.Orden) Then
                            i = miNodo.Orden
                            ' Reads the monthly series of the node's first outgoing arc. A rounded
                            ' value of -9999 is written as 0.
                            otroValor = Math.Round(PasoMes(CONNUSA(i, 1), i_aviso), NFORMATOS)
                            If otroValor = -9999 Then
                                miAcumulado = 0
                            Else
                                miAcumulado = Math.Round(otroValor, NFORMATOS)
                            End If
                            miFila.Item(i_elem) = miAcumulado
                            miValor += miAcumulado
                            i_elem += 1
                        End If
                    End If
                Next miNodo
                miFila.Item("TOTAL") = miValor
                eseTabla.addFila(miFila)
                miFila = Nothing
                miFecha = DateAdd(DateInterval.Month, 1, miFecha)
            Next i_aviso

            miFila = eseTabla.nuevaFila(False)
            miFila.Item(sCampo2) = "TOTAL"
            For Each eseCampo In eseTabla.camposTabla(False)
                If eseCampo.SeSuma Then
                    totCol = eseTabla.totalColu(eseCampo, False, elemFinActual)
                    If Not totCol Is Nothing Then
                        miValor = Math.Round(CSng(totCol), NFORMATOS)
                        miFila.Item(eseCampo.Nombre) = miValor
                        If eseCampo.Ocultable Then eseCampo.Visible = Math.Abs(miValor) > 0.000001
                    End If
                End If
            Next eseCampo
            eseTabla.addFila(miFila)
            miFila = Nothing
            eseTabla.HayFilaTotal = True

            ' Takes the ID kept in i_coef instead of advancing RECORDARNODOS. The table is added
            ' last but numbered before the monthly node tables. If it has no columns, that
            ' reserved ID is not given to any table.
            If eseTabla.camposTabla(False).Count > 0 Then eseTabla.ID = i_coef : misTablas.Add(eseTabla)
            eseTabla = Nothing
        End If
        ' The function reaches this single Return after all tables have been added.
        Return True

    End Function

#End Region

End Module
