' Turns the monthly result matrices of a solved graph model into seven display tables and appends
' them to the caller's clsGrafoSalida: storage volumes, node costs, concentrations of two solutes,
' arc volumes, arc costs and pumping hours. Every table follows one recipe: a clsTabla tagged with
' a monthly TomoMiTempo, an index column, a month-label column, one data column per selected node
' or arc, and one row per month read from an AUX matrix at (element row, month). All but the first
' table then get a TOTAL row. Which elements appear, their column keys and their matrix rows come
' from the shared graph _miGrafo, and the month count comes from NMESES.
Imports funGene
Imports braraZo.basDeclaHoja_Calculo
Imports funGene.modGeneral
Imports funTrasero.funDeclara
Imports funTrasero.funMica
Imports System.Math
Imports System.Data.OleDb

Imports System.Reflection
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports funGene.funGeneradorError
Imports funHidro.modHidroUtilidades
Imports funclases.clsGrafo

Partial Public Module funGrafoMuni

    ''' <summary>
    ''' Each matrix is read as (element row, month) with months 1 to NMESES. AUX4, AUX22 and both
    ''' AUX24 arrays are indexed by node Orden, AUX2 by arc Orden, and AUX12, AUX14 and AUX16 by arc
    ''' index. Every array must therefore reach the largest such row and NMESES columns. Nothing
    ''' here catches errors, so a bad index or cast raises out of the function and leaves misTablas
    ''' holding whatever tables were already added.
    ''' </summary>
    Friend Function SALIDA_2(ByVal eseGrafo As clsCapaGrafo, ByRef misTablas As clsGrafoSalida _
             , ByVal AUX2(,) As Double, ByVal AUX4(,) As Double, ByVal AUX12(,) As Double, ByVal AUX14(,) As Double _
             , ByVal AUX22(,) As Single, ByVal AUX24_1(,) As Single, ByVal AUX24_2(,) As Single, ByVal AUX16(,) As Double) As Boolean

        Dim miTabla As clsTabla
        Dim eseArco As clsGrafoEleArco
        Dim eseNodo As clsGrafoEleNodo, elNodo As clsGrafoEleNodo
        Dim miValor As Single, miTotale As Single, miTotalei As Single, tempi As Single

        Dim ele As Integer, iin As Integer
        Dim miCampo As braraZo.clsCampoGrid
        Dim i As Integer, f As Integer, iValue As Integer

        ' Month cursor, reset to FechaInicio before each table's rows and advanced one month per
        ' row, so row i is labelled with the month that lies i-1 months after the start.
        Dim misFechas As DateTime = _miGrafo.FechaInicio
        Dim miRow As DataRow, miColu As clsCampo, iTipo As Integer

        Dim fila As Integer, colum As Integer
        ' Used as the number of decimal places passed to Round for every stored value, so 12.34567
        ' is stored as 12.346, while formatoN below gives the columns a one-decimal format string.
        Dim miColumna As Integer = 3
        Dim numMeses As Integer
        Dim elemento As Object
        Dim cValue As String
        ' Format string assigned as MiFormato on every data column; the stored values still keep
        ' the three decimals from Round.
        Dim formatoN As String = "#0.0"

        ' Table IDs continue from the collection's last ID. iin is incremented just before each
        ' table gets its ID and is added, so with ultimoIDE = 4 the seven tables receive IDs 5
        ' through 11.
        iin = misTablas.ultimoIDE
        ' NMESES fixes both the number of monthly rows in every table and the highest month column
        ' read from each AUX matrix.
        numMeses = NMESES

        'tabla 1 VOLUMEN EN NUDOS
        cValue = "Almacen_Nudos_M"
        ' Table 1 holds the AUX4 value of every storage node (soyAlmacen) in m3, one column per
        ' node keyed by the node's Nombre; the DataTable name is the table's key.
        miTabla = New clsTabla(New DataTable(cValue), 1)
        miTabla.Contenido = Nothing
        ' The tag describes the table's time axis: monthly, interval 1, labels in MM/yyyy, the
        ' same format written into the sCampo2 text. Every table gets its own TomoMiTempo
        ' instance.
        Dim miTempoT As New TomoMiTempo(_miGrafo)
        With miTempoT
            .miTipo = funGrafos.ModoResultados.VOLUMENES
            .misUnidades = "m3"
            .TratamientoTemporal = Tratamiento_Temporal.mensual
            .Intervalo = 1
            .FormatoFecha = "MM/yyyy"
        End With
        miTabla.Tag = miTempoT

        'campos
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo1, "System.Int32", 11)
        miCampo.PermiteNulo = True
        miCampo.Titulo = ""
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.Ancho = 30
        miTabla.addCampo(miCampo)
        miCampo = Nothing
        ' Month-label column marked ParaEjeTemporal as the time axis; the TOTAL rows reuse it to
        ' hold the word "TOTAL".
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo2, "System.String", 7, 0, "", , , "")
        miCampo.PermiteNulo = True
        miCampo.ParaEjeTemporal = True
        miCampo.Alineacion = HorizontalAlignment.Center
        miCampo.Ancho = 60
        miTabla.addCampo(miCampo)
        miCampo = Nothing

        'auxiliar 19, nodos
        For Each eseNodo In _miGrafo.ListaNodos
            ' Only storage nodes get a column. The fill loop below repeats the same soyAlmacen
            ' test, and the two must stay in step, because writing miRow(cValue) for a name that
            ' has no column fails.
            If eseNodo.soyAlmacen Then
                cValue = eseNodo.Nombre
                miCampo = New braraZo.clsCampoGrid(cValue, "System.Single", 19, 5)
                miCampo.MiAlias = eseNodo.Texto
                miCampo.SeSuma = True
                miCampo.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
                miCampo.ParaDatos = True
                miCampo.MiFormato = formatoN
                ' Titles use "|" to separate the node text from the unit. MiAlias is first set to
                ' the bare text and then overwritten with this combined title.
                miCampo.Titulo = eseNodo.Texto & "|" & "(m3)"
                miCampo.MiAlias = miCampo.Titulo
                miCampo.Alineacion = HorizontalAlignment.Right
                miCampo.AutoSize = 1
                miTabla.addCampo(miCampo)
                miCampo = Nothing
            End If
        Next

        'datos tabla 1

        'fechas 
        misFechas = _miGrafo.FechaInicio
        ' One row per month: i is both the index-column value and the month column read from the
        ' matrix.
        For i = 1 To numMeses
            miRow = miTabla.nuevaFila
            miRow(funGrafos.sCampo1) = i
            ' Only month and year are printed, so the day part of the cursor never shows.
            miRow(funGrafos.sCampo2) = Format(misFechas, "MM/yyyy")

            For Each eseNodo In _miGrafo.ListaNodos
                If eseNodo.soyAlmacen Then
                    cValue = eseNodo.Nombre
                    fila = eseNodo.Orden
                    ' Values come from row Orden of AUX4, rounded to three decimals before being
                    ' stored in a Single column.
                    miValor = Round(AUX4(fila, i), miColumna)
                    miRow(cValue) = miValor
                End If
            Next
            ' Unlike the other six tables, this one gets no TOTAL row and HayFilaTotal is not set.
            miTabla.addFila(miRow)
            miRow = Nothing
            ' DateAdd clamps the day at short months. Because only MM/yyyy is printed, that
            ' clamping never changes a label.
            misFechas = DateAdd(DateInterval.Month, 1, misFechas)
        Next

        ' The ID is set before Add, and the same increment, assign, add order repeats for every
        ' table.
        iin += 1
        miTabla.ID = iin
        misTablas.Add(miTabla)

        'TABLA 2 Coste en Nudos
        cValue = "Coste_Nudos_M"
        ' Table 2 holds AUX22 for inflow (Aportacion) and aquifer (Acuifero) nodes, titled in
        ' €/m3. Its columns use enuMedia totalling rather than enuSuma.
        miTabla = New clsTabla(New DataTable(cValue), 1)
        miTabla.Contenido = Nothing
        miTempoT = New TomoMiTempo(_miGrafo)
        With miTempoT
            .miTipo = funGrafos.ModoResultados.VOLUMENES
            .misUnidades = "€/m3"
            .TratamientoTemporal = Tratamiento_Temporal.mensual
            .Intervalo = 1
            .FormatoFecha = "MM/yyyy"
        End With
        miTabla.Tag = miTempoT

        'campos
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo1, "System.Int32", 11)
        miCampo.PermiteNulo = True
        miCampo.Titulo = ""
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.Ancho = 30
        miTabla.addCampo(miCampo)
        miCampo = Nothing
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo2, "System.String", 7, 0, "", , , "")
        miCampo.PermiteNulo = True
        miCampo.ParaEjeTemporal = True
        miCampo.Alineacion = HorizontalAlignment.Center
        miCampo.Ancho = 60
        miTabla.addCampo(miCampo)
        miCampo = Nothing

        'auxiliar 22
        For Each eseNodo In _miGrafo.ListaNodos
            If eseNodo.TipoNodo = funGrafos.TipoNodos.Aportacion Or eseNodo.TipoNodo = funGrafos.TipoNodos.Acuifero Then
                cValue = eseNodo.Nombre
                miCampo = New braraZo.clsCampoGrid(cValue, "System.Single", 19, 5)
                miCampo.MiAlias = eseNodo.Texto
                miCampo.SeSuma = True
                miCampo.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuMedia
                miCampo.ParaDatos = True
                miCampo.MiFormato = formatoN
                miCampo.Titulo = eseNodo.Texto & "|" & "(€/m3)"
                miCampo.MiAlias = miCampo.Titulo
                miCampo.Alineacion = HorizontalAlignment.Right
                miCampo.AutoSize = 1
                miTabla.addCampo(miCampo)
                miCampo = Nothing
            End If
        Next

        'datos tabla 2
        misFechas = _miGrafo.FechaInicio
        ' The fill loop repeats the Aportacion-or-Acuifero test so that each written name has a
        ' matching column.
        For i = 1 To numMeses
            miRow = miTabla.nuevaFila
            miRow(funGrafos.sCampo1) = i
            miRow(funGrafos.sCampo2) = Format(misFechas, "MM/yyyy")
            For Each eseNodo In _miGrafo.ListaNodos
                If eseNodo.TipoNodo = funGrafos.TipoNodos.Aportacion Or eseNodo.TipoNodo = funGrafos.TipoNodos.Acuifero Then
                    cValue = eseNodo.Nombre
                    fila = eseNodo.Orden
                    ' Values come from the Single matrix AUX22, still taken from the node's Orden
                    ' row.
                    miValor = Round(AUX22(fila, i), miColumna)
                    miRow(cValue) = miValor
                End If
            Next
            miTabla.addFila(miRow)
            miRow = Nothing
            misFechas = DateAdd(DateInterval.Month, 1, misFechas)
        Next

        'fila total
        miRow = miTabla.nuevaFila
        ' The TOTAL row is built after all month rows, so totalColu works over the monthly data
        ' only. The row gets no index value, and its label goes in the month column.
        miRow(funGrafos.sCampo2) = "TOTAL"
        ' Only SeSuma columns receive a total. When totalColu returns Nothing, the cell is left
        ' empty instead of being set to zero.
        For Each miCampo In miTabla.camposTabla(False)
            If miCampo.SeSuma Then
                elemento = miTabla.totalColu(miCampo, False)
                If elemento IsNot Nothing Then
                    ' The total is converted to Single and rounded to three decimals, like the
                    ' monthly cells.
                    miTotale = Round(CSng(elemento), miColumna)
                    miRow(miCampo.Nombre) = miTotale
                End If
            End If
        Next
        miTabla.addFila(miRow)
        miRow = Nothing
        ' HayFilaTotal marks the last row as the TOTAL row rather than a month.
        miTabla.HayFilaTotal = True

        iin += 1
        miTabla.ID = iin
        misTablas.Add(miTabla)

        'TABLA 3 Concentración en Nudos
        cValue = "Calidad_" & _miGrafo.Solutos(0) & "_M"
        ' Table 3 is named after the first solute, Solutos(0), and Table 4 after Solutos(1), so
        ' the graph needs at least two solutes here. Values are AUX24_1 concentrations in mg/l for
        ' every represented node except the final node (Nodo_final).
        miTabla = New clsTabla(New DataTable(cValue), 1)
        miTabla.Contenido = Nothing
        miTempoT = New TomoMiTempo(_miGrafo)
        With miTempoT
            .miTipo = funGrafos.ModoResultados.VOLUMENES
            .misUnidades = "mg/l"
            .TratamientoTemporal = Tratamiento_Temporal.mensual
            .Intervalo = 1
            .FormatoFecha = "MM/yyyy"
        End With
        miTabla.Tag = miTempoT

        'campos
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo1, "System.Int32", 11)
        miCampo.PermiteNulo = True
        miCampo.Titulo = ""
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.Ancho = 30
        miTabla.addCampo(miCampo)
        miCampo = Nothing
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo2, "System.String", 7, 0, "", , , "")
        miCampo.PermiteNulo = True
        miCampo.ParaEjeTemporal = True
        miCampo.Alineacion = HorizontalAlignment.Center
        miCampo.Ancho = 60
        miTabla.addCampo(miCampo)
        miCampo = Nothing

        'auxiliar 21
        For Each eseNodo In _miGrafo.ListaNodos
            If eseNodo.bSeRepresenta And eseNodo.TipoNodo <> funGrafos.TipoNodos.Nodo_final Then
                cValue = eseNodo.Nombre
                miCampo = New braraZo.clsCampoGrid(cValue, "System.Single", 19, 5)
                ' PermiteNulo matters here, because months marked -9999 are skipped and leave the
                ' cell empty.
                miCampo.PermiteNulo = True
                miCampo.MiAlias = eseNodo.Texto
                miCampo.SeSuma = True
                miCampo.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuMedia
                miCampo.ParaDatos = True
                miCampo.MiFormato = formatoN
                miCampo.Titulo = eseNodo.Texto & "|" & "(mg/l)"
                miCampo.MiAlias = miCampo.Titulo
                miCampo.Alineacion = HorizontalAlignment.Right
                miCampo.AutoSize = 1
                miTabla.addCampo(miCampo)
                miCampo = Nothing
            End If
        Next

        'fechas 
        misFechas = _miGrafo.FechaInicio
        For i = 1 To numMeses
            miRow = miTabla.nuevaFila
            miRow(funGrafos.sCampo1) = i
            miRow(funGrafos.sCampo2) = Format(misFechas, "MM/yyyy")

            For Each eseNodo In _miGrafo.ListaNodos
                If eseNodo.bSeRepresenta And eseNodo.TipoNodo <> funGrafos.TipoNodos.Nodo_final Then
                    cValue = eseNodo.Nombre
                    fila = eseNodo.Orden
                    ' -9999 in AUX24_1 means no value, and the cell stays empty. For example, a
                    ' node with 5.2 in month 1 and -9999 in month 2 shows 5.2 and then a blank.
                    If AUX24_1(fila, i) <> -9999 Then
                        miValor = Round(AUX24_1(fila, i), miColumna)
                        miRow(cValue) = miValor
                    End If
                End If
            Next
            miTabla.addFila(miRow)
            miRow = Nothing
            misFechas = DateAdd(DateInterval.Month, 1, misFechas)
        Next

        'fila total
        miRow = miTabla.nuevaFila
        miRow(funGrafos.sCampo2) = "TOTAL"
        For Each miCampo In miTabla.camposTabla(False)
            If miCampo.SeSuma Then
                ' The concentration tables call totalColu with True, where the volume, cost and
                ' hours tables pass False; these columns use enuMedia totalling.
                elemento = miTabla.totalColu(miCampo, True)
                If elemento IsNot Nothing Then
                    miTotale = Round(CSng(elemento), miColumna)
                    miRow(miCampo.Nombre) = miTotale
                End If
            End If
        Next
        miTabla.addFila(miRow)
        miRow = Nothing
        miTabla.HayFilaTotal = True

        iin += 1
        miTabla.ID = iin
        misTablas.Add(miTabla)


        'TABLA 4 Concentración en Nudos 2 soluto
        cValue = "Calidad_" & _miGrafo.Solutos(1) & "_M"
        ' Table 4 repeats Table 3 for the second solute, reading AUX24_2 with the same node
        ' selection, the same -9999 skip and the same totalling.
        miTabla = New clsTabla(New DataTable(cValue), 1)
        miTabla.Contenido = Nothing
        miTempoT = New TomoMiTempo(_miGrafo)
        With miTempoT
            .miTipo = funGrafos.ModoResultados.VOLUMENES
            .misUnidades = "mg/l"
            .TratamientoTemporal = Tratamiento_Temporal.mensual
            .Intervalo = 1
            .FormatoFecha = "MM/yyyy"
        End With
        miTabla.Tag = miTempoT

        'campos
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo1, "System.Int32", 11)
        miCampo.PermiteNulo = True
        miCampo.Titulo = ""
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.Ancho = 30
        miTabla.addCampo(miCampo)
        miCampo = Nothing
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo2, "System.String", 7, 0, "", , , "")
        miCampo.PermiteNulo = True
        miCampo.ParaEjeTemporal = True
        miCampo.Alineacion = HorizontalAlignment.Center
        miCampo.Ancho = 60
        miTabla.addCampo(miCampo)
        miCampo = Nothing

        'auxiliar 21
        For Each eseNodo In _miGrafo.ListaNodos
            If eseNodo.bSeRepresenta And eseNodo.TipoNodo <> funGrafos.TipoNodos.Nodo_final Then
                cValue = eseNodo.Nombre
                miCampo = New braraZo.clsCampoGrid(cValue, "System.Single", 19, 5)
                miCampo.PermiteNulo = True
                miCampo.MiAlias = eseNodo.Texto
                miCampo.SeSuma = True
                miCampo.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuMedia
                miCampo.ParaDatos = True
                miCampo.MiFormato = formatoN
                miCampo.Titulo = eseNodo.Texto & "|" & "(mg/l)"
                miCampo.MiAlias = miCampo.Titulo
                miCampo.Alineacion = HorizontalAlignment.Right
                miCampo.AutoSize = 1
                miTabla.addCampo(miCampo)
                miCampo = Nothing
            End If
        Next

        'fechas 
        misFechas = _miGrafo.FechaInicio
        For i = 1 To numMeses
            miRow = miTabla.nuevaFila
            miRow(funGrafos.sCampo1) = i
            miRow(funGrafos.sCampo2) = Format(misFechas, "MM/yyyy")

            For Each eseNodo In _miGrafo.ListaNodos
                If eseNodo.bSeRepresenta And eseNodo.TipoNodo <> funGrafos.TipoNodos.Nodo_final Then
                    cValue = eseNodo.Nombre
                    fila = eseNodo.Orden
                    If AUX24_2(fila, i) <> -9999 Then
                        miValor = Round(AUX24_2(fila, i), miColumna)
                        miRow(cValue) = miValor
                    End If
                End If
            Next
            miTabla.addFila(miRow)
            miRow = Nothing
            misFechas = DateAdd(DateInterval.Month, 1, misFechas)
        Next

        'fila total
        miRow = miTabla.nuevaFila
        miRow(funGrafos.sCampo2) = "TOTAL"
        For Each miCampo In miTabla.camposTabla(False)
            If miCampo.SeSuma Then
                elemento = miTabla.totalColu(miCampo, True)
                If elemento IsNot Nothing Then
                    miTotale = Round(CSng(elemento), miColumna)
                    miRow(miCampo.Nombre) = miTotale
                End If
            End If
        Next
        miTabla.addFila(miRow)
        miRow = Nothing
        miTabla.HayFilaTotal = True

        iin += 1
        miTabla.ID = iin
        misTablas.Add(miTabla)


        'TABLA 5 VOLUMEN EN ARCOS
        cValue = "Volumen_Arcos_M"
        ' Table 5 holds AUX2 in m3 for every represented arc, one column per arc keyed by Nombre
        ' and totalled with enuSuma.
        miTabla = New clsTabla(New DataTable(cValue), 1)
        miTabla.Contenido = Nothing
        miTempoT = New TomoMiTempo(_miGrafo)
        With miTempoT
            .miTipo = funGrafos.ModoResultados.VOLUMENES
            .misUnidades = "m3"
            .TratamientoTemporal = Tratamiento_Temporal.mensual
            .Intervalo = 1
            .FormatoFecha = "MM/yyyy"
        End With
        miTabla.Tag = miTempoT

        'campos
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo1, "System.Int32", 11)
        miCampo.PermiteNulo = True
        miCampo.Titulo = ""
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.Ancho = 30
        miTabla.addCampo(miCampo)
        miCampo = Nothing
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo2, "System.String", 7, 0, "", , , "")
        miCampo.PermiteNulo = True
        miCampo.ParaEjeTemporal = True
        miCampo.Alineacion = HorizontalAlignment.Center
        miCampo.Ancho = 60
        miTabla.addCampo(miCampo)
        miCampo = Nothing

        'auxiliar 21 ARCOS
        For Each eseArco In _miGrafo.ListaArcos
            If eseArco.bSeRepresenta Then
                cValue = eseArco.Nombre
                miCampo = New braraZo.clsCampoGrid(cValue, "System.Single", 19, 5)
                miCampo.SeSuma = True
                miCampo.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
                miCampo.ParaDatos = True
                miCampo.MiFormato = formatoN
                ' Conduccion_obligatoria arcs get their title from funGrafos.LETRERO, which is
                ' given the arc and the node at its exit end; other arcs use their text plus
                ' "(m3)".
                If eseArco.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria Then
                    ' CONARCO(Orden, SAENT.Salida) gives the exit-end node number of this arc, and
                    ' OrdenNodo turns that number into the node object.
                    elNodo = _miGrafo.OrdenNodo(CONARCO(eseArco.Orden, SAENT.Salida))
                    miCampo.Titulo = funGrafos.LETRERO(_miGrafo, eseArco, elNodo)
                Else
                    miCampo.Titulo = eseArco.Texto & "|" & "(m3)"
                End If
                miCampo.MiAlias = miCampo.Titulo
                miCampo.Alineacion = HorizontalAlignment.Right
                miCampo.AutoSize = 1
                miTabla.addCampo(miCampo)
                miCampo = Nothing
            End If
        Next

        'fechas
        misFechas = _miGrafo.FechaInicio
        For i = 1 To numMeses
            miRow = miTabla.nuevaFila
            miRow(funGrafos.sCampo1) = i
            miRow(funGrafos.sCampo2) = Format(misFechas, "MM/yyyy")
            For Each eseArco In _miGrafo.ListaArcos
                If eseArco.bSeRepresenta Then
                    cValue = eseArco.Nombre
                    fila = eseArco.Orden
                    ' Arc volumes are read from the arc's Orden row, while Tables 6 and 7 read
                    ' their matrices by arc index.
                    miValor = Round(AUX2(fila, i), miColumna)
                    miRow(cValue) = miValor
                End If
            Next
            miTabla.addFila(miRow)
            miRow = Nothing
            misFechas = DateAdd(DateInterval.Month, 1, misFechas)
        Next

        'fila total
        miRow = miTabla.nuevaFila
        miRow(funGrafos.sCampo2) = "TOTAL"
        For Each miCampo In miTabla.camposTabla(False)
            If miCampo.SeSuma Then
                elemento = miTabla.totalColu(miCampo, False)
                If elemento IsNot Nothing Then
                    miTotale = Round(CSng(elemento), miColumna)
                    miRow(miCampo.Nombre) = miTotale
                End If
            End If
        Next
        miTabla.addFila(miRow)
        miRow = Nothing
        miTabla.HayFilaTotal = True

        iin += 1
        miTabla.ID = iin
        misTablas.Add(miTabla)

        'TABLA 6 Coste en arcos
        cValue = "Coste_Arcos_M"
        ' In Table 6, each represented Conduccion arc with a positive Variable(5) gets three €
        ' columns: _P from AUX12, _T from AUX14 and _C for their sum plus a percentage, followed
        ' by a separator. Other represented arcs with a positive Variable(10) get one column from
        ' AUX12. A highlighted TOTAL column at the right holds each month's overall figure.
        miTabla = New clsTabla(New DataTable(cValue), 1)
        miTabla.Contenido = Nothing
        miTempoT = New TomoMiTempo(_miGrafo)
        With miTempoT
            .miTipo = funGrafos.ModoResultados.VOLUMENES
            .misUnidades = "€"
            .TratamientoTemporal = Tratamiento_Temporal.mensual
            .Intervalo = 1
            .FormatoFecha = "MM/yyyy"
        End With
        miTabla.Tag = miTempoT

        'campos
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo1, "System.Int32", 11)
        miCampo.PermiteNulo = True
        miCampo.Titulo = ""
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.Ancho = 30
        miTabla.addCampo(miCampo)
        miCampo = Nothing
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo2, "System.String", 7, 0, "", , , "")
        miCampo.PermiteNulo = True
        miCampo.ParaEjeTemporal = True
        miCampo.Alineacion = HorizontalAlignment.Center
        miCampo.Ancho = 60
        miTabla.addCampo(miCampo)
        miCampo = Nothing
        ' Separator columns are two wide, untitled and typed "System.Exception", and the monthly
        ' rows write nothing to them. SEPARADOR_1 opens the data area, and each three-column group
        ' ends with its own SEPARADOR_n.
        miCampo = New braraZo.clsCampoGrid("SEPARADOR_1", "System.Exception", 7)
        miCampo.PermiteNulo = True
        miCampo.Titulo = ""
        miCampo.Ancho = 2
        miTabla.addCampo(miCampo)
        miCampo = Nothing

        'auxiliar 21 ARCOS
        iTipo = 1
        ' iTipo numbers the separators. It starts at 1 for SEPARADOR_1, so the separator after the
        ' first group is SEPARADOR_2, which keeps the column names unique.
        For Each eseArco In _miGrafo.ListaArcos
            If eseArco.bSeRepresenta Then
                ' This branch must match the fill loop below. The same arc has to take the same
                ' choice between the three-column group and the single column, or a row write
                ' targets a column that does not exist.
                If eseArco.TipoArco = funGrafos.TipoArcos.Conduccion And eseArco.Variable(5) > 0 Then
                    cValue = eseArco.Nombre
                    ' The suffixes _P, _T and _C keep the three column names of one arc distinct
                    ' from each other and from the plain-name columns.
                    miCampo = New braraZo.clsCampoGrid(cValue & "_P", "System.Single", 19, 5)
                    miCampo.SeSuma = True
                    miCampo.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
                    miCampo.ParaDatos = True
                    miCampo.MiFormato = formatoN
                    miCampo.Titulo = eseArco.Texto & "|" & "TER. POT. (€)"
                    miCampo.MiAlias = miCampo.Titulo
                    miCampo.Alineacion = HorizontalAlignment.Right
                    miCampo.AutoSize = 1
                    miTabla.addCampo(miCampo)
                    miCampo = Nothing

                    cValue = eseArco.Nombre
                    miCampo = New braraZo.clsCampoGrid(cValue & "_T", "System.Single", 19, 5)
                    miCampo.SeSuma = True
                    miCampo.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
                    miCampo.ParaDatos = True
                    miCampo.MiFormato = formatoN
                    miCampo.Titulo = eseArco.Texto & "|" & "TER. ENE. (€)"
                    miCampo.MiAlias = miCampo.Titulo
                    miCampo.Alineacion = HorizontalAlignment.Right
                    miCampo.AutoSize = 1
                    miTabla.addCampo(miCampo)
                    miCampo = Nothing

                    cValue = eseArco.Nombre
                    miCampo = New braraZo.clsCampoGrid(cValue & "_C", "System.Single", 19, 5)
                    miCampo.SeSuma = True
                    miCampo.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
                    miCampo.ParaDatos = True
                    miCampo.MiFormato = formatoN
                    miCampo.Titulo = eseArco.Texto & "|" & "TOT. + IMP. (€)"
                    miCampo.MiAlias = miCampo.Titulo
                    miCampo.Alineacion = HorizontalAlignment.Right
                    miCampo.AutoSize = 1
                    miTabla.addCampo(miCampo)
                    miCampo = Nothing

                    iTipo += 1
                    miCampo = New braraZo.clsCampoGrid("SEPARADOR_" & iTipo.ToString, "System.Exception", 7)
                    miCampo.PermiteNulo = True
                    miCampo.Titulo = ""
                    miCampo.Ancho = 2
                    miTabla.addCampo(miCampo)
                    miCampo = Nothing
                Else
                    ' Arcs failing the first test, because they are not Conduccion or their
                    ' Variable(5) is not positive, get a single column only when Variable(10) is
                    ' positive; all other arcs are left out of Table 6.
                    If eseArco.Variable(10) > 0 Then
                        cValue = eseArco.Nombre
                        miCampo = New braraZo.clsCampoGrid(cValue, "System.Single", 19, 5)
                        miCampo.SeSuma = True
                        miCampo.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
                        miCampo.ParaDatos = True
                        miCampo.MiFormato = formatoN
                        miCampo.Titulo = eseArco.Texto & "|" & "(€)"
                        miCampo.MiAlias = miCampo.Titulo
                        miCampo.Alineacion = HorizontalAlignment.Right
                        miCampo.AutoSize = 1
                        miTabla.addCampo(miCampo)
                        miCampo = Nothing
                    End If
                End If
            End If
        Next

        'campoTOTAL
        miCampo = New braraZo.clsCampoGrid("TOTAL", "System.Single", 19, 5)
        ' Added after all arc columns so it sits at the right end. Because it is SeSuma, the TOTAL
        ' row also receives the grand total over all months.
        miCampo.SeSuma = True
        miCampo.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
        miCampo.ParaDatos = True
        miCampo.MiFormato = formatoN
        miCampo.Titulo = "TOTAL"
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.Resaltado = True
        miTabla.addCampo(miCampo)
        miCampo = Nothing

        'fechas
        misFechas = _miGrafo.FechaInicio
        ' miTotale holds one arc's _P plus _T, and miTotalei accumulates the month's figure over
        ' all arcs and ends up in the TOTAL column.
        For i = 1 To numMeses
            miRow = miTabla.nuevaFila
            miRow(funGrafos.sCampo1) = i
            miRow(funGrafos.sCampo2) = Format(misFechas, "MM/yyyy")

            ' Both accumulators restart at zero for each month.
            miTotale = 0
            miTotalei = 0
            For Each eseArco In _miGrafo.ListaArcos
                If eseArco.bSeRepresenta Then
                    If eseArco.TipoArco = funGrafos.TipoArcos.Conduccion And eseArco.Variable(5) > 0 Then
                        'costes energía y bombeo
                        cValue = eseArco.Nombre & "_P"
                        fila = eseArco.index
                        ' Rows of AUX12 and AUX14 are picked by the arc's index, not its Orden.
                        miValor = Round(AUX12(fila, i), miColumna)
                        miRow(cValue) = miValor
                        ' Plain assignment, not addition, restarts the per-arc subtotal for each
                        ' group.
                        miTotale = miValor
                        'costes bombeo
                        cValue = eseArco.Nombre & "_T"
                        fila = eseArco.index
                        miValor = Round(AUX14(fila, i), miColumna)
                        miRow(cValue) = miValor
                        miTotale += miValor
                        'coste total
                        cValue = eseArco.Nombre & "_C"
                        fila = eseArco.index
                        ' _C adds Variable(11) percent to _P + _T and is not rounded. With _P =
                        ' 120.0, _T = 80.0 and Variable(11) = 21, _C = 200 × 1.21 = 242. Only _C
                        ' enters miTotalei, so this group adds 242 to the month's TOTAL.
                        miValor = miTotale * (1 + eseArco.Variable(11) / 100)
                        miRow(cValue) = miValor
                        miTotalei += miValor
                    Else
                        'trasvases
                        If eseArco.Variable(10) > 0 Then
                            ' Single-column arcs add their rounded AUX12 value straight to the
                            ' month total, with no percentage applied.
                            cValue = eseArco.Nombre
                            fila = eseArco.index
                            miValor = Round(AUX12(fila, i), miColumna)
                            miRow(cValue) = miValor
                            miTotalei += miValor
                        End If
                    End If
                End If
            Next
            ' With the group above and one single-column arc at 50.0, TOTAL for that month is 242
            ' + 50 = 292.
            miRow("TOTAL") = miTotalei
            miTabla.addFila(miRow)
            miRow = Nothing
            misFechas = DateAdd(DateInterval.Month, 1, misFechas)
        Next

        'fila total
        miRow = miTabla.nuevaFila
        miRow(funGrafos.sCampo2) = "TOTAL"
        For Each miCampo In miTabla.camposTabla(False)
            If miCampo.SeSuma Then
                elemento = miTabla.totalColu(miCampo, False)
                If elemento IsNot Nothing Then
                    miTotale = Round(CSng(elemento), miColumna)
                    miRow(miCampo.Nombre) = miTotale
                End If
            End If
        Next
        miTabla.addFila(miRow)
        miRow = Nothing
        miTabla.HayFilaTotal = True

        iin += 1
        miTabla.ID = iin
        misTablas.Add(miTabla)

        'TABLA 7 Horas de bombeo
        cValue = "Horas_Bombeo_M"
        ' Table 7 holds AUX16 in hours for conduits taken from aCONDUC(1..NCON) rather than
        ' ListaArcos.
        miTabla = New clsTabla(New DataTable(cValue), 1)
        miTabla.Contenido = Nothing
        miTempoT = New TomoMiTempo(_miGrafo)
        With miTempoT
            .miTipo = funGrafos.ModoResultados.VOLUMENES
            .misUnidades = "horas"
            .TratamientoTemporal = Tratamiento_Temporal.mensual
            .Intervalo = 1
            .FormatoFecha = "MM/yyyy"
        End With
        miTabla.Tag = miTempoT

        'campos
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo1, "System.Int32", 11)
        miCampo.PermiteNulo = True
        miCampo.Titulo = ""
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.Ancho = 30
        miTabla.addCampo(miCampo)
        miCampo = Nothing
        miCampo = New braraZo.clsCampoGrid(funGrafos.sCampo2, "System.String", 7, 0, "", , , "")
        miCampo.PermiteNulo = True
        miCampo.ParaEjeTemporal = True
        miCampo.Alineacion = HorizontalAlignment.Center
        miCampo.Ancho = 60
        miTabla.addCampo(miCampo)
        miCampo = Nothing

        'auxiliar 21 ARCOS
        For ele = 1 To NCON
            eseArco = aCONDUC(ele)
            ' A conduit is included only if it is represented and its Tag is a clsGrafoEleArco
            ' whose Variable(0) equals 1. AndAlso stops before the CType when the Tag is another
            ' type or Nothing.
            If eseArco.bSeRepresenta _
                AndAlso TypeOf eseArco.Tag Is clsGrafoEleArco _
                AndAlso CType(eseArco.Tag, clsGrafoEleArco).Variable(0) = 1 Then
                cValue = eseArco.Nombre
                miCampo = New braraZo.clsCampoGrid(cValue, "System.Single", 19, 5)
                miCampo.SeSuma = True
                miCampo.TipoTotalizacion = funGene.clsCampo.enumTotaliza.enuSuma
                miCampo.ParaDatos = True
                miCampo.MiFormato = formatoN
                miCampo.Titulo = eseArco.Texto & "|" & "(horas)"
                miCampo.MiAlias = miCampo.Titulo
                miCampo.Alineacion = HorizontalAlignment.Right
                miCampo.AutoSize = 1
                miTabla.addCampo(miCampo)
                miCampo = Nothing
            End If
        Next

        'fechas
        misFechas = _miGrafo.FechaInicio
        For i = 1 To numMeses
            miRow = miTabla.nuevaFila
            miRow(funGrafos.sCampo1) = i
            miRow(funGrafos.sCampo2) = Format(misFechas, "MM/yyyy")
            For ele = 1 To NCON
                eseArco = aCONDUC(ele)
                If eseArco.bSeRepresenta _
                    AndAlso TypeOf eseArco.Tag Is clsGrafoEleArco _
                    AndAlso CType(eseArco.Tag, clsGrafoEleArco).Variable(0) = 1 Then
                    cValue = eseArco.Nombre
                    ' Hours are read from the conduit's index row, and the same three-part test is
                    ' repeated so every written name has a column.
                    fila = eseArco.index
                    miValor = Round(AUX16(fila, i), miColumna)
                    miRow(cValue) = miValor
                End If
            Next
            miTabla.addFila(miRow)
            miRow = Nothing
            misFechas = DateAdd(DateInterval.Month, 1, misFechas)
        Next

        'fila total
        miRow = miTabla.nuevaFila
        miRow(funGrafos.sCampo2) = "TOTAL"
        For Each miCampo In miTabla.camposTabla(False)
            If miCampo.SeSuma Then
                ' Hours are totalled with False, as in Tables 2, 5 and 6.
                elemento = miTabla.totalColu(miCampo, False)
                If elemento IsNot Nothing Then
                    miTotale = Round(CSng(elemento), miColumna)
                    miRow(miCampo.Nombre) = miTotale
                End If
            End If
        Next
        miTabla.addFila(miRow)
        miRow = Nothing
        miTabla.HayFilaTotal = True

        iin += 1
        miTabla.ID = iin
        misTablas.Add(miTabla)


        ' Reached only after all seven tables were added, since the function has no path that
        ' returns False.
        SALIDA_2 = True

    End Function


End Module
