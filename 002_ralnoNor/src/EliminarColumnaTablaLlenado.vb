''' <summary>
''' Collects the names of columns chosen for removal. Each confirmed click on Button1 appends the
''' ComboBox selection to nombrescol, including duplicates. With nothing selected, the failing
''' ToString is caught and reported. Button2 only hides the form so the caller can read the list,
''' while Button3 sets the list to Nothing before disposing the form.
''' </summary>
Public Class EliminarColumnaTablaLlenado

    Public nombrescol As New ArrayList

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim opcion As Windows.Forms.DialogResult = MessageBox.Show("¿Está seguro que desea eliminar esta columna?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If opcion = Windows.Forms.DialogResult.Yes Then
                nombrescol.Add(ComboBox1.SelectedItem.ToString)
            End If
        Catch ex As Exception
            MessageBox.Show("No se ha agregado el elemento seleccionado.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Hide()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        nombrescol = Nothing
        Me.Dispose()
    End Sub
End Class
