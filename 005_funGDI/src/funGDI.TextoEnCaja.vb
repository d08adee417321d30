' A text wrapped to a width: the number of lines it takes, and clsTexto written in such a box.
Partial Public Module funGDI
    ''' <summary>Lines that sTexto fills when written with miFuente in a box nAncho wide (at least 1).</summary>
    Function cuantasLineasTexto(ByVal draw As System.Drawing.Graphics, ByVal sTexto As String, ByVal nAncho As Single, ByVal miFuente As System.Drawing.Font) As Integer
        Dim nCaracteres, nLineas As Integer
        draw.MeasureString(sTexto, miFuente, New System.Drawing.SizeF(Math.Max(1, nAncho), Single.MaxValue),
                           System.Drawing.StringFormat.GenericDefault, nCaracteres, nLineas)
        Return Math.Max(1, nLineas)
    End Function
End Module

Partial Public Class clsTexto
    ''' <summary>
    ''' Writes the text wrapped in a box nAncho wide whose top left corner is (_XX, _YY), and
    ''' returns the box the text takes.
    ''' </summary>
    Public Function escribeMe(ByRef draw As Graphics, ByVal _XX As Single, ByVal _YY As Single, ByVal nAncho As Integer) As RectangleF
        Dim miFont As Font = Me.Font
        Dim nAlto As Single = draw.MeasureString(Me.Texto, miFont, Math.Max(1, nAncho)).Height
        Dim cuadro As New RectangleF(_XX, _YY, Math.Max(1, nAncho), nAlto)
        If Me.Visible Then
            Using miBrocha As New SolidBrush(Me.ColorFont)
                draw.DrawString(Me.Texto, miFont, miBrocha, cuadro)
            End Using
        End If
        Return cuadro
    End Function
End Class
