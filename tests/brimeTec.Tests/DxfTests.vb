Imports System.IO
Imports brimeTec
Imports funGene

Public Class DxfTests
    Private Shared Function Lee(ByVal sFichero As String) As clsCapaDxf
        Dim capa As New clsCapaDxf()
        Assert.True(capa.ficheroCapaLee(New clsArchivo(sFichero, "", "", "")))
        Return capa
    End Function

    ' A drawing cut short inside its ENTITIES section (no ENDSEC, no EOF) is read up to its end.
    <Fact>
    Public Sub TruncatedDrawingIsReadToItsEnd()
        Dim f = Path.Combine(ProyectoTests.DirNuevo(), "cortado.dxf")
        File.WriteAllLines(f, {"  0", "SECTION", "  2", "ENTITIES", "  0", "LINE", "  8", "0", " 10", "1.0", " 20", "2.0", " 11", "3.0", " 21", "4.0"})
        Dim lectura = Threading.Tasks.Task.Run(Function() Lee(f))
        Assert.True(lectura.Wait(20000))
    End Sub

    ' A drawing with a group code that is no number is not taken for a drawing read.
    <Fact>
    Public Sub NonNumericGroupCodeFailsTheRead()
        Dim f = Path.Combine(ProyectoTests.DirNuevo(), "malo.dxf")
        File.WriteAllLines(f, {"  0", "SECTION", "  2", "ENTITIES", "  0", "LINE", "  8", "0", "x10", "1.0", "  0", "ENDSEC", "  0", "EOF"})
        Assert.False(New clsCapaDxf().ficheroCapaLee(New clsArchivo(f, "", "", "")))
    End Sub

    ' The vertices of a light polyline give the drawing its extent.
    <Fact>
    Public Sub LightPolylineGivesTheExtent()
        Dim f = Path.Combine(ProyectoTests.DirNuevo(), "lw.dxf")
        File.WriteAllLines(f, {"  0", "SECTION", "  2", "ENTITIES", "  0", "LWPOLYLINE", "  8", "0", " 90", "2",
                               " 10", "100.0", " 20", "200.0", " 10", "300.0", " 20", "400.0", "  0", "ENDSEC", "  0", "EOF"})
        Dim capa = Lee(f)
        Assert.Equal(New Single() {100, 200, 300, 400}, {capa.xMin, capa.yMin, capa.xMax, capa.yMax})
    End Sub

    ' A circle read from a drawing is written as a circle, which reads back and is written again.
    <Fact>
    Public Sub CircleIsWrittenAndReadBack()
        Dim sDir = ProyectoTests.DirNuevo()
        Dim f = Path.Combine(sDir, "circulo.dxf")
        File.WriteAllLines(f, {"  0", "SECTION", "  2", "ENTITIES", "  0", "CIRCLE", "  8", "0",
                               " 10", "10.0", " 20", "5.0", " 30", "0.0", " 40", "2.0", "  0", "ENDSEC", "  0", "EOF"})
        Dim copia = Path.Combine(sDir, "copia.dxf")
        Dim copia2 = Path.Combine(sDir, "copia2.dxf")
        Assert.True(Lee(f).ficheroCapaEscribe(New clsArchivo(copia, "", "", "")))
        Assert.True(Lee(copia).ficheroCapaEscribe(New clsArchivo(copia2, "", "", "")))
        Dim lineas = File.ReadAllLines(copia2).Select(Function(l) l.Trim()).ToList()
        Dim i = lineas.IndexOf("CIRCLE")
        Assert.True(i > 0)
        Assert.Equal(2.0, Double.Parse(lineas(lineas.IndexOf("40", i) + 1), Globalization.CultureInfo.InvariantCulture))
    End Sub
End Class
