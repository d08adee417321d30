Imports System.ComponentModel

' _________________________________________________________________
' Barra de progreso por bloques: cada bloque mide SteepWidth y queda
' separado del siguiente por SteepDistance; el texto va centrado
' _________________________________________________________________
<ToolboxItem(True)> _
Public Class ctlXpProgressBar
    Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' The three Position setters keep nPosition within nMin..nMax; by default the range is 0..100
    ''' and the bar starts half full.
    ''' </summary>
    Private nPosition As Integer = 50
    Private nMin As Integer = 0
    Private nMax As Integer = 100
    Private mColorBackGround As Color = Color.White
    Private mColorBarBorder As Color = Color.FromArgb(170, 240, 170)
    Private mColorBarCenter As Color = Color.FromArgb(10, 150, 10)
    Private mColorText As Color = Color.Black
    Private mGradiente As funGDI.funRelleno.tipoGradiente = funGDI.funRelleno.tipoGradiente.Vertical
    ''' <summary>
    ''' On by default here, unlike the two Relleno controls.
    ''' </summary>
    Private bDegradado As Boolean = True
    ''' <summary>
    ''' Block width and gap, in pixels; the width setter keeps it at least 1, while the gap may be 0
    ''' so that blocks touch.
    ''' </summary>
    Private nSteepWidth As Byte = 6
    Private nSteepDistance As Byte = 2
    Private bTextShadow As Boolean = True
    ''' <summary>
    ''' Alpha (0–255) of the black shadow brush.
    ''' </summary>
    Private nTextShadowAlpha As Byte = 150

    Public Sub New()
        ' Same painting styles as ctlPanelRelleno; ResizeRedraw matters because the filled width
        ' is recomputed from the client width.
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    ''' <summary>
    ''' Single repaint point that every setter calls after storing its value.
    ''' </summary>
    Private Sub cambia()
        Me.Invalidate()
    End Sub

    ''' <summary>Posición actual, entre PositionMin y PositionMax (se recorta a ese intervalo).</summary>
    <DefaultValue(50)> Public Property Position As Integer
        Get
            Return nPosition
        End Get
        Set(ByVal value As Integer)
            ' Clamps the value; with range 0..100, 150 becomes 100 and -5 becomes 0.
            nPosition = Math.Max(nMin, Math.Min(nMax, value))
            cambia()
        End Set
    End Property

    <DefaultValue(0)> Public Property PositionMin As Integer
        Get
            Return nMin
        End Get
        Set(ByVal value As Integer)
            nMin = value
            ' Raising the minimum above the maximum drags both the maximum and the position along.
            ' With 0..100 and position 50, setting PositionMin to 120 gives range 120..120 and
            ' position 120.
            If nMax < nMin Then nMax = nMin
            If nPosition < nMin Then nPosition = nMin
            cambia()
        End Set
    End Property

    <DefaultValue(100)> Public Property PositionMax As Integer
        Get
            Return nMax
        End Get
        Set(ByVal value As Integer)
            nMax = value
            ' Mirror of PositionMin: lowering the maximum below the minimum pulls the minimum and
            ' the position down with it.
            If nMin > nMax Then nMin = nMax
            If nPosition > nMax Then nPosition = nMax
            cambia()
        End Set
    End Property

    Public Property ColorBackGround As Color
        Get
            Return mColorBackGround
        End Get
        Set(ByVal value As Color)
            mColorBackGround = value : cambia()
        End Set
    End Property

    ''' <summary>Color de los bordes de cada bloque.</summary>
    Public Property ColorBarBorder As Color
        Get
            Return mColorBarBorder
        End Get
        Set(ByVal value As Color)
            mColorBarBorder = value : cambia()
        End Set
    End Property

    ''' <summary>Color del centro de cada bloque.</summary>
    Public Property ColorBarCenter As Color
        Get
            Return mColorBarCenter
        End Get
        Set(ByVal value As Color)
            mColorBarCenter = value : cambia()
        End Set
    End Property

    Public Property ColorText As Color
        Get
            Return mColorText
        End Get
        Set(ByVal value As Color)
            mColorText = value : cambia()
        End Set
    End Property

    ''' <summary>Gradiente con que se rellenan los bloques (de ColorBarBorder a ColorBarCenter).</summary>
    <DefaultValue(GetType(funGDI.funRelleno.tipoGradiente), "Vertical")> _
    Public Property GradientStyle As funGDI.funRelleno.tipoGradiente
        Get
            Return mGradiente
        End Get
        Set(ByVal value As funGDI.funRelleno.tipoGradiente)
            mGradiente = value : cambia()
        End Set
    End Property

    ''' <summary>Si es cierto el degradado va del borde al centro y vuelve al borde.</summary>
    <DefaultValue(True)> Public Property DegradadoCentral As Boolean
        Get
            Return bDegradado
        End Get
        Set(ByVal value As Boolean)
            bDegradado = value : cambia()
        End Set
    End Property

    <DefaultValue(GetType(Byte), "6")> Public Property SteepWidth As Byte
        Get
            Return nSteepWidth
        End Get
        Set(ByVal value As Byte)
            ' A width of 0 with a gap of 0 would never advance x in the OnPaint loop, so the width
            ' is forced to at least 1.
            nSteepWidth = Math.Max(CByte(1), value) : cambia()
        End Set
    End Property

    <DefaultValue(GetType(Byte), "2")> Public Property SteepDistance As Byte
        Get
            Return nSteepDistance
        End Get
        Set(ByVal value As Byte)
            nSteepDistance = value : cambia()
        End Set
    End Property

    <DefaultValue(True)> Public Property TextShadow As Boolean
        Get
            Return bTextShadow
        End Get
        Set(ByVal value As Boolean)
            bTextShadow = value : cambia()
        End Set
    End Property

    <DefaultValue(GetType(Byte), "150")> Public Property TextShadowAlpha As Byte
        Get
            Return nTextShadowAlpha
        End Get
        Set(ByVal value As Byte)
            nTextShadowAlpha = value : cambia()
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' Text is drawn in OnPaint, so changing it must repaint; the attributes expose it in
            ' the designer and serialize it.
            MyBase.Text = value : cambia()
        End Set
    End Property

    ''' <summary>Anchura en píxeles de la parte llena, dentro de un ancho útil nAncho.</summary>
    Friend Function anchoLleno(ByVal nAncho As Integer) As Integer
        ' The setters allow nMax = nMin, which would divide by zero, so the bar is then shown
        ' empty.
        If nMax <= nMin Then Return 0
        ' Floor keeps the bar from overfilling. With nAncho 200, range 0..100 and position 37, the
        ' result is Floor(200 * 37 / 100) = 74; at the maximum it is exactly nAncho.
        Return CInt(Math.Floor(CDbl(nAncho) * (nPosition - nMin) / (nMax - nMin)))
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim rc As Rectangle = Me.ClientRectangle
        ' Nothing is drawn in a client area of 2 pixels or less in either direction.
        If rc.Width <= 2 OrElse rc.Height <= 2 Then Return

        Using b As New SolidBrush(mColorBackGround)
            g.FillRectangle(b, rc)
        End Using
        Using p As New Pen(ControlPaint.Dark(mColorBackGround))
            ' Width and height are reduced by 1 because DrawRectangle's outline extends one pixel
            ' past the given size on the right and bottom.
            g.DrawRectangle(p, rc.X, rc.Y, rc.Width - 1, rc.Height - 1)
        End Using

        ' Los bloques ocupan el interior, dejando un margen de 2 píxeles
        Dim rIn As New Rectangle(rc.X + 2, rc.Y + 2, rc.Width - 4, rc.Height - 4)
        ' The filled width is measured against the inner width, not the full client width.
        Dim nLleno As Integer = anchoLleno(rIn.Width)
        ' Client heights of 3 or 4 leave an inner height of 0 or less, so no blocks are drawn.
        If nLleno > 0 AndAlso rIn.Height > 0 Then
            ' One brush covers the whole inner area, so each block shows its slice of a single
            ' gradient instead of restarting it.
            Using miBrocha As Brush = funGDI.funRelleno.devuelveBrocha(New RectangleF(rIn.X, rIn.Y, rIn.Width, rIn.Height), mGradiente, mColorBarBorder, mColorBarCenter, bDegradado)
                Dim x As Integer = rIn.X
                Do While x < rIn.X + nLleno
                    ' Clips the last block at the filled edge. With width 6, gap 2 and nLleno 27,
                    ' blocks start at offsets 0, 8, 16 and 24, and the last one is Min(6, 27 - 24)
                    ' = 3 wide.
                    Dim w As Integer = Math.Min(CInt(nSteepWidth), rIn.X + nLleno - x)
                    g.FillRectangle(miBrocha, x, rIn.Y, w, rIn.Height)
                    ' Each step advances by block width plus gap, so the blocks repeat every 8
                    ' pixels by default.
                    x += nSteepWidth + nSteepDistance
                Loop
            End Using
        End If

        ' The text is centred over the whole client area, not just the filled part.
        If Not String.IsNullOrEmpty(Me.Text) Then
            Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                If bTextShadow Then
                    ' La sombra, desplazada un píxel, es negra con la transparencia TextShadowAlpha
                    Using bS As New SolidBrush(Color.FromArgb(nTextShadowAlpha, Color.Black))
                        ' The shadow is drawn first, one pixel right and down, so the text in
                        ' ColorText lands on top of it.
                        g.DrawString(Me.Text, Me.Font, bS, New RectangleF(rc.X + 1, rc.Y + 1, rc.Width, rc.Height), sf)
                    End Using
                End If
                Using bT As New SolidBrush(mColorText)
                    g.DrawString(Me.Text, Me.Font, bT, New RectangleF(rc.X, rc.Y, rc.Width, rc.Height), sf)
                End Using
            End Using
        End If
    End Sub

End Class
