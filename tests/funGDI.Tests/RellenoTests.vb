Public Class RellenoTests
    ' Path gradients follow their rectangle wherever it lies: the centre shows the first colour.
    <Fact>
    Sub DegradadosDesdeCentroSiguenAlRectangulo()
        For Each nTipo In {funRelleno.tipoGradiente.DesdeCentro, funRelleno.tipoGradiente.Diamante, funRelleno.tipoGradiente.Estrella}
            Using bmp As New Bitmap(100, 100), G As Graphics = Graphics.FromImage(bmp)
                G.Clear(Color.White)
                Dim r As New RectangleF(50, 50, 40, 40)
                G.FillRectangle(funRelleno.devuelveBrocha(r, nTipo, Color.Red, Color.Blue, False), r)
                Dim c As Color = bmp.GetPixel(70, 70)
                Assert.True(c.R > 200 AndAlso c.B < 55, nTipo.ToString & ": " & c.ToString)
            End Using
        Next
    End Sub

    ' The granite fill draws its marks (small grey crosses at this size), not the bare background.
    <Fact>
    Sub GranitosDibujaSuTrama()
        Using bmp As New Bitmap(80, 40), G As Graphics = Graphics.FromImage(bmp)
            Dim r As New RectangleF(0, 0, 80, 40)
            G.FillRectangle(funRelleno.devuelveBrocha(r, funRelleno.tipoGradiente.Granitos, Color.Black, Color.White, False), r)
            Dim nOscuros As Integer = 0
            For x = 0 To 79
                For y = 0 To 39
                    If bmp.GetPixel(x, y).R < 250 Then nOscuros += 1
                Next
            Next
            Assert.True(nOscuros > 0)
        End Using
    End Sub
End Class
