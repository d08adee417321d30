' Turns the per-time-step result arrays of a graph simulation into seven display tables: storage
' node volumes, node costs, two solute quality tables, arc volumes, arc costs and pump running
' times. Each table has the same frame: an integer step key column, a "minute/hour" label column,
' and one Single column per selected node or arc, named after its Nombre. One row is added per
' step from 1 to the upper bound of AUX1's second dimension. All but the volume table end with a
' TOTAL row. Tables get consecutive IDs continuing from the collection's ultimoIDE and are
' appended to misTablas in a fixed order.
Imports VB = Microsoft.VisualBasic
Imports funGene
Imports funGDI
Imports funTrasero
Imports braraZo
Partial Public Module funGrafoMuni


#Region "SALIDAS DE DATOS A TABLAS"
    ''' <summary>
    ''' Builds the tables in sequence and always returns True, so any failure, such as a missing
    ''' column name or an array index out of range, surfaces as an exception. The element lists are
    ''' read from the module-level _miGrafo. Every array must have a column for each step up to
    ''' maxPaso and a row for each Orden or Index it is addressed with.
    ''' </summary>
    Friend Function SALIDA_4(ByVal eseGrafo As clsCapaGrafo, _
                             ByRef misTablas As clsGrafoSalida, ByVal AUX1(,) As Double, _
                             ByVal AUX3(,) As Double, ByVal AUX11(,) As Double, ByVal AUX13(,) As Double, _
                             ByVal AUX21(,) As Single, ByVal AUX23_1(,) As Single, ByVal AUX23_2(,) As Single, _
                             ByVal AUX15(,) As Double) As Boolean
        Dim numArco As Integer, elMinuto As Integer, laHora As Integer, residuo As Integer
        Dim laTabla As clsTabla, elCampo As braraZo.clsCampoGrid, miFila As DataRow
        Dim sNomColu As String
        Dim elArco As clsGrafoEleArco, elNodo As clsGrafoEleNodo, elNodo2 As clsGrafoEleNodo
        Dim laOrden As Integer
        Dim elID As Integer
        Dim maxPaso As Integer
        Dim Inde As Integer
        Dim IntervaloGuardoDatos As Integer
        Dim elDecimal As Single
        ' Every value written from the arrays is rounded to four decimals before it is stored in a
        ' Single column.
        Dim numDec As Integer = 4
        Dim valor As Object
        Dim totalColu As Single
        Dim totalRow As Single
        Dim formato As String = "#0.000"

        ' Sets the number of steps per hour used to split a step number into minute and hour;
        ' INTER must be nonzero. The assignment converts to Integer, so a non-exact quotient is
        ' rounded.
        IntervaloGuardoDatos = 3600 / INTER  'dt de salida de datos (en segundos)

        ' IDs continue from the collection's last ID; each table added below takes the next
        ' integer.
        elID = misTablas.ultimoIDE

        ' Step index 0 of every array is never output, because the row loops run from 1 to this
        ' bound. All other arrays are assumed to be at least this wide in their second dimension.
        maxPaso = AUX1.GetUpperBound(1)

        '----------------------------------- DATOS EN LOS NUDOS ALMACÉN
        '-> Volúmenes del Almacén
        sNomColu = "Almacen_Nudos"
        ' Every table follows the same pattern: a new clsTabla over a named DataTable, a Tag
        ' carrying the graph, type "6" and the unit text, and then the key and label columns
        ' before the data columns.
        laTabla = New clsTabla(New DataTable(sNomColu))
        laTabla.Contenido = Nothing
        laTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "6", .misUnidades = "m3"}

        ' Key column holding the step number; it is flagged as the X axis, and on TOTAL rows it is
        ' left empty, which PermiteNulo allows.
        elCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0)
        With elCampo
            .PermiteNulo = True
            .ParaEjeX = True
            .Titulo = ""
            .Alineacion = HorizontalAlignment.Right
            .Ancho = 30
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '---- campo Minuto
        elCampo = New braraZo.clsCampoGrid("Minuto", "System.String", 7)
        With elCampo
            .PermiteNulo = True
            .Titulo = "Minuto/Hora"
            .Alineacion = HorizontalAlignment.Center
            .Ancho = 75
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '--- campos que representan a los nudos almacén
        For Each elNodo In _miGrafo.ListaNodos
            If Not elNodo.soyAlmacen Then Continue For
            sNomColu = elNodo.Nombre     'sTitulo
            elCampo = New braraZo.clsCampoGrid(sNomColu, "System.Single", 19, 5)   'longitud
            With elCampo
                .SeSuma = True
                .TipoTotalizacion = 1
                .ParaDatos = True
                .MiFormato = formato
                .Titulo = elNodo.Texto & "|(m3)"
                .MiAlias = .Titulo
                .Alineacion = HorizontalAlignment.Right
                .AutoSize = 1
            End With
            laTabla.addCampo(elCampo)
            elCampo = Nothing
        Next

        For Inde = 1 To maxPaso
            miFila = laTabla.nuevaFila
            miFila.Item(sCampo1) = Inde
            elMinuto = Inde Mod IntervaloGuardoDatos
            laHora = 1 + Inde \ IntervaloGuardoDatos
            ' A step that falls exactly on an hour boundary is shown as the last minute of the
            ' previous hour rather than minute 0 of the next. With an interval of 60, step 120
            ' gives 60 and 1 + 2 - 1 = 2, so "60/2".
            If elMinuto = 0 Then
                elMinuto = IntervaloGuardoDatos
                laHora = laHora - 1
            End If
            miFila.Item("Minuto") = elMinuto.ToString & "/" & laHora.ToString
            For Each elNodo In _miGrafo.ListaNodos
                If Not elNodo.soyAlmacen Then Continue For
                sNomColu = elNodo.Nombre     'sTitulo
                laOrden = elNodo.Orden
                ' Storage volumes come from AUX3, with the node's Orden as the row and the step as
                ' the column.
                elDecimal = Math.Round(AUX3(laOrden, Inde), numDec)
                miFila.Item(sNomColu) = elDecimal
            Next
            laTabla.addFila(miFila)
            miFila = Nothing
        Next

        ' This table gets no TOTAL row, and HayFilaTotal is not set, although its columns are
        ' marked SeSuma.
        elID += 1
        laTabla.ID = elID
        misTablas.Add(laTabla)


        '-> Costes del Almacén
        sNomColu = "Coste_Nudos"
        laTabla = New clsTabla(New DataTable(sNomColu))
        laTabla.Contenido = Nothing
        laTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "6", .misUnidades = "€/m3"}

        elCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0)
        With elCampo
            .PermiteNulo = True
            .ParaEjeX = True
            .Titulo = ""
            .Alineacion = HorizontalAlignment.Right
            .Ancho = 30
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '---- campo Minuto
        elCampo = New braraZo.clsCampoGrid("Minuto", "System.String", 7)
        With elCampo
            .PermiteNulo = True
            .Titulo = "Minuto/Hora"
            .Alineacion = HorizontalAlignment.Center
            .Ancho = 75
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '--- campos que representan a los nudos con aportación o acuífero
        For Each elNodo In _miGrafo.ListaNodos
            ' Cost columns are created only for Aportacion and Acuifero nodes; the row loop
            ' repeats this exact test.
            If elNodo.TipoNodo <> TipoNodos.Aportacion And elNodo.TipoNodo <> TipoNodos.Acuifero Then Continue For
            sNomColu = elNodo.Nombre     'sTitulo
            elCampo = New braraZo.clsCampoGrid(sNomColu, "System.Single", 19, 5)   'longitud
            With elCampo
                .MiAlias = elNodo.Texto
                .SeSuma = True
                .TipoTotalizacion = 2
                .ParaDatos = True
                .MiFormato = formato
                .Titulo = elNodo.Texto & "|(€/m3)"
                .MiAlias = .Titulo
                .Alineacion = HorizontalAlignment.Right
                .AutoSize = 1
            End With
            laTabla.addCampo(elCampo)
            elCampo = Nothing
        Next

        For Inde = 1 To maxPaso
            miFila = laTabla.nuevaFila
            miFila.Item(sCampo1) = Inde
            elMinuto = Inde Mod IntervaloGuardoDatos
            laHora = 1 + Inde \ IntervaloGuardoDatos
            If elMinuto = 0 Then
                elMinuto = IntervaloGuardoDatos
                laHora = laHora - 1
            End If
            miFila.Item("Minuto") = elMinuto.ToString & "/" & laHora.ToString
            For Each elNodo In _miGrafo.ListaNodos
                If elNodo.TipoNodo <> TipoNodos.Aportacion And elNodo.TipoNodo <> TipoNodos.Acuifero Then Continue For
                sNomColu = elNodo.Nombre     'sTitulo
                laOrden = elNodo.Orden
                ' Node costs are read from AUX21 by node Orden and step.
                elDecimal = Math.Round(AUX21(laOrden, Inde), numDec)
                miFila.Item(sNomColu) = elDecimal
            Next
            laTabla.addFila(miFila)
            miFila = Nothing
        Next

        ' Totals row: for each summable field, the table's own column total is rounded and written
        ' under the field's name. A Nothing result leaves the cell empty. The key column stays
        ' empty.
        miFila = laTabla.nuevaFila
        miFila.Item("Minuto") = "TOTAL"
        For Each elCampo In laTabla.camposTabla(False)
            If elCampo.SeSuma Then
                valor = laTabla.totalColu(elCampo, residuo)
                If valor IsNot Nothing Then
                    totalColu = Math.Round(CType(valor, Single), numDec)
                    miFila.Item(elCampo.Nombre) = totalColu
                End If
            End If
        Next
        laTabla.addFila(miFila)
        miFila = Nothing

        ' Marks the table as having a final totals row, after the row has actually been added.
        laTabla.HayFilaTotal = True
        elID += 1
        laTabla.ID = elID
        misTablas.Add(laTabla)

        '-> Calidades de los nudos
        Dim numSolu As Integer = 0
        ' Quality tables are named after the first two entries of the graph's Solutos, so at least
        ' two solutes must exist or the indexing fails.
        sNomColu = "Calidad_" & _miGrafo.Solutos(0)
        laTabla = New clsTabla(New DataTable(sNomColu))
        laTabla.Contenido = Nothing
        laTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "6", .misUnidades = "mg/l"}

        elCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0)
        With elCampo
            .PermiteNulo = True
            .ParaEjeX = True
            .Titulo = ""
            .Alineacion = HorizontalAlignment.Right
            .Ancho = 30
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '---- campo minuto
        elCampo = New braraZo.clsCampoGrid("Minuto", "System.String", 7)
        With elCampo
            .PermiteNulo = True
            .Titulo = "Minuto/Hora"
            .Alineacion = HorizontalAlignment.Center
            .Ancho = 75
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '--- campos que representan a los nudos (excepto el nudo final)
        For Each elNodo In _miGrafo.ListaNodos
            ' Quality columns cover represented nodes except the final node; the same condition is
            ' repeated in the row loop.
            If Not elNodo.bSeRepresenta Or elNodo.TipoNodo = TipoNodos.Nodo_final Then Continue For
            sNomColu = elNodo.Nombre     'sTitulo
            elCampo = New braraZo.clsCampoGrid(sNomColu, "System.Single", 19, 5)       'longitud
            With elCampo
                .PermiteNulo = True
                .SeSuma = True
                .TipoTotalizacion = 2
                .ParaDatos = True
                .MiFormato = formato
                .Titulo = elNodo.Texto & "|(mg/l)"
                .MiAlias = .Titulo
                .Alineacion = HorizontalAlignment.Right
                .AutoSize = 1
            End With
            laTabla.addCampo(elCampo)
            elCampo = Nothing
        Next

        For Inde = 1 To maxPaso
            miFila = laTabla.nuevaFila
            miFila.Item(sCampo1) = Inde
            elMinuto = Inde Mod IntervaloGuardoDatos
            laHora = 1 + Inde \ IntervaloGuardoDatos
            If elMinuto = 0 Then
                elMinuto = IntervaloGuardoDatos
                laHora = laHora - 1
            End If
            miFila.Item("Minuto") = elMinuto.ToString & "/" & laHora.ToString

            For Each elNodo In _miGrafo.ListaNodos
                If Not elNodo.bSeRepresenta Or elNodo.TipoNodo = TipoNodos.Nodo_final Then Continue For
                sNomColu = elNodo.Nombre     'sTitulo
                laOrden = elNodo.Orden
                ' A value exactly equal to -9999 is treated as "no value": the cell is left unset,
                ' so it stays null in a nullable column instead of showing the marker.
                If AUX23_1(laOrden, Inde) <> -9999.0! Then
                    elDecimal = Math.Round(AUX23_1(laOrden, Inde), numDec)
                    miFila.Item(sNomColu) = elDecimal
                End If
            Next
            laTabla.addFila(miFila)
            miFila = Nothing
        Next

        miFila = laTabla.nuevaFila
        miFila.Item("Minuto") = "TOTAL"
        For Each elCampo In laTabla.camposTabla(False)
            If elCampo.SeSuma Then
                ' This overload of totalColu takes an extra True argument, unlike the volume and
                ' cost tables; the same form is used for the second solute.
                valor = laTabla.totalColu(elCampo, True, residuo)
                If valor IsNot Nothing Then
                    totalColu = Math.Round(CType(valor, Single), numDec)
                    miFila.Item(elCampo.Nombre) = totalColu
                End If
            End If
        Next
        laTabla.addFila(miFila)
        miFila = Nothing

        laTabla.HayFilaTotal = True
        elID += 1
        laTabla.ID = elID               'salen en la carpeta Estadísticos_Nudos
        misTablas.Add(laTabla)

        ' The second solute table repeats the first one exactly, but reads AUX23_2 and uses
        ' Solutos(1) for the name.
        numSolu = 1
        sNomColu = "Calidad_" & _miGrafo.Solutos(numSolu)
        laTabla = New clsTabla(New DataTable(sNomColu))
        laTabla.Contenido = Nothing
        laTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "6", .misUnidades = "mg/l"}

        elCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0)
        With elCampo
            .PermiteNulo = True
            .ParaEjeX = True
            .Titulo = ""
            .Alineacion = HorizontalAlignment.Right
            .Ancho = 30
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '---- campo minuto
        elCampo = New braraZo.clsCampoGrid("Minuto", "System.String", 7)
        With elCampo
            .PermiteNulo = True
            .Titulo = "Minuto/Hora"
            .Alineacion = HorizontalAlignment.Center
            .Ancho = 75
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '--- campos que representan a los nudos (excepto el nudo final)
        For Each elNodo In _miGrafo.ListaNodos
            If Not elNodo.bSeRepresenta Or elNodo.TipoNodo = TipoNodos.Nodo_final Then Continue For
            sNomColu = elNodo.Nombre     'sTitulo
            elCampo = New braraZo.clsCampoGrid(sNomColu, "System.Single", 19, 5)       'longitud
            With elCampo
                .PermiteNulo = True
                .SeSuma = True
                .TipoTotalizacion = 2
                .ParaDatos = True
                .MiFormato = formato
                .Titulo = elNodo.Texto & "|(mg/l)"
                .MiAlias = .Titulo
                .Alineacion = HorizontalAlignment.Right
                .AutoSize = 1
            End With
            laTabla.addCampo(elCampo)
            elCampo = Nothing
        Next

        For Inde = 1 To maxPaso
            miFila = laTabla.nuevaFila
            miFila.Item(sCampo1) = Inde
            elMinuto = Inde Mod IntervaloGuardoDatos
            laHora = 1 + Inde \ IntervaloGuardoDatos
            If elMinuto = 0 Then
                elMinuto = IntervaloGuardoDatos
                laHora = laHora - 1
            End If
            miFila.Item("Minuto") = elMinuto.ToString & "/" & laHora.ToString

            For Each elNodo In _miGrafo.ListaNodos
                If Not elNodo.bSeRepresenta Or elNodo.TipoNodo = TipoNodos.Nodo_final Then Continue For
                sNomColu = elNodo.Nombre     'sTitulo
                laOrden = elNodo.Orden
                ' The same -9999 no-value check as the first solute, applied to AUX23_2.
                If AUX23_2(laOrden, Inde) <> -9999.0! Then
                    elDecimal = Math.Round(AUX23_2(laOrden, Inde), numDec)
                    miFila.Item(sNomColu) = elDecimal
                End If
            Next
            laTabla.addFila(miFila)
            miFila = Nothing
        Next

        miFila = laTabla.nuevaFila
        miFila.Item("Minuto") = "TOTAL"
        For Each elCampo In laTabla.camposTabla(False)
            If elCampo.SeSuma Then
                valor = laTabla.totalColu(elCampo, True, residuo)
                If valor IsNot Nothing Then
                    totalColu = Math.Round(CType(valor, Single), numDec)
                    miFila.Item(elCampo.Nombre) = totalColu
                End If
            End If
        Next
        laTabla.addFila(miFila)
        miFila = Nothing

        laTabla.HayFilaTotal = True
        elID += 1
        laTabla.ID = elID               'salen en la carpeta Estadísticos_Nudos
        misTablas.Add(laTabla)
        '--------------------------------------------------------------------------


        '-------------------------------------- DATOS EN LOS ARCOS 

        '---------------------------------- VALORES DE LOS ARCOS 
        sNomColu = "Volumen_Arcos"
        laTabla = New clsTabla(New DataTable(sNomColu))
        laTabla.Contenido = Nothing
        laTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "6", .misUnidades = "m3"}

        elCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0)
        With elCampo
            .PermiteNulo = True
            .ParaEjeX = True
            .Titulo = ""
            .Alineacion = HorizontalAlignment.Right
            .Ancho = 30
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '---- campo Minuto
        elCampo = New braraZo.clsCampoGrid("Minuto", "System.String", 7)
        With elCampo
            .PermiteNulo = True
            .Titulo = "Minuto/Hora"
            .Alineacion = HorizontalAlignment.Center
            .Ancho = 75
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '--- campos que representan a los arcos
        For Each elArco In _miGrafo.ListaArcos
            ' Arc columns exist only for represented arcs, and the data loop filters identically.
            If Not elArco.bSeRepresenta Then Continue For
            sNomColu = elArco.Nombre     'sTitulo
            elCampo = New braraZo.clsCampoGrid(sNomColu, "System.Single", 19, 5)   'longitud
            With elCampo
                .SeSuma = True
                .TipoTotalizacion = 1
                .ParaDatos = True
                .MiFormato = formato
                ' Forced conduction arcs get a heading built by LETRERO from the arc and the node
                ' found at its outlet; CONARCO gives the outlet position, which OrdenNodo turns
                ' into the node object. All other arcs use their text with "(m3)".
                If elArco.TipoArco = TipoArcos.Conduccion_obligatoria Then
                    elNodo2 = _miGrafo.OrdenNodo(CONARCO(elArco.Orden, SAENT.Salida))
                    .Titulo = LETRERO(_miGrafo, elArco, elNodo2)
                Else
                    .Titulo = elArco.Texto & "|(m3)"
                End If
                .MiAlias = .Titulo
                .Alineacion = HorizontalAlignment.Right
                .AutoSize = 1
            End With
            laTabla.addCampo(elCampo)
            elCampo = Nothing
        Next

        For Inde = 1 To maxPaso
            miFila = laTabla.nuevaFila
            miFila.Item(sCampo1) = Inde
            elMinuto = Inde Mod IntervaloGuardoDatos
            laHora = 1 + Inde \ IntervaloGuardoDatos
            If elMinuto = 0 Then
                elMinuto = IntervaloGuardoDatos
                laHora = laHora - 1
            End If
            miFila.Item("Minuto") = elMinuto.ToString & "/" & laHora.ToString
            For Each elArco In _miGrafo.ListaArcos
                If Not elArco.bSeRepresenta Then Continue For
                sNomColu = elArco.Nombre     'sTitulo
                laOrden = elArco.Orden
                ' Arc volumes come from AUX1, with the arc's Orden as the row.
                elDecimal = Math.Round(AUX1(laOrden, Inde), numDec)
                miFila.Item(sNomColu) = elDecimal
            Next
            laTabla.addFila(miFila)
            miFila = Nothing
        Next

        miFila = laTabla.nuevaFila
        miFila.Item("Minuto") = "TOTAL"
        For Each elCampo In laTabla.camposTabla(False)
            If elCampo.SeSuma Then
                valor = laTabla.totalColu(elCampo, residuo)
                If valor IsNot Nothing Then
                    totalColu = Math.Round(CType(valor, Single), numDec)
                    miFila.Item(elCampo.Nombre) = totalColu
                End If
            End If
        Next
        laTabla.addFila(miFila)
        miFila = Nothing

        laTabla.HayFilaTotal = True
        elID += 1
        laTabla.ID = elID               'salen en la carpeta E_A
        misTablas.Add(laTabla)
        '---------------------------------- VALORES DE LOS ARCOS 


        '-------------------------------- COSTES DE LOS ARCOS 
        sNomColu = "Coste_Arcos"
        laTabla = New clsTabla(New DataTable(sNomColu))
        laTabla.Contenido = Nothing
        ' The arc cost table has columns grouped by arc type, separated by narrow separator
        ' columns, and ends with a highlighted TOTAL column summing each row.
        laTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "6", .misUnidades = "€"}

        elCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0)
        With elCampo
            .PermiteNulo = True
            .ParaEjeX = True
            .Titulo = ""
            .Alineacion = HorizontalAlignment.Right
            .Ancho = 30
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '---- campo Minuto
        elCampo = New braraZo.clsCampoGrid("Minuto", "System.String", 7)
        With elCampo
            .PermiteNulo = True
            .Titulo = "Minuto/Hora"
            .Alineacion = HorizontalAlignment.Center
            .Ancho = 75
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing


        ' The separator column is declared with the type name "System.Exception" and width 2; it
        ' never receives a value, so every cell stays null.
        elCampo = New braraZo.clsCampoGrid("SEPARADOR_1", "System.Exception", 7)   'longitud
        With elCampo
            .PermiteNulo = True
            .Titulo = ""
            .Ancho = 2
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing


        '--- campos que representan a los arcos
        Dim laOrden2 As Integer = 1
        For Each elArco In _miGrafo.ListaArcos
            If Not elArco.bSeRepresenta Then Continue For
            ' Conduction arcs with a positive Variable(5) get three columns: _P, _T and _C. Other
            ' arcs get a single column only if Variable(10) is positive, and arcs meeting neither
            ' test get none. The row loop must use the same branches, or it would write to column
            ' names the table does not have.
            If elArco.TipoArco = TipoArcos.Conduccion And elArco.Variable(5) > 0.0! Then
                sNomColu = elArco.Nombre     'sTitulo
                elCampo = New braraZo.clsCampoGrid(sNomColu & "_P", "System.Single", 19, 5)   'longitud
                With elCampo
                    .SeSuma = True
                    .TipoTotalizacion = 1
                    .ParaDatos = True
                    .MiFormato = formato
                    .Titulo = elArco.Texto & "|" & "TER. POT. (€)"
                    .MiAlias = .Titulo
                    .Alineacion = HorizontalAlignment.Right
                    .AutoSize = 1
                End With
                laTabla.addCampo(elCampo)
                elCampo = Nothing
                sNomColu = elArco.Nombre     'sTitulo
                elCampo = New braraZo.clsCampoGrid(sNomColu & "_T", "System.Single", 19, 5)   'longitud
                With elCampo
                    .SeSuma = True
                    .TipoTotalizacion = 1
                    .ParaDatos = True
                    .MiFormato = formato
                    .Titulo = elArco.Texto & "|" & "TER. ENE. (€)"
                    .MiAlias = .Titulo
                    .Alineacion = HorizontalAlignment.Right
                    .AutoSize = 1
                End With
                laTabla.addCampo(elCampo)
                elCampo = Nothing
                sNomColu = elArco.Nombre     'sTitulo
                elCampo = New braraZo.clsCampoGrid(sNomColu & "_C", "System.Single", 19, 5)   'longitud
                With elCampo
                    .SeSuma = True
                    .TipoTotalizacion = 1
                    .ParaDatos = True
                    .MiFormato = formato
                    .Titulo = elArco.Texto & "|" & "TOT. + IMP. (€)"
                    .MiAlias = .Titulo
                    .Alineacion = HorizontalAlignment.Right
                    .AutoSize = 1
                End With
                laTabla.addCampo(elCampo)
                elCampo = Nothing

                ' A separator follows each three-column conduction group, but not the
                ' single-column arcs.
                laOrden2 = laOrden2 + 1
                elCampo = New braraZo.clsCampoGrid("SEPARADOR_" & laOrden2.ToString, "System.Exception", 7)   'longitud
                With elCampo
                    .PermiteNulo = True
                    .Titulo = ""
                    .Ancho = 2
                End With
                laTabla.addCampo(elCampo)
                elCampo = Nothing
            ElseIf elArco.Variable(10) > 0.0! Then
                sNomColu = elArco.Nombre     'sTitulo
                elCampo = New braraZo.clsCampoGrid(sNomColu, "System.Single", 19, 5)   'longitud
                With elCampo
                    .SeSuma = True
                    .TipoTotalizacion = 1
                    .ParaDatos = True
                    .MiFormato = formato
                    .Titulo = elArco.Texto & "|(€)"
                    .MiAlias = .Titulo
                    .Alineacion = HorizontalAlignment.Right
                    .AutoSize = 1
                End With
                laTabla.addCampo(elCampo)
                elCampo = Nothing
            End If
        Next

        ' TOTAL is a data column here, distinct from the "TOTAL" label of the final row. It is
        ' marked SeSuma, so the totals row also sums it.
        elCampo = New braraZo.clsCampoGrid("TOTAL", "System.Single", 19, 5)   'longitud
        With elCampo
            .SeSuma = True
            .TipoTotalizacion = 1
            .ParaDatos = True
            .MiFormato = formato
            .Titulo = "TOTAL"
            .Alineacion = HorizontalAlignment.Right
            .Resaltado = True
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        For Inde = 1 To maxPaso
            miFila = laTabla.nuevaFila
            miFila.Item(sCampo1) = Inde
            elMinuto = Inde Mod IntervaloGuardoDatos
            laHora = 1 + Inde \ IntervaloGuardoDatos
            If elMinuto = 0 Then
                elMinuto = IntervaloGuardoDatos
                laHora = laHora - 1
            End If
            miFila.Item("Minuto") = elMinuto.ToString & "/" & laHora.ToString

            ' totalColu is reused as a scratch sum for the current conduction arc; totalRow adds
            ' up the whole row for the TOTAL column. Both are reset for every step.
            totalColu = 0.0!
            totalRow = 0.0!

            For Each elArco In _miGrafo.ListaArcos
                If Not elArco.bSeRepresenta Then Continue For
                If elArco.TipoArco = TipoArcos.Conduccion And elArco.Variable(5) > 0.0! Then
                    sNomColu = elArco.Nombre & "_P"
                    ' Cost arrays AUX11 and AUX13 are addressed by the arc's Index, not by its
                    ' Orden as in the volume table.
                    laOrden = elArco.Index
                    elDecimal = Math.Round(AUX11(laOrden, Inde), numDec)
                    miFila.Item(sNomColu) = elDecimal
                    ' The _P value starts the arc's subtotal, and the _T value is added to it
                    ' next.
                    totalColu = elDecimal


                    sNomColu = elArco.Nombre & "_T"
                    laOrden = elArco.Index
                    elDecimal = Math.Round(AUX13(laOrden, Inde), numDec)
                    miFila.Item(sNomColu) = elDecimal
                    totalColu = totalColu + elDecimal

                    sNomColu = elArco.Nombre & "_C"
                    laOrden = elArco.Index
                    ' The _C column applies Variable(11) as a percentage surcharge to the sum of
                    ' _P and _T, without rounding. For example, P = 10, T = 5 and Variable(11) =
                    ' 21 give 15 × 1.21 = 18.15.
                    elDecimal = totalColu * (1 + elArco.Variable(11) / 100)
                    miFila.Item(sNomColu) = elDecimal
                    ' Only the _C figure of a conduction arc enters the row total, so _P and _T
                    ' are not counted twice.
                    totalRow = totalRow + elDecimal
                ElseIf elArco.Variable(10) > 0.0! Then
                    sNomColu = elArco.Nombre    'sTitulo
                    laOrden = elArco.Index
                    ' Single-column arcs also take their cost from AUX11 by Index, and the value
                    ' is added straight to the row total.
                    elDecimal = Math.Round(AUX11(laOrden, Inde), numDec)
                    miFila.Item(sNomColu) = elDecimal
                    totalRow = totalRow + elDecimal
                End If
            Next
            ' The row total is stored unrounded, being a sum of values that were each rounded or
            ' computed above.
            miFila.Item("TOTAL") = totalRow
            laTabla.addFila(miFila)
            miFila = Nothing
        Next

        miFila = laTabla.nuevaFila
        miFila.Item("Minuto") = "TOTAL"
        For Each elCampo In laTabla.camposTabla(False)
            If elCampo.SeSuma Then
                ' At this point totalColu no longer holds a row subtotal; it holds each column's
                ' table total before that total is written.
                valor = laTabla.totalColu(elCampo, residuo)
                If valor IsNot Nothing Then
                    totalColu = Math.Round(CType(valor, Single), numDec)
                    miFila.Item(elCampo.Nombre) = totalColu
                End If
            End If
        Next
        laTabla.addFila(miFila)
        miFila = Nothing

        laTabla.HayFilaTotal = True
        elID += 1
        laTabla.ID = elID          'salen en la carpeta C_A
        misTablas.Add(laTabla)
        '-------------------------------- COSTES DE LOS ARCOS

        '------- TIEMPOS DE FUNCIONAMIENTO DE LAS CONDUCCIONES
        sNomColu = "Tiempo_Bombeo"
        laTabla = New clsTabla(New DataTable(sNomColu))
        laTabla.Contenido = Nothing
        ' The running-time table takes its arcs from aCONDUC, positions 1 to NCON, instead of from
        ' the graph's arc list.
        laTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "6", .misUnidades = "horas"}

        elCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0)
        With elCampo
            .PermiteNulo = True
            .ParaEjeX = True
            .Titulo = ""
            .Alineacion = HorizontalAlignment.Right
            .Ancho = 30
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '---- campo Minuto
        elCampo = New braraZo.clsCampoGrid("Minuto", "System.String", 7)
        With elCampo
            .PermiteNulo = True
            .Titulo = "Minuto/Hora"
            .Alineacion = HorizontalAlignment.Center
            .Ancho = 75
        End With
        laTabla.addCampo(elCampo)
        elCampo = Nothing

        '--- campos que representan a los arcos
        For numArco = 1 To NCON
            elArco = aCONDUC(numArco)
            If Not elArco.bSeRepresenta Then Continue For
            ' A column is added only when the arc's Tag is a clsGrafoEleArco whose Variable(0)
            ' equals exactly 1. Arcs with no Tag, or with a Tag of another type, are skipped, and
            ' the row loop checks the same conditions.
            If elArco.Tag IsNot Nothing AndAlso TypeOf elArco.Tag Is clsGrafoEleArco Then
                If CType(elArco.Tag, clsGrafoEleArco).Variable(0) = 1.0! Then
                    sNomColu = elArco.Nombre     'sTitulo
                    elCampo = New braraZo.clsCampoGrid(sNomColu, "System.Single", 19, 5)   'longitud
                    With elCampo
                        .SeSuma = True
                        .TipoTotalizacion = 1
                        .ParaDatos = True
                        .MiFormato = formato
                        .Titulo = elArco.Texto & "|(horas)"
                        .MiAlias = .Titulo
                        .Alineacion = HorizontalAlignment.Right
                        .AutoSize = 1
                    End With
                    laTabla.addCampo(elCampo)
                    elCampo = Nothing
                End If
            End If
        Next

        For Inde = 1 To maxPaso
            miFila = laTabla.nuevaFila
            miFila.Item(sCampo1) = Inde
            elMinuto = Inde Mod IntervaloGuardoDatos
            laHora = 1 + Inde \ IntervaloGuardoDatos
            If elMinuto = 0 Then
                elMinuto = IntervaloGuardoDatos
                laHora = laHora - 1
            End If
            miFila.Item("Minuto") = elMinuto.ToString & "/" & laHora.ToString

            For numArco = 1 To NCON
                elArco = aCONDUC(numArco)
                If Not elArco.bSeRepresenta Then Continue For
                If elArco.Tag IsNot Nothing AndAlso TypeOf elArco.Tag Is clsGrafoEleArco Then
                    If CType(elArco.Tag, clsGrafoEleArco).Variable(0) = 1.0! Then
                        sNomColu = elArco.Nombre     'sTitulo
                        laOrden = elArco.Index
                        ' Running times come from AUX15, with the arc's Index as the row.
                        elDecimal = Math.Round(AUX15(laOrden, Inde), numDec)
                        miFila.Item(sNomColu) = elDecimal
                    End If
                End If
            Next

            laTabla.addFila(miFila)
            miFila = Nothing
        Next

        ' Same totals row as the cost tables, using the two-argument totalColu.
        miFila = laTabla.nuevaFila
        miFila.Item("Minuto") = "TOTAL"
        For Each elCampo In laTabla.camposTabla(False)
            If elCampo.SeSuma Then
                valor = laTabla.totalColu(elCampo, residuo)
                If valor IsNot Nothing Then
                    totalColu = Math.Round(CType(valor, Single), numDec)
                    miFila.Item(elCampo.Nombre) = totalColu
                End If
            End If
        Next
        laTabla.addFila(miFila)
        miFila = Nothing

        laTabla.HayFilaTotal = True
        elID += 1
        laTabla.ID = elID          'salen en la carpeta D_B
        misTablas.Add(laTabla)

        ' Reached only when all seven tables have been added; there is no path that returns False.
        Return True
    End Function

#End Region

End Module
