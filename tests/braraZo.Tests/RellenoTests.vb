Imports braraZo

' WinForms and System.Drawing under Mono are not safe across threads: test classes run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class RellenoTests
    ' Forms and panels fill their background with the colours their designers set.
    <Fact>
    Public Sub FormularioSePintaConSuColor()
        Using f As New ctlFormRelleno With {.Gradiente = funGDI.funRelleno.tipoGradiente.Ninguno, .BackColor1 = Color.Red,
                                            .ClientSize = New Size(40, 30), .ShowInTaskbar = False}
            Using bmp As New Bitmap(f.Width, f.Height)
                f.DrawToBitmap(bmp, New Rectangle(0, 0, f.Width, f.Height))
                Dim c As Color = bmp.GetPixel(f.Width \ 2, f.Height \ 2)
                Assert.Equal(Color.Red.ToArgb, c.ToArgb)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PanelDegradadoVaDeUnColorAlOtro()
        Using p As New ctlPanelRelleno With {.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical,
                                             .BackColor1 = Color.White, .BackColor2 = Color.Black, .Size = New Size(20, 100)}
            Using bmp As New Bitmap(20, 100)
                p.DrawToBitmap(bmp, New Rectangle(0, 0, 20, 100))
                Assert.True(bmp.GetPixel(10, 2).R > 200)
                Assert.True(bmp.GetPixel(10, 97).R < 55)
            End Using
        End Using
    End Sub
End Class
