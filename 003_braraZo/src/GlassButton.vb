Imports System.ComponentModel
Imports System.Drawing.Drawing2D

' _________________________________________________________________
' Botón con aspecto de cristal: fondo redondeado en BackColor, brillo
' en la mitad superior y un borde interior en InnerBorderColor
' _________________________________________________________________
<ToolboxItem(True)> _
Public Class GlassButton
    Inherits System.Windows.Forms.Button

    Private mInnerBorderColor As Color = Color.Transparent
    ''' <summary>
    ''' Set while the pointer is over the button and cleared in OnMouseLeave, so OnPaint can lighten
    ''' the fill for hover.
    ''' </summary>
    Private bEncima As Boolean
    ''' <summary>
    ''' Set only by a left-button press and cleared on mouse up or leave. Dragging off the button
    ''' therefore drops the pressed look even before the button is released.
    ''' </summary>
    Private bPulsado As Boolean

    Public Sub New()
        ' UserPaint with AllPaintingInWmPaint hands all drawing to OnPaint. ResizeRedraw repaints
        ' the rounded shape whenever the size changes, and double buffering keeps the state
        ' repaints from flickering.
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Black
        Me.ForeColor = Color.White
    End Sub

    <Browsable(True), Category("Appearance"), DefaultValue(GetType(Color), "Transparent")> _
    Public Property InnerBorderColor As Color
        Get
            Return mInnerBorderColor
        End Get
        Set(ByVal value As Color)
            mInnerBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        bEncima = True
        Me.Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        bEncima = False
        bPulsado = False
        Me.Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' Both statements after Then belong to the single-line If, so a right or middle press
        ' neither marks the button pressed nor repaints it.
        If e.Button = MouseButtons.Left Then bPulsado = True : Me.Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        bPulsado = False
        Me.Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

    ''' <summary>Rectángulo de esquinas redondeadas de radio r.</summary>
    Friend Shared Function caminoRedondo(ByVal rc As Rectangle, ByVal r As Integer) As GraphicsPath
        Dim p As New GraphicsPath
        ' d is the corner diameter, 2r capped by the shorter side and never below 1 so AddArc
        ' always gets a positive size. With r = 4 on a 100×30 rectangle, d = 8; on a 5-pixel-high
        ' one, d = 5.
        Dim d As Integer = Math.Max(1, Math.Min(2 * r, Math.Min(rc.Width, rc.Height)))
        ' The four quarter arcs run clockwise from the top-left corner, and CloseFigure joins them
        ' with the straight sides.
        p.AddArc(rc.X, rc.Y, d, d, 180, 90)
        p.AddArc(rc.Right - d, rc.Y, d, d, 270, 90)
        p.AddArc(rc.Right - d, rc.Bottom - d, d, d, 0, 90)
        p.AddArc(rc.X, rc.Bottom - d, d, d, 90, 90)
        p.CloseFigure()
        Return p
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim rc As Rectangle = Me.ClientRectangle
        Dim fondo As Color = Me.BackColor

        ' Clearing to the parent's colour makes the pixels outside the rounded corners match what
        ' surrounds the button.
        If Me.Parent IsNot Nothing Then g.Clear(Me.Parent.BackColor) Else g.Clear(SystemColors.Control)
        ' Width and height are shrunk by one so that a path drawn on rc.Right and rc.Bottom still
        ' lands inside the client area.
        rc.Width -= 1 : rc.Height -= 1
        If rc.Width < 2 OrElse rc.Height < 2 Then Return
        g.SmoothingMode = SmoothingMode.AntiAlias

        ' Pulsado oscurece el fondo; encima lo aclara.
        If Not Me.Enabled Then
            fondo = ControlPaint.Light(fondo)
        ElseIf bPulsado Then
            fondo = ControlPaint.Dark(fondo, 0.1F)
        ElseIf bEncima Then
            fondo = ControlPaint.Light(fondo, 0.3F)
        End If

        Using p As GraphicsPath = caminoRedondo(rc, 4)
            Using b As New SolidBrush(fondo)
                g.FillPath(b, p)
            End Using
            ' Brillo: mitad superior de blanco semitransparente
            Dim rSup As New Rectangle(rc.X, rc.Y, rc.Width, rc.Height \ 2)
            If rSup.Height > 0 Then
                Using b As New LinearGradientBrush(New Rectangle(rSup.X, rSup.Y, rSup.Width, rSup.Height + 1), Color.FromArgb(150, Color.White), Color.FromArgb(40, Color.White), LinearGradientMode.Vertical)
                    Using pSup As GraphicsPath = caminoRedondo(rSup, 4)
                        g.FillPath(b, pSup)
                    End Using
                End Using
            End If
            ' The outline is darkened from the unmodified BackColor, so it keeps the same colour
            ' in the hover, pressed and disabled states.
            Using pen As New Pen(ControlPaint.Dark(Me.BackColor))
                g.DrawPath(pen, p)
            End Using
        End Using
        If rc.Width > 4 AndAlso rc.Height > 4 Then
            ' The inner border sits one pixel inside the outline with a smaller radius. With the
            ' default Transparent colour it draws nothing visible.
            Using p As GraphicsPath = caminoRedondo(Rectangle.Inflate(rc, -1, -1), 3)
                Using pen As New Pen(mInnerBorderColor)
                    g.DrawPath(pen, p)
                End Using
            End Using
        End If

        ' Text is laid out in rc after the fill and borders so it stays on top. A disabled button
        ' uses the system grey text colour instead of ForeColor.
        TextRenderer.DrawText(g, Me.Text, Me.Font, rc, If(Me.Enabled, Me.ForeColor, SystemColors.GrayText),
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.WordBreak)
        If Me.Focused AndAlso Me.ShowFocusCues Then ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(rc, -3, -3))
    End Sub

End Class
