Imports System.Windows.Forms

Partial Public Class ctlBotonPer

    Private eDialogResult As DialogResult = DialogResult.None

    ''' <summary>
    ''' As a Button's: when it is not None, a click gives the containing form this result
    ''' (which closes a form shown as a dialog).
    ''' </summary>
    Public Property DialogResult() As DialogResult
        Get
            Return eDialogResult
        End Get
        Set(ByVal value As DialogResult)
            eDialogResult = value
        End Set
    End Property

    Private Sub ctlBotonPer_DialogResultClick(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        If eDialogResult <> DialogResult.None AndAlso Me.FindForm() IsNot Nothing Then
            Me.FindForm().DialogResult = eDialogResult
        End If
    End Sub

End Class
