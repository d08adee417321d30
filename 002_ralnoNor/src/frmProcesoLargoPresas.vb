''' <summary>
''' Progress window for a long-running job, showing a bar and a caption label. Callers either set
''' Porcentaje to report progress or turn on TimerActivo to let the bar cycle by itself. Both paths
''' end in UpdateEstatus, which moves the bar and, when _TextoVisible is on, writes the value as
''' "nn%". The button raises bCancelar for the job to check, and the user cannot close the window
''' directly.
''' </summary>
Public Class frmProcesoLargoPresas

    Dim nProceso As Int32 = 0
    Private _Porcentaje As Integer = 0
    Private _Rotulo As String
    Private _TextoVisible As Boolean = True
    Private _TimerActivo As Boolean = False

    Public Function calcuCuencaAporta(ByVal codiCuen As String, ByVal miPoly As brimeTec.clsShapePoligono, ByRef aPrec() As Double, ByRef aApor() As Double) As Boolean

    End Function

    Private Sub UpdateEstatus(ByVal nPorcentaje As Integer, Optional ByVal bTexto As Boolean = True)

        ' The text shown depends on _TextoVisible, not on the bTexto argument, so 42 is shown as
        ' "42%" only while the text option is on.
        barProg1.Position = nPorcentaje
        If _TextoVisible Then
            Dim sTexto As String
            sTexto = nPorcentaje.ToString + "%"
            barProg1.Text = sTexto
        End If

    End Sub




    Private Sub BAceptar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click
        ' This button only raises the flag; it does not stop the job or close the form.
        bCancelar = True
    End Sub

    Private Sub frmProcesoLargoPresas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Select Case runs only the matching branch, so the empty cases and any reason not listed
        ' let the form close. Only a user close is cancelled.
        Select Case e.CloseReason

            Case CloseReason.ApplicationExitCall
            Case CloseReason.FormOwnerClosing
            Case CloseReason.MdiFormClosing
            Case CloseReason.None
            Case CloseReason.TaskManagerClosing
            Case CloseReason.UserClosing
                e.Cancel = True
        End Select

    End Sub

    Private Sub frmProcesoLargoPresas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        barProg1.Width = Me.Width
        lblRotulo.Width = barProg1.Width
        TextoRotulo = "Puedes tomarte un café..."
        ' The flag is cleared each time the form loads.
        bCancelar = False

    End Sub

    Public Property Porcentaje() As Integer

        Get
            Return _Porcentaje
        End Get

        Set(ByVal Value As Integer)

            ' Value goes through fMin with 100 and then fMax with 0 before it is stored and shown.
            _Porcentaje = funGene.funMates.fMax(0, funGene.funMates.fMin(Value, 100))
            UpdateEstatus(_Porcentaje, _TextoVisible)

        End Set

    End Property

    Public Property TextoEnBarra() As Boolean

        Get
            Return _TextoVisible
        End Get

        Set(ByVal Value As Boolean)

            _TextoVisible = Value
            UpdateEstatus(_Porcentaje, _TextoVisible)

        End Set

    End Property

    Public Property TextoRotulo() As String

        Get
            Return _Rotulo
        End Get

        Set(ByVal Value As String)

            _Rotulo = Value
            lblRotulo.Text = _Rotulo

        End Set

    End Property

    Public Property TimerActivo() As Boolean

        Get
            Return _TimerActivo
        End Get

        Set(ByVal Value As Boolean)
            _TimerActivo = Value
            Timer1.Enabled = _TimerActivo
        End Set

    End Property

    Public Property TimerInterval() As Int32

        Get
            Return Timer1.Interval
        End Get

        Set(ByVal Value As Int32)
            Timer1.Interval = Value

        End Set

    End Property

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim nPos As Integer
        nPos = barProg1.Position

        nPos = nPos + 1
        ' The bar wraps around instead of stopping: with PositionMax 100, position 99 becomes 100
        ' and is reset to 0. This path writes _Porcentaje directly and skips the setter's fMin and
        ' fMax step.
        If nPos >= barProg1.PositionMax Then
            nPos = 0
        End If

        _Porcentaje = nPos
        UpdateEstatus(_Porcentaje, _TextoVisible)

    End Sub



End Class
