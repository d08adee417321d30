' Cruce de dos recuadros, y de un punto con un recuadro.
Partial Public Module funTopo

    ''' <summary>
    ''' True cuando los dos recuadros se tocan o se solapan (un borde común cuenta).
    ''' </summary>
    Public Function interSect(ByVal rect1 As clsGeoRectangulo, ByVal rect2 As clsGeoRectangulo) As Boolean
        Return Not (rect1.xMax < rect2.xMin OrElse rect1.xMin > rect2.xMax OrElse
                    rect1.yMax < rect2.yMin OrElse rect1.yMin > rect2.yMax)
    End Function

    ''' <summary>True when the point (x, y) lies inside the rectangle, borders included (puntoDentro).</summary>
    Public Function interSect(ByVal x As Double, ByVal y As Double, ByVal elRectangulo As clsGeoRectangulo) As Boolean
        Return puntoDentro(x, y, elRectangulo)
    End Function

End Module
