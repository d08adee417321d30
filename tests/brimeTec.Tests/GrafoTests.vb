Imports brimeTec
Imports brimeTec.funGrafos
Imports System.Drawing
Imports System.IO
Imports brimeTec.funCapas
Imports funGene
Imports funTrasero.funDeclara
Imports System.Windows.Forms

Public Class GrafoTests
    ' Nodes are numbered within their own type, and each type keeps its own count.
    <Fact>
    Public Sub NodesAreNumberedWithinTheirType()
        Dim grafo As New clsCapaGrafo("Cuenca")
        Dim nodos = {New clsGrafoEleNodo(TipoNodos.Presa), New clsGrafoEleNodo(TipoNodos.Demanda), New clsGrafoEleNodo(TipoNodos.Presa)}
        For Each n In nodos
            grafo.Add(n, False)
        Next
        Assert.Equal({1, 1, 2}, nodos.Select(Function(n) n.Index))
        Assert.Equal({1, 2, 3}, nodos.Select(Function(n) n.Orden))
        Assert.Equal(2, grafo.TotalSegunTipo(TipoNodos.Presa))
    End Sub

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

    ' The network saved as g_xml is read back with the same elements, links and series.
    <Fact>
    Public Sub NetworkSavedAsGxmlIsReadBackWhole()
        Dim grafo = RedCuenca()
        Dim f As New clsArchivo(Path.Combine(ProyectoTests.DirNuevo(), "cuenca.g_xml"), "", "", "")
        Dim leido As New clsCapaGrafo("Otra")
        Dim vistos = ProyectoTests.Avisos(Sub()
                                Assert.True(grafo.ficheroCapaEscribe(f))
                                Assert.True(leido.ficheroCapaLee(New clsArchivo(f.NombreCompleto, "", "", "")))
                            End Sub)
        Assert.Empty(vistos)
        Assert.Equal(4, leido.ListaNodos.Count)
        Assert.Equal(7, leido.ListaArcos.Count)
        Assert.Equal(Describe(grafo), Describe(leido))
    End Sub

    ' A g_xml file whose first series entry lacks its units is read with the other series on
    ' their own data column: the demand keeps 10 and 8, not the inflow's 50 and 44.
    <Fact>
    Public Sub SeriesEntryWithoutUnitsLeavesTheNextSeriesOnItsColumn()
        Dim f As New clsArchivo(Path.Combine(ProyectoTests.DirNuevo(), "cuenca.g_xml"), "", "", "")
        Dim leido As New clsCapaGrafo("Otra")
        Dim vistos = ProyectoTests.Avisos(Sub()
                                Assert.True(RedCuenca().ficheroCapaEscribe(f))
                                Dim doc As New Xml.XmlDocument
                                doc.Load(f.NombreCompleto)
                                Dim nodo = doc.SelectSingleNode("/capaGrafo/series/listaSeriesTemporales/serieTempo_1/unidades")
                                nodo.ParentNode.RemoveChild(nodo)
                                doc.Save(f.NombreCompleto)
                                Assert.True(leido.ficheroCapaLee(New clsArchivo(f.NombreCompleto, "", "", "")))
                            End Sub)
        Assert.Empty(vistos)
        Dim riego = leido.SeriesTemporales.Single()
        Assert.Equal("Riego", riego.Nombre)
        Assert.Equal({10.0F, 8.0F}, {riego.valor(1), riego.valor(2)})
    End Sub

    ' After the first of two calibration series is removed, the second is still found by its IDE.
    <Fact>
    Public Sub CalibrationSeriesIsFoundAfterTheOneBeforeIsRemoved()
        Dim grafo As New clsCapaGrafo("Cuenca")
        Dim primera As New funTrasero.clsSerieDatosTempo("Aforo 1", grafo) With {.IDE = 1}
        Dim segunda As New funTrasero.clsSerieDatosTempo("Aforo 2", grafo) With {.IDE = 2}
        grafo.AddSerieCali(primera)
        grafo.AddSerieCali(segunda)
        Assert.True(grafo.RemoveSerieCali(primera))
        Assert.Same(segunda, grafo.IndexSerCali(2))
    End Sub

    ' The ecological model gives its 14 tables. By hand: 50 + 44 = 94 hm3 flow in; the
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

    ' "Bloc de notas" of a junction's and of an intake's dialog, opened by propiedadesElemento,
    ' lists their twelve monthly volumes, the first held value under October, the first month.
    <Fact>
    Public Sub NotesOfJunctionAndIntakeListTheirTwelveMonths()
        Dim grafo = RedCuenca()
        Dim nud = CType(grafo.Item(1), clsGrafoEleNodo)
        Dim toma = grafo.ListaArcos.Cast(Of clsGrafoEleArco).First(Function(a) a.TipoArco = TipoArcos.Toma)
        For i = 0 To 11
            nud.VolMin(i) = i + 1 : toma.VolMax(i) = i + 1
        Next
        For Each ele As clsGrafoEle In {nud, toma}
            propiedadesElemento(Nothing, grafo, ele, False, True)
            Dim frm = Application.OpenForms.Cast(Of Form).Last
            Application.DoEvents()
            CType(frm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("ToolStripButton6").PerformClick()
            Application.DoEvents()
            Dim notas = Application.OpenForms.OfType(Of braraZo.frmNotas).Last
            Dim texto = notas.Controls.Find("CtlRichTextBoxPrint1", True)(0).Text
            notas.Close() : frm.Close()
            Application.DoEvents()
            Assert.Matches("OCT\.+ +1\n(.*\n){10}SEP\.+ +12\n", texto)
        Next
    End Sub

    ' The network's properties, opened as Capa > Propiedades opens them, show its inflow series on
    ' the Aportaciones tab and its demand series on the Demandas tab: monthly values and total.
    <Fact>
    Public Sub NetworkTabsShowItsInflowAndDemandSeries()
        Using frm As New frmGrafoPropis(Nothing, RedCuenca(), False, "")
            frm.Show()
            Dim valores = Function(grid As String)
                              Dim dgv = CType(frm.Controls.Find(grid, True)(0), DataGridView)
                              CType(dgv.Parent.Parent, TabControl).SelectedTab = CType(dgv.Parent, TabPage)
                              Application.DoEvents()
                              Return dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) "" & r.Cells(3).Value).ToArray
                          End Function
            Assert.Equal({"50", "44", "94"}, valores("DataGridView_1"))
            Assert.Equal({"10", "8", "18"}, valores("DataGridView_2"))
        End Using
    End Sub

    ' Archivo > Nuevo in the network's properties, answered with Aceptar, puts the new network in
    ' the window and drops the results calculated for the one before it.
    <Fact>
    Public Sub NewNetworkDropsTheResultsOfTheOneBefore()
        Dim resultados = GetType(clsCapaGrafo).Assembly.GetType("brimeTec.funGrafos").GetField("misTablasGrafo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim grafo = RedCuenca()
        resultados.SetValue(Nothing, New clsGrafoSalida(grafo))
        Dim acepta As EventHandler = Sub()
                                         For Each f In Application.OpenForms.OfType(Of frmGrafoNuevo).ToList
                                             Dim hasta = CType(f.Controls.Find("DateTimePicker2", True)(0), DateTimePicker)
                                             hasta.Value = CType(f.Controls.Find("DateTimePicker1", True)(0), DateTimePicker).Value.AddYears(1)
                                             CType(f.Controls.Find("BAceptar_1", True)(0), Button).PerformClick()
                                         Next
                                     End Sub
        AddHandler Application.Idle, acepta
        Try
            Using frm As New frmGrafoPropis(Nothing, grafo, False, "")
                frm.Show()
                Dim nuevo = CType(frm.GetType.GetProperty("mnuArchiNuevo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), ToolStripMenuItem)
                ProyectoTests.Avisos(Sub() nuevo.PerformClick(), "No")
                Assert.Equal("Gestion hídrica", frm.Controls.Find("txtDatos_0", True)(0).Text)
            End Using
        Finally
            RemoveHandler Application.Idle, acepta
        End Try
        Assert.Null(resultados.GetValue(Nothing))
    End Sub
End Class
