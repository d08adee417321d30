' Builds seven daily result tables from the simulation arrays passed to SALIDA_3 and adds each one
' to misTablas: stored volume at storage nodes, cost at inflow and aquifer nodes, concentration
' for two solutes, arc volume, arc cost and pumping hours. Each table gets the same two leading
' columns (a day counter and a dd/MM/yyyy date), then one column per qualifying node or arc. It
' then gets 365 rows read from a matrix indexed as (element position, day), and all but the first
' also get a TOTAL row computed through totalColu. Row and column loops must filter elements the
' same way, because cells are written by column name. Dates come from _miGrafo.FechaInicio and
' skip 29 February.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Math
Imports funGene
Imports braraZo
Imports belroNor

Partial Public Module funGrafoMuni
    ''' <summary>
    ''' Each AUX matrix is read as (position, day) with day running from 1 to 365. AUX3 feeds node
    ''' storage, AUX21 node cost, and AUX23_1 and AUX23_2 the two solutes, all indexed by node
    ''' Orden. AUX1 feeds arc volume indexed by arc Orden. AUX11, AUX13 and AUX15 feed arc cost and
    ''' hours indexed by arc Index. Returns True once all seven tables are added. If any step
    ''' throws, a message box is shown and the function falls through to its default False. Tables
    ''' added before the failure stay in misTablas.
    ''' </summary>
    Friend Function SALIDA_3(ByVal eseGrafo As clsCapaGrafo, ByRef misTablas As clsGrafoSalida, ByVal AUX1(,) As Double, _
     ByVal AUX3(,) As Double, _
     ByVal AUX11(,) As Double, _
     ByVal AUX13(,) As Double, _
     ByVal AUX21(,) As Single, _
     ByVal AUX23_1(,) As Single, _
     ByVal AUX23_2(,) As Single, _
     ByVal AUX15(,) As Double) As Boolean

        '---------------------------------------------------------------------------------------
        'genera las tablas de salida de variables en carga
        '---------------------------------------------------------------------------------------
        Dim feci As Date, fecf As Date, logError As Boolean

        Dim miArco As clsGrafoEleArco, miNodo As clsGrafoEleNodo, otroNodo As clsGrafoEleNodo, dato As Single, datoAcum As Single, TOT_Eq As Single
        Dim i As Integer, pos As Integer, j As Integer, s As Integer, v As Integer, g As Integer
        Dim idTabla As Integer
        Dim cNom As String, cVal As String            'nombre y valor para el campo
        Dim nRec As DataRow 'nuevo registro
        Dim LISTA As clsListaMIN0
        Dim miTabla As clsTabla
        Dim miCampo As braraZo.clsCampoGrid
        Dim objCele As Object, totalColu, Decimales As Integer
        Dim cad As String, pendiente As Single, motivoNofin As Byte

        Dim orN() As Integer, pN() As Single, nN As Integer

        Const MSG0 As String = "Error al realizar el volcado de datos de resultados en SALIDA_3"
        Const MSG1 As String = "No hay nudos"
        Const msMasArchivos As String = "Estos diagramas son los que se guardarán en el archivo."
        Const ciError As String = "INCONGRUENCIAS en la SALIDA_3"
        Const ciCaption As String = "GENERA LOS RESULTADOS DE CARGAS"
        Const ciMuchosDecimalesPrecision As String = "#0.00"

        Dim TEXTO As String
        Dim PERIODO As String

        Const ciMsg As String = "PROGRAMACIÓN DE RECURSOS: RESULTADOS DE CARGAS"

        Dim RESUMEN As Boolean = False

        ' Any exception raised while building the tables ends up in the single Catch at the
        ' bottom, including bad indexes into the AUX matrices or a Tag that cannot be cast to
        ' clsGrafoEleArco.
        Try

            'Situación inicial
            feci = _miGrafo.FechaInicio
            LISTA = Nothing

            PERIODO = ""

            With misTablas
                ' idTabla starts from the collection's last ID and is incremented before each Add,
                ' so the seven tables get consecutive IDs following that starting value.
                idTabla = .ultimoIDE

                '1 tabla: VOLÚMENES embalsados (mm3) D Y M
                '---------------------------------------------------------------------------------------
                Decimales = 3
                ' Fixed row count for every table. Combined with the 29 February skip below, each
                ' table covers 365 dates of a non-leap calendar year from FechaInicio.
                v = 365

                'Volúmenes Diario
                cNom = "Almacen_Nudos_D"
                ' Every table is built in the same order: create it with a named DataTable, tag it
                ' with its time metadata and units, add the day-number and date columns, add one
                ' data column per qualifying element, fill the rows, then register it with an ID.
                miTabla = New clsTabla(New DataTable(cNom), 1)
                miTabla.Contenido = Nothing
                miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "m3"}
                'Campo 1 (fecha)
                miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.Titulo = ""
                miCampo.Alineacion = HorizontalAlignment.Right 'v3
                miCampo.Ancho = 30
                miTabla.addCampo(miCampo)
                miCampo = Nothing
                '
                'Campo 2 (Fecha en eje temporal)
                miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.ParaEjeTemporal = True  're
                miCampo.Alineacion = HorizontalAlignment.Center 'v3
                miCampo.Ancho = 75
                miTabla.addCampo(miCampo)
                miCampo = Nothing

                ' Only storage nodes get a column, and the column name is the node's Nombre. The
                ' row loop below writes to nRec(Nombre) under the same soyAlmacen test, so the two
                ' conditions must stay identical or a write would target a missing column.
                For Each miNodo In _miGrafo.ListaNodos()
                    If miNodo.soyAlmacen Then
                        cNom = miNodo.Nombre
                        'Campos (dato)
                        miCampo = New braraZo.clsCampoGrid(cNom, "System.Single", 19, 5, "", False, False, "")
                        ' Columns marked SeSuma are the ones a TOTAL row would add up. This first
                        ' table never builds a TOTAL row, so here the flag only describes the
                        ' column.
                        miCampo.SeSuma = True
                        miCampo.TipoTotalizacion = 1   're
                        miCampo.ParaDatos = True
                        miCampo.MiFormato = ciMuchosDecimalesPrecision
                        miCampo.Titulo = miNodo.Texto & "|(m3)"
                        miCampo.MiAlias = miCampo.Titulo 'ojo 26/4/16
                        miCampo.Alineacion = HorizontalAlignment.Right
                        miCampo.AutoSize = 1  'Ajusta
                        miTabla.addCampo(miCampo)
                        miCampo = Nothing
                    End If
                Next

                'FILAS
                fecf = _miGrafo.FechaInicio
                ' i is both the day number shown in the first column and the second index into the
                ' AUX matrix.
                For i = 1 To v
                    nRec = miTabla.nuevaFila
                    nRec(sCampo1) = i
                    nRec(sCampo2) = Format(fecf, "dd/MM/yyyy")

                    For Each miNodo In _miGrafo.ListaNodos()
                        If miNodo.soyAlmacen Then
                            cNom = miNodo.Nombre
                            pos = miNodo.Orden
                            ' Storage values come from AUX3 at the node's Orden position. For
                            ' example, a node with Orden 4 on day 10 reads AUX3(4, 10), rounded to
                            ' 3 decimals.
                            dato = AUX3(pos, i)
                            nRec(cNom) = Math.Round(dato, Decimales)
                        End If
                    Next
                    Call miTabla.addFila(nRec)

                    'tengo con la siguiente fecha
                    fecf = DateAdd(DateInterval.Day, 1, fecf)
                    ' Leap days are skipped so that 365 rows map to 365 distinct non-leap dates.
                    ' Starting on 28/02/2020, the next step gives 29/02/2020, which is jumped to
                    ' 01/03/2020. Without this check the final date would shift by a day in leap
                    ' years.
                    If fecf.Month = 2 AndAlso fecf.Day = 29 Then fecf = DateAdd(DateInterval.Day, 1, fecf)
                    nRec = Nothing
                Next i

                ' The table is registered only after all its rows exist; the same ID-then-Add
                ' sequence closes every table below.
                idTabla += 1 : miTabla.ID = idTabla : .Add(miTabla)


                '2 tabla: COSTE de BOMBEO de nudos D Y M
                '---------------------------------------------------------------------------------------------
                Decimales = 3

                'Costes Nudos Diario
                cNom = "Coste_Nudos_D"

                miTabla = New clsTabla(New DataTable(cNom), 1)
                miTabla.Contenido = Nothing
                miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "€/m3"}
                'Campo 1 (fecha)
                miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.Titulo = ""
                miCampo.Alineacion = HorizontalAlignment.Right 'v3
                miCampo.Ancho = 30
                miTabla.addCampo(miCampo)
                miCampo = Nothing
                '
                'Campo 2 (Fecha en eje temporal)
                miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.ParaEjeTemporal = True  're
                miCampo.Alineacion = HorizontalAlignment.Center 'v3
                miCampo.Ancho = 75
                miTabla.addCampo(miCampo)
                miCampo = Nothing

                For Each miNodo In _miGrafo.ListaNodos()
                    ' Cost columns are created only for nodes of type Aportacion or Acuifero. The
                    ' row loop repeats this exact test, and both use Or, so both parts are always
                    ' evaluated.
                    If miNodo.TipoNodo = TipoNodos.Aportacion Or miNodo.TipoNodo = TipoNodos.Acuifero Then
                        cNom = miNodo.Nombre
                        'Campos (dato)
                        miCampo = New braraZo.clsCampoGrid(cNom, "System.Single", 19, 5, "", False, False, "")
                        miCampo.MiAlias = miNodo.Texto
                        miCampo.SeSuma = True
                        miCampo.TipoTotalizacion = 2   're
                        miCampo.ParaDatos = True
                        miCampo.MiFormato = ciMuchosDecimalesPrecision
                        miCampo.Titulo = miNodo.Texto & "|(€/m3)"
                        miCampo.MiAlias = miCampo.Titulo 'ojo 26/4/16
                        miCampo.Alineacion = HorizontalAlignment.Right
                        miCampo.AutoSize = 1  'Ajusta
                        miTabla.addCampo(miCampo)
                        miCampo = Nothing
                    End If
                Next

                'FILAS
                fecf = _miGrafo.FechaInicio
                For i = 1 To v
                    nRec = miTabla.nuevaFila
                    nRec(sCampo1) = i
                    nRec(sCampo2) = Format(fecf, "dd/MM/yyyy")

                    For Each miNodo In _miGrafo.ListaNodos()
                        If miNodo.TipoNodo = TipoNodos.Aportacion Or miNodo.TipoNodo = TipoNodos.Acuifero Then
                            cNom = miNodo.Nombre
                            pos = miNodo.Orden
                            ' Node cost is read from AUX21 (a Single matrix) at the node's Orden,
                            ' then rounded to the current Decimales.
                            dato = AUX21(pos, i)
                            nRec(cNom) = Math.Round(dato, Decimales)
                        End If
                    Next
                    Call miTabla.addFila(nRec)

                    'tengo con la siguiente fecha
                    fecf = DateAdd(DateInterval.Day, 1, fecf)
                    If fecf.Month = 2 AndAlso fecf.Day = 29 Then fecf = DateAdd(DateInterval.Day, 1, fecf)
                    nRec = Nothing
                Next i

                'TOTAL DIARIO
                nRec = miTabla.nuevaFila
                nRec(sCampo2) = "TOTAL"
                For Each miCampo In miTabla.camposTabla(False)
                    If miCampo.SeSuma Then
                        ' The second argument is False here and in the arc volume, arc cost and
                        ' hours tables. The two concentration tables pass True instead.
                        objCele = miTabla.totalColu(miCampo, False, totalColu)
                        If objCele IsNot Nothing Then
                            dato = Math.Round(CSng(objCele), Decimales)
                            nRec(miCampo.Nombre) = dato
                        End If
                    End If
                Next
                Call miTabla.addFila(nRec)
                ' Setting HayFilaTotal marks the last row as a total, set after the row has been
                ' appended.
                miTabla.HayFilaTotal = True 're
                nRec = Nothing


                idTabla += 1 : miTabla.ID = idTabla : .Add(miTabla)


                '3 tabla: CALIDAD de BOMBEO de nudos D Y M
                '---------------------------------------------------------------------------------------------

                Decimales = 3

                'Calidades Nudos Diario
                cNom = "Calidad_" & _miGrafo.Solutos(0) & "_D"
                ' The table name embeds the first solute name, so Solutos must have at least one
                ' entry; the next table uses Solutos(1) and needs a second.
                miTabla = New clsTabla(New DataTable(cNom), 1)
                miTabla.Contenido = Nothing
                miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "mg/l"}
                'Campo 1 (fecha)
                miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.Titulo = ""
                miCampo.Alineacion = HorizontalAlignment.Right 'v3
                miCampo.Ancho = 30
                miTabla.addCampo(miCampo)
                miCampo = Nothing
                '
                'Campo 2 (Fecha en eje temporal)
                miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.ParaEjeTemporal = True  're
                miCampo.Alineacion = HorizontalAlignment.Center 'v3
                miCampo.Ancho = 75
                miTabla.addCampo(miCampo)
                miCampo = Nothing

                For Each miNodo In _miGrafo.ListaNodos()
                    ' Concentration columns are made for every represented node except the final
                    ' node. PermiteNulo is set on these data columns because some daily cells are
                    ' left empty.
                    If miNodo.bSeRepresenta And miNodo.TipoNodo <> TipoNodos.Nodo_final Then
                        cNom = miNodo.Nombre
                        'Campos (dato)
                        miCampo = New braraZo.clsCampoGrid(cNom, "System.Single", 19, 5, "", False, False, "")
                        miCampo.PermiteNulo = True
                        miCampo.SeSuma = True
                        miCampo.TipoTotalizacion = 2   're
                        miCampo.ParaDatos = True
                        miCampo.MiFormato = ciMuchosDecimalesPrecision
                        miCampo.Titulo = miNodo.Texto & "|(mg/l)"
                        miCampo.MiAlias = miCampo.Titulo 'ojo 26/4/16
                        miCampo.Alineacion = HorizontalAlignment.Right
                        miCampo.AutoSize = 1  'Ajusta
                        miTabla.addCampo(miCampo)
                        miCampo = Nothing
                    End If
                Next

                'FILAS
                fecf = _miGrafo.FechaInicio
                For i = 1 To v
                    nRec = miTabla.nuevaFila
                    nRec(sCampo1) = i
                    nRec(sCampo2) = Format(fecf, "dd/MM/yyyy")

                    For Each miNodo In _miGrafo.ListaNodos()
                        If miNodo.bSeRepresenta And miNodo.TipoNodo <> TipoNodos.Nodo_final Then
                            cNom = miNodo.Nombre
                            pos = miNodo.Orden
                            ' A cell whose matrix value equals -9999 is not written at all, so it
                            ' stays null in the row instead of holding that number.
                            If AUX23_1(pos, i) <> -9999 Then
                                dato = AUX23_1(pos, i)
                                nRec(cNom) = Math.Round(dato, Decimales)
                            End If
                        End If
                    Next
                    Call miTabla.addFila(nRec)

                    'tengo con la siguiente fecha
                    fecf = DateAdd(DateInterval.Day, 1, fecf)
                    If fecf.Month = 2 AndAlso fecf.Day = 29 Then fecf = DateAdd(DateInterval.Day, 1, fecf)
                    nRec = Nothing
                Next i

                'TOTAL DIARIO
                nRec = miTabla.nuevaFila
                nRec(sCampo2) = "TOTAL"
                For Each miCampo In miTabla.camposTabla(False)
                    If miCampo.SeSuma Then
                        ' Passing True here, unlike the volume and cost tables, is the only
                        ' difference in how the concentration totals are requested.
                        objCele = miTabla.totalColu(miCampo, True, totalColu)
                        If objCele IsNot Nothing Then
                            dato = Math.Round(CSng(objCele), Decimales)
                            nRec(miCampo.Nombre) = dato
                        End If
                    End If
                Next

                Call miTabla.addFila(nRec)

                miTabla.HayFilaTotal = True 're
                nRec = Nothing

                idTabla += 1 : miTabla.ID = idTabla : .Add(miTabla)


                '4 tabla: CALIDAD (segundo soluto) de nudos D Y M
                '---------------------------------------------------------------------------------------------


                Decimales = 3

                'Calidades segundo soluto Diario
                cNom = "Calidad_" & _miGrafo.Solutos(1) & "_D"
                ' Same layout as the first solute table, but named after Solutos(1) and filled
                ' from AUX23_2 with the same -9999 skip.
                miTabla = New clsTabla(New DataTable(cNom), 1)
                miTabla.Contenido = Nothing
                miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "mg/l"}
                'Campo 1 (fecha)
                miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.Titulo = ""
                miCampo.Alineacion = HorizontalAlignment.Right 'v3
                miCampo.Ancho = 30
                miTabla.addCampo(miCampo)
                miCampo = Nothing
                '
                'Campo 2 (Fecha en eje temporal)
                miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.ParaEjeTemporal = True  're
                miCampo.Alineacion = HorizontalAlignment.Center 'v3
                miCampo.Ancho = 75
                miTabla.addCampo(miCampo)
                miCampo = Nothing

                For Each miNodo In _miGrafo.ListaNodos()
                    If miNodo.bSeRepresenta And miNodo.TipoNodo <> TipoNodos.Nodo_final Then
                        cNom = miNodo.Nombre
                        'Campos (dato)
                        miCampo = New braraZo.clsCampoGrid(cNom, "System.Single", 19, 5, "", False, False, "")
                        miCampo.PermiteNulo = True
                        miCampo.SeSuma = True
                        miCampo.TipoTotalizacion = 2   're
                        miCampo.ParaDatos = True
                        miCampo.MiFormato = ciMuchosDecimalesPrecision
                        miCampo.Titulo = miNodo.Texto & "|(mg/l)"
                        miCampo.MiAlias = miCampo.Titulo 'ojo 26/4/16
                        miCampo.Alineacion = HorizontalAlignment.Right
                        miCampo.AutoSize = 1  'Ajusta
                        miTabla.addCampo(miCampo)
                        miCampo = Nothing
                    End If
                Next

                'FILAS
                fecf = _miGrafo.FechaInicio
                For i = 1 To v
                    nRec = miTabla.nuevaFila
                    nRec(sCampo1) = i
                    nRec(sCampo2) = Format(fecf, "dd/MM/yyyy")

                    For Each miNodo In _miGrafo.ListaNodos()
                        If miNodo.bSeRepresenta And miNodo.TipoNodo <> TipoNodos.Nodo_final Then
                            cNom = miNodo.Nombre
                            pos = miNodo.Orden
                            If AUX23_2(pos, i) <> -9999 Then
                                dato = AUX23_2(pos, i)
                                nRec(cNom) = Math.Round(dato, Decimales)
                            End If
                        End If
                    Next
                    Call miTabla.addFila(nRec)

                    'tengo con la siguiente fecha
                    fecf = DateAdd(DateInterval.Day, 1, fecf)
                    If fecf.Month = 2 AndAlso fecf.Day = 29 Then fecf = DateAdd(DateInterval.Day, 1, fecf)
                    nRec = Nothing
                Next i

                'TOTAL DIARIO
                nRec = miTabla.nuevaFila
                nRec(sCampo2) = "TOTAL"
                For Each miCampo In miTabla.camposTabla(False)
                    If miCampo.SeSuma Then
                        ' Same total-row rule as the first solute table, including the True flag
                        ' passed to totalColu.
                        objCele = miTabla.totalColu(miCampo, True, totalColu)
                        If objCele IsNot Nothing Then
                            dato = Math.Round(CSng(objCele), Decimales)
                            nRec(miCampo.Nombre) = dato
                        End If
                    End If
                Next

                Call miTabla.addFila(nRec)

                miTabla.HayFilaTotal = True 're
                nRec = Nothing

                idTabla += 1 : miTabla.ID = idTabla : .Add(miTabla)


                '5 tabla: VOLÚMEN de ARCOS D Y M
                '---------------------------------------------------------------------------------------------

                Decimales = 3

                'Volúmenes Arcos Diario
                cNom = "Volumen_Arcos_D"
                miTabla = New clsTabla(New DataTable(cNom), 1)
                miTabla.Contenido = Nothing
                miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "m3"}
                'Campo 1 (fecha)
                miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.Titulo = ""
                miCampo.Alineacion = HorizontalAlignment.Right 'v3
                miCampo.Ancho = 30
                miTabla.addCampo(miCampo)
                miCampo = Nothing
                '
                'Campo 2 (Fecha en eje temporal)
                miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.ParaEjeTemporal = True  're
                miCampo.Alineacion = HorizontalAlignment.Center 'v3
                miCampo.Ancho = 75
                miTabla.addCampo(miCampo)
                miCampo = Nothing

                ' One column per represented arc, named by the arc's Nombre and filled from AUX1
                ' at the arc's Orden in the row loop.
                For Each miArco In _miGrafo.ListaArcos()
                    If miArco.bSeRepresenta Then
                        cNom = miArco.Nombre
                        'Campos (dato)
                        miCampo = New braraZo.clsCampoGrid(cNom, "System.Single", 19, 5, "", False, False, "")
                        miCampo.SeSuma = True
                        miCampo.TipoTotalizacion = 1   're
                        miCampo.ParaDatos = True
                        miCampo.MiFormato = ciMuchosDecimalesPrecision
                        ' For obligatory conduction arcs, the header is built by LETRERO from the
                        ' arc and the node that CONARCO returns for the arc's Salida end, resolved
                        ' through OrdenNodo. Other arcs get their text with a "(m3)" suffix.
                        If miArco.TipoArco = TipoArcos.Conduccion_obligatoria Then
                            miNodo = _miGrafo.OrdenNodo(CONARCO(miArco.Orden, SAENT.Salida))
                            miCampo.Titulo = LETRERO(_miGrafo, miArco, miNodo)
                        Else
                            miCampo.Titulo = miArco.Texto & "|(m3)"
                        End If
                        miCampo.MiAlias = miCampo.Titulo 'ojo 26/4/16
                        miCampo.Alineacion = HorizontalAlignment.Right
                        miCampo.AutoSize = 1  'Ajusta
                        miTabla.addCampo(miCampo)
                        miCampo = Nothing
                    End If
                Next

                'FILAS
                fecf = _miGrafo.FechaInicio
                For i = 1 To v
                    nRec = miTabla.nuevaFila
                    nRec(sCampo1) = i
                    nRec(sCampo2) = Format(fecf, "dd/MM/yyyy")

                    For Each miArco In _miGrafo.ListaArcos()
                        If miArco.bSeRepresenta Then
                            cNom = miArco.Nombre
                            pos = miArco.Orden
                            ' Arc volumes are indexed by Orden, while the arc cost and hours
                            ' tables below index their matrices by Index.
                            dato = AUX1(pos, i)
                            nRec(cNom) = Math.Round(dato, Decimales)
                        End If
                    Next
                    Call miTabla.addFila(nRec)

                    'tengo con la siguiente fecha
                    fecf = DateAdd(DateInterval.Day, 1, fecf)
                    If fecf.Month = 2 AndAlso fecf.Day = 29 Then fecf = DateAdd(DateInterval.Day, 1, fecf)
                    nRec = Nothing
                Next i

                'TOTAL DIARIO
                nRec = miTabla.nuevaFila
                nRec(sCampo2) = "TOTAL"
                For Each miCampo In miTabla.camposTabla(False)
                    If miCampo.SeSuma Then
                        objCele = miTabla.totalColu(miCampo, False, totalColu)
                        If objCele IsNot Nothing Then
                            dato = Math.Round(CSng(objCele), Decimales)
                            nRec(miCampo.Nombre) = dato
                        End If
                    End If
                Next
                Call miTabla.addFila(nRec)
                miTabla.HayFilaTotal = True 're
                nRec = Nothing
                idTabla += 1 : miTabla.ID = idTabla : .Add(miTabla)


                '6 tabla: COSTE de ARCOS D Y M
                '---------------------------------------------------------------------------------------------
                Decimales = 3

                'Coste Arcos Diario
                cNom = "Coste_Arcos_D"
                ' The arc cost table has a variable column layout. Pumping conduction arcs get
                ' three columns plus a separator, arcs with a positive Variable(10) get one
                ' column, and a final TOTAL column adds up each row.
                miTabla = New clsTabla(New DataTable(cNom), 1)
                miTabla.Contenido = Nothing
                miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "€"}
                'Campo 1 (fecha)
                miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.Titulo = ""
                miCampo.Alineacion = HorizontalAlignment.Right 'v3
                miCampo.Ancho = 30
                miTabla.addCampo(miCampo)
                miCampo = Nothing
                '
                'Campo 2 (Fecha en eje temporal)
                miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.ParaEjeTemporal = True  're
                miCampo.Alineacion = HorizontalAlignment.Center 'v3
                miCampo.Ancho = 75
                miTabla.addCampo(miCampo)
                miCampo = Nothing
                'Unión entre campos
                miCampo = New braraZo.clsCampoGrid("SEPARADOR_1", GetType(System.Exception).FullName, 7, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.Titulo = ""
                miCampo.Ancho = 2
                miTabla.addCampo(miCampo)
                miCampo = Nothing

                'Columnas
                j = 1
                ' j numbers the separators so each one gets a unique column name: SEPARADOR_1
                ' here, then SEPARADOR_2, SEPARADOR_3 and so on, one after each pumping arc group.
                For Each miArco In _miGrafo.ListaArcos()
                    If miArco.bSeRepresenta Then
                        ' The three-column branch needs both a Conduccion arc and a positive
                        ' Variable(5). If that test fails, whatever the arc type, the ElseIf on
                        ' Variable(10) is checked. An arc that passes neither gets no column. The
                        ' row loop repeats these exact tests.
                        If miArco.TipoArco = TipoArcos.Conduccion And miArco.Variable(5) > 0 Then  'Y el arco de conducción tiene potencia
                            'Campo: Coste Amortiz. de Bombeo (dato)
                            cNom = miArco.Nombre
                            ' Column names are the arc Nombre plus a suffix _P, _T or _C. The row
                            ' loop rebuilds the same names, so the suffixes must match exactly.
                            miCampo = New braraZo.clsCampoGrid(cNom & "_P", "System.Single", 19, 5, "", False, False, "")
                            miCampo.SeSuma = True
                            miCampo.TipoTotalizacion = 1
                            miCampo.ParaDatos = True ' pa dades
                            miCampo.MiFormato = ciMuchosDecimalesPrecision
                            miCampo.Titulo = miArco.Texto & "|TER. POT. (€)"
                            miCampo.MiAlias = miCampo.Titulo 'ojo 26/4/16
                            miCampo.Alineacion = HorizontalAlignment.Right
                            miCampo.AutoSize = 1
                            miTabla.addCampo(miCampo)
                            miCampo = Nothing
                            'Campo: Coste Imposición Impuest (dato)
                            cNom = miArco.Nombre
                            miCampo = New braraZo.clsCampoGrid(cNom & "_T", "System.Single", 19, 5, "", False, False, "")
                            miCampo.SeSuma = True
                            miCampo.TipoTotalizacion = 1
                            miCampo.ParaDatos = True ' pa dades
                            miCampo.MiFormato = ciMuchosDecimalesPrecision
                            miCampo.Titulo = miArco.Texto & "|TER. ENE. (€)"
                            miCampo.MiAlias = miCampo.Titulo 'ojo 26/4/16
                            miCampo.Alineacion = HorizontalAlignment.Right
                            miCampo.AutoSize = 1
                            miTabla.addCampo(miCampo)
                            miCampo = Nothing
                            'Campo: Coste Canon de Control de Verti (dato)
                            cNom = miArco.Nombre
                            ' The _C column is not read from a matrix. Each row derives it from
                            ' the _P and _T values and the arc's Variable(11) percentage, as
                            ' computed in the row loop.
                            miCampo = New braraZo.clsCampoGrid(cNom & "_C", "System.Single", 19, 5, "", False, False, "")
                            miCampo.SeSuma = True
                            miCampo.TipoTotalizacion = 1
                            miCampo.ParaDatos = True ' pa dades
                            miCampo.MiFormato = ciMuchosDecimalesPrecision
                            miCampo.Titulo = miArco.Texto & "|TOT. + IMP. (€)"
                            miCampo.MiAlias = miCampo.Titulo 'ojo 26/4/16
                            miCampo.Alineacion = HorizontalAlignment.Right
                            miCampo.AutoSize = 1
                            miTabla.addCampo(miCampo)
                            miCampo = Nothing
                            j += 1
                            ' The separator is added after the three cost columns of each pumping
                            ' arc, so each arc's group is closed off in the grid.
                            miCampo = New braraZo.clsCampoGrid("SEPARADOR_" & j.ToString, GetType(System.Exception).FullName, 7, 0, "")
                            miCampo.PermiteNulo = True
                            miCampo.Titulo = ""
                            miCampo.Ancho = 2
                            miTabla.addCampo(miCampo)
                            miCampo = Nothing
                        ElseIf miArco.Variable(10) > 0 Then 'Y el arco de conducción tiene coste imposición canón o euro por volumen
                            'Campo: Coste Volumétrico (dato)
                            cNom = miArco.Nombre
                            ' Volumetric cost arcs get a single column named by the plain arc
                            ' Nombre, filled from AUX11.
                            miCampo = New braraZo.clsCampoGrid(cNom, "System.Single", 19, 5, "", False, False, "")
                            miCampo.SeSuma = True
                            miCampo.TipoTotalizacion = 1
                            miCampo.ParaDatos = True ' pa dades
                            miCampo.MiFormato = ciMuchosDecimalesPrecision
                            miCampo.Titulo = miArco.Texto & "|(€)"
                            miCampo.MiAlias = miCampo.Titulo 'ojo 26/4/16
                            miCampo.Alineacion = HorizontalAlignment.Right
                            miCampo.AutoSize = 1
                            miTabla.addCampo(miCampo)
                            miCampo = Nothing
                        End If
                    End If
                Next miArco
                'Campo 3 (dato)
                miCampo = New braraZo.clsCampoGrid("TOTAL", "System.Single", 19, 5, "", False, False, "")
                miCampo.SeSuma = True
                miCampo.TipoTotalizacion = 1   're
                miCampo.ParaDatos = True
                miCampo.MiFormato = ciMuchosDecimalesPrecision
                miCampo.Titulo = "TOTAL"
                miCampo.Alineacion = HorizontalAlignment.Right
                ' Resaltado is set only on this column in the whole function.
                miCampo.Resaltado = True
                miTabla.addCampo(miCampo)
                miCampo = Nothing

                'FILAS
                fecf = _miGrafo.FechaInicio
                For i = 1 To v
                    nRec = miTabla.nuevaFila
                    nRec(sCampo1) = i
                    nRec(sCampo2) = Format(fecf, "dd/MM/yyyy")
                    ' TOT_Eq collects the row total and is reset for each day. datoAcum is reset
                    ' per pumping arc when _P is assigned.
                    TOT_Eq = 0 : datoAcum = 0

                    For Each miArco In _miGrafo.ListaArcos()
                        If miArco.bSeRepresenta Then
                            If miArco.TipoArco = TipoArcos.Conduccion And miArco.Variable(5) > 0 Then  'Y el arco de conducción tiene potencia
                                'Columnas: Coste Amortiz. de Bombeo (dato)
                                cNom = miArco.Nombre & "_P"
                                ' The cost matrices are indexed by the arc's Index rather than its
                                ' Orden.
                                pos = miArco.Index
                                dato = AUX11(pos, i)
                                nRec(cNom) = Math.Round(dato, Decimales)
                                ' This is an assignment rather than an addition, so datoAcum
                                ' starts fresh for each pumping arc and holds only that arc's _P
                                ' plus _T.
                                datoAcum = dato
                                'Columna: Coste Imposición Impuest (dato)
                                cNom = miArco.Nombre & "_T"
                                pos = miArco.Index
                                dato = AUX13(pos, i)
                                nRec(cNom) = Math.Round(dato, Decimales)
                                datoAcum += dato
                                'Coste Canon de Control de Vertidos
                                cNom = miArco.Nombre & "_C"
                                pos = miArco.Index
                                ' _C adds the percentage in Variable(11) to the unrounded _P plus
                                ' _T. For example, P = 10, T = 5 and Variable(11) = 21 give 15 ×
                                ' 1.21 = 18.15.
                                dato = datoAcum * (1 + miArco.Variable(11) / 100)
                                nRec(cNom) = Math.Round(dato, Decimales)
                                ' Only _C feeds the row total, not _P and _T, which already make
                                ' up _C. Adding the rounded value keeps TOTAL equal to the sum of
                                ' the displayed cells.
                                TOT_Eq += Math.Round(dato, Decimales)
                            ElseIf miArco.Variable(10) > 0 Then 'Y el arco de conducción tiene coste imposición canón o euro por volumen
                                'Columnas: Coste Volumétrico (dato)
                                cNom = miArco.Nombre
                                pos = miArco.Index
                                dato = AUX11(pos, i)
                                nRec(cNom) = Math.Round(dato, Decimales)
                                ' Volumetric arcs add their rounded AUX11 value to the same row
                                ' total as the pumping arcs' _C values.
                                TOT_Eq += Math.Round(dato, Decimales)
                            End If
                        End If
                    Next miArco
                    'columna TOT
                    nRec("TOTAL") = TOT_Eq
                    Call miTabla.addFila(nRec)
                    nRec = Nothing

                    'tengo con la siguiente fecha
                    fecf = DateAdd(DateInterval.Day, 1, fecf)
                    If fecf.Month = 2 AndAlso fecf.Day = 29 Then fecf = DateAdd(DateInterval.Day, 1, fecf)
                Next i


                'TOTAL DIARIO
                nRec = miTabla.nuevaFila
                nRec(sCampo2) = "TOTAL"
                ' The TOTAL row also totals the _P, _T and TOTAL columns, since all are flagged
                ' SeSuma. Separator columns are skipped because SeSuma is never set on them.
                For Each miCampo In miTabla.camposTabla(False)
                    If miCampo.SeSuma Then
                        objCele = miTabla.totalColu(miCampo, False, totalColu)
                        If objCele IsNot Nothing Then
                            dato = Math.Round(CSng(objCele), Decimales)
                            nRec(miCampo.Nombre) = dato
                        End If
                    End If
                Next
                Call miTabla.addFila(nRec)
                miTabla.HayFilaTotal = True 're
                nRec = Nothing
                idTabla += 1 : miTabla.ID = idTabla : .Add(miTabla)

                '7 tabla: HORAS de BOMBEO en arcos D Y M
                '---------------------------------------------------------------------------------------------
                'Horas de bombeo Diario
                cNom = "Horas_Bombeo_D"
                ' In the hours table, columns come from the aCONDUC list (positions 1 to NCON)
                ' instead of ListaArcos.
                miTabla = New clsTabla(New DataTable(cNom), 1)
                miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "2", .misUnidades = "horas"}
                miTabla.Contenido = Nothing
                'Campo 1 (fecha)
                miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.Titulo = ""
                miCampo.Alineacion = HorizontalAlignment.Right
                miCampo.Ancho = 30
                miTabla.addCampo(miCampo)
                miCampo = Nothing
                '
                'Campo 2 (Fecha en eje temporal)
                miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "") 'donde formatino = ""
                miCampo.PermiteNulo = True
                miCampo.ParaEjeTemporal = True
                miCampo.Alineacion = HorizontalAlignment.Center
                miCampo.Ancho = 75
                miTabla.addCampo(miCampo)
                miCampo = Nothing

                ' Hours columns are made only for represented arcs whose Tag is set and whose Tag,
                ' cast to clsGrafoEleArco, has Variable(0) equal to 1. The Tag's Variable is
                ' checked, not the arc's own.
                For s = 1 To NCON
                    miArco = aCONDUC(s)
                    If miArco.bSeRepresenta Then
                        If miArco.Tag IsNot Nothing Then
                            ' CType raises an exception if Tag holds another type. That exception
                            ' is caught below and makes the function return False.
                            If CType(miArco.Tag, clsGrafoEleArco).Variable(0) = 1 Then 'es bombeo
                                cNom = miArco.Nombre
                                'Campos (dato)
                                miCampo = New braraZo.clsCampoGrid(cNom, "System.Single", 19, 5, "", False, False, "")
                                miCampo.SeSuma = True
                                miCampo.TipoTotalizacion = 1
                                miCampo.ParaDatos = True ' pa dades
                                miCampo.MiFormato = ciMuchosDecimalesPrecision
                                miCampo.Titulo = miArco.Texto & "|(horas)"
                                miCampo.MiAlias = miCampo.Titulo 'ojo 26/4/16
                                miCampo.Alineacion = HorizontalAlignment.Right
                                miCampo.AutoSize = 1
                                miTabla.addCampo(miCampo)
                                miCampo = Nothing
                            End If
                        End If
                    End If
                Next

                'FILAS
                fecf = _miGrafo.FechaInicio
                For i = 1 To v
                    nRec = miTabla.nuevaFila
                    nRec(sCampo1) = i
                    nRec(sCampo2) = Format(fecf, "dd/MM/yyyy")

                    ' The row loop walks aCONDUC with its own counter g but applies the same three
                    ' checks as the column loop, so every write finds its column.
                    For g = 1 To NCON
                        miArco = aCONDUC(g)
                        If miArco.bSeRepresenta Then
                            If miArco.Tag IsNot Nothing Then
                                If CType(miArco.Tag, clsGrafoEleArco).Variable(0) = 1 Then 'es bombeo
                                    cNom = miArco.Nombre
                                    ' Pumping hours are read from AUX15 at the arc's Index for day
                                    ' i.
                                    pos = miArco.Index
                                    dato = AUX15(pos, i)
                                    ' Decimales is not assigned again in this section, so hours
                                    ' are rounded with the value 3 set for the arc cost table.
                                    ' Changing that earlier assignment also changes the rounding
                                    ' here.
                                    nRec(cNom) = Math.Round(dato, Decimales)
                                End If
                            End If
                        End If
                    Next
                    Call miTabla.addFila(nRec)
                    nRec = Nothing

                    'tengo con la siguiente fecha
                    fecf = DateAdd(DateInterval.Day, 1, fecf)
                    If fecf.Month = 2 AndAlso fecf.Day = 29 Then fecf = DateAdd(DateInterval.Day, 1, fecf)
                Next i
                'TOTAL DIARIO
                nRec = miTabla.nuevaFila
                ' The hours total row uses the same pattern as the other tables: totalColu with
                ' False, CSng and rounding to Decimales.
                nRec(sCampo2) = "TOTAL"
                For Each miCampo In miTabla.camposTabla(False)
                    If miCampo.SeSuma Then
                        objCele = miTabla.totalColu(miCampo, False, totalColu)
                        If objCele IsNot Nothing Then
                            dato = Math.Round(CSng(objCele), Decimales)
                            nRec(miCampo.Nombre) = dato
                        End If
                    End If
                Next
                Call miTabla.addFila(nRec)
                miTabla.HayFilaTotal = True
                nRec = Nothing
                ' The hours table is the seventh and last to be registered, taking the final
                ' consecutive ID.
                idTabla += 1 : miTabla.ID = idTabla : .Add(miTabla)

                'fin tabla de salida
                '---------------------------------------------------------------------------------------------
            End With 'misTablas  'salen las referencias a cada capa actualizadas (banderas y demás)


            ' True is returned only after all seven tables were built and added without an
            ' exception.
            Return True

        Catch ex As Exception
            ' The message is shown application-modal with the critical icon. Since the Catch does
            ' not return a value, the function ends with its default False.
            MsgBox("Error al realizar el volcado de datos de resultados en SALIDA_3" + vbCrLf + " --> " + ex.Message, vbApplicationModal + vbCritical, "ERROR SALIDA_3")
        End Try
    End Function

End Module
