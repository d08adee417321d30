''' <summary>
''' Plane geometry on x-y points: distances, polygon area and length, circles as polygons.
''' </summary>
Public Module funTopo

    ''' <summary>
    ''' Euclidean distance between (x1, y1) and (x2, y2).
    ''' </summary>
    Public Function distPuntoPunto(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim dx As Double = x2 - x1
        Dim dy As Double = y2 - y1
        Return Math.Sqrt(dx * dx + dy * dy)
    End Function

    Public Function distPuntoPunto(ByVal p1 As PointF, ByVal p2 As PointF) As Double
        Return distPuntoPunto(p1.X, p1.Y, p2.X, p2.Y)
    End Function

    ''' <summary>
    ''' Signed area of the polygon through the points in order (shoelace formula), closing back
    ''' to the first point. Positive when the vertices run anticlockwise (x to the right, y up),
    ''' negative when clockwise; a repeated closing point adds nothing. Fewer than three points
    ''' give 0. The list holds PointF (or Point) values.
    ''' </summary>
    Public Function calculaArea(ByVal misPuntos As IList) As Double
        If misPuntos Is Nothing OrElse misPuntos.Count < 3 Then Return 0
        Dim nSuma As Double = 0
        Dim pAnt As PointF = aPuntoF(misPuntos(misPuntos.Count - 1))
        For Each o As Object In misPuntos
            Dim p As PointF = aPuntoF(o)
            nSuma += CDbl(pAnt.X) * CDbl(p.Y) - CDbl(p.X) * CDbl(pAnt.Y)
            pAnt = p
        Next
        Return nSuma / 2.0
    End Function

    ''' <summary>
    ''' Length of the path through the points in order. A ring is measured whole when it repeats
    ''' its first point at the end, as clsShapePart closes its polygons.
    ''' </summary>
    Public Function calculaPerimetro(ByVal misPuntos As IList) As Double
        If misPuntos Is Nothing OrElse misPuntos.Count < 2 Then Return 0
        Dim nSuma As Double = 0
        Dim pAnt As PointF = aPuntoF(misPuntos(0))
        For i As Integer = 1 To misPuntos.Count - 1
            Dim p As PointF = aPuntoF(misPuntos(i))
            nSuma += distPuntoPunto(pAnt, p)
            pAnt = p
        Next
        Return nSuma
    End Function

    Private Function aPuntoF(ByVal o As Object) As PointF
        If TypeOf o Is PointF Then Return DirectCast(o, PointF)
        If TypeOf o Is Point Then
            Dim p As Point = DirectCast(o, Point)
            Return New PointF(p.X, p.Y)
        End If
        Return CType(o, PointF)
    End Function

    ''' <summary>
    ''' A circle of radius nRadio around pCentro as a polygon of nLados vertices (at least 3),
    ''' starting at angle 0 (east of the centre) and running anticlockwise. The first point is not
    ''' repeated at the end.
    ''' </summary>
    Public Function PoligonoCircunferencia(ByVal pCentro As PointF, ByVal nRadio As Double, Optional ByVal nLados As Integer = 360) As PointF()
        nLados = Math.Max(3, nLados)
        Dim ret(nLados - 1) As PointF
        For i As Integer = 0 To nLados - 1
            Dim nAng As Double = 2.0 * Math.PI * i / nLados
            ret(i) = New PointF(CSng(pCentro.X + nRadio * Math.Cos(nAng)), CSng(pCentro.Y + nRadio * Math.Sin(nAng)))
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Midpoint of the segment p1-p2.
    ''' </summary>
    Public Function puntoMedio(ByVal p1 As PointF, ByVal p2 As PointF) As PointF
        Return New PointF((p1.X + p2.X) / 2.0F, (p1.Y + p2.Y) / 2.0F)
    End Function

End Module
