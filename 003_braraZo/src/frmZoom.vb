''' <summary>
''' Small zoom window placed at a point inside its owner form, showing one zoom factor in both a
''' text box and a TrackBar. It raises cambiaZoom whenever the bar's value changes after Load. Typed
''' text is clamped to the bar's range on Enter or loss of focus and pushed into the bar, whose
''' ValueChanged writes the value back to the text and raises the event. bMeMeto stays False until
''' Load, so nothing is pushed or raised during construction. Closing disposes the form, so Instance
''' builds a fresh one next time.
''' </summary>
Public Class frmZoom
    Inherits braraZo.ctlFormRelleno
    Private Shared ChildInstance As frmZoom = Nothing
    Public Event cambiaZoom(ByVal eseZoom As Single)
    Private nXx As Integer
    Private nYy As Integer
    Private bMeMeto As Boolean = False
    Public Shared Shadows Function Instance(ByVal propietario As Form, ByVal x As Integer, ByVal y As Integer, ByVal factorEscala As Single) As frmZoom
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmZoom(propietario, x, y, factorEscala)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
    Public Sub New(ByVal propietario As Form, ByVal x As Integer, ByVal y As Integer, ByVal factorEscala As Single)
        MyBase.New()
        '
        Dim YY As Single
        YY = factorEscala   'GUARDAR EL VALOR ANTERIOR
        '
        InitializeComponent()
        Me.Owner = propietario
        ' Keeps the window inside the owner, e.g. owner width 800, form width 200 and x 700 give
        ' 600. The result is then offset by the owner's Left and Top to get screen coordinates.
        nXx = funGene.funMates.fMax(0, funGene.funMates.fMin(x, propietario.Width - Me.Width))
        nYy = funGene.funMates.fMax(0, funGene.funMates.fMin(y, propietario.Height - Me.Height))

        nXx = nXx + propietario.Left
        nYy = nYy + propietario.Top
        '
        YY = funGene.funMates.fMax(CSng(TrackBar1.Minimum), funGene.funMates.fMin(YY, CSng(TrackBar1.Maximum)))
        TextBox1.Text = YY.ToString
    End Sub
    ''' <summary>
    ''' Sets the bar from the caller after clamping; CInt rounds the value. Once the form has
    ''' loaded, this also raises cambiaZoom through ValueChanged. It always returns True.
    ''' </summary>
    Public Function cambiaEscala(ByVal factorEscala As Single) As Boolean
        Dim XX As Single

        XX = factorEscala    'GUARDAR EL VALOR ANTERIOR
        XX = funGene.funMates.fMax(CSng(TrackBar1.Minimum), funGene.funMates.fMin(XX, CSng(TrackBar1.Maximum)))
        TrackBar1.Value = CInt(XX)
        Return True
    End Function
    Private Sub validaText1()
        Dim YypeFactor1 As Single
        ' Val reads only the leading number, so text that is not a number gives 0, which the clamp
        ' lifts to Minimum.
        YypeFactor1 = CSng(Val(TextBox1.Text))
        If bMeMeto Then
            YypeFactor1 = funGene.funMates.fMax(CSng(TrackBar1.Minimum), funGene.funMates.fMin(YypeFactor1, CSng(TrackBar1.Maximum)))
            TrackBar1.Value = CInt(YypeFactor1)

        End If
    End Sub


    Private Sub TrackBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        Dim YypeFactor1 As Single
        If Not bMeMeto Then
            Exit Sub
        End If

        YypeFactor1 = TrackBar1.Value
        TextBox1.Text = YypeFactor1.ToString

        RaiseEvent cambiaZoom(YypeFactor1)

    End Sub
    Private Sub frmZoom_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(nXx, nYy)
        bMeMeto = True
        validaText1()

    End Sub
    Private Sub frmZoom_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposing here makes IsDisposed true, so Instance creates a new window instead of
        ' reusing this one.
        Dispose()
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            validaText1()
        End If

    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal_menos, "")
    End Sub
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        validaText1()
    End Sub
End Class
