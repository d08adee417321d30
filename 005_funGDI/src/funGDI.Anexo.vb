Imports System.Drawing.Drawing2D

Partial Public Module funGDI

    ''' <summary>Kind of a clsSimbolo, stored in its Tipo.</summary>
    Public Enum TipoSimbolo
        Punto = 0
        Linea = 1
        Poligono = 2
        Trama = 3
    End Enum

    ''' <summary>How recuadraEleLeye frames a legend element (its nComo).</summary>
    Public Enum EstiloLeyenda As Byte
        Borrar = 0
        Resaltar = 1
    End Enum

    ''' <summary>Draws the image stretched into the given rectangle.</summary>
    Sub pintaImagen(ByVal G As Graphics, ByVal laImagen As Image, ByVal nLeft As Single, ByVal nTop As Single, ByVal nWidth As Single, ByVal nHeight As Single)
        G.DrawImage(laImagen, nLeft, nTop, nWidth, nHeight)
    End Sub

    ''' <summary>
    ''' Draws point symbol nTipo (101-120, the pattern symbols) nAncho wide and nAlto high,
    ''' centred on (nX1, nY1). Closed shapes are filled with miBrocha when given; the outline is
    ''' drawn with miLapiz when given. Unknown codes draw an ellipse.
    ''' 101 ellipse, 102 and 113 rectangle, 106 nail (lower half arc), 107 fossil shell,
    ''' 108 triangle, 110 rhombus, 111 "+", 112 "Λ", 114 pebble circle, 115 spider (eight rays),
    ''' 116 "V", 117 "x", 118 pebble leaning oval, 119 pebble pentagon, 120 hexagon.
    ''' </summary>
    Sub pintaPunto(ByRef g As Graphics, ByVal nX1 As Double, ByVal nY1 As Double, ByVal miLapiz As Pen, ByVal miBrocha As Brush, ByVal nTipo As Integer, ByVal nAncho As Single, ByVal nAlto As Single)
        Dim x As Single = CSng(nX1), y As Single = CSng(nY1)
        Dim w As Single = nAncho / 2, h As Single = nAlto / 2
        Dim GP As New GraphicsPath
        Dim bCerrada As Boolean = True
        Select Case nTipo
            Case 102, 113
                GP.AddRectangle(New RectangleF(x - w, y - h, nAncho, nAlto))
            Case 106
                GP.AddArc(x - w, y - h, nAncho, nAlto, 0, 180) : bCerrada = False
            Case 107
                GP.AddArc(x - w, y - h, nAncho, nAlto * 2, 180, 180)
                GP.CloseFigure()
                GP.StartFigure()
                GP.AddLine(x, y + h, x, y - h)
            Case 108
                GP.AddPolygon({New PointF(x - w, y + h), New PointF(x + w, y + h), New PointF(x, y - h)})
            Case 110
                GP.AddPolygon({New PointF(x - w, y), New PointF(x, y - h), New PointF(x + w, y), New PointF(x, y + h)})
            Case 111
                GP.AddLine(x - w, y, x + w, y) : GP.StartFigure() : GP.AddLine(x, y - h, x, y + h) : bCerrada = False
            Case 112
                GP.AddLines({New PointF(x - w, y + h), New PointF(x, y - h), New PointF(x + w, y + h)}) : bCerrada = False
            Case 115
                For i As Integer = 0 To 3
                    Dim nAng As Double = i * Math.PI / 4
                    GP.StartFigure()
                    GP.AddLine(CSng(x - w * Math.Cos(nAng)), CSng(y - h * Math.Sin(nAng)), CSng(x + w * Math.Cos(nAng)), CSng(y + h * Math.Sin(nAng)))
                Next
                bCerrada = False
            Case 116
                GP.AddLines({New PointF(x - w, y - h), New PointF(x, y + h), New PointF(x + w, y - h)}) : bCerrada = False
            Case 117
                GP.AddLine(x - w, y - h, x + w, y + h) : GP.StartFigure() : GP.AddLine(x - w, y + h, x + w, y - h) : bCerrada = False
            Case 118
                GP.AddEllipse(x - w, y - h / 2, nAncho, nAlto / 2)
                Using oGiro As New Matrix
                    oGiro.RotateAt(-45, New PointF(x, y))
                    GP.Transform(oGiro)
                End Using
            Case 119
                GP.AddPolygon({New PointF(x - w, y), New PointF(x - w / 3, y - h), New PointF(x + w, y - h / 2),
                               New PointF(x + w * 2 / 3, y + h), New PointF(x - w / 2, y + h * 2 / 3)})
            Case 120
                GP.AddPolygon({New PointF(x - w, y), New PointF(x - w / 2, y - h), New PointF(x + w / 2, y - h),
                               New PointF(x + w, y), New PointF(x + w / 2, y + h), New PointF(x - w / 2, y + h)})
            Case Else ' 101, 114
                GP.AddEllipse(x - w, y - h, nAncho, nAlto)
        End Select
        If bCerrada AndAlso miBrocha IsNot Nothing Then g.FillPath(miBrocha, GP)
        If miLapiz IsNot Nothing Then g.DrawPath(miLapiz, GP)
        GP.Dispose()
    End Sub

    ''' <summary>
    ''' Pads sTexto with spaces on the left until, written in laFuente, it is as wide as nAncho
    ''' digits, so numbers in a column line up on the right. Longer texts are returned as they are.
    ''' </summary>
    Function ajustaAnchoTexto(ByVal laFuente As Font, ByVal sTexto As String, ByVal nAncho As Integer) As String
        Return rellenaTexto(laFuente, sTexto, nAncho, False)
    End Function

    ''' <summary>
    ''' Pads sTexto with spaces on both sides until, written in laFuente, it is as wide as nAncho
    ''' digits, so it stands centred in the column. Longer texts are returned as they are.
    ''' </summary>
    Function ajustaCentroTexto(ByVal laFuente As Font, ByVal sTexto As String, ByVal nAncho As Integer) As String
        Return rellenaTexto(laFuente, sTexto, nAncho, True)
    End Function

    Private Function rellenaTexto(ByVal laFuente As Font, ByVal sTexto As String, ByVal nAncho As Integer, ByVal bCentrado As Boolean) As String
        Using bmp As New Bitmap(1, 1), G As Graphics = Graphics.FromImage(bmp),
              oFormato As StringFormat = CType(StringFormat.GenericTypographic.Clone, StringFormat)
            oFormato.FormatFlags = oFormato.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
            Dim nObjetivo As Single = nAncho * G.MeasureString("0", laFuente, PointF.Empty, oFormato).Width
            Dim nEspacio As Single = G.MeasureString(" ", laFuente, PointF.Empty, oFormato).Width
            Dim nFalta As Single = nObjetivo - G.MeasureString(sTexto, laFuente, PointF.Empty, oFormato).Width
            If nFalta <= 0 OrElse nEspacio <= 0 Then Return sTexto
            Dim nHuecos As Integer = CInt(Math.Round(nFalta / nEspacio))
            If bCentrado Then
                Return Space(nHuecos \ 2) & sTexto & Space(nHuecos - nHuecos \ 2)
            End If
            Return Space(nHuecos) & sTexto
        End Using
    End Function

End Module
