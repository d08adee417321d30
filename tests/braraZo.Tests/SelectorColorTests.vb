Imports braraZo

Public Class SelectorColorTests
    ' Laying out the swatches leaves the picker where it was placed.
    <Fact>
    Public Sub SelectorSeQuedaDondeSeAbre()
        Using f As New frmColorPicker({Color.Red}) With {.ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual, .Location = New Point(300, 200)}
            f.Show() : Application.DoEvents()
            Assert.Equal(New Point(300, 200), f.Location)
            f.Close()
        End Using
    End Sub
End Class
