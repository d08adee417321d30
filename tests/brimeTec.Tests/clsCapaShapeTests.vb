Imports brimeTec
Imports brimeTec.funCapas
Imports funGene

Public Class clsCapaShapeTests
    ' In edit mode, the shape that identify finds carries the record number of the row it was
    ' added with.
    <Fact>
    Public Sub ShapeAddedInEditModeTakesItsRecordNumber()
        Dim capa As New clsCapaShape("Pozos", TipoFormas.Puntos, New ArrayList From {New clsCampo("ID", "System.Int32", 11)})
        capa.ModoEdicion = True
        capa.Add(New clsShapePunto(100, 200), New Object() {1})
        capa.Add(New clsShapePunto(300, 500), New Object() {2})
        Dim ele As clsGeoRectangulo = Nothing
        capa.identifica(300, 500, 1, capa, ele, 0)
        Assert.Equal(2, ele.IDE)
    End Sub
End Class
