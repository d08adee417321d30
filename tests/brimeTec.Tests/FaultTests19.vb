Imports System.Drawing
Imports System.IO
Imports brimeTec
Imports brimeTec.funCapas
Imports funGene

Public Class FaultTests19
    ' A windowed read of a binary grid (as ralnoNor's dam and catchment jobs read the MDT) gives
    ' the cells of the window; the rectangle test it makes first is funGene's.
    <Fact>
    Public Sub GridReadThroughAWindowGivesTheWindowCells()
        Dim malla As New clsMallaSingle(0, 0, 1000, 1000, 25, 25, -9999, True)
        For i = 1 To malla.Filas
            For j = 1 To malla.Colus
                malla.valor(i, j) = 100 + i + 1000 * j
            Next
        Next
        Dim f = Path.Combine(ProyectoTests.DirNuevo(), "mdt.bin")
        Assert.True(funMDT.EscrituraBinaria(f, malla))
        Dim ventana = funMDT.lecturaDatosBinaria(f, 200, 300, 500, 600, 0, 0)
        Assert.NotNull(ventana)
        Assert.Equal(New Single() {200, 300, 500, 600}, {ventana.xMin, ventana.yMin, ventana.xMax, ventana.yMax})
        Assert.Null(funMDT.lecturaDatosBinaria(f, 2000, 2000, 3000, 3000, 0, 0))
    End Sub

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
End Class

Public Class FaultTests19Formularios
    ' The symbol dialog's construction does not stop on a form colour Mono refuses (the form
    ' still needs its frmSimbolo.resx to open).
    <Fact>
    Public Sub SimboloNoParaPorSuColor()
        Dim ex = Record.Exception(Sub()
                                      Using f As New frmSimbolo(New funGDI.clsSimbolo(1))
                                      End Using
                                  End Sub)
        Assert.False(TypeOf ex Is ArgumentException, If(ex Is Nothing, "", ex.Message))
    End Sub
End Class
