Imports braraZo
Imports funGene

Public Class DialogosAceptanTests
    ' Presses the named button from a timer once the dialog is up, as the user would.
    Private Shared Function PulsaEnDialogo(f As Form, sBoton As String) As DialogResult
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               CType(f.Controls.Find(sBoton, True)(0), Button).PerformClick()
                           End Sub
        t.Start()
        Dim r As DialogResult = f.ShowDialog()
        t.Dispose()
        Return r
    End Function

    ' Under Mono, setting DialogResult raises FormClosing at once: Accept must allow the close first.
    <Fact>
    Public Sub AceptarDevuelveOK()
        Using f As New frmColorPicker({Color.Red}) With {.ShowInTaskbar = False}
            Assert.Equal(DialogResult.OK, PulsaEnDialogo(f, "BAceptar_1"))
        End Using
        Dim oArchi As New clsArchivo(IO.Path.Combine(IO.Path.GetTempPath(), "braraZoNoEsta.txt"))
        Using f As New frmArchivo(oArchi, False, 1) With {.ShowInTaskbar = False}
            Assert.Equal(DialogResult.OK, PulsaEnDialogo(f, "BAceptar_1"))
        End Using
        Using f As New frmNombre("t", "r", "abc") With {.ShowInTaskbar = False}
            Assert.Equal(DialogResult.OK, PulsaEnDialogo(f, "BAceptar_1"))
        End Using
    End Sub
End Class
