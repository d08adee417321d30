Imports System.Drawing

Partial Public Module funGDI

    ''' <summary>
    ''' Línea por los puntos con flechas: bConFlecha y bFlechaFin apuntan al último punto,
    ''' bFlechaIni al primero. Las flechas crecen con nGrosor.
    ''' </summary>
    Sub pintaLinea(ByRef g As Graphics, ByVal scnPts() As PointF, ByVal miLapiz As Pen, ByVal bConFlecha As Boolean, ByVal bFlechaIni As Boolean, ByVal bFlechaFin As Boolean, ByVal nGrosor As Single)
        If scnPts.Length < 2 Then Exit Sub
        g.DrawLines(miLapiz, scnPts)
        Dim nTam As Integer = 8 + CInt(nGrosor)
        Dim n As Integer = scnPts.Length - 1
        If bConFlecha OrElse bFlechaFin Then pintaFlecha(g, miLapiz, scnPts(n - 1), scnPts(n), nTam)
        If bFlechaIni Then pintaFlecha(g, miLapiz, scnPts(1), scnPts(0), nTam)
    End Sub

    Sub pintaLinea(ByRef draw As System.Drawing.Graphics, ByVal nX1 As Single, ByVal nY1 As Single, ByVal nX2 As Single, ByVal nY2 As Single, ByVal miLapiz As System.Drawing.Pen)
        draw.DrawLine(miLapiz, nX1, nY1, nX2, nY2)
    End Sub

End Module
