Imports brimeTec
Imports System.Drawing
Imports System.Threading.Tasks

Public Class funTopoPlusTests
    ' Runs ConvexHull on its own task, so that a walk that never ends fails the test.
    Private Shared Function Envolvente(f As Func(Of clsShapePoligono)) As clsShapePoligono
        Dim t = Task.Run(f)
        Assert.True(t.Wait(5000), "ConvexHull does not return")
        Return t.Result
    End Function

    Private Shared Function Puntos(ParamArray xy() As Single) As ArrayList
        Dim l As New ArrayList
        For i = 0 To xy.Length - 1 Step 2
            l.Add(New PointF(xy(i), xy(i + 1)))
        Next
        Return l
    End Function

    ' A point list whose leftmost point, the start of the walk, is stored last: the hull
    ' (0,0) (4,6) (10,10) (10,0) leaves (6,3) inside and has an area of 60.
    <Fact>
    Public Sub HullOfListWithLeftmostPointLast()
        Dim l = Puntos(10, 0, 10, 10, 4, 6, 6, 3, 0, 0)
        Assert.Equal(60.0, Envolvente(Function() funTopoPlus.ConvexHull(l, False)).Area, 3)
    End Sub

    ' A polygon of two parts, a square and a triangle beside it, each ring closed on its first
    ' point: the hull (0,0) (30,0) (25,5) (10,10) (0,10) has an area of 225.
    <Fact>
    Public Sub HullOfTwoPartPolygon()
        Dim poli = funShapes.creaPoligono(1, Puntos(0, 0, 10, 0, 10, 10, 0, 10))
        Dim parte = funShapes.creaParte(2, Puntos(20, 0, 30, 0, 25, 5), funCapas.TipoFormas.Poligonos)
        parte.calculos()
        poli.Add(parte, 1)
        Assert.Equal(225.0, Envolvente(Function() funTopoPlus.ConvexHull(poli, False)).Area, 3)
    End Sub

    ' A polygon whose inner corner (5,5) lies in line with the start (0,0) and the corner
    ' (10,10): the hull is the triangle (0,0) (10,10) (10,0), of area 50.
    <Fact>
    Public Sub HullPassesOverPointInLineWithStart()
        Dim poli = funShapes.creaPoligono(1, Puntos(0, 0, 10, 10, 10, 0, 5, 5))
        Assert.Equal(50.0, Envolvente(Function() funTopoPlus.ConvexHull(poli, False)).Area, 3)
    End Sub

    ' The centroid of the rectangle from (-20,-30) to (-16,-20) is its middle, (-18,-25).
    <Fact>
    Public Sub CentroidOfPolygonAtNegativeCoordinates()
        Dim poli = funShapes.creaPoligono(1, Puntos(-20, -30, -20, -20, -16, -20, -16, -30))
        Assert.Equal(New PointF(-18, -25), funTopoPlus.buscaCentroide(poli.Item(0)))
    End Sub
End Class
