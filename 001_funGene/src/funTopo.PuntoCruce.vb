Imports System.Drawing

Partial Public Module funTopo

    ''' <summary>
    ''' A plane point with single-precision coordinates; it widens to PointF for drawing.
    ''' </summary>
    Public Class clsPunto
        Public X As Single
        Public Y As Single

        Public Sub New(ByVal _x As Single, ByVal _y As Single)
            X = _x
            Y = _y
        End Sub

        Public Shared Widening Operator CType(ByVal p As clsPunto) As PointF
            Return New PointF(p.X, p.Y)
        End Operator
    End Class

    ''' <summary>
    ''' Points where the segment (x1, y1)-(x2, y2) crosses the border of rect, as clsPunto, nearest
    ''' to (x1, y1) first. A corner counts once. No crossing gives an empty list.
    ''' </summary>
    Public Function puntoCruce(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal rect As RectangleF) As ArrayList
        Dim lista As New ArrayList
        Dim dx As Single = x2 - x1, dy As Single = y2 - y1
        Dim aT As New List(Of Single)
        ' Each side is a line x = const or y = const; t is the place along the segment (0 to 1).
        If dx <> 0 Then
            For Each xx As Single In {rect.Left, rect.Right}
                Dim t As Single = (xx - x1) / dx
                Dim yy As Single = y1 + t * dy
                If t >= 0 AndAlso t <= 1 AndAlso yy >= rect.Top AndAlso yy <= rect.Bottom Then aT.Add(t)
            Next
        End If
        If dy <> 0 Then
            For Each yy As Single In {rect.Top, rect.Bottom}
                Dim t As Single = (yy - y1) / dy
                Dim xx As Single = x1 + t * dx
                If t >= 0 AndAlso t <= 1 AndAlso xx >= rect.Left AndAlso xx <= rect.Right Then aT.Add(t)
            Next
        End If
        aT.Sort()
        Dim tAnt As Single = -1
        For Each t As Single In aT
            If t <> tAnt Then lista.Add(New clsPunto(x1 + t * dx, y1 + t * dy))
            tAnt = t
        Next
        Return lista
    End Function
End Module
