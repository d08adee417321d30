Imports braraZo

Public Class DataGridTextBoxColumnTests
    ' Ctrl+C in a cell's empty edit box copies nothing and raises no error.
    <Fact>
    Public Sub CopiarConLaCeldaVaciaNoFalla()
        Using g As New ctlDataGrid
            Dim ts As New ctlDataGridTableStyle(g, "t")
            Dim col As New ctlDataGridTextBoxColumn(ts, "a")
            col.TextBox.Text = ""
            Dim alPulsar = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            alPulsar.Invoke(col.TextBox, {New KeyEventArgs(Keys.Control Or Keys.C)})
        End Using
    End Sub
End Class
