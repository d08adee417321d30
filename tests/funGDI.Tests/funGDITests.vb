Imports System.Drawing.Drawing2D

' System.Drawing under Mono (libgdiplus) is not safe across threads: test classes run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class funGDITests
    ''' <summary>
    ''' Returns a 60 by 60 white bitmap and hands back through G the Graphics drawing on it; the
    ''' caller owns G and disposes it before reading pixels.
    ''' </summary>
    Private Shared Function Lienzo(ByRef G As Graphics) As Bitmap
        Dim bmp As New Bitmap(60, 60)
        G = Graphics.FromImage(bmp)
        G.Clear(Color.White)
        Return bmp
    End Function

    ''' <summary>
    ''' Any channel above 250 counts as white, so pixels a shade off pure white still pass.
    ''' </summary>
    Private Shared Function EsBlanco(c As Color) As Boolean
        Return c.R > 250 AndAlso c.G > 250 AndAlso c.B > 250
    End Function

    <Fact>
    Sub AjustaArea_EncajaProporciones()
        ' 100 x 200 into 300 x 300: height 300, width 150, centred at 75.
        Dim r = ajustaAreaLienzo(New RectangleF(0, 0, 100, 200), New RectangleF(0, 0, 300, 300))
        ' The scale is the smaller of 300/100 = 3 and 300/200 = 1.5, so 100 by 200 becomes 150 by
        ' 300, and (300 - 150) / 2 = 75 centres it.
        Assert.Equal(New RectangleF(75, 0, 150, 300), r)
    End Sub

    <Fact>
    Sub Color2RGB_IdaYVuelta()
        Dim n = color2RGB(Color.FromArgb(10, 20, 30))
        ' Red sits in the low byte and blue in the high one: 10 + 20 * 256 + 30 * 65536 = 1971210.
        Assert.Equal(30 * 65536 + 20 * 256 + 10, n)
        Dim r, g, b As Integer
        ' The overload with three ByRef integers unpacks the same number back into its channels.
        color2RGB(n, r, g, b)
        Assert.Equal({10, 20, 30}, {r, g, b})
    End Sub

    <Fact>
    Sub Grayscale_IgualaCanales()
        Dim bmp As New Bitmap(4, 4)
        Using G = Graphics.FromImage(bmp) : G.Clear(Color.Red) : End Using
        Assert.True(grayscale(bmp))
        Dim c = bmp.GetPixel(2, 2)
        ' Pure red must become a grey whose three channels are equal and lie strictly between
        ' black and white.
        Assert.True(c.R = c.G AndAlso c.G = c.B AndAlso c.R > 0 AndAlso c.R < 255)
    End Sub

    ' The negative takes each channel c to 255 - c: white turns black.
    <Fact>
    Sub Negative_InvierteCanales()
        Dim bmp As New Bitmap(2, 1)
        bmp.SetPixel(0, 0, Color.FromArgb(10, 100, 200))
        bmp.SetPixel(1, 0, Color.White)
        Assert.True(negative(bmp))
        ' 255 - 10 = 245, 255 - 100 = 155, 255 - 200 = 55.
        Assert.Equal(Color.FromArgb(245, 155, 55).ToArgb, bmp.GetPixel(0, 0).ToArgb)
        Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(1, 0).ToArgb)
    End Sub

    <Fact>
    Sub PintaPunto_SimboloRellenaYCodigos()
        Dim G As Graphics = Nothing
        Dim bmp = Lienzo(G)
        Dim oSim As New clsSimbolo(1) With {.nStyle = 1, .nSize = 10}
        ' Symbol style 1 at size 10 is drawn with the blue brush and no pen, so its centre (15,15)
        ' comes out blue.
        pintaPunto(G, 15, 15, Nothing, Brushes.Blue, oSim, 0)
        ' Code 101 fills an ellipse; 106 is an open arc, so its centre stays blank.
        pintaPunto(G, 45, 15, Pens.Black, Brushes.Blue, 101, 20.0F, 10.0F)
        pintaPunto(G, 15, 45, Pens.Black, Brushes.Blue, 106, 20.0F, 20.0F)
        G.Dispose()
        Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(15, 15).ToArgb)
        Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(45, 15).ToArgb)
        ' (45,24) lies nine pixels below the ellipse's centre, beyond its height of 10, so it
        ' stays white.
        Assert.True(EsBlanco(bmp.GetPixel(45, 24)))
        Assert.True(EsBlanco(bmp.GetPixel(15, 45)))
        ' (15,55) is ten pixels below the arc's centre at (15,45), where its outline is expected,
        ' so it must not be white.
        Assert.False(EsBlanco(bmp.GetPixel(15, 55)))
    End Sub

    <Fact>
    Sub PintaImagen_Estira()
        Dim G As Graphics = Nothing
        Dim bmp = Lienzo(G)
        Dim roja As New Bitmap(2, 2)
        Using g2 = Graphics.FromImage(roja) : g2.Clear(Color.Red) : End Using
        ' The 2 by 2 red image is drawn into the area from (10,10); (25,25) lies inside that area
        ' and must be red, and (50,50) lies beyond it.
        pintaImagen(G, roja, 10, 10, 30, 30)
        G.Dispose()
        Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(25, 25).ToArgb)
        Assert.True(EsBlanco(bmp.GetPixel(50, 50)))
    End Sub

    <Fact>
    Sub AjustaTexto_RellenaConEspacios()
        Dim f As New Font("Arial", 9)
        ' A short string is padded with leading spaces up to the width of 15; ajustaCentroTexto
        ' pads on both sides; a string already wider, 40 W's, comes back unchanged.
        Dim s = ajustaAnchoTexto(f, "12", 15)
        Assert.True(s.Length > 2 AndAlso s.EndsWith("12") AndAlso s.Trim = "12")
        Dim c = ajustaCentroTexto(f, "ab", 15)
        Assert.True(c.StartsWith(" ") AndAlso c.EndsWith(" ") AndAlso c.Trim = "ab")
        Dim largo = New String("W"c, 40)
        Assert.Equal(largo, ajustaAnchoTexto(f, largo, 15))
    End Sub

    <Fact>
    Sub TextoSobreCamino_EscribeJuntoAlCamino()
        Dim G As Graphics = Nothing
        Dim bmp = Lienzo(G)
        Dim oPath As New GraphicsPath
        oPath.AddLine(0, 30, 60, 30)
        Dim t As New clsTextOnPath With {.Text = "", .Font = New Font("Arial", 14, FontStyle.Bold),
                                         .FillColor = Color.Black, .PathData = oPath.PathData}
        ' Empty text draws nothing, and the line y = 30 is checked right then, before the same
        ' object draws "MMM" over it.
        t.TextOnPathBitmap(G)
        Dim bVacio = Enumerable.Range(0, 60).All(Function(x) EsBlanco(bmp.GetPixel(x, 30)))
        t.Text = "MMM"
        t.TextOnPathBitmap(G)
        G.Dispose()
        Assert.True(bVacio)
        Assert.Contains(Enumerable.Range(0, 60), Function(x) Not EsBlanco(bmp.GetPixel(x, 30)))
        ' (30,5) lies far above the path at y = 30, so the letters must be drawn near the path and
        ' not across the canvas.
        Assert.True(EsBlanco(bmp.GetPixel(30, 5)))
    End Sub

    <Fact>
    Sub PintaGrafico_GeneraImagenYAreaMinima()
        Dim oGraf As New clsPintaGrafico(1, "g")
        oGraf.Lienzo.Size = New Size(40, 30)
        ' generaImagen gives a 100 by 100 image whatever the 40 by 30 size of Lienzo, and gives a
        ' new image rather than Lienzo.Image itself.
        Dim img = oGraf.generaImagen(False, 0)
        Assert.Equal(New Size(100, 100), img.Size)
        Assert.NotSame(oGraf.Lienzo.Image, img)
        oGraf.Lienzo.Size = New Size(3, 3)
        ' With Lienzo shrunk to 3 by 3, dibujarClase reports False.
        Assert.False(oGraf.dibujarClase(True, True, 1))
    End Sub

    <Fact>
    Sub Simbolo_CopiaLaTrama()
        Dim s As New clsSimbolo(2) With {.Trama = "a101012000200", .nSize = 5}
        ' clonaClase carries over both the pattern string and the size.
        Dim c = s.clonaClase
        Assert.Equal("a101012000200", c.Trama)
        Assert.Equal(5, c.nSize)
    End Sub

    <Fact>
    Sub Texto_CopiaConSuPropiaFuente()
        Dim t As New clsTexto(0, 0, "a", New Font("Arial", 9), Color.Red)
        Dim c = t.clonaClase
        ' Changing the clone's colour must leave the original red, so the clone holds values of
        ' its own.
        c.ColorFont = Color.Blue
        Assert.Equal(Color.Red.ToArgb, CType(t.ColorFont, Color).ToArgb)
    End Sub
End Class
