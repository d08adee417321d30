' The 16 basic colours, numbered 0-15 as the hatch codes store them, and a small sample
' picture of a symbol.
Partial Public Module funGDI
    Public aColoresBasicos() As String = {"Negro", "Azul", "Verde", "Cian", "Rojo", "Magenta", "Marrón", "Gris claro",
                                          "Gris oscuro", "Azul claro", "Verde claro", "Cian claro", "Rojo claro", "Magenta claro", "Amarillo", "Blanco"}

    Private aColoresQG() As Color = {Color.FromArgb(0, 0, 0), Color.FromArgb(0, 0, 170), Color.FromArgb(0, 170, 0), Color.FromArgb(0, 170, 170),
                                     Color.FromArgb(170, 0, 0), Color.FromArgb(170, 0, 170), Color.FromArgb(170, 85, 0), Color.FromArgb(170, 170, 170),
                                     Color.FromArgb(85, 85, 85), Color.FromArgb(85, 85, 255), Color.FromArgb(85, 255, 85), Color.FromArgb(85, 255, 255),
                                     Color.FromArgb(255, 85, 85), Color.FromArgb(255, 85, 255), Color.FromArgb(255, 255, 85), Color.FromArgb(255, 255, 255)}

    ''' <summary>Colour of a basic colour number; numbers outside 0-15 wrap around.</summary>
    Public Function colorFromQGColor(ByVal nColor As Integer) As Color
        Return aColoresQG(((nColor Mod 16) + 16) Mod 16)
    End Function

    ''' <summary>Number (0-15) of the basic colour nearest to elColor.</summary>
    Public Function colorToQGColor(ByVal elColor As Color) As Integer
        Dim nMejor As Integer = 0, nDist As Integer = Integer.MaxValue
        For i As Integer = 0 To aColoresQG.Length - 1
            Dim c As Color = aColoresQG(i)
            Dim d As Integer = (CInt(c.R) - elColor.R) ^ 2 + (CInt(c.G) - elColor.G) ^ 2 + (CInt(c.B) - elColor.B) ^ 2
            If d < nDist Then nDist = d : nMejor = i
        Next
        Return nMejor
    End Function

    ''' <summary>
    ''' A nAncho x nAlto picture on colorFondo with a box in the symbol's colour, nMargen pixels in
    ''' from each side (a sample for lists of colours or symbols).
    ''' </summary>
    Public Function creaImagen(ByVal elSimbolo As clsSimbolo, ByVal nAncho As Integer, ByVal nAlto As Integer, ByVal colorFondo As Color, ByVal nMargen As Integer) As Image
        Dim bmp As New Bitmap(nAncho, nAlto)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(colorFondo)
            Dim rc As New Rectangle(nMargen, nMargen, Math.Max(1, nAncho - 2 * nMargen), Math.Max(1, nAlto - 2 * nMargen))
            Using br As New SolidBrush(elSimbolo.ColorSimbolo.Color)
                g.FillRectangle(br, rc)
            End Using
            g.DrawRectangle(Pens.Black, rc)
        End Using
        Return bmp
    End Function
End Module
