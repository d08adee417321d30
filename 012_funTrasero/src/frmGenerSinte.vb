' Dialog that shows a series' name read-only and lets the user pick two integers, seeded from the
' constructor and returned through NumDatos and NumArmos. The caller creates it with a project, a
' series and both starting values, shows it, then reads the properties. The Load handler localizes
' the text, centres the window and sets up the spin boxes. Both buttons share one click handler,
' which stores the spin values only on accept. A close that does not come from a button is sent
' down the cancel path.
Option Strict Off
Option Explicit On
Imports funGene.funDeclara
Imports funGene.funMisce
Imports funGene.funMates
Public Class frmGenerSinte
    Inherits braraZo.ctlFormRelleno



    ''' <summary>
    ''' Set nowhere in this class.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set by the click handler before DialogResult, so FormClosing can tell a button close from
    ''' any other close.
    ''' </summary>
    Private bCerrarForm As Boolean = False

    Private _miProyecto As clsProyectoTrasero
    Private _laSerie As clsSerieDatosTempo
    ''' <summary>
    ''' Keeps the constructor value until accept overwrites it, so on cancel NumDatos returns the
    ''' original value.
    ''' </summary>
    Private nValor3 As Integer = 0
    Private nValor4 As Integer


    Private sIdioma As String = "es-ES"

    'cargar el idioma

    Private Sub Establecer_Idioma()

        Try

            'botones
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            Dim objResourceManager As New Resources.ResourceManager(GetType(frmGenerSinte))

            ' Sets the UI culture of the calling thread before the lookups, so GetString resolves
            ' in sIdioma; the change stays on the thread after this form. An invalid culture name
            ' ends up in the Catch.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)

            Me.Text = objResourceManager.GetString("titulo")

            Label3.Text = objResourceManager.GetString("rotulo1")   'label
            Label1.Text = objResourceManager.GetString("rotulo2")   'label

            lblRotulo_0.Text = objResourceManager.GetString("nombre")   'label


        Catch
            idiomaError(sIdioma)
        End Try

    End Sub



    Public Sub New(ByVal eseProyecto As clsProyectoTrasero, _
                   ByVal esaSerie As clsSerieDatosTempo, _
                   ByVal Valor3 As Integer, _
                   ByVal Valor4 As Integer)
        MyBase.new()
        'This call is required by the designer.
        InitializeComponent()
        _miProyecto = eseProyecto
        _laSerie = esaSerie

        nValor3 = Valor3
        nValor4 = Valor4
    End Sub

    Public ReadOnly Property NumDatos() As Integer
        Get
            Return nValor3
        End Get
    End Property
    Public ReadOnly Property NumArmos() As Integer
        Get
            Return nValor4
        End Get
    End Property


    ''' <summary>
    ''' Always returns True after enabling the accept button, so the early exit in the accept path
    ''' is never taken.
    ''' </summary>
    Public Function DaButi() As Boolean

        Dim bValor As Boolean = True

        BAceptar_1.Enabled = bValor

        Return bValor
    End Function


    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim Boton As Button = sender
        Dim Index As Integer
        ' Which button was clicked is found from the control name, not from the sender reference.
        Index = getIndex(Boton.Name)

        Dim bCerrar As Boolean = True

        Select Case Index
            Case 1 'GUARDAR

                bCerrar = DaButi()

                If Not bCerrar Then Exit Sub

                ' NumericUpDown.Value is a Decimal; with Option Strict Off it is converted to
                ' Integer on assignment.
                nValor3 = NumericUpDown_1.Value
                nValor4 = NumericUpDown_2.Value

                ' Set before DialogResult so the FormClosing handler does not run the cancel path
                ' again.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK

            Case Else 'DESCARTAR
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Select

        Me.Hide()

    End Sub


    Private Sub frmGenerSinte_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If bCerrarForm = False Then
            ' Passes BAceptar_0 so the shared handler takes the Case Else branch and the result
            ' becomes Cancel; the close itself is not cancelled.
            Call BAceptar_Click(BAceptar_0, New System.EventArgs)
            Exit Sub
        End If

    End Sub

   Private Sub frmGenerSinte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        sIdioma = IdiomaDeLaLibreria

        Establecer_Idioma()

        ' Centres the form on the primary screen; only X and Y are applied, so the zero width and
        ' height are ignored.
        Me.SetBounds((Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

        txtDatos_0.ReadOnly = True
        txtDatos_0.Text = _laSerie.Nombre

        NumericUpDown_1.Minimum = 1
        NumericUpDown_1.Maximum = 1000000

        Dim nValor As Integer = 0

        ' Value must lie within the 1 to 1000000 range set above, or NumericUpDown throws
        ' ArgumentOutOfRangeException.
        nValor = fMax(1, fMin(nValor3, 1000000))

        NumericUpDown_1.Value = nValor
        NumericUpDown_1.Increment = 1

        NumericUpDown_2.Minimum = 0
        ' The upper bound is the value the caller passed in, so the user can only lower the second
        ' count. If the caller passes a negative number, setting Maximum below Minimum also moves
        ' Minimum down to that number.
        NumericUpDown_2.Maximum = nValor4

        nValor = fMax(0, fMin(nValor4, nValor4))

        NumericUpDown_2.Value = nValor
        NumericUpDown_2.Increment = 1

        Call DaButi()

   End Sub

End Class
