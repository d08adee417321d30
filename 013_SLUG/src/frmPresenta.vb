''' <summary>
''' Shows a centered, always-on-top overlay that stays out of the taskbar, renders white areas
''' transparent and everything else at 25% opacity, and can only be closed through cerrarMe.
''' </summary>
Public Class frmPresenta

    Private bCerrarForm As Boolean = False

    Public Sub cerrarMe()
        bCerrarForm = True
        Me.Close()
    End Sub

    Private Sub frmPresenta_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Any close that doesn't go through cerrarMe is cancelled.
        e.Cancel = Not bCerrarForm
    End Sub

    Private Sub frmPresenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load



        Me.ShowInTaskbar = False
        Me.TopMost = True

        Me.BackColor = Color.White
        Me.TransparencyKey = Me.BackColor
        Me.Opacity = 0.25

        ' Only the location is applied, so the zero width and height are ignored; e.g. a 1920-wide
        ' screen and a 300-wide form give x = 810.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

    End Sub
End Class
