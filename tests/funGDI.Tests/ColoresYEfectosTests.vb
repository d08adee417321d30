Public Class ColoresYEfectosTests
    <Fact>
    Sub CMYK_IdaYVuelta()
        Dim oCMYK As CMYK = RGB_to_CMYK(Color.FromArgb(200, 100, 50))
        Assert.Equal({0, 0.5, 0.75, 0.2157}, {oCMYK.C, oCMYK.M, oCMYK.Y, oCMYK.K}.Select(Function(v) Math.Round(v, 4)))
        Assert.Equal(Color.FromArgb(200, 100, 50).ToArgb, CMYK_to_RGB(oCMYK).ToArgb)
    End Sub

    ' Half transparency halves the alpha of every pixel, opaque or not.
    <Fact>
    Sub Transparencia_ReduceAlfa()
        Dim bmp As New Bitmap(2, 1)
        bmp.SetPixel(0, 0, Color.FromArgb(255, 200, 0, 0))
        bmp.SetPixel(1, 0, Color.FromArgb(200, 0, 0, 200))
        Assert.True(transparencia(bmp, 50))
        Assert.InRange(CInt(bmp.GetPixel(0, 0).A), 126, 129)
        Assert.InRange(CInt(bmp.GetPixel(1, 0).A), 99, 101)
    End Sub

    ' A white pixel (sum 765) saturates to white and the rest of the image is processed.
    <Fact>
    Sub KeepBrightness_PixelBlanco()
        Dim bmp As New Bitmap(2, 1)
        bmp.SetPixel(0, 0, Color.White)
        bmp.SetPixel(1, 0, Color.FromArgb(60, 30, 10))
        Assert.True(KeepBrightness(bmp, "Red"))
        Assert.Equal(Color.White.ToArgb, bmp.GetPixel(0, 0).ToArgb)
        Assert.Equal(Color.FromArgb(100, 0, 0).ToArgb, bmp.GetPixel(1, 0).ToArgb)
    End Sub
End Class
