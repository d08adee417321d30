''' <summary>A point picked on an XY series while the series is edited.</summary>
Public Class clsPuntoXY
End Class
