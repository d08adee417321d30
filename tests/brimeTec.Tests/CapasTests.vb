Imports System.Drawing
Imports System.IO
Imports brimeTec
Imports brimeTec.funCapas
Imports funGene
Imports brimeTec.funGrafos
Imports funTrasero.funDeclara
Imports System.Windows.Forms

Public Class CapasTests
    ' Two polygon layers written as shapefiles read back whole, and the .shp header gives the
    ' .shp's own length.
    <Fact>
    Public Sub PolygonShapefileIsReadBack()
        Dim sDir = ProyectoTests.DirNuevo()
        Dim campos As New ArrayList From {New clsCampo("ID", "System.Int32", 11)}
        Dim capa As New clsCapaShape("Parcelas", TipoFormas.Poligonos, campos)
        capa.ModoEdicion = True
        capa.Add(funShapes.creaPoligono(1, {New PointF(0, 0), New PointF(0, 100), New PointF(100, 100), New PointF(100, 0), New PointF(0, 0)}), New Object() {1})
        capa.Add(funShapes.creaPoligono(2, {New PointF(200, 0), New PointF(200, 50), New PointF(300, 50), New PointF(200, 0)}), New Object() {2})
        Dim fichero As New clsArchivo(Path.Combine(sDir, "parcelas.shp"), "", "", "")
        Assert.True(capa.ficheroCapaEscribe(fichero))
        Dim bytes = File.ReadAllBytes(fichero.NombreCompleto)
        Assert.Equal(bytes.Length \ 2, (CInt(bytes(24)) << 24) Or (CInt(bytes(25)) << 16) Or (CInt(bytes(26)) << 8) Or bytes(27))

        Dim leida As New clsCapaShape()
        Assert.True(leida.ficheroCapaLee(New clsArchivo(fichero.NombreCompleto, "", "", "")))
        Assert.Equal(2, leida.Count)
        Assert.Equal(New Single() {0, 0, 300, 100}, {leida.xMin, leida.yMin, leida.xMax, leida.yMax})
    End Sub

    ' A point layer built in memory (edit mode) is saved as .sch and read back.
    <Fact>
    Public Sub LayerBuiltInMemoryIsSavedAsSch()
        Dim capa As New clsCapaShape("Pozos", TipoFormas.Puntos, New ArrayList From {New clsCampo("ID", "System.Int32", 11)})
        capa.ModoEdicion = True
        capa.Add(New clsShapePunto(100, 200), New Object() {1})
        capa.Add(New clsShapePunto(300, 500), New Object() {2})
        Dim f As New clsArchivo(Path.Combine(ProyectoTests.DirNuevo(), "pozos.sch"), "", "", "")
        Assert.Empty(ProyectoTests.Avisos(Sub() Assert.True(capa.ficheroCapaEscribe(f))))
        Dim leida As New clsCapaShape()
        Assert.True(leida.ficheroCapaLee(New clsArchivo(f.NombreCompleto, "", "", "")))
        Assert.Equal(2, leida.Count)
        Assert.Equal(New Single() {100, 200, 300, 500}, {leida.xMin, leida.yMin, leida.xMax, leida.yMax})
    End Sub

    ' Under es-ES, a drawing read from a DXF without header and saved again as .dxf gets its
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

    ' A folder layer with a legend symbol and two sheets is saved as .xml and read back.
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

    ' The layer catalogue of a project folder, as the project properties open it: New then
    ' Descartar on the empty list goes back to it, and New, Buscar... to the folder's wells layer,
    ' Guardar ficha and Aceptar write the folder's ListadoCapas.info_xml with that layer. The file
    ' dialogs and message boxes are answered as a user would.
    <Fact>
    Public Sub LayerCatalogueTakesALayerOfTheProjectFolder()
        Dim sDir = ProyectoTests.DirNuevo()
        Dim capa = ProyectoTests.CapaPozos(sDir)
        Dim sLista = Path.Combine(sDir, funInfoMeta.sArchivoListaCapas)
        Dim fallos As New List(Of String)
        Dim botones As Func(Of Control, IEnumerable(Of Control)) = Nothing
        botones = Function(c) c.Controls.Cast(Of Control).SelectMany(Function(h) {h}.Concat(botones(h)))
        Dim responde As New Timer With {.Interval = 200}
        AddHandler responde.Tick, Sub()
                                      For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                          Dim todos = botones(f).ToList
                                          Dim nombre = todos.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                          Dim abre = todos.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open" OrElse b.Text = "Save")
                                          If nombre IsNot Nothing AndAlso abre IsNot Nothing Then
                                              nombre.Text = If(abre.Text = "Open", capa.NombreCompleto, sLista)
                                              abre.PerformClick()
                                          ElseIf f.GetType.Name = "MessageBoxForm" Then
                                              fallos.Add(f.Text & ": " & String.Join(" ", todos.Select(Function(c) c.Text)))
                                              todos.OfType(Of Button).First.PerformClick()
                                          End If
                                      Next
                                  End Sub
        Dim alFallar As Threading.ThreadExceptionEventHandler = Sub(s, ev) fallos.Add(ev.Exception.ToString)
        AddHandler Application.ThreadException, alFallar
        responde.Start()
        Using frm As New frmListadoCapas(0, sDir)
            Dim pulsa = Sub(sBoton As String) CType(frm.Controls.Find(sBoton, True)(0), Button).PerformClick()
            AddHandler frm.Shown, Sub()
                                      pulsa("btnGestion_1")
                                      pulsa("btnAccion_2")
                                      pulsa("btnGestion_1")
                                      pulsa("cmdBuscar_0")
                                      pulsa("btnAccion_1")
                                      pulsa("BAceptar_1")
                                      If frm.Visible Then frm.Close()
                                  End Sub
            frm.ShowDialog()
        End Using
        responde.Stop()
        RemoveHandler Application.ThreadException, alFallar
        Assert.Empty(fallos)
        Assert.True(File.Exists(sLista))
        Assert.Contains("<path>" & capa.NombreCompleto & "</path>", File.ReadAllText(sLista))
    End Sub
End Class
