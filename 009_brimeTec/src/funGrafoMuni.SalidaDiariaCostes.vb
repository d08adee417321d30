' Builds seven daily result tables for one simulated year from the auxiliary arrays passed in, and
' appends them to the output collection with consecutive IDs. The graph's nodes and arcs are read
' from the module-level _miGrafo. Every table is built in the same steps: a DataTable-backed
' clsTabla is created, a day-number column and a date column are added, then one Single column for
' each selected node or arc, and finally 365 rows are filled by looking each element up in its
' array. Node tables hold storage, inflow-node cost and quality. Arc tables hold volume and three
' cost tables, and those cost tables also carry a per-day TOTAL column and a closing totals row.
Imports System.Math
Imports belroNor

Partial Public Module funGrafoMuni
    ''' <summary>
    ''' Tables are added to misTablas in a fixed order: storage, node cost, quality, arc volume,
    ''' then the three cost tables. Each array is indexed (element, day) with day running from 1 to
    ''' 365, so its second dimension must reach at least 365. AUX3, AUX21 and AUX23 are read by node
    ''' Orden, AUX1 by arc Orden, and AUX11 and AUX13 by arc Index. The method has no path that
    ''' returns False.
    ''' </summary>
    Private Function _SALIDA_3(ByVal eseGrafo As clsCapaGrafo, ByRef misTablas As clsGrafoSalida, _
                               ByVal AUX1(,) As Double, _
                               ByVal AUX3(,) As Double, _
                               ByVal AUX11(,) As Double, _
                               ByVal AUX13(,) As Double, _
                               ByVal AUX21(,) As Single, _
                               ByVal AUX23(,) As Single) As Boolean
        Dim miNodo As clsGrafoEleNodo, miArco As clsGrafoEleArco, miPareja As clsGrafoEleNodo
        ' miFecha is set back to _miGrafo.FechaInicio before each table's row loop, because each
        ' loop advances it in place.
        Dim Campos As String, miC As Integer, miFecha As Date = _miGrafo.FechaInicio
        Dim eCampoCol As braraZo.clsCampoGrid
        Dim eFila As DataRow
        Dim miTabla As funGene.clsTabla
        ' miT holds one rounded cell value. TOTAL is reused for two things: the per-row sum of arc
        ' costs, and the rounded column total in the closing totals row.
        Dim miT As Single, miF As Integer, TOTAL As Single
        Dim miCo As Integer
        Dim f As Integer
        Dim aEjeTemporal As Integer
        ' Typed Object because totalColu can return Nothing, which is checked before converting to
        ' Single.
        Dim miTempo As Object

        ' IDs continue from the collection's last ID, and each table takes f + 1 just before it is
        ' added. The seven tables therefore get IDs ultimoIDE+1 through ultimoIDE+7.
        f = misTablas.ultimoIDE
        ' Fixed length of the date axis. Together with the 29 February skip in each row loop, this
        ' gives 365 rows with distinct calendar dates.
        aEjeTemporal = 365

        '******
        '* 35 *
        '******

        Campos = "Almacen_Nudos_D"
        ' Campos first holds the table name. It is then reused as each data column's name, which
        ' is also the key used to write cells.
        miTabla = New funGene.clsTabla(New DataTable(Campos), 1)
        miTabla.Contenido = Nothing
        ' The tag attaches the graph and the unit string for the whole table.
        miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "m3"}
        ' Every table starts with the same two columns: an Int32 day counter from 1 to 365, and a
        ' date string marked as the temporal axis.
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo1, _
                                                  "System.Int32", 11, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.Titulo = ""
        eCampoCol.Alineacion = HorizontalAlignment.Right
        eCampoCol.Ancho = 30
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo2, _
                                                  "System.String", 7, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.ParaEjeTemporal = True
        eCampoCol.Alineacion = HorizontalAlignment.Center
        eCampoCol.Ancho = 75
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        ' One column for each storage node, in ListaNodos order. The column is named by Nombre so
        ' that the fill loop can write the cell under the same key.
        For Each miNodo In _miGrafo.ListaNodos
            If miNodo.soyAlmacen Then
                Campos = miNodo.Nombre
                eCampoCol = New braraZo.clsCampoGrid(Campos, _
                                                          "System.Single", 19, 5, _
                                                          "", _
                                                          False, False, "")
                eCampoCol.SeSuma = True
                ' Storage volumes are totalised by sum.
                eCampoCol.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
                eCampoCol.ParaDatos = True
                ' The title joins the node text and its unit with a pipe, and the alias copies the
                ' title.
                eCampoCol.Titulo = miNodo.Texto & "|(m3)"
                eCampoCol.MiAlias = eCampoCol.Titulo
                eCampoCol.Alineacion = HorizontalAlignment.Right
                eCampoCol.AutoSize = 1
                miTabla.addCampo(eCampoCol)
                eCampoCol = Nothing
            End If
        Next miNodo
        miFecha = _miGrafo.FechaInicio
        ' The row loop must use the same soyAlmacen filter as the column loop above. Otherwise
        ' eFila(Campos) would name a column that was never added.
        For miF = 1 To aEjeTemporal
            eFila = miTabla.nuevaFila(False)
            eFila(funGrafos.sCampo1) = miF
            eFila(funGrafos.sCampo2) = Format(miFecha, "dd/MM/yyyy")
            For Each miNodo In _miGrafo.ListaNodos
                If miNodo.soyAlmacen Then
                    Campos = miNodo.Nombre
                    miC = miNodo.Orden
                    ' Orden selects the node's row in AUX3. The value is rounded to three decimals
                    ' and then stored as Single.
                    miT = Round(AUX3(miC, miF), 3)
                    eFila(Campos) = miT
                End If
            Next miNodo
            miTabla.addFila(eFila)

            ' Advance one day, then jump over 29 February. Example: starting on 1 Oct 2023, row
            ' 151 is 28 Feb 2024; the next step lands on 29 Feb, so it moves on to 1 Mar 2024 for
            ' row 152.
            miFecha = DateAdd(DateInterval.Day, 1, miFecha)
            If miFecha.Month = 2 Then
                If miFecha.Day = 29 Then
                    miFecha = DateAdd(DateInterval.Day, 1, miFecha)
                End If
            End If

            eFila = Nothing
        Next miF
        ' The ID is set immediately before Add, so the ID order matches the order the tables enter
        ' misTablas.
        f += 1
        miTabla.ID = f
        misTablas.Add(miTabla)

        '**************************
        '* Coste Nudos Aportación *
        '**************************

        Campos = "Coste_Nudos_D"
        ' Unit cost for inflow and aquifer nodes, read from AUX21, with €/m3 as the table unit.
        miTabla = New funGene.clsTabla(New DataTable(Campos), 1)
        miTabla.Contenido = Nothing
        miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "€/m3"}
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo1, _
                                                  "System.Int32", 11, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.Titulo = ""
        eCampoCol.Alineacion = HorizontalAlignment.Right
        eCampoCol.Ancho = 30
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo2, _
                                                  "System.String", 7, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.ParaEjeTemporal = True
        eCampoCol.Alineacion = HorizontalAlignment.Center
        eCampoCol.Ancho = 75
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        For Each miNodo In _miGrafo.ListaNodos
            ' Only Aportacion and Acuifero nodes get a column. The same test is repeated in the
            ' row loop and must stay identical to this one.
            If miNodo.TipoNodo = TipoNodos.Aportacion Or miNodo.TipoNodo = TipoNodos.Acuifero Then
                Campos = miNodo.Nombre
                eCampoCol = New braraZo.clsCampoGrid(Campos, _
                                                          "System.Single", 19, 5, _
                                                          "", _
                                                          False, False, "")
                eCampoCol.MiAlias = miNodo.Texto
                eCampoCol.SeSuma = True
                ' Costs use mean totalisation, unlike the volume tables, which use sum.
                eCampoCol.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuMedia
                eCampoCol.ParaDatos = True
                eCampoCol.Titulo = miNodo.Texto & "|(€/m3)"
                eCampoCol.MiAlias = eCampoCol.Titulo
                eCampoCol.Alineacion = HorizontalAlignment.Right
                eCampoCol.AutoSize = 1
                miTabla.addCampo(eCampoCol)
                eCampoCol = Nothing
            End If
        Next miNodo
        miFecha = _miGrafo.FechaInicio
        For miF = 1 To aEjeTemporal
            eFila = miTabla.nuevaFila(False)
            eFila(funGrafos.sCampo1) = miF
            eFila(funGrafos.sCampo2) = Format(miFecha, "dd/MM/yyyy")
            For Each miNodo In _miGrafo.ListaNodos
                If miNodo.TipoNodo = TipoNodos.Aportacion Or miNodo.TipoNodo = TipoNodos.Acuifero Then
                    Campos = miNodo.Nombre
                    miC = miNodo.Orden
                    ' AUX21 holds Single values, so Round works on the value widened to Double,
                    ' and the result is narrowed back into miT.
                    miT = Round(AUX21(miC, miF), 3)
                    eFila(Campos) = miT
                End If
            Next miNodo
            miTabla.addFila(eFila)

            miFecha = DateAdd(DateInterval.Day, 1, miFecha)
            If miFecha.Month = 2 Then
                If miFecha.Day = 29 Then
                    miFecha = DateAdd(DateInterval.Day, 1, miFecha)
                End If
            End If

            eFila = Nothing
        Next miF
        f += 1
        miTabla.ID = f
        misTablas.Add(miTabla)

        '******
        '* 55 *
        '******

        '2012070 no me sirve el 55 lo prefiero por partes.

        Campos = "Calidad_Nudos_D"
        ' Quality concentration for every node, read from AUX23, with no node-type filter. Every
        ' node therefore gets a column.
        miTabla = New funGene.clsTabla(New DataTable(Campos), 1)
        miTabla.Contenido = Nothing
        miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "mg/l"}
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo1, _
                                                  "System.Int32", 11, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.Titulo = ""
        eCampoCol.Alineacion = HorizontalAlignment.Right
        eCampoCol.Ancho = 30
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo2, _
                                                  "System.String", 7, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.ParaEjeTemporal = True
        eCampoCol.Alineacion = HorizontalAlignment.Center
        eCampoCol.Ancho = 75
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        For Each miNodo In _miGrafo.ListaNodos
            Campos = miNodo.Nombre
            eCampoCol = New braraZo.clsCampoGrid(Campos, _
                                                      "System.Single", 19, 5, _
                                                      "", _
                                                      False, False, "")
            ' Nullable because days marked -9999 leave this cell empty.
            eCampoCol.PermiteNulo = True
            eCampoCol.SeSuma = True
            eCampoCol.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuMedia
            eCampoCol.ParaDatos = True
            eCampoCol.Titulo = miNodo.Texto & "|(mg/l)"
            eCampoCol.MiAlias = eCampoCol.Titulo
            eCampoCol.Alineacion = HorizontalAlignment.Right
            eCampoCol.AutoSize = 1
            miTabla.addCampo(eCampoCol)
            eCampoCol = Nothing
        Next miNodo
        miFecha = _miGrafo.FechaInicio
        For miF = 1 To aEjeTemporal
            eFila = miTabla.nuevaFila(False)
            eFila(funGrafos.sCampo1) = miF
            eFila(funGrafos.sCampo2) = Format(miFecha, "dd/MM/yyyy")
            For Each miNodo In _miGrafo.ListaNodos
                Campos = miNodo.Nombre
                miC = miNodo.Orden
                ' -9999 marks a day with no quality value. The cell is left unassigned rather than
                ' storing the marker, so the marker never appears as a concentration.
                If AUX23(miC, miF) <> -9999 Then
                    miT = Round(AUX23(miC, miF), 3)
                    eFila(Campos) = miT
                End If
            Next miNodo
            miTabla.addFila(eFila)

            miFecha = DateAdd(DateInterval.Day, 1, miFecha)
            If miFecha.Month = 2 Then
                If miFecha.Day = 29 Then
                    miFecha = DateAdd(DateInterval.Day, 1, miFecha)
                End If
            End If

            eFila = Nothing
        Next miF
        f += 1
        miTabla.ID = f
        misTablas.Add(miTabla)

        '******
        '* 37 *
        '******

        Campos = "Volumen_Arcos_D"
        ' Daily volume for every arc, read from AUX1 by arc Orden. The columns are summed over the
        ' year.
        miTabla = New funGene.clsTabla(New DataTable(Campos), 1)
        miTabla.Contenido = Nothing
        miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "m3"}
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo1, _
                                                  "System.Int32", 11, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.Titulo = ""
        eCampoCol.Alineacion = HorizontalAlignment.Right
        eCampoCol.Ancho = 30
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo2, _
                                                  "System.String", 7, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.ParaEjeTemporal = True
        eCampoCol.Alineacion = HorizontalAlignment.Center
        eCampoCol.Ancho = 75
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        For Each miArco In _miGrafo.ListaArcos
            Campos = miArco.Nombre
            eCampoCol = New braraZo.clsCampoGrid(Campos, _
                                                      "System.Single", 19, 5, _
                                                      "", _
                                                      False, False, "")
            eCampoCol.SeSuma = True
            eCampoCol.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
            eCampoCol.ParaDatos = True
            ' For Conduccion_obligatoria arcs, the title comes from funGrafos.LETRERO. That call
            ' is given the node found at the arc's Salida end, located through CONARCO and
            ' OrdenNodo. All other arcs use their own text plus the m3 unit.
            If miArco.TipoArco = TipoArcos.Conduccion_obligatoria Then
                miPareja = _miGrafo.OrdenNodo(CONARCO(miArco.Orden, SAENT.Salida))
                eCampoCol.Titulo = funGrafos.LETRERO(_miGrafo, miArco, miPareja)
            Else
                eCampoCol.Titulo = miArco.Texto & "|(m3)"
            End If
            eCampoCol.MiAlias = eCampoCol.Titulo
            eCampoCol.Alineacion = HorizontalAlignment.Right
            eCampoCol.AutoSize = 1
            miTabla.addCampo(eCampoCol)
            eCampoCol = Nothing
        Next miArco
        miFecha = _miGrafo.FechaInicio
        For miF = 1 To aEjeTemporal
            eFila = miTabla.nuevaFila(False)
            eFila(funGrafos.sCampo1) = miF
            eFila(funGrafos.sCampo2) = Format(miFecha, "dd/MM/yyyy")
            For Each miArco In _miGrafo.ListaArcos
                Campos = miArco.Nombre
                miC = miArco.Orden
                ' AUX1 is indexed here by Orden. The cost tables below index AUX11 and AUX13 by
                ' Index instead.
                miT = Round(AUX1(miC, miF), 3)
                eFila(Campos) = miT
            Next miArco
            miTabla.addFila(eFila)

            miFecha = DateAdd(DateInterval.Day, 1, miFecha)
            If miFecha.Month = 2 Then
                If miFecha.Day = 29 Then
                    miFecha = DateAdd(DateInterval.Day, 1, miFecha)
                End If
            End If

            eFila = Nothing
        Next miF
        f += 1
        miTabla.ID = f
        misTablas.Add(miTabla)

        '*******************************************
        '* 38 TER_POT_ARCO por arcos y totalizando *
        '*******************************************

        Campos = "Ter_Pot_D"
        ' Cost for each Conduccion arc, read from AUX11. This table adds a per-day TOTAL column
        ' and a closing row with the yearly total of each summed column.
        miTabla = New funGene.clsTabla(New DataTable(Campos), 1)
        miTabla.Contenido = Nothing
        miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "€"}
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo1, _
                                                  "System.Int32", 11, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.Titulo = ""
        eCampoCol.Alineacion = HorizontalAlignment.Right
        eCampoCol.Ancho = 30
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo2, _
                                                  "System.String", 7, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.ParaEjeTemporal = True
        eCampoCol.Alineacion = HorizontalAlignment.Center
        eCampoCol.Ancho = 75
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        For Each miArco In _miGrafo.ListaArcos
            If miArco.TipoArco = TipoArcos.Conduccion Then
                Campos = miArco.Nombre
                eCampoCol = New braraZo.clsCampoGrid(Campos, _
                                                          "System.Single", 19, 5, _
                                                          "", _
                                                          False, False, "")
                eCampoCol.SeSuma = True
                eCampoCol.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
                eCampoCol.ParaDatos = True
                eCampoCol.Titulo = miArco.Texto & "|(€)"
                eCampoCol.MiAlias = eCampoCol.Titulo
                eCampoCol.Alineacion = HorizontalAlignment.Right
                eCampoCol.AutoSize = 1
                ' Ocultable lets the totals step hide this column when its yearly total comes out
                ' as zero.
                eCampoCol.Ocultable = True
                miTabla.addCampo(eCampoCol)
                eCampoCol = Nothing
            End If
        Next miArco
        ' The TOTAL column is added after every arc column, so it comes last. Resaltado keeps it
        ' visible whatever its total is.
        eCampoCol = New braraZo.clsCampoGrid("TOTAL", _
                                                  "System.Single", 19, 5, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.SeSuma = True
        eCampoCol.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
        eCampoCol.ParaDatos = True
        eCampoCol.Titulo = "TOTAL"
        eCampoCol.Alineacion = HorizontalAlignment.Right
        eCampoCol.Resaltado = True
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        miFecha = _miGrafo.FechaInicio
        For miF = 1 To aEjeTemporal
            eFila = miTabla.nuevaFila(False)
            eFila(funGrafos.sCampo1) = miF
            eFila(funGrafos.sCampo2) = Format(miFecha, "dd/MM/yyyy")
            ' TOTAL is reset for each day and sums that day's already-rounded arc values. Example:
            ' 1.2344 and 2.0004 round to 1.234 and 2.0, giving a TOTAL of 3.234.
            TOTAL = 0
            For Each miArco In _miGrafo.ListaArcos
                If miArco.TipoArco = TipoArcos.Conduccion Then
                    Campos = miArco.Nombre
                    ' The arc filter must match the column loop. AUX11 is read by the arc's Index.
                    miC = miArco.Index
                    miT = Round(AUX11(miC, miF), 3)
                    eFila(Campos) = miT
                    TOTAL += miT
                End If
            Next miArco
            ' The key must match the name given to the TOTAL column above.
            eFila("TOTAL") = TOTAL
            miTabla.addFila(eFila)

            miFecha = DateAdd(DateInterval.Day, 1, miFecha)
            If miFecha.Month = 2 Then
                If miFecha.Day = 29 Then
                    miFecha = DateAdd(DateInterval.Day, 1, miFecha)
                End If
            End If

            eFila = Nothing
        Next miF
        '2012062
        eFila = miTabla.nuevaFila(False)
        ' In the closing totals row, the day-number cell stays empty and the date cell reads
        ' TOTAL. This row is added only after all column totals are computed, so it is not counted
        ' in them.
        eFila(funGrafos.sCampo2) = "TOTAL"
        ' Every column flagged SeSuma gets a total from totalColu, including the TOTAL column. A
        ' Nothing result leaves that cell empty and leaves the column's visibility unchanged.
        For Each eCampoCol In miTabla.camposTabla(False)
            If eCampoCol.SeSuma Then
                miTempo = miTabla.totalColu(eCampoCol, False, miCo)
                If miTempo IsNot Nothing Then
                    TOTAL = Round(CSng(miTempo), 3)
                    eFila(eCampoCol.Nombre) = TOTAL
                    If eCampoCol.Ocultable Then
                        ' Hides an arc column when its rounded yearly total is within 1e-6 of
                        ' zero. For example, a total of 0.0004 rounds to 0 and the column is
                        ' hidden. Resaltado columns are never hidden by this step, and columns
                        ' that are not Ocultable are not touched.
                        eCampoCol.Visible = (Abs(TOTAL) > 0.000001) Or eCampoCol.Resaltado
                    End If
                End If

            End If
        Next eCampoCol
        miTabla.addFila(eFila)
        eFila = Nothing
        ' Set only on the three cost tables, because only they get a closing totals row.
        miTabla.HayFilaTotal = True
        f += 1
        miTabla.ID = f
        misTablas.Add(miTabla)

        '*******************************************
        '* 43 TER_Ene_ARCO por arcos y totalizando *
        '*******************************************

        Campos = "Ter_Ene_D"
        ' Same layout, arc filter and totals handling as Ter_Pot_D, with values taken from AUX13.
        ' The two blocks must be changed together to stay consistent.
        miTabla = New funGene.clsTabla(New DataTable(Campos), 1)
        miTabla.Contenido = Nothing
        miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "€"}
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo1, _
                                                  "System.Int32", 11, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.Titulo = ""
        eCampoCol.Alineacion = HorizontalAlignment.Right
        eCampoCol.Ancho = 30
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo2, _
                                                  "System.String", 7, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.ParaEjeTemporal = True
        eCampoCol.Alineacion = HorizontalAlignment.Center
        eCampoCol.Ancho = 75
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        For Each miArco In _miGrafo.ListaArcos
            If miArco.TipoArco = TipoArcos.Conduccion Then
                Campos = miArco.Nombre
                eCampoCol = New braraZo.clsCampoGrid(Campos, _
                                                          "System.Single", 19, 5, _
                                                          "", _
                                                          False, False, "")
                eCampoCol.SeSuma = True
                eCampoCol.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
                eCampoCol.ParaDatos = True
                eCampoCol.Titulo = miArco.Texto & "|(€)"
                eCampoCol.MiAlias = eCampoCol.Titulo
                eCampoCol.Alineacion = HorizontalAlignment.Right
                eCampoCol.AutoSize = 1
                eCampoCol.Ocultable = True
                miTabla.addCampo(eCampoCol)
                eCampoCol = Nothing
            End If
        Next miArco
        eCampoCol = New braraZo.clsCampoGrid("TOTAL", _
                                                  "System.Single", 19, 5, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.SeSuma = True
        eCampoCol.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
        eCampoCol.ParaDatos = True
        eCampoCol.Titulo = "TOTAL"
        eCampoCol.Alineacion = HorizontalAlignment.Right
        eCampoCol.Resaltado = True
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        miFecha = _miGrafo.FechaInicio
        For miF = 1 To aEjeTemporal
            eFila = miTabla.nuevaFila(False)
            eFila(funGrafos.sCampo1) = miF
            eFila(funGrafos.sCampo2) = Format(miFecha, "dd/MM/yyyy")
            TOTAL = 0
            For Each miArco In _miGrafo.ListaArcos
                If miArco.TipoArco = TipoArcos.Conduccion Then
                    Campos = miArco.Nombre
                    miC = miArco.Index
                    ' AUX13 is read by the arc's Index, the same index used for AUX11 in the
                    ' previous table.
                    miT = Round(AUX13(miC, miF), 3)
                    eFila(Campos) = miT
                    TOTAL += miT
                End If
            Next miArco
            ' Per-day sum of the rounded arc values, stored in the last column.
            eFila("TOTAL") = TOTAL
            miTabla.addFila(eFila)

            miFecha = DateAdd(DateInterval.Day, 1, miFecha)
            If miFecha.Month = 2 Then
                If miFecha.Day = 29 Then
                    miFecha = DateAdd(DateInterval.Day, 1, miFecha)
                End If
            End If

            eFila = Nothing
        Next miF
        '2012062
        eFila = miTabla.nuevaFila(False)
        eFila(funGrafos.sCampo2) = "TOTAL"
        ' Computes the closing totals and hides zero-total arc columns, with the same rules as in
        ' Ter_Pot_D.
        For Each eCampoCol In miTabla.camposTabla(False)
            If eCampoCol.SeSuma Then
                miTempo = miTabla.totalColu(eCampoCol, False, miCo)
                If miTempo IsNot Nothing Then
                    TOTAL = Round(CSng(miTempo), 3)
                    eFila(eCampoCol.Nombre) = TOTAL
                    If eCampoCol.Ocultable Then
                        eCampoCol.Visible = (Abs(TOTAL) > 0.000001) Or eCampoCol.Resaltado
                    End If
                End If

            End If
        Next eCampoCol
        miTabla.addFila(eFila)
        eFila = Nothing
        ' Flags the appended row as the table's totals row.
        miTabla.HayFilaTotal = True
        f += 1
        miTabla.ID = f
        misTablas.Add(miTabla)

        '***********************************
        '* COSTE ENERGÍA POR ARCOS DE TODO *
        '***********************************

        Campos = "Coste_Eléctrico_D"
        ' Combined cost for each Conduccion arc: the sum of the two arrays used by Ter_Pot_D and
        ' Ter_Ene_D.
        miTabla = New funGene.clsTabla(New DataTable(Campos), 1)
        miTabla.Contenido = Nothing
        miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "€"}
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo1, _
                                                  "System.Int32", 11, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.Titulo = ""
        eCampoCol.Alineacion = HorizontalAlignment.Right
        eCampoCol.Ancho = 30
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        eCampoCol = New braraZo.clsCampoGrid(funGrafos.sCampo2, _
                                                  "System.String", 7, 0, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.PermiteNulo = True
        eCampoCol.ParaEjeTemporal = True
        eCampoCol.Alineacion = HorizontalAlignment.Center
        eCampoCol.Ancho = 75
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        For Each miArco In _miGrafo.ListaArcos
            If miArco.TipoArco = TipoArcos.Conduccion Then
                Campos = miArco.Nombre
                eCampoCol = New braraZo.clsCampoGrid(Campos, _
                                                          "System.Single", 19, 5, _
                                                          "", _
                                                          False, False, "")
                eCampoCol.SeSuma = True
                eCampoCol.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
                eCampoCol.ParaDatos = True
                eCampoCol.Titulo = miArco.Texto & "|(€)"
                eCampoCol.MiAlias = eCampoCol.Titulo
                eCampoCol.Alineacion = HorizontalAlignment.Right
                eCampoCol.AutoSize = 1
                eCampoCol.Ocultable = True
                miTabla.addCampo(eCampoCol)
                eCampoCol = Nothing
            End If
        Next miArco
        eCampoCol = New braraZo.clsCampoGrid("TOTAL", _
                                                  "System.Single", 19, 5, _
                                                  "", _
                                                  False, False, "")
        eCampoCol.SeSuma = True
        eCampoCol.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
        eCampoCol.ParaDatos = True
        eCampoCol.Titulo = "TOTAL"
        eCampoCol.Alineacion = HorizontalAlignment.Right
        eCampoCol.Resaltado = True
        miTabla.addCampo(eCampoCol)
        eCampoCol = Nothing
        miFecha = _miGrafo.FechaInicio
        For miF = 1 To aEjeTemporal
            eFila = miTabla.nuevaFila(False)
            eFila(funGrafos.sCampo1) = miF
            eFila(funGrafos.sCampo2) = Format(miFecha, "dd/MM/yyyy")
            TOTAL = 0
            For Each miArco In _miGrafo.ListaArcos
                If miArco.TipoArco = TipoArcos.Conduccion Then
                    Campos = miArco.Nombre
                    miC = miArco.Index
                    ' The two arrays are added before rounding. A cell here can therefore differ
                    ' from the sum of the matching Ter_Pot_D and Ter_Ene_D cells: 0.0004 + 0.0004
                    ' rounds to 0.001 here, while each of those tables shows 0.
                    miT = Round(AUX11(miC, miF) + AUX13(miC, miF), 3)
                    eFila(Campos) = miT
                    TOTAL += miT
                End If
            Next miArco
            ' The daily TOTAL sums the combined, already-rounded arc values, in the same way as
            ' the other two cost tables.
            eFila("TOTAL") = TOTAL
            miTabla.addFila(eFila)

            miFecha = DateAdd(DateInterval.Day, 1, miFecha)
            If miFecha.Month = 2 Then
                If miFecha.Day = 29 Then
                    miFecha = DateAdd(DateInterval.Day, 1, miFecha)
                End If
            End If

            eFila = Nothing
        Next miF
        ' The closing totals row is built the same way as in the two previous tables, before it is
        ' appended.
        eFila = miTabla.nuevaFila(False)
        eFila(funGrafos.sCampo2) = "TOTAL"
        For Each eCampoCol In miTabla.camposTabla(False)
            If eCampoCol.SeSuma Then
                miTempo = miTabla.totalColu(eCampoCol, False, miCo)
                If miTempo IsNot Nothing Then
                    TOTAL = Round(CSng(miTempo), 3)
                    eFila(eCampoCol.Nombre) = TOTAL
                    If eCampoCol.Ocultable Then
                        ' Zero-total arc columns are hidden here as well. The TOTAL column stays
                        ' visible because it is Resaltado.
                        eCampoCol.Visible = (Abs(TOTAL) > 0.000001) Or eCampoCol.Resaltado
                    End If
                End If

            End If
        Next eCampoCol
        miTabla.addFila(eFila)
        eFila = Nothing
        miTabla.HayFilaTotal = True
        f += 1
        miTabla.ID = f
        misTablas.Add(miTabla)

        ' Returned on every path that reaches the end. An out-of-range array index earlier would
        ' raise an exception rather than return False.
        Return True

    End Function


End Module
