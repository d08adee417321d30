Imports System.Drawing
Imports System.IO
Imports brimeTec
Imports brimeTec.funCapas
Imports brimeTec.funGrafos
Imports funGene
Imports funTrasero.funDeclara

Public Class Issue29aTests
    ' An ecological network of four nodes (inflow, junction, demand, final node) joined by two
    ' intakes and one river reach, with their auxiliary conductions to each element's receiver:
    ' seven arcs. Two months of inflow (50 and 44 hm3) and demand (10 and 8 hm3).
    Friend Shared Function RedCuenca() As clsCapaGrafo
        Dim grafo As New clsCapaGrafo("Cuenca")
        grafo.TratamientoTemporal = Tratamiento_Temporal.mensual
        grafo.FechaInicio = New Date(2000, 1, 1)
        grafo.FechaFinal = New Date(2000, 2, 1)
        Dim nodo = Function(tipo As TipoNodos, x As Single, y As Single) New clsGrafoEleNodo(tipo, queSimboloNodo(grafo, tipo), x, y, False)
        Dim fin = nodo(TipoNodos.Nodo_final, 0, 0)
        Dim nud = nodo(TipoNodos.Nodo, 0, 200)
        Dim apo = nodo(TipoNodos.Aportacion, 0, 300)
        Dim dem = nodo(TipoNodos.Demanda_urbana, 100, 200)
        apo.ColumnaAportDeman = 1
        dem.ColumnaAportDeman = 1
        grafo.Add(fin, True)
        nud.NodoRelacionado = fin.IDE
        grafo.Add(nud, True)
        apo.NodoRelacionado = nud.IDE
        grafo.Add(apo, True)
        dem.NodoRelacionado = fin.IDE
        grafo.Add(dem, True)
        Dim toma As New clsGrafoEleArco(TipoArcos.Toma, queSimboloArco(grafo, TipoArcos.Toma, TipoNodos.Demanda_urbana), nud, dem, False)
        toma.NodoRelacionado = fin.IDE : toma.Prioridad = 1
        grafo.Add(toma, True)
        Dim cond As New clsGrafoEleArco(TipoArcos.Conduccion, queSimboloArco(grafo, TipoArcos.Conduccion, TipoNodos.Demanda_urbana), nud, dem, False)
        cond.NodoRelacionado = fin.IDE : cond.Prioridad = 2
        grafo.Add(cond, True)
        Dim serie = Function(nombre As String, tipo As Tipo_Serie_Temporal, valores As Single())
                        Dim s As New funTrasero.clsSerieDatosTempo(nombre, grafo) With {.IDE = 1, .TipoSerieTemporal = tipo, .Unidades = "hm3"}
                        For i = 1 To valores.Length
                            s.valor(i) = valores(i - 1)
                        Next
                        Return s
                    End Function
        grafo.AddSerieTempo(serie("Entradas", Tipo_Serie_Temporal.Aportaciones, {50, 44}))
        grafo.AddSerieTempo(serie("Riego", Tipo_Serie_Temporal.Demandas, {10, 8}))
        Return grafo
    End Function

    ' Runs the job and answers every message box with its close button, returning their texts, so
    ' a failed save or read reports instead of waiting for a click.
    Friend Shared Function Avisos(ByVal trabajo As Action) As List(Of String)
        Dim vistos As New List(Of String)
        Dim cierra As EventHandler = Sub()
                                         For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
                                             If f.GetType.Name.Contains("MessageBox") Then vistos.Add(f.Text) : f.Close()
                                         Next
                                     End Sub
        AddHandler Windows.Forms.Application.Idle, cierra
        Try
            trabajo()
        Finally
            RemoveHandler Windows.Forms.Application.Idle, cierra
        End Try
        Return vistos
    End Function

    ' Every element with its type, ends, receiver, series column and priority, by name (IDEs are
    ' renumbered on reading), then the period and each series with its values.
    Private Shared Function Describe(ByVal g As clsCapaGrafo) As String
        Dim nombre = Function(nIde As Integer) If(nIde > 0, CType(g.Item(nIde - 1), clsGrafoEle).Nombre, "-")
        Dim lineas = g.Enumera.Cast(Of clsGrafoEle).Select(Function(e) e.Nombre & " " & If(TypeOf e Is clsGrafoEleArco, nombre(CType(e, clsGrafoEleArco).ElementoInicial) & ">" & nombre(CType(e, clsGrafoEleArco).ElementoFinal), "") & " r:" & nombre(e.NodoRelacionado) & " c:" & e.ColumnaAportDeman & " p:" & e.Prioridad).OrderBy(Function(t) t).ToList
        lineas.Add(g.Tipo_Grafo & " " & g.TratamientoTemporal & " " & g.FechaInicio.ToString("d") & "-" & g.FechaFinal.ToString("d"))
        For Each serie In g.SeriesTemporales
            lineas.Add(serie.Nombre & " " & serie.IDE & " " & serie.TipoSerieTemporal & " " & serie.Unidades & ": " & String.Join(" ", Enumerable.Range(1, serie.NumeroDatos).Select(Function(i) serie.valor(i))))
        Next
        Return String.Join(vbLf, lineas)
    End Function

    ' 29.1: the network saved as g_xml is read back with the same elements, links and series.
    <Fact>
    Public Sub NetworkSavedAsGxmlIsReadBackWhole()
        Dim grafo = RedCuenca()
        Dim f As New clsArchivo(Path.Combine(ProyectoTests.DirNuevo(), "cuenca.g_xml"), "", "", "")
        Dim leido As New clsCapaGrafo("Otra")
        Dim vistos = Avisos(Sub()
                                Assert.True(grafo.ficheroCapaEscribe(f))
                                Assert.True(leido.ficheroCapaLee(New clsArchivo(f.NombreCompleto, "", "", "")))
                            End Sub)
        Assert.Empty(vistos)
        Assert.Equal(4, leido.ListaNodos.Count)
        Assert.Equal(7, leido.ListaArcos.Count)
        Assert.Equal(Describe(grafo), Describe(leido))
    End Sub

    ' 29.2: the ecological model gives its 14 tables. By hand: 50 + 44 = 94 hm3 flow in; the
    ' demand of 10 + 8 = 18 is served whole by the intake (priority 1), so the conduction gets 0;
    ' the junction passes 94 - 18 = 76 on and the demand returns its 18, so the final node gets 94.
    <Fact>
    Public Sub EcologicalModelGivesItsTablesAsCountedByHand()
        Dim salida = funGrafoEco.CALCULA(RedCuenca(), 0)
        Assert.NotNull(salida)
        Assert.Equal(14, salida.NumTablas)
        Dim total = Function(tabla As String, columna As String) CSng(salida.Enumera.First(Function(t) t.Nombre = tabla).Tabla.Select(sCampo2 & " = 'TOTAL'")(0)(columna))
        Assert.Equal(18, total("URBANO_1_M", "DEMANDA"))
        Assert.Equal(18, total("URBANO_1_M", "TOMA_1"))
        Assert.Equal(0, total("URBANO_1_M", "CONDUC_1"))
        Assert.Equal(76, total("NODO_1_M", "C_OBLIGA_1"))
        Assert.Equal(94, total("NODO_FIN_1_M", "TOTAL_E"))
    End Sub

    ' 29.3: a point layer built in memory (edit mode) is saved as .sch and read back.
    <Fact>
    Public Sub LayerBuiltInMemoryIsSavedAsSch()
        Dim capa As New clsCapaShape("Pozos", TipoFormas.Puntos, New ArrayList From {New clsCampo("ID", "System.Int32", 11)})
        capa.ModoEdicion = True
        capa.Add(New clsShapePunto(100, 200), New Object() {1})
        capa.Add(New clsShapePunto(300, 500), New Object() {2})
        Dim f As New clsArchivo(Path.Combine(ProyectoTests.DirNuevo(), "pozos.sch"), "", "", "")
        Assert.Empty(Avisos(Sub() Assert.True(capa.ficheroCapaEscribe(f))))
        Dim leida As New clsCapaShape()
        Assert.True(leida.ficheroCapaLee(New clsArchivo(f.NombreCompleto, "", "", "")))
        Assert.Equal(2, leida.Count)
        Assert.Equal(New Single() {100, 200, 300, 500}, {leida.xMin, leida.yMin, leida.xMax, leida.yMax})
    End Sub

    ' 29.8: under es-ES, a drawing read from a DXF without header and saved again as .dxf gets its
    ' extent in the header, with decimal points, and reads back with it.
    <Fact>
    Public Sub DxfIsWrittenWithItsExtentAndDecimalPoints()
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            Dim sDir = ProyectoTests.DirNuevo()
            Dim origen = Path.Combine(sDir, "rio.dxf")
            File.WriteAllLines(origen, {"  0", "SECTION", "  2", "ENTITIES", "  0", "LINE", "  8", "0", " 10", "1000.5", " 20", "2000.5", " 30", "0.0", " 11", "3000.0", " 21", "4500.0", " 31", "0.0", "  0", "ENDSEC", "  0", "EOF"})
            Dim capa As New clsCapaDxf(New clsArchivo(origen, "", "", ""))
            Dim f As New clsArchivo(Path.Combine(sDir, "copia.dxf"), "", "", "")
            Assert.True(capa.ficheroCapaEscribe(f))
            Dim lineas = File.ReadAllLines(f.NombreCompleto)
            Assert.Equal({"1000.5", "2000.5"}, {lineas(Array.IndexOf(lineas, "$EXTMIN") + 2), lineas(Array.IndexOf(lineas, "$EXTMIN") + 4)})
            Assert.DoesNotContain(lineas, Function(l) l.Contains(","))
            Dim leida As New clsCapaDxf(New clsArchivo(f.NombreCompleto, "", "", ""))
            Assert.Equal(New Single() {1000.5, 2000.5, 3000, 4500}, {leida.xMin, leida.yMin, leida.xMax, leida.yMax})
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    ' 29.8: a folder layer with a legend symbol and two sheets is saved as .xml and read back.
    <Fact>
    Public Sub FolderLayerIsSavedAndReadBack()
        Dim capa As New clsCapaDir("Hojas")
        capa.MiLeyenda.Add(New funGDI.clsSimbolo(1))
        For i = 1 To 2
            capa.miRelacionCapas.Add(New InfoElementoConNombre With {.IDE = i, .Nombre = "hoja " & i, .Visible = True, .xMin = 1000 * i, .yMin = 0, .xMax = 1000 * i + 500, .yMax = 800})
        Next
        Dim f As New clsArchivo(Path.Combine(ProyectoTests.DirNuevo(), "hojas.xml"), "", "", "")
        Assert.True(capa.ficheroCapaEscribe(f))
        Dim leida As New clsCapaDir(New clsArchivo(f.NombreCompleto, "", "", ""))
        Assert.Equal({"hoja 1", "hoja 2"}, leida.miRelacionCapas.Cast(Of InfoElementoConNombre).Select(Function(h) h.Nombre))
        Assert.Equal(New Single() {1000, 0, 2500, 800}, {leida.xMin, leida.yMin, leida.xMax, leida.yMax})
    End Sub

    ' 29.8: a 41 x 41 grid written as Surfer .grd (as grabaMalla writes it) reads back cell for cell.
    <Fact>
    Public Sub SurferGridIsReadBackInItsOrder()
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            Dim malla As New clsMallaSingle(0, 0, 400, 400, 10, 10, -9999, True)
            For i = 1 To malla.Filas
                For j = 1 To malla.Colus
                    malla.valor(i, j) = 100 * i + j + 0.5F
                Next
            Next
            Dim f = Path.Combine(ProyectoTests.DirNuevo(), "mdt.grd")
            Assert.True(funMDT.EscrituraSurferASCII(f, malla))
            Dim leida = funMDT.leeMalla(New clsArchivo(f, "", "", ""))
            Assert.Equal(41, leida.Filas)
            Assert.Equal({101.5F, 141.5F, 4101.5F, 4141.5F}, {leida.valor(1, 1), leida.valor(1, 41), leida.valor(41, 1), leida.valor(41, 41)})
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub
End Class
