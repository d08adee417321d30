Imports System.ComponentModel

' _________________________________________________________________
' Panel cuyo fondo se rellena con dos colores y un gradiente
' _________________________________________________________________
<ToolboxItem(True)> _
Public Class ctlPanelRelleno
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' Same fields and defaults as ctlFormRelleno, kept in step with this panel's DefaultValue
    ''' attributes.
    ''' </summary>
    Private mBackColor1 As Color = SystemColors.Control
    Private mBackColor2 As Color = SystemColors.ControlDark
    Private mGradiente As funGDI.funRelleno.tipoGradiente = funGDI.funRelleno.tipoGradiente.Vertical
    Private bDegradado As Boolean

    Public Sub New()
        ' Unlike ctlFormRelleno, this adds SupportsTransparentBackColor, so the panel's BackColor
        ' may carry alpha. MyBase.OnPaintBackground then shows the parent through it before the
        ' gradient is laid on top.
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    <Browsable(True), Category("Relleno"), DefaultValue(GetType(Color), "Control")> _
    Public Property BackColor1 As Color
        Get
            Return mBackColor1
        End Get
        Set(ByVal value As Color)
            mBackColor1 = value
            ' Each setter invalidates so the designer and the running panel repaint with the new
            ' value.
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True), Category("Relleno"), DefaultValue(GetType(Color), "ControlDark")> _
    Public Property BackColor2 As Color
        Get
            Return mBackColor2
        End Get
        Set(ByVal value As Color)
            mBackColor2 = value
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True), Category("Relleno"), DefaultValue(GetType(funGDI.funRelleno.tipoGradiente), "Vertical")> _
    Public Property Gradiente As funGDI.funRelleno.tipoGradiente
        Get
            Return mGradiente
        End Get
        Set(ByVal value As funGDI.funRelleno.tipoGradiente)
            mGradiente = value
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True), Category("Relleno"), DefaultValue(False)> _
    Public Property DegradadoCentral As Boolean
        Get
            Return bDegradado
        End Get
        Set(ByVal value As Boolean)
            bDegradado = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' The panel's own colour first, so that a transparent BackColor1 or BackColor2 blends with it and not with black.
        MyBase.OnPaintBackground(e)
        ' Reuses the form's shared routine, so both controls paint identically; any change to
        ' rellenaFondo affects both.
        ctlFormRelleno.rellenaFondo(e.Graphics, Me.ClientRectangle, mGradiente, mBackColor1, mBackColor2, bDegradado)
    End Sub

End Class
