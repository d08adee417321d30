' Members that 006_funHidro calls on funGene.
Partial Public Module funTopo
    ''' <summary>True when the point (x, y) lies inside the rectangle, borders included.</summary>
    Public Function interSect(ByVal x As Double, ByVal y As Double, ByVal elRectangulo As clsGeoRectangulo) As Boolean
        Return x >= elRectangulo.xMin AndAlso x <= elRectangulo.xMax AndAlso y >= elRectangulo.yMin AndAlso y <= elRectangulo.yMax
    End Function
End Module

Partial Public Module funCadenas
    ''' <summary>
    ''' Removes the characters that the Like operator reads as patterns ([ ] # ? *), so that a text
    ''' typed by the user can be searched literally inside "*...*".
    ''' </summary>
    Public Function quitaParaLike(ByVal sTexto As Object) As String
        Dim sCad As String = If(sTexto Is Nothing OrElse IsDBNull(sTexto), "", CStr(sTexto))
        For Each c As Char In "[]#?*"
            sCad = sCad.Replace(c, "")
        Next
        Return sCad
    End Function
End Module
