' Shows a notice window containing only a styled text. The text is drawn as several offset copies
' to form a shadow, then a top layer is drawn with a radial blue gradient. Assigning Texto or
' Rotulo measures the text, resizes and positions the window, and redraws. Load performs that
' assignment once the window exists. The background colour is also the transparency key, so only
' the drawn text is visible. The window refuses to close until cerrarMe is called.
Imports funGDI
Imports funGDI.funGDI
Imports funGDI.funRelleno
Imports funGene.funMates

Public Class frmAviso
    Private nAnchoTexto As Integer
    Private sTexto As clsTexto
    Private miBrocha As Brush
    Private bCerrarForm As Boolean = False

#Region "Propiedades"
    Public Property Texto() As clsTexto
        Get
            Texto = sTexto
        End Get
        Set(ByVal Value As clsTexto)
            sTexto = Value
            ' Applies the text's font and then goes through Rotulo, so the window is resized and
            ' redrawn.
            Me.Font = sTexto.Font
            Me.Rotulo = sTexto.Texto
        End Set
    End Property
    Public Property Rotulo() As String
        Get
            Rotulo = sTexto.Texto
        End Get
        Set(ByVal Value As String)
            sTexto.Texto = Value

            Dim miG As Drawing.Graphics = Me.CreateGraphics
            nAnchoTexto = CInt(miG.MeasureString(sTexto.Texto, Me.Font).Width)
            miG.Dispose()

            ' Width is clamped between 100 pixels and the screen width, and height is a fifth of
            ' the width. For example, text 60 pixels wide gives a 100×20 window.
            nAnchoTexto = fMax(100, fMin(nAnchoTexto, Screen.PrimaryScreen.Bounds.Width))
            Me.Width = nAnchoTexto
            Me.Height = nAnchoTexto \ 5
            ' Centred horizontally and placed one third of the way down the screen.
            Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 3, 0, 0, BoundsSpecified.Location)

            escribeElTexto()
        End Set
    End Property
#End Region
#Region "Construct"
    Public Sub New(ByVal _Texto As clsTexto)
        MyBase.New()
        InitializeComponent()
        ' Set before the window exists: changing it in Load rebuilds the window, and under Mono the first one is still painted after Close.
        Me.ShowInTaskbar = False
        Me.sTexto = _Texto
        Me.Font = Me.sTexto.Font
    End Sub
    Public Sub New(ByVal _sTexto As String)
        ' Wraps a plain string in a clsTexto with a bold 16-point font and centre alignment.
        MyClass.New(New funGDI.clsTexto(0, 0, _sTexto, New Font("Comic Sans MS", 16, FontStyle.Bold), SystemColors.Info, AlineacionesTexto.CC, 0))
    End Sub
#End Region
#Region "Funciones"
    ''' <summary>
    ''' This is the only path that sets bCerrarForm, so it is the only way the window can close.
    ''' </summary>
    Public Sub cerrarMe()
        bCerrarForm = True
        Close()
    End Sub
    Private Sub escribeElTexto()
        Const DISTANCIA As Integer = 5
        Dim rectContenedor As RectangleF
        Dim miG As Drawing.Graphics
        Dim i As Integer
        Dim cX, cY As Single

        cX = Me.Width / 2
        cY = Me.Height / 2
        miG = funGene.funMisce.getGraphicsObject(Me)
        ' Clearing with a fully transparent colour removes any previous drawing before the layers
        ' are painted.
        miG.Clear(Color.FromArgb(0, 255, 255, 255))
        ' Draws six copies shifted 0 to 5 pixels diagonally to build the shadow. The bounding
        ' rectangle of the copy at offset 3 is kept to size the gradient brush.
        For i = 0 To DISTANCIA
            If i = DISTANCIA - 2 Then
                rectContenedor = sTexto.escribeMe(miG, cX + i, cY + i)
            Else
                sTexto.escribeMe(miG, cX + i, cY + i)
            End If
        Next
        miBrocha = devuelveBrocha(rectContenedor, tipoGradiente.DesdeCentro, System.Drawing.Color.Blue, System.Drawing.Color.DeepSkyBlue, True, 20)
        ' The gradient layer is drawn last at offset 3, so it covers the shadow copies.
        sTexto.escribeMe(miG, cX + DISTANCIA - 2, cY + DISTANCIA - 2, miBrocha)
    End Sub
#End Region
#Region "Eventos"
    Private Sub frmAviso_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Ignores close requests unless they come from cerrarMe.
        e.Cancel = Not bCerrarForm
    End Sub
    Private Sub frmAviso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.BackColor = SystemColors.Info
        ' Pixels in the background colour become transparent, leaving only the drawn text visible.
        Me.TransparencyKey = Me.BackColor
        Me.lblAviso.Visible = False
        Me.Rotulo = sTexto.Texto
    End Sub
    Private Sub frmAviso_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub
#End Region

End Class
