''' <summary>
''' Picks the piezometer columns of a filling table to chart. Aceptar hides the form and keeps
''' the list in nombrescol; Cancelar leaves nombrescol as Nothing.
''' </summary>
Public Class AgregarGraficasForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so Aceptar with nothing added gives the caller
    ''' an empty list; only Cancelar sets it to Nothing.
    ''' </summary>
    Public nombrescol As New ArrayList

    Friend WithEvents Label1 As New Label With {.Location = New Point(12, 9), .AutoSize = True, .Text = "Seleccione y agregue las columnas que van a ser graficadas:"}
    ''' <summary>
    ''' DropDownList lets the user pick only entries already in Items, and this form adds none
    ''' itself, so Items must be filled before it is shown.
    ''' </summary>
    Friend WithEvents ComboBox1 As New ComboBox With {.Location = New Point(12, 35), .Size = New Size(260, 21), .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents Button1 As New Button With {.Location = New Point(12, 70), .Size = New Size(80, 23), .Text = "Agregar"}
    Friend WithEvents Button2 As New Button With {.Location = New Point(102, 70), .Size = New Size(80, 23), .Text = "Aceptar"}
    Friend WithEvents Button3 As New Button With {.Location = New Point(192, 70), .Size = New Size(80, 23), .Text = "Cancelar"}

    Public Sub New()
        Me.Text = "Selección de columnas"
        Me.ClientSize = New Size(284, 105)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.AddRange(New Control() {Label1, ComboBox1, Button1, Button2, Button3})
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If ComboBox1.SelectedItem Is Nothing Then Exit Sub
        ' The Contains check keeps each column name once, so adding the same selection twice does
        ' nothing.
        If Not nombrescol.Contains(ComboBox1.SelectedItem.ToString) Then nombrescol.Add(ComboBox1.SelectedItem.ToString)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        ' Hiding instead of closing keeps the form and nombrescol available for the caller to
        ' read.
        Me.Hide()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        ' Nothing is how the caller tells a cancel from an accepted empty list.
        nombrescol = Nothing
        Me.Hide()
    End Sub
End Class
