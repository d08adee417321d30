Imports System.Drawing.Drawing2D

''' <summary>
''' Writes Text along the path held in PathData, letter by letter, each letter turned to the
''' direction of the path where it stands. Letters that would fall past the end of the path are
''' not drawn.
''' </summary>
Public Class clsTextOnPath
    ''' <summary>Where the text stands along the path.</summary>
    Public Enum PathAlign
        Left
        Center
        Right
    End Enum
    ''' <summary>Where the letters stand across the path: above it, centred on it or below it.</summary>
    Public Enum TextPosition
        OverPath
        CenterPath
        UnderPath
    End Enum

    Public Property Text As String = ""
    Public Property Font As Font = New Font("Arial", 10)
    Public Property FillColor As Color = Color.Black
    Public Property BorderColor As Color = Color.Black
    Public Property ShowPath As Boolean
    Public Property PathAlineacion As PathAlign = PathAlign.Center
    ''' <summary>Advance of each letter as a percentage of its width: 100 sets them side by side.</summary>
    Public Property LetterSpacePercentage As Integer = 100
    Public Property TextPathPosition As TextPosition = TextPosition.CenterPath
    Public Property PathData As PathData

    ''' <summary>Draws the text (and the path when ShowPath) on g.</summary>
    Public Sub TextOnPathBitmap(ByVal g As Graphics)
        If PathData Is Nothing OrElse PathData.Points Is Nothing OrElse PathData.Points.Length < 2 Then Exit Sub
        Dim oPath As New GraphicsPath(PathData.Points, PathData.Types)
        If ShowPath Then
            Using oLapiz As New Pen(BorderColor)
                g.DrawPath(oLapiz, oPath)
            End Using
        End If
        If String.IsNullOrEmpty(Text) Then oPath.Dispose() : Exit Sub

        ' The curve becomes straight pieces; aLargo(i) is the length walked up to point i.
        oPath.Flatten()
        Dim aPuntos() As PointF = oPath.PathPoints
        oPath.Dispose()
        Dim aLargo(aPuntos.Length - 1) As Single
        For i As Integer = 1 To aPuntos.Length - 1
            aLargo(i) = aLargo(i - 1) + CSng(Math.Sqrt((aPuntos(i).X - aPuntos(i - 1).X) ^ 2 + (aPuntos(i).Y - aPuntos(i - 1).Y) ^ 2))
        Next
        Dim nLargoPath As Single = aLargo(aLargo.Length - 1)

        Dim oFormato As StringFormat = CType(StringFormat.GenericTypographic.Clone, StringFormat)
        oFormato.FormatFlags = oFormato.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
        Dim nEm As Single = g.DpiY * Font.SizeInPoints / 72
        Dim nAltoLetra As Single = Font.GetHeight(g)
        Dim aAncho(Text.Length - 1) As Single
        Dim nLargoTexto As Single = 0
        For i As Integer = 0 To Text.Length - 1
            aAncho(i) = g.MeasureString(Text.Substring(i, 1), Font, PointF.Empty, oFormato).Width
            nLargoTexto += aAncho(i) * LetterSpacePercentage / 100
        Next

        Dim nPosicion As Single
        Select Case PathAlineacion
            Case PathAlign.Left : nPosicion = 0
            Case PathAlign.Right : nPosicion = nLargoPath - nLargoTexto
            Case Else : nPosicion = (nLargoPath - nLargoTexto) / 2
        End Select
        Dim nDesplaza As Single
        Select Case TextPathPosition
            Case TextPosition.OverPath : nDesplaza = -nAltoLetra
            Case TextPosition.UnderPath : nDesplaza = 0
            Case Else : nDesplaza = -nAltoLetra / 2
        End Select

        Dim oEstado As GraphicsState = g.Save()
        Dim oBase As Matrix = g.Transform
        Using oRelleno As New SolidBrush(FillColor), oBorde As New Pen(BorderColor)
            Dim nTramo As Integer = 1
            For i As Integer = 0 To Text.Length - 1
                ' Each letter is placed by its middle point on the path.
                Dim nMedio As Single = nPosicion + aAncho(i) / 2
                nPosicion += aAncho(i) * LetterSpacePercentage / 100
                If nMedio < 0 Then Continue For
                If nMedio > nLargoPath Then Exit For
                Do While nTramo < aLargo.Length - 1 AndAlso aLargo(nTramo) < nMedio
                    nTramo += 1
                Loop
                Dim p0 As PointF = aPuntos(nTramo - 1), p1 As PointF = aPuntos(nTramo)
                Dim nPieza As Single = aLargo(nTramo) - aLargo(nTramo - 1)
                Dim f As Single = If(nPieza > 0, (nMedio - aLargo(nTramo - 1)) / nPieza, 0)
                Dim nAngulo As Single = CSng(Math.Atan2(p1.Y - p0.Y, p1.X - p0.X) * 180 / Math.PI)
                g.Transform = oBase
                g.TranslateTransform(p0.X + (p1.X - p0.X) * f, p0.Y + (p1.Y - p0.Y) * f)
                g.RotateTransform(nAngulo)
                Using oLetra As New GraphicsPath
                    oLetra.AddString(Text.Substring(i, 1), Font.FontFamily, CInt(Font.Style), nEm, New PointF(-aAncho(i) / 2, nDesplaza), oFormato)
                    g.FillPath(oRelleno, oLetra)
                    g.DrawPath(oBorde, oLetra)
                End Using
            Next
        End Using
        g.Restore(oEstado)
        oBase.Dispose()
        oFormato.Dispose()
    End Sub
End Class
