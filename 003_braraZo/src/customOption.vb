' ______________________________________________
' Funcion: Crea objetos de tipo Botones Roudn
'----------------------------------------------

Public Class customOption

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' The base radio button paints first. If an image is set, Clear wipes that drawing,
        ' including the glyph and text.
        MyBase.OnPaint(e)
        Dim rcDraw As Rectangle

        If Not Me.Image Is Nothing Then
            rcDraw.X = 0
            rcDraw.Y = 0
            If Checked Then
                ' When checked, the image moves left by half its width, so only its right half
                ' is visible. CInt rounds half to even, so a 21-pixel width gives -10.
                rcDraw.X = CInt((0 - Me.Image.Width) / 2)
            End If

            rcDraw.Width = Me.Image.Width
            rcDraw.Height = Me.Image.Height

            e.Graphics.Clear(MyBase.BackColor)
            ' Drawn at the image's own size, not scaled to the control.
            e.Graphics.DrawImage(Me.Image, rcDraw)
        End If

    End Sub

End Class
