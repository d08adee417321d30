' Turns monthly simulation result arrays from the graph held in _miGrafo into seven titled monthly
' tables, all added to a shared clsGrafoSalida collection. Every table uses the same skeleton: a
' month-counter column, an MM/yyyy label column, then one Single column per selected node or arc,
' filled for NMESES months from the graph's start date. Node tables read AUX4, AUX22 and AUX24 by
' each node's Orden, and the arc volume table reads AUX2 by Orden. The three cost tables read
' AUX12 and AUX14 by each arc's Index, and add a per-row TOTAL column and a final totals row.
' Table IDs run on from misTablas.ultimoIDE.
Imports funGene
Imports funGene.eRHGeneFechas
Imports funGene.eProcesosVarios
Imports funGene.clsRHGeneTextos '-----> calFechaCorta, ...
Imports funGene.modHerramienta 'miTabla
Imports funGene.modSuite_AUXILIAR 'clsRHAyudaGen
Imports funTrasero
Imports funTrasero.funDeclara
Imports funTrasero.modTrasero 'localizoControl
Imports funTrasero.modSuite_AUXILIAR_TRAS 'clsAcuTrama
Imports funTrasero.clsTomoMesASerie 'clsTomoFechaasCorta
Imports funTrasero.clsGeneBloque 'clsEstilo

Imports System.Windows.Forms.Form
Imports braraZo.clsGrid 'clsElementoEscrit
Imports braraZo.clsCampoGrid
Imports braraZo.clsAuxCtrsGrid
Imports funGrafoIxsavel
Imports funGrafoAUXIxsavel
Imports funHidro
Imports funGrafos
Imports funSuiteCH
Imports System.Drawing

Partial Public Module funGrafoMuni

''' <summary>
''' Graph whose node list, arc list and FechaInicio set every table's columns and rows; _SALIDA_2
''' reads only this field, so it must be set before the call.
''' </summary>
Friend _miGrafo As clsCapaGrafo

''' <summary>
''' Two-dimensional integer table read with an arc's Orden and SAENT.Salida; _SALIDA_2 passes the
''' value to OrdenNodo to find the node used in an obligatory conduction arc's title.
''' </summary>
Friend CONARCO(,) As Integer

#Region "Cosas Muni"

  ''' <summary>
  ''' Builds and appends, in order, storage volume, node cost, node quality, arc volume, then three
  ''' per-conduction cost tables; arrays are indexed (element, month) with months from 1 to NMESES,
  ''' so each second dimension must reach at least NMESES.
  ''' </summary>
  Private Function _SALIDA_2(ByVal eseGrafo As clsCapaGrafo, ByRef misTablas As clsGrafoSalida, ByVal AUX2(,) As Double, ByVal AUX4(,) As Double, ByVal AUX12(,) As Double, ByVal AUX14(,) As Double, ByVal AUX22(,) As Single, ByVal AUX24(,) As Single) As Boolean

    Dim cadObjetos As String
    Dim miCampo As braraZo.clsCampoGrid

    Dim miArco As clsGrafoEleArco
    Dim mini As clsGrafoEleNodo

    Dim f As DateTime = _miGrafo.FechaInicio
    Dim miFila As DataRow
    Dim miTabla As clsTabla
    Dim objValor As Object
    Dim IND As Integer
    Dim i As Integer
    Dim IDE As Integer
    Dim numMeses As Integer
    Dim auxTotal As Integer
    Dim n As Single
    Dim TotalFila As Single

    ' IDs continue from the collection's last ID and each table takes the next one, so the seven
    ' new tables get ultimoIDE+1 through ultimoIDE+7.
    IDE = misTablas.ultimoIDE
    ' NMESES sets the row count of every table and the highest month index read from each array.
    numMeses = NMESES
    cadObjetos = "Almacen_Nudos_M"

    miTabla = New clsTabla(New DataTable(cadObjetos), 1)
    miTabla.Contenido = Nothing
    ' The Tag carries the unit and the monthly, one-step MM/yyyy time description for this table;
    ' each later table builds its own Tag with its own unit.
    miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "1", .misUnidades = "m3", .TratamientoTemporal = Tratamiento_Temporal.Mensual, .Intervalo = 1, .FormatoFecha = "MM/yyyy"}

    'Creamos los Campos:
    miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "", False, False, "")
    ' The first fixed column, sCampo1, holds the month counter; it is nullable because the totals
    ' rows of the cost tables leave it empty.
    miCampo.PermiteNulo = True
    miCampo.Titulo = ""
    miCampo.Alineacion = HorizontalAlignment.Right
    miCampo.Ancho = 30
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    ' The second fixed column, sCampo2, holds the MM/yyyy label and is flagged as the time axis.
    miCampo.ParaEjeTemporal = True
    miCampo.Alineacion = HorizontalAlignment.Center
    miCampo.Ancho = 60
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    For Each mini In _miGrafo.ListaNodos
      ' Only storage nodes get a column here, and the filling loop below applies the same test, so
      ' every column gets a value.
      If mini.soyAlmacen Then
        cadObjetos = mini.Nombre
        miCampo = New braraZo.clsCampoGrid(cadObjetos, "System.Single", 19, 5, "", False, False, "")
        miCampo.MiAlias = mini.Texto
        miCampo.SeSuma = True
        ' Volume and money columns use totalization type 1, while per-unit columns (€/m3, mg/l)
        ' use type 2.
        miCampo.TipoTotalizacion = 1
        miCampo.ParaDatos = True
        miCampo.Titulo = mini.Texto & "|(m3)"
        ' The alias first set from Texto is replaced here, so the final alias is the full title,
        ' node text plus the unit after the bar.
        miCampo.MiAlias = miCampo.Titulo
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.AutoSize = 1
        miTabla.addCampo(miCampo)
        miCampo = Nothing
      End If
    Next

    ' The date is reset to the graph start before each table, so every table's labels begin with
    ' the same month.
    f = _miGrafo.FechaInicio
    For i = 1 To numMeses
      miFila = miTabla.nuevaFila(False)
      miFila.Item(sCampo1) = i
      miFila.Item(sCampo2) = Format(f, "MM/yyyy")
      For Each mini In _miGrafo.ListaNodos
        If mini.soyAlmacen Then
          cadObjetos = mini.Nombre
          IND = mini.Orden
          ' Storage values come from AUX4 at the node's Orden and the month number, rounded to
          ' three decimals.
          n = Math.Round(AUX4(IND, i), 3)
          miFila.Item(cadObjetos) = n
        End If
      Next
      miTabla.addFila(miFila)
      miFila = Nothing
      ' Adding one calendar month per row means that if the start falls in November, rows 1 to 3
      ' read 11, 12 and then 01 of the following year.
      f = DateAdd(DateInterval.Month, 1, f)
    Next

    ' The table is added only after all of its rows are filled.
    IDE = IDE + 1
    miTabla.ID = IDE
    misTablas.Add(miTabla)

    cadObjetos = "Coste_Nudos_M"
    miTabla = New clsTabla(New DataTable(cadObjetos), 1)
    miTabla.Contenido = Nothing
    miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "1", .misUnidades = "€/m3", .TratamientoTemporal = Tratamiento_Temporal.Mensual, .Intervalo = 1, .FormatoFecha = "MM/yyyy"}

    'Creamos los Campos:
    miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.Titulo = ""
    miCampo.Alineacion = HorizontalAlignment.Right
    miCampo.Ancho = 30
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.ParaEjeTemporal = True
    miCampo.Alineacion = HorizontalAlignment.Center
    miCampo.Ancho = 60
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    For Each mini In _miGrafo.ListaNodos
      ' Only inflow and aquifer nodes are costed; the filling loop repeats this exact condition,
      ' so both must be changed together.
      If mini.TipoNodo = TipoNodos.Aportacion Or mini.TipoNodo = TipoNodos.Acuifero Then
        cadObjetos = mini.Nombre
        miCampo = New braraZo.clsCampoGrid(cadObjetos, "System.Single", 19, 5, "", False, False, "")
        miCampo.MiAlias = mini.Texto
        miCampo.SeSuma = True
        miCampo.TipoTotalizacion = 2
        miCampo.ParaDatos = True
        miCampo.Titulo = mini.Texto & "|(€/m3)"
        miCampo.MiAlias = miCampo.Titulo
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.AutoSize = 1
        miTabla.addCampo(miCampo)
        miCampo = Nothing
      End If
    Next

    f = _miGrafo.FechaInicio
    For i = 1 To numMeses
      miFila = miTabla.nuevaFila(False)
      miFila.Item(sCampo1) = i
      miFila.Item(sCampo2) = Format(f, "MM/yyyy")
      For Each mini In _miGrafo.ListaNodos
        If mini.TipoNodo = TipoNodos.Aportacion Or mini.TipoNodo = TipoNodos.Acuifero Then
          cadObjetos = mini.Nombre
          IND = mini.Orden
          ' AUX22 is Single; rounding goes through Double and the result is stored back in the
          ' Single n.
          n = Math.Round(AUX22(IND, i), 3)
          miFila.Item(cadObjetos) = n
        End If
      Next
      miTabla.addFila(miFila)
      miFila = Nothing
      f = DateAdd(DateInterval.Month, 1, f)
    Next

    IDE = IDE + 1
    miTabla.ID = IDE
    misTablas.Add(miTabla)

    'calidad:
    cadObjetos = "Calidad_Nudos_M"

    miTabla = New clsTabla(New DataTable(cadObjetos), 1)
    miTabla.Contenido = Nothing
    miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "1", .misUnidades = "mg/l", .TratamientoTemporal = Tratamiento_Temporal.Mensual, .Intervalo = 1, .FormatoFecha = "MM/yyyy"}

    'Creamos los Campos:
    miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.Titulo = ""
    miCampo.Alineacion = HorizontalAlignment.Right
    miCampo.Ancho = 30
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.ParaEjeTemporal = True
    miCampo.Alineacion = HorizontalAlignment.Center
    miCampo.Ancho = 60
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    ' Quality has a column for every node, with no type filter, and each column is nullable.
    For Each mini In _miGrafo.ListaNodos
      cadObjetos = mini.Nombre
      miCampo = New braraZo.clsCampoGrid(cadObjetos, "System.Single", 19, 5, "", False, False, "")
      miCampo.PermiteNulo = True
      miCampo.MiAlias = mini.Texto
      miCampo.SeSuma = True
      miCampo.TipoTotalizacion = 2
      miCampo.ParaDatos = True
      miCampo.Titulo = mini.Texto & "|(mg/l)"
      miCampo.MiAlias = miCampo.Titulo
      miCampo.Alineacion = HorizontalAlignment.Right
      miCampo.AutoSize = 1
      miTabla.addCampo(miCampo)
      miCampo = Nothing
    Next

    f = _miGrafo.FechaInicio
    For i = 1 To numMeses
      miFila = miTabla.nuevaFila(False)
      miFila.Item(sCampo1) = i
      miFila.Item(sCampo2) = Format(f, "MM/yyyy")
      For Each mini In _miGrafo.ListaNodos
        cadObjetos = mini.Nombre
        IND = mini.Orden
        ' Cells whose AUX24 value equals -9999 are never written, so that node and month stay
        ' empty instead of showing the marker.
        If AUX24(IND, i) <> -9999 Then
          n = Math.Round(AUX24(IND, i), 3)
          miFila.Item(cadObjetos) = n
        End If
      Next
      miTabla.addFila(miFila)
      miFila = Nothing
      f = DateAdd(DateInterval.Month, 1, f)
    Next

    IDE = IDE + 1
    miTabla.ID = IDE
    misTablas.Add(miTabla)


    '''''Arcos_Vol
    cadObjetos = "Volumen_Arcos_M"

    miTabla = New clsTabla(New DataTable(cadObjetos), 1)
    miTabla.Contenido = Nothing
    miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "1", .misUnidades = "m3", .TratamientoTemporal = Tratamiento_Temporal.Mensual, .Intervalo = 1, .FormatoFecha = "MM/yyyy"}

    'Creamos los Campos:
    miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.Titulo = ""
    miCampo.Alineacion = HorizontalAlignment.Right
    miCampo.Ancho = 30
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.ParaEjeTemporal = True
    miCampo.Alineacion = HorizontalAlignment.Center
    miCampo.Ancho = 60
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    ' The arc volume table has one column per arc, with no type filter.
    For Each miArco In _miGrafo.ListaArcos
      cadObjetos = miArco.Nombre
      miCampo = New braraZo.clsCampoGrid(cadObjetos, "System.Single", 19, 5, "", False, False, "")
      miCampo.SeSuma = True
      miCampo.TipoTotalizacion = 1
      miCampo.ParaDatos = True
      ' Obligatory conduction arcs take their title from LETRERO, using the node found through
      ' CONARCO at the arc's Salida slot; other arcs use their text plus the m3 unit.
      If miArco.TipoArco = TipoArcos.Conduccion_obligatoria Then
        Dim miEmbalse As clsGrafoEleNodo
        miEmbalse = _miGrafo.OrdenNodo(CONARCO(miArco.Orden, SAENT.Salida))
        miCampo.Titulo = funGrafos.LETRERO(_miGrafo, miArco, miEmbalse)
      Else
        miCampo.Titulo = miArco.Texto & "|(m3)"
      End If
      miCampo.MiAlias = miCampo.Titulo
      miCampo.Alineacion = HorizontalAlignment.Right
      miCampo.AutoSize = 1
      miTabla.addCampo(miCampo)
      miCampo = Nothing
    Next

    f = _miGrafo.FechaInicio
    For i = 1 To numMeses
      miFila = miTabla.nuevaFila(False)
      miFila.Item(sCampo1) = i
      miFila.Item(sCampo2) = Format(f, "MM/yyyy")
      For Each miArco In _miGrafo.ListaArcos
        cadObjetos = miArco.Nombre
        IND = miArco.Orden
        ' Arc volumes are read from AUX2 by the arc's Orden, unlike the cost tables below, which
        ' use Index.
        n = Math.Round(AUX2(IND, i), 3)
        miFila.Item(cadObjetos) = n
      Next
      miTabla.addFila(miFila)
      miFila = Nothing
      f = DateAdd(DateInterval.Month, 1, f)
    Next

    IDE = IDE + 1
    miTabla.ID = IDE
    misTablas.Add(miTabla)

    '*****************************************************************************************
    'Costes:
    '*****************************************************************************************
    cadObjetos = "Ter_Pot_M"
    ' The three cost tables share one layout: one hideable column per conduction arc, a
    ' highlighted TOTAL column, monthly rows and a final totals row.
    miTabla = New clsTabla(New DataTable(cadObjetos), 1)

    miTabla.Contenido = Nothing
    miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "1", .misUnidades = "€", .TratamientoTemporal = Tratamiento_Temporal.Mensual, .Intervalo = 1, .FormatoFecha = "MM/yyyy"}

    miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.Titulo = ""
    miCampo.Alineacion = HorizontalAlignment.Right
    miCampo.Ancho = 30
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.ParaEjeTemporal = True
    miCampo.Alineacion = HorizontalAlignment.Center
    miCampo.Ancho = 60
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    'creamos los campos
    For Each miArco In _miGrafo.ListaArcos
      ' Only arcs of type Conduccion appear; the row loop repeats the test, so the columns and the
      ' cells stay matched.
      If miArco.TipoArco = TipoArcos.Conduccion Then
        cadObjetos = miArco.Nombre
        miCampo = New braraZo.clsCampoGrid(cadObjetos, "System.Single", 19, 5, "", False, False, "")
        miCampo.SeSuma = True
        miCampo.TipoTotalizacion = 1
        miCampo.ParaDatos = True
        miCampo.Titulo = miArco.Texto & "|(€)"
        miCampo.MiAlias = miCampo.Titulo
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.AutoSize = 1
        ' Hideable columns are shown or hidden later from their column total.
        miCampo.Ocultable = True
        miTabla.addCampo(miCampo)
        miCampo = Nothing
      End If
    Next
    ' TOTAL is added after the arc columns, so it is the last column; it is summable and
    ' highlighted but not hideable.
    miCampo = New braraZo.clsCampoGrid("TOTAL", "System.Single", 19, 5, "", False, False, "")
    miCampo.SeSuma = True
    miCampo.TipoTotalizacion = 1
    miCampo.ParaDatos = True
    miCampo.Titulo = "TOTAL"
    miCampo.Alineacion = HorizontalAlignment.Right
    miCampo.Resaltado = True
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    'creamos las filas y pasamos los datos
    f = _miGrafo.FechaInicio
    For i = 1 To numMeses
      miFila = miTabla.nuevaFila(False)
      miFila.Item(sCampo1) = i
      miFila.Item(sCampo2) = Format(f, "MM/yyyy")

      ' The row total restarts each month and adds the already rounded cell values, e.g. 1.23449
      ' and 2.0006 store 1.234 and 2.001, so TOTAL is 3.235.
      TotalFila = 0
      For Each miArco In _miGrafo.ListaArcos
        If miArco.TipoArco = TipoArcos.Conduccion Then
          cadObjetos = miArco.Nombre
          ' AUX12 is indexed by the arc's Index, not its Orden.
          IND = miArco.Index
          n = Math.Round(AUX12(IND, i), 3)
          miFila.Item(cadObjetos) = n
          TotalFila = TotalFila + n
        End If
      Next
      ' The TOTAL cell is written only after every conduction arc of the month is summed.
      miFila.Item("TOTAL") = TotalFila

      miTabla.addFila(miFila)
      miFila = Nothing

      f = DateAdd(DateInterval.Month, 1, f)
    Next

    'Y una fila de totales
    miFila = miTabla.nuevaFila(False)
    miFila.Item(sCampo2) = "TOTAL"
    For Each miCampo In miTabla.camposTabla(False)
      If miCampo.SeSuma Then
        ' Each summable column, TOTAL included, gets totalColu's result rounded to three decimals;
        ' a Nothing result leaves that cell empty and the column's visibility unchanged.
        objValor = miTabla.totalColu(miCampo, False, auxTotal)
        If Not objValor Is Nothing Then
          TotalFila = Math.Round(CType(objValor, Single), 3)
          miFila.Item(miCampo.Nombre) = TotalFila
          If miCampo.Ocultable Then
            ' A hideable arc column stays visible only when its total exceeds 0.000001 in absolute
            ' value, so an arc whose column totals 0.0000004 is hidden, while one totalling -2.5
            ' stays visible.
            miCampo.Visible = (Math.Abs(TotalFila) > 0.000001 Or miCampo.Resaltado)
          End If
        End If
      End If
    Next
    miTabla.addFila(miFila)
    miFila = Nothing
    ' The table is flagged as having a totals row once that row is appended.
    miTabla.HayFilaTotal = True

    IDE = IDE + 1
    miTabla.ID = IDE
    misTablas.Add(miTabla)

    ' Built like the table above, but filled from AUX14 instead of AUX12.
    cadObjetos = "Ter_Ene_M"
    miTabla = New clsTabla(New DataTable(cadObjetos), 1)

    miTabla.Contenido = Nothing
    miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "1", .misUnidades = "€", .TratamientoTemporal = Tratamiento_Temporal.Mensual, .Intervalo = 1, .FormatoFecha = "MM/yyyy"}

    miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.Titulo = ""
    miCampo.Alineacion = HorizontalAlignment.Right
    miCampo.Ancho = 30
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.ParaEjeTemporal = True
    miCampo.Alineacion = HorizontalAlignment.Center
    miCampo.Ancho = 60
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    'creamos los campos
    For Each miArco In _miGrafo.ListaArcos
      If miArco.TipoArco = TipoArcos.Conduccion Then
        cadObjetos = miArco.Nombre
        miCampo = New braraZo.clsCampoGrid(cadObjetos, "System.Single", 19, 5, "", False, False, "")
        miCampo.SeSuma = True
        miCampo.TipoTotalizacion = 1
        miCampo.ParaDatos = True
        miCampo.Titulo = miArco.Texto & "|(€)"
        miCampo.MiAlias = miCampo.Titulo
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.AutoSize = 1
        miCampo.Ocultable = True
        miTabla.addCampo(miCampo)
        miCampo = Nothing
      End If
    Next
    miCampo = New braraZo.clsCampoGrid("TOTAL", "System.Single", 19, 5, "", False, False, "")
    miCampo.SeSuma = True
    miCampo.TipoTotalizacion = 1
    miCampo.ParaDatos = True
    miCampo.Titulo = "TOTAL"
    miCampo.Alineacion = HorizontalAlignment.Right
    miCampo.Resaltado = True
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    'creamos las filas y pasamos los datos
    f = _miGrafo.FechaInicio
    For i = 1 To numMeses
      miFila = miTabla.nuevaFila(False)
      miFila.Item(sCampo1) = i
      miFila.Item(sCampo2) = Format(f, "MM/yyyy")

      TotalFila = 0
      For Each miArco In _miGrafo.ListaArcos
        If miArco.TipoArco = TipoArcos.Conduccion Then
          cadObjetos = miArco.Nombre
          IND = miArco.Index
          ' AUX14 is also read by the arc's Index, matching AUX12's indexing.
          n = Math.Round(AUX14(IND, i), 3)
          miFila.Item(cadObjetos) = n
          TotalFila = TotalFila + n
        End If
      Next
      miFila.Item("TOTAL") = TotalFila

      miTabla.addFila(miFila)
      miFila = Nothing

      f = DateAdd(DateInterval.Month, 1, f)
    Next

    'Y una fila de totales
    miFila = miTabla.nuevaFila(False)
    miFila.Item(sCampo2) = "TOTAL"
    For Each miCampo In miTabla.camposTabla(False)
      If miCampo.SeSuma Then
        objValor = miTabla.totalColu(miCampo, False, auxTotal)
        If Not objValor Is Nothing Then
          TotalFila = Math.Round(CType(objValor, Single), 3)
          miFila.Item(miCampo.Nombre) = TotalFila
          If miCampo.Ocultable Then
            miCampo.Visible = (Math.Abs(TotalFila) > 0.000001 Or miCampo.Resaltado)
          End If
        End If
      End If
    Next
    miTabla.addFila(miFila)
    miFila = Nothing
    miTabla.HayFilaTotal = True

    IDE = IDE + 1
    miTabla.ID = IDE
    misTablas.Add(miTabla)

    'Coste_Eléctrico_M
    cadObjetos = "Coste_Eléctrico_M"
    ' Built like the two tables above, but each cell is the sum of the same arc and month in both
    ' arrays.
    miTabla = New clsTabla(New DataTable(cadObjetos), 1)

    miTabla.Contenido = Nothing
    miTabla.Tag = New TomoMiTempo(_miGrafo) With {.miTipo = "1", .misUnidades = "€", .TratamientoTemporal = Tratamiento_Temporal.Mensual, .Intervalo = 1, .FormatoFecha = "MM/yyyy"}

    miCampo = New braraZo.clsCampoGrid(sCampo1, "System.Int32", 11, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.Titulo = ""
    miCampo.Alineacion = HorizontalAlignment.Right
    miCampo.Ancho = 30
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    miCampo = New braraZo.clsCampoGrid(sCampo2, "System.String", 7, 0, "", False, False, "")
    miCampo.PermiteNulo = True
    miCampo.ParaEjeTemporal = True
    miCampo.Alineacion = HorizontalAlignment.Center
    miCampo.Ancho = 60
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    'creamos los campos
    For Each miArco In _miGrafo.ListaArcos
      If miArco.TipoArco = TipoArcos.Conduccion Then
        cadObjetos = miArco.Nombre
        miCampo = New braraZo.clsCampoGrid(cadObjetos, "System.Single", 19, 5, "", False, False, "")
        miCampo.SeSuma = True
        miCampo.TipoTotalizacion = 1
        miCampo.ParaDatos = True
        miCampo.Titulo = miArco.Texto & "|(€)"
        miCampo.MiAlias = miCampo.Titulo
        miCampo.Alineacion = HorizontalAlignment.Right
        miCampo.AutoSize = 1
        miCampo.Ocultable = True
        miTabla.addCampo(miCampo)
        miCampo = Nothing
      End If
    Next
    miCampo = New braraZo.clsCampoGrid("TOTAL", "System.Single", 19, 5, "", False, False, "")
    miCampo.SeSuma = True
    miCampo.TipoTotalizacion = 1
    miCampo.ParaDatos = True
    miCampo.Titulo = "TOTAL"
    miCampo.Alineacion = HorizontalAlignment.Right
    miCampo.Resaltado = True
    miTabla.addCampo(miCampo)
    miCampo = Nothing

    'creamos las filas y pasamos los datos
    f = _miGrafo.FechaInicio
    For i = 1 To numMeses
      miFila = miTabla.nuevaFila(False)
      miFila.Item(sCampo1) = i
      miFila.Item(sCampo2) = Format(f, "MM/yyyy")

      TotalFila = 0
      For Each miArco In _miGrafo.ListaArcos
        If miArco.TipoArco = TipoArcos.Conduccion Then
          cadObjetos = miArco.Nombre
          IND = miArco.Index
          ' The two values are added before rounding, e.g. 10.0004 and 5.0004 give 15.0008, which
          ' stores 15.001, where rounding each first would give 15.0.
          n = Math.Round(AUX12(IND, i) + AUX14(IND, i), 3)
          miFila.Item(cadObjetos) = n
          TotalFila = TotalFila + n
        End If
      Next
      miFila.Item("TOTAL") = TotalFila

      miTabla.addFila(miFila)
      miFila = Nothing

      f = DateAdd(DateInterval.Month, 1, f)
    Next

    'Y una fila de totales
    miFila = miTabla.nuevaFila(False)
    miFila.Item(sCampo2) = "TOTAL"
    For Each miCampo In miTabla.camposTabla(False)
      If miCampo.SeSuma Then
        objValor = miTabla.totalColu(miCampo, False, auxTotal)
        If Not objValor Is Nothing Then
          TotalFila = Math.Round(CType(objValor, Single), 3)
          miFila.Item(miCampo.Nombre) = TotalFila
          If miCampo.Ocultable Then
            miCampo.Visible = (Math.Abs(TotalFila) > 0.000001 Or miCampo.Resaltado)
          End If
        End If
      End If
    Next
    miTabla.addFila(miFila)
    miFila = Nothing
    miTabla.HayFilaTotal = True

    IDE = IDE + 1
    miTabla.ID = IDE
    misTablas.Add(miTabla)


    ' No step in this function returns False, so callers always receive True once every table has
    ' been added.
    Return True
  End Function


#End Region

End Module
