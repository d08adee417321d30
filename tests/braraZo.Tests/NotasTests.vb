Imports braraZo

Public Class NotasTests
    ' The notes window of the fits (funPibe's characteristic curve, SLUG's interpretation) stays one
    ' window from Show to Close: its handle is made once.
    <Fact>
    Public Sub LasNotasSeMuestranEnUnaSolaVentana()
        Dim ventanas As Integer
        Using oNotas As New frmNotas With {.Titulo = "Curva característica", .Texto = "A = 0,1"}
            AddHandler oNotas.HandleCreated, Sub() ventanas += 1
            oNotas.Show() : Application.DoEvents()
            oNotas.Close()
        End Using
        Assert.Equal(1, ventanas)
    End Sub

    ' Without a Ventana the notes windows keep their designed size.
    <Fact>
    Public Sub SinVentanaLasNotasGuardanSuTamano()
        For Each f As Form In {New frmNotas, New frmNotasPlus}
            Using f
                f.ShowInTaskbar = False
                f.Show() : Application.DoEvents()
                Assert.True(f.Width > 300 AndAlso f.Height > 200, f.Size.ToString)
                f.Close()
            End Using
        Next
    End Sub
End Class
