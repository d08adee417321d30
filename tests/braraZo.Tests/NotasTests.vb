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
End Class
