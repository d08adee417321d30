''' <summary>
''' Diálogo para componer un color con sus tres canales rojo, verde y azul. El color elegido
''' queda en RGB al aceptar.
''' </summary>
Public Class cp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Indices 0, 1 and 2 hold red, green and blue. Their 0 to 255 range keeps Color.FromArgb
    ''' within bounds.
    ''' </summary>
    Private ReadOnly nud(2) As NumericUpDown
    Private ReadOnly panMuestra As New Panel
    ''' <summary>
    ''' While this flag is set, ValueChanged does not recolour the sample.
    ''' </summary>
    Private bMeMeto As Boolean

    Public Sub New()
        Dim aRotulos() As String = {"Rojo", "Verde", "Azul"}
        Me.Text = "Color personalizado"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False : Me.ShowInTaskbar = False
        Me.ClientSize = New Size(230, 150)
        For i As Integer = 0 To 2
            Me.Controls.Add(New Label With {.Text = aRotulos(i), .Location = New Point(10, 14 + i * 28), .AutoSize = True})
            nud(i) = New NumericUpDown With {.Minimum = 0, .Maximum = 255, .Location = New Point(60, 10 + i * 28), .Width = 60}
            AddHandler nud(i).ValueChanged, AddressOf cambiaCanal
            Me.Controls.Add(nud(i))
        Next
        panMuestra.SetBounds(135, 10, 85, 80)
        panMuestra.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(panMuestra)
        Dim btnOK As New Button With {.Text = "&Aceptar", .DialogResult = DialogResult.OK, .Location = New Point(40, 110)}
        Dim btnNo As New Button With {.Text = "&Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(125, 110)}
        Me.Controls.Add(btnOK) : Me.Controls.Add(btnNo)
        Me.AcceptButton = btnOK : Me.CancelButton = btnNo
        ' This sets all three channels and the sample to black before the dialog is shown.
        RGB = Color.Black
    End Sub

    ''' <summary>Color compuesto por los tres canales.</summary>
    Public Property RGB As Color
        Get
            ' The three-argument FromArgb always gives an opaque colour, so any alpha in a value
            ' that was set is dropped.
            Return Color.FromArgb(CInt(nud(0).Value), CInt(nud(1).Value), CInt(nud(2).Value))
        End Get
        Set(ByVal value As Color)
            ' The flag stops each of the three assignments from recolouring the sample with partly
            ' updated channels. The sample is then repainted once, after all three are set.
            bMeMeto = True
            nud(0).Value = value.R : nud(1).Value = value.G : nud(2).Value = value.B
            bMeMeto = False
            panMuestra.BackColor = Me.RGB
        End Set
    End Property

    Private Sub cambiaCanal(ByVal sender As Object, ByVal e As EventArgs)
        ' Only changes made by the user reach here with the flag clear, so the sample follows each
        ' spin-box edit.
        If Not bMeMeto Then panMuestra.BackColor = Me.RGB
    End Sub

End Class
