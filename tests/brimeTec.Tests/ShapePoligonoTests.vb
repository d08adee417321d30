Imports System.Drawing
Imports brimeTec

Public Class ShapePoligonoTests
    ' A square ring built point by point from the origin gives its polygon an area of 100.
    <Fact>
    Public Sub RingFromTheOriginGivesThePolygonItsArea()
        Dim parte As New clsShapePart()
        For Each p In {New PointF(0, 0), New PointF(0, 10), New PointF(10, 10), New PointF(10, 0)}
            parte.Add(p)
        Next
        Dim poligono As New clsShapePoligono()
        poligono.Add(parte)
        poligono.calculos()
        Assert.Equal(100.0, poligono.Area(), 3)
    End Sub
End Class
