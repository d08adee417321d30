' Image button whose look comes from one picture holding four equal-width frames side by side, in
' the order of the stat values. The control is sized to one frame, and OnPaint slides the inner
' picture box left so that only the frame for the current status shows. Mouse events on the
' control and on the picture box, which covers it, update Status, whose setter repaints. Entering
' one button first resets the sibling buttons in the same parent.
Imports System.Drawing.Drawing2D
Imports System.Drawing.imaging

Public Class stateButton
    ''' <summary>
    ''' Frame order in the picture: value n is shown by shifting left n quarters of the image width.
    ''' </summary>
    Enum stat As Integer
        Normal
        RollOver
        Pressed
        Disabled
    End Enum

    Private mStatus As stat = stat.Normal
    Private mColorFondo As Color = Color.FromKnownColor(KnownColor.Control)

    Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Invalidate / Force a paint of the control
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Repaints only on a real change, so repeated mouse moves with the same status cost nothing.
    ''' </summary>
    Public Property Status() As stat
        Get
            Return mStatus
        End Get
        Set(ByVal sAction As stat)
            If mStatus <> sAction Then
                mStatus = sAction
                Me.Invalidate()
            End If

        End Set
    End Property

    Public Property ColorFondo() As Color
        Get
            Return mColorFondo
        End Get
        Set(ByVal aColor As Color)
            mColorFondo = aColor
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Needs a non-null image; the control takes a quarter of its width and its full height, so a
    ''' 400 by 100 strip gives a 100 by 100 button.
    ''' </summary>
    Public Property Picture() As Image
        Get
            Return PictureBox1.Image
        End Get
        Set(ByVal anImage As Image)
            PictureBox1.Left = 0
            PictureBox1.Top = 0
            PictureBox1.Width = anImage.Width
            PictureBox1.Height = anImage.Height
            PictureBox1.Image = anImage
            Me.Width = anImage.Width / 4
            Me.Height = anImage.Height
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        PictureBox1.Top = 0
        PictureBox1.Left = 0

        If Not IsNothing(PictureBox1.Image) Then

            ' For a 400-pixel strip the offsets are 0, -100, -200 and -300.
            Select Case mStatus
                Case stat.Normal
                    PictureBox1.Left = 0
                Case stat.RollOver
                    PictureBox1.Left = -PictureBox1.Image.Width / 4
                Case stat.Pressed
                    PictureBox1.Left = -PictureBox1.Image.Width / 2
                Case stat.Disabled
                    PictureBox1.Left = -PictureBox1.Image.Width * 3 / 4
            End Select
        End If
        MyBase.OnPaint(e)
    End Sub

    ' Let's manage the states of the button with some events
    Private Sub stateButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        ' cambia el estado
        disableButtons(Me.Parent)
        ' The sibling buttons were just reset to Normal, so after this only this one shows the
        ' rollover frame, unless it is disabled.
        If Status <> stat.Disabled Then
            Status = stat.RollOver
        End If
    End Sub

    Private Sub stateButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        If Status <> stat.Disabled Then
            Status = stat.Normal
        End If
    End Sub

    Private Sub stateButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If Status <> stat.Disabled Then
            Status = stat.Pressed
        End If
    End Sub

    Private Sub stateButton_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If Status <> stat.Disabled Then
            Status = stat.RollOver
        End If
    End Sub

    Private Sub stateButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If Status <> stat.Disabled Then
            Status = stat.Normal
        End If
    End Sub

    Private Sub stateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        If Status <> stat.Disabled Then
            Status = stat.Normal
        End If
    End Sub

    Private Sub stateButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Losing focus is treated as the mouse leaving.
    ''' </summary>
    Private Sub stateButton_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Call stateButton_MouseLeave(sender, e)
    End Sub

    ''' <summary>
    ''' The picture box sits over the control and gets the mouse input, so its events are forwarded
    ''' to the control's own handlers.
    ''' </summary>
    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        Call stateButton_MouseEnter(sender, e)
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        Call stateButton_MouseLeave(sender, e)
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Call stateButton_MouseDown(sender, e)
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Call stateButton_MouseUp(sender, e)
    End Sub

    ''' <summary>
    ''' Raises the control's Click, which also runs stateButton_Click and returns the status to
    ''' Normal.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        MyBase.OnClick(e)
    End Sub

    ''' <summary>
    ''' Walks only the direct children of ctrl; each stateButton that is not Disabled goes back to
    ''' Normal, and every stateButton found is repainted at once with Refresh rather than waiting
    ''' for a later paint.
    ''' </summary>
    Private Sub disableButtons(ByVal ctrl As Control)
        Dim nctrl As stateButton

        For n As Integer = 0 To ctrl.Controls.Count - 1
            If TypeOf ctrl.Controls(n) Is stateButton Then
                nctrl = ctrl.Controls(n)
                If nctrl.Status <> stat.Disabled Then nctrl.Status = stat.Normal
                nctrl.Refresh()
            End If
        Next
    End Sub
End Class
