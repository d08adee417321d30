''' <summary>
''' Asks for a date interval. The caller presets both pickers; Aceptar returns OK with the
''' interval in fechaini and fechafin (the earlier date first), Cancelar returns Cancel.
''' </summary>
Public Class SeleccionaIntervaloFechas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Button1_Click assigns fechaini and fechafin, so after Cancel they keep whatever values
    ''' they held before the dialog was shown.
    ''' </summary>
    Public fechaini As Date
    Public fechafin As Date

    Friend WithEvents Label1 As New Label With {.Location = New Point(12, 15), .AutoSize = True, .Text = "Fecha inicial:"}
    Friend WithEvents Label2 As New Label With {.Location = New Point(12, 45), .AutoSize = True, .Text = "Fecha final:"}
    Friend WithEvents DateTimePicker1 As New DateTimePicker With {.Location = New Point(100, 12), .Size = New Size(170, 20)}
    Friend WithEvents DateTimePicker2 As New DateTimePicker With {.Location = New Point(100, 42), .Size = New Size(170, 20)}
    Friend WithEvents Button1 As New Button With {.Location = New Point(110, 80), .Size = New Size(75, 23), .Text = "Aceptar"}
    ''' <summary>
    ''' Button2 needs no click handler, because its DialogResult property alone closes the modal
    ''' form with Cancel.
    ''' </summary>
    Friend WithEvents Button2 As New Button With {.Location = New Point(195, 80), .Size = New Size(75, 23), .Text = "Cancelar", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.Text = "Intervalo de fechas"
        Me.ClientSize = New Size(284, 115)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        ' AcceptButton makes Enter run Button1_Click, and CancelButton makes Escape act like
        ' Button2.
        Me.AcceptButton = Button1
        Me.CancelButton = Button2
        Me.Controls.AddRange(New Control() {Label1, Label2, DateTimePicker1, DateTimePicker2, Button1, Button2})
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        fechaini = DateTimePicker1.Value
        fechafin = DateTimePicker2.Value
        ' The dates are swapped only when reversed: pickers set to 10 March and 2 March give
        ' fechaini 2 March and fechafin 10 March, while equal dates stay as they are.
        If fechafin < fechaini Then
            fechaini = DateTimePicker2.Value
            fechafin = DateTimePicker1.Value
        End If
        ' Setting DialogResult on a modal form closes it, and ShowDialog then returns OK.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
