' Draws a custom button derived from ButtonBase entirely by hand: a gradient fill, an optional
' background image, a focus overlay, a state-dependent gradient border and centred text, each
' shaped as a rectangle or an ellipse according to Tipo. Every fill and outline goes through
' gRellena and gDibuja, which choose the shape and dispose the brush or pen they are given, so
' callers must always pass a fresh object. The transparent look comes from OnPaintBackground,
' which repaints the parent's pixels under the button. OnParentChanged keeps the button subscribed
' to its current parent's Invalidated event, so a parent repaint over the button also repaints it.
' Appearance setters call Refresh so a change shows at once.
Option Strict On
Option Explicit On 

Imports funGDI.funRelleno
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

' _________________________________________________________________
' Descripción: Boton Personalizado
' _________________________________________________________________
<System.ComponentModel.ToolboxItem(True), System.Drawing.ToolboxBitmap(GetType(ctlBotonPer))> _
Partial Public Class ctlBotonPer
    Inherits ButtonBase


    Private nId As Integer
    ''' <summary>
    ''' Default gradient colours; these must stay equal to the DefaultValue strings on BackColor1
    ''' and BackColor2, or the designer will serialize them as changed values.
    ''' </summary>
    Private mBackColor1 As Color = Color.FromArgb(221, 236, 254)
    Private mBackColor2 As Color = Color.FromArgb(129, 169, 226)
    Private mGradiente As tipoGradiente = tipoGradiente.Estrella
    ''' <summary>
    ''' Passed unchanged to devuelveBrocha as its flag argument; it is False unless DegradadoCentral
    ''' is set.
    ''' </summary>
    Private bDegradado As Boolean
    ''' <summary>
    ''' Starts as Normal, the enum's first member, so a new button draws as a rectangle.
    ''' </summary>
    Private tipoBoton As FormaBoton
    ''' <summary>
    ''' Remembers the parent whose Invalidated event was subscribed, so that exact handler can be
    ''' removed when the parent changes.
    ''' </summary>
    Private mPadreAnterior As Control

    Public Sub New()
        ' UserPaint and AllPaintingInWmPaint hand all drawing to OnPaint and OnPaintBackground.
        ' DoubleBuffer avoids flicker, and ResizeRedraw repaints after a resize.
        ' SupportsTransparentBackColor allows a transparent BackColor.
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.UserPaint, True)
    End Sub

    '' ---------------------------------------------------------------------------------
    <System.ComponentModel.Browsable(True), DefaultValue(GetType(Color), "221, 236, 254")> _
    Public Property BackColor1 As Color
        Get
            Return Me.mBackColor1
        End Get
        Set(ByVal value As Color)
            Me.mBackColor1 = value
            ' Refresh repaints synchronously, so the new colour is visible before the setter
            ' returns.
            Me.Refresh()
        End Set
    End Property

    '' ---------------------------------------------------------------------------------
    <System.ComponentModel.Browsable(True), DefaultValue(GetType(Color), "129, 169, 226")> _
    Public Property BackColor2 As Color
        Get
            Return Me.mBackColor2
        End Get
        Set(ByVal value As Color)
            Me.mBackColor2 = value
            Me.Refresh()
        End Set
    End Property

    '' ---------------------------------------------------------------------------------
    <System.ComponentModel.Browsable(True), DefaultValue(GetType(Boolean), "0")> _
    Public Property DegradadoCentral As Boolean
        Get
            Return bDegradado
        End Get
        Set(ByVal value As Boolean)
            bDegradado = value
            Me.Refresh()
        End Set
    End Property

    '' ----------------------------------------------------------------------------------
    <System.ComponentModel.Browsable(True), DefaultValue(GetType(tipoGradiente), "Estrella")> _
    Public Property Gradiente As tipoGradiente
        Get
            Return mGradiente
        End Get
        Set(ByVal value As tipoGradiente)
            mGradiente = value
            Me.Refresh()
        End Set
    End Property

    '' ----------------------------------------------------------------------------------
    Public Property Index As Integer
        Get
            Return nId
        End Get
        Set(ByVal value As Integer)
            ' Only stored. No drawing code reads it, so there is no repaint.
            nId = value
        End Set
    End Property

    '' ----------------------------------------------------------------------------------
    '' DESCRIPCION: Propiedad que indica el tipo de Boton
    '' Usada para definir el tipo de boton a crear
    '' ----------------------------------------------------------------------------------
    <System.ComponentModel.Browsable(True), DefaultValue(GetType(FormaBoton), "Normal")> _
    Public Property Tipo As FormaBoton
        Get
            Return Me.tipoBoton
        End Get
        Set(ByVal value As FormaBoton)
            Me.tipoBoton = value
            Me.Refresh()
        End Set

    End Property

    ''' <summary>
    ''' Redondeado draws an ellipse inscribed in the button rectangle, not a rectangle with rounded
    ''' corners.
    ''' </summary>
    Public Enum FormaBoton
        Normal
        Redondeado
    End Enum

    '' ----------------------------------------------------------
    <System.ComponentModel.Browsable(True), DefaultValue(GetType(Boolean), "0")> _
    Public Property Seleccionado As Boolean
        Get
            Return Me.buttonCheked
        End Get
        Set(ByVal value As Boolean)
            ' The setter does not repaint. The new value shows on the next paint, where it selects
            ' the checked border and corner marks.
            Me.buttonCheked = value

        End Set
    End Property

    '' ----------------------------------------------------------------------------------

    Protected Overrides ReadOnly Property DefaultSize As Size
        Get
            ' A new button is 64 by 56 pixels. The worked numbers in OnPaint use this size.
            Return New Size(64, 56)
        End Get
    End Property


    '' ----------------------------------------------------------------------------------
    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        ' The old handler is removed first, so a reparented button never reacts to its previous
        ' parent and never holds two subscriptions.
        If mPadreAnterior IsNot Nothing Then
            RemoveHandler mPadreAnterior.Invalidated, AddressOf Me.Parent_Invalidated
        End If
        mPadreAnterior = Me.Parent
        If Me.Parent IsNot Nothing Then
            AddHandler Me.Parent.Invalidated, AddressOf Me.Parent_Invalidated
        End If
        MyBase.OnParentChanged(e)

    End Sub

    '' ----------------------------------------------------------------------------------
    Private Sub Parent_Invalidated(ByVal sender As Object, ByVal e As InvalidateEventArgs)
        ' InvalidRect and Bounds are both in parent client coordinates, so they compare directly.
        ' For example, a parent region (0,0,100,100) meets a button at (90,90,64,56), so the
        ' button repaints.
        If (e.InvalidRect.IntersectsWith(Me.Bounds)) Then
            Me.Invalidate()
        End If
    End Sub

    '' ----------------------------------------------------------------------------------
    Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal specified As BoundsSpecified)
        MyBase.SetBoundsCore(x, y, width, height, specified)
        ' The background is copied from the parent at the button's position, so any move or resize
        ' needs a repaint.
        Me.Invalidate()
    End Sub

    '' ----------------------------------------------------------------------------------
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        ' The focus overlay is drawn in OnPaint, so focus changes repaint immediately.
        Me.Refresh()
    End Sub

    '' ----------------------------------------------------------------------------------
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        Me.Refresh()
    End Sub

    '' ----------------------------------------------------------------------------------
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim r As Rectangle = Me.ClientRectangle
        r.Offset(-1, -1)
        ' With the default size, ClientRectangle (0,0,64,56) becomes (-1,-1,64,56) and then
        ' (1,1,60,52). This leaves a margin for the 2–3 pixel border.
        r.Inflate(-2, -2)

        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' gRellena disposes this brush after filling, so it is not used again.
        Dim miBrocha As Brush = devuelveBrocha(r, mGradiente, mBackColor1, mBackColor2, bDegradado, 20)
        gRellena(e.Graphics, miBrocha, r)


        Dim aRectangle As RectangleF
        Dim e_StringFormat As StringFormat
        Dim e_SizeF As SizeF

        'Fin

        'Esto depinta la imagen, en caso de que se haga un cambio de imagen
        If Not Me.BackgroundImage Is Nothing Then

            ' The texture brush is consumed and disposed by gRellena below.
            Dim myImagen As New TextureBrush(Me.BackgroundImage)

            Select Case Me.BackgroundImageLayout
                Case ImageLayout.None
                    'no hacer nada
                Case ImageLayout.Tile
                    myImagen.WrapMode = WrapMode.Tile
                Case ImageLayout.Center
                    myImagen.WrapMode = WrapMode.Clamp
                    ' For example, with a 64-wide button and a 32-wide image, offsetX is (64-32)\2
                    ' = 16, which centres the image horizontally.
                    Dim offsetX As Integer = (Me.Width - myImagen.Image.Width) \ 2
                    Dim offsetY As Integer = (Me.Height - myImagen.Image.Height) \ 2
                    myImagen.TranslateTransform(offsetX, offsetY)
                ' No transform scales the image here. Stretch and Zoom both draw it at native
                ' size, clamped instead of tiled.
                Case ImageLayout.Stretch, ImageLayout.Zoom
                    myImagen.WrapMode = WrapMode.Clamp
            End Select
            '
            ' Para el efecto se Mueva
            If Me.buttonPressed Or Me.buttonCheked Then
                ' Shifts the image one pixel down and right while pressed or checked, matching the
                ' text shift used when pressed.
                myImagen.TranslateTransform(1, 1)
            End If
            ' Relleno
            gRellena(e.Graphics, myImagen, r)
        End If

        Dim colorTexto As Color

        If (Me.Enabled) Then

            ' The overlay shows when the button has focus and focus cues are enabled, or when
            ' defaultButton is set.
            If (Me.Focused And Me.ShowFocusCues) Or Me.defaultButton Then
                Dim rect As Rectangle = r
                ' Inset again, from (1,1,60,52) to (3,3,56,48), so the overlay sits inside the
                ' border.
                rect.Inflate(-2, -2)
                Dim myBrocha As New SolidBrush(Color.FromArgb(100, System.Drawing.Color.BlueViolet))
                ' Relleno
                gRellena(e.Graphics, myBrocha, rect)
                ' gDibuja disposes this pen. gRellena has already disposed the overlay brush.
                gDibuja(e.Graphics, New Pen(Color.FromArgb(125, System.Drawing.Color.BlueViolet)), rect)
            End If

            '-------

            ' Esto acora la sombra, efecto de presion y flotador
            Dim c As Color
            Dim c1 As Color

            '' Cuando el boton esta oprimido

            Dim grosorBorde As Single = 2.0F

            '' Chequea si se presiono el boton.
            If Me.buttonPressed Then
                ' The state order is pressed, then checked, then mouse-over, then idle. Pressed
                ' and checked get a 3-pixel border. Hover and idle swap the same two kinds of
                ' colour, which reverses the gradient's light side.
                c = Color.DarkGoldenrod
                c1 = Color.LightYellow
                grosorBorde = 3.0F
            Else
                ' Esto es cuando el boton esta habilatado
                If Me.buttonCheked Then
                    c = System.Drawing.SystemColors.ControlDarkDark
                    c1 = System.Drawing.SystemColors.ControlLightLight
                    grosorBorde = 3.0F
                Else
                    ' Si el mouse este dentro del control
                    If Me.mouseOver Then
                        c = Color.LightYellow
                        c1 = Color.DarkGoldenrod
                        grosorBorde = 2.0F
                    Else
                        ' Este caso cuando el mouse no esta dentro del control
                        c = System.Drawing.SystemColors.ControlLightLight
                        c1 = System.Drawing.SystemColors.ControlDarkDark
                        grosorBorde = 2.0F
                    End If
                End If 'Me.buttonCheked = True
            End If 'Me.buttonPressed = True

            ' Dibuja el borde
            Using lb As New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, c, c1, 45.0F)
                ' The gradient spans the whole client area at 45 degrees. The pen built from it is
                ' disposed by gDibuja, and the brush by Using.
                gDibuja(e.Graphics, New Pen(lb, grosorBorde), r)
            End Using

            ' Mostrando la sombra en las esquinas
            If Me.buttonCheked Then
                gDibuja(e.Graphics, New Pen(Color.FromArgb(125, System.Drawing.Color.Yellow)), r)
                Using bAlice As New SolidBrush(Color.AliceBlue), bAzul As New SolidBrush(Color.Blue)
                    ' The dot positions use r.Width and r.Height as coordinates. With r =
                    ' (1,1,60,52), the dots land at (1,1), (1,52), (60,1) and (60,52).
                    e.Graphics.FillEllipse(bAlice, r.X, r.Y, 1, 1)
                    e.Graphics.FillEllipse(bAlice, r.X, r.Height, 1, 1)
                    e.Graphics.FillEllipse(bAlice, r.Width, r.Y, 1, 1)
                    e.Graphics.FillEllipse(bAzul, r.Width, r.Height, 1, 1)
                End Using
            End If
            ' Enabled buttons draw their text in ForeColor. Disabled buttons use gray.
            colorTexto = Me.ForeColor
        Else
            '-- inhabilita el boton
            Dim miBrochaEx As New SolidBrush(Color.FromArgb(125, Color.Gray))
            ' Relleno
            gRellena(e.Graphics, miBrochaEx, r)
            ' Disabled buttons skip the border and focus overlay and get only a translucent gray
            ' wash.
            colorTexto = System.Drawing.Color.Gray
        End If

        'Fin


        'Esto Conduce los extremos del grafico
        Dim fontSizeX As Double = Me.Size.Width - (Me.Size.Width / 3)
        ' The text layout box is two thirds of the control size. For 64 by 56, that is about 42.7
        ' by 37.3 before MeasureString fits it to the text.
        Dim fontSizeY As Double = Me.Size.Height - (Me.Size.Height / 3)

        e_SizeF = New SizeF(CSng(fontSizeX), CSng(fontSizeY))

        'mide la cadena del string
        e_SizeF = e.Graphics.MeasureString(Me.Text, Me.Font, e_SizeF)

        ' Crear el punto para rectangulo
        Dim e_PointF = New PointF((Me.Width - e_SizeF.Width) / 2, (Me.Height - e_SizeF.Height) / 2)

        'construllendo del rectangulo
        aRectangle = New RectangleF(e_PointF, e_SizeF)

        ' Si el boton se presiona cambia la posicion
        If Me.buttonPressed Then
            ' The text moves one pixel while pressed, so the button appears pushed in.
            aRectangle.Offset(1, 1)
        End If

        '' Crea String formato
        e_StringFormat = New System.Drawing.StringFormat
        Try
            e_StringFormat.Alignment = StringAlignment.Center
            ' An ampersand in Text is hidden and the following character is underlined as the
            ' mnemonic.
            e_StringFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
            e_StringFormat.LineAlignment = StringAlignment.Center
            ' Text longer than the measured box is cut with an ellipsis instead of overflowing the
            ' button.
            e_StringFormat.Trimming = StringTrimming.EllipsisCharacter

            '' Pinta el String( de texto )
            Using myBrocha As Brush = New SolidBrush(colorTexto)
                e.Graphics.DrawString(Me.Text, Me.Font, myBrocha, aRectangle, e_StringFormat)
            End Using
        Finally
            ' The format object is disposed even if drawing throws.
            e_StringFormat.Dispose()
        End Try

        'raise the paint event
        MyBase.OnPaint(e)

    End Sub

    ''' <summary>
    ''' Outlines the button shape and always disposes the pen, even on failure. Shapes other than
    ''' the listed ones fall back to a rectangle.
    ''' </summary>
    Private Sub gDibuja(ByVal G As Graphics, ByVal miLapiz As Pen, ByVal r As Rectangle)
        Try
            Select Case Me.tipoBoton
                Case FormaBoton.Normal
                    G.DrawRectangle(miLapiz, r)
                Case FormaBoton.Redondeado
                    G.DrawEllipse(miLapiz, r)
                Case Else
                    G.DrawRectangle(miLapiz, r)
            End Select

        Finally
            miLapiz.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Fills the button shape and always disposes the brush. This is why OnPaint passes a new brush
    ''' on every call.
    ''' </summary>
    Private Sub gRellena(ByVal G As Graphics, ByVal miBrocha As Brush, ByVal r As Rectangle)
        Try
            Select Case Me.tipoBoton
                Case FormaBoton.Normal
                    G.FillRectangle(miBrocha, r)
                Case FormaBoton.Redondeado
                    G.FillEllipse(miBrocha, r)
                Case Else
                    G.FillRectangle(miBrocha, r)
            End Select
        Finally
            miBrocha.Dispose()
        End Try

    End Sub

    ''-----------------------------------------------------------------------------------
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        ' Fakes transparency by asking the parent to paint its background and its content into
        ' this control's Graphics.
        If Not (Me.Parent Is Nothing) Then
            Dim e As System.Drawing.Drawing2D.GraphicsContainer = pevent.Graphics.BeginContainer
            ' Shifts the origin by the button's position so parent coordinates land on the button.
            ' With a button at (90,90), parent point (90,90) draws at local (0,0).
            pevent.Graphics.TranslateTransform(CType((0 - Me.Left), Single), CType((0 - Me.Top), Single))
            Dim rc As Rectangle = pevent.ClipRectangle
            ' Moves the clip rectangle into parent coordinates so the parent repaints only the
            ' area under the button.
            rc.Offset(Me.Left, Me.Top)
            Dim e1 As New PaintEventArgs(pevent.Graphics, rc)
            Me.InvokePaintBackground(Me.Parent, e1)
            Me.InvokePaint(Me.Parent, e1)
            ' Restores the original transform so OnPaint draws in the button's own coordinates.
            pevent.Graphics.EndContainer(e)

        Else
            ' Without a parent there is nothing to copy, so the standard background is painted.
            MyBase.OnPaintBackground(pevent)
        End If
    End Sub
    ''-----------------------------------------------------------------------------------
End Class
