' Cruce de recuadros que usan las funciones de topología de brimeTec.
Partial Public Module funTopo

    ''' <summary>
    ''' True cuando los dos recuadros se tocan o se solapan (un borde común cuenta).
    ''' </summary>
    Public Function interSect(ByVal rect1 As clsGeoRectangulo, ByVal rect2 As clsGeoRectangulo) As Boolean
        Return Not (rect1.xMax < rect2.xMin OrElse rect1.xMin > rect2.xMax OrElse
                    rect1.yMax < rect2.yMin OrElse rect1.yMin > rect2.yMax)
    End Function

End Module
