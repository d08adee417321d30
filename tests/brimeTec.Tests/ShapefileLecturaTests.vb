Imports System.Drawing
Imports System.IO
Imports brimeTec
Imports brimeTec.funCapas
Imports funGene

Public Class ShapefileLecturaTests
    ' A shapefile with no .dbf beside it opens with all its shapes.
    <Fact>
    Public Sub ShapefileWithoutDbfOpens()
        Dim sDir = ProyectoTests.DirNuevo()
        Dim capa As New clsCapaShape("Pozos", TipoFormas.Puntos, New ArrayList From {New clsCampo("ID", "System.Int32", 11)})
        capa.ModoEdicion = True
        capa.Add(New clsShapePunto(New PointF(10, 20)), New Object() {1})
        capa.Add(New clsShapePunto(New PointF(30, 40)), New Object() {2})
        Dim fichero As New clsArchivo(Path.Combine(sDir, "pozos.shp"), "", "", "")
        Assert.True(capa.ficheroCapaEscribe(fichero))
        File.Delete(Path.Combine(sDir, "pozos.dbf"))

        ' Run aside: a rejected layer stops on its message box.
        Dim leida As New clsCapaShape()
        Dim lectura = Threading.Tasks.Task.Run(Function() leida.ficheroCapaLee(New clsArchivo(fichero.NombreCompleto, "", "", "")))
        Assert.True(lectura.Wait(20000) AndAlso lectura.Result)
        Assert.Equal(2, leida.Count)
    End Sub
End Class
