' Information form whose title comes from a localized resource. It is meant to be reached through
' the shared Instance accessor, which reuses one live form. Its FormClosing handler cancels closes
' that did not come from its accept routine and runs that routine instead, so the form is hidden
' rather than disposed and can be shown again.
Option Strict Off
Option Explicit On
Imports funGene.funDeclara
Imports funGene.funMisce
Public Class frmInfoAlbedo
    Inherits braraZo.ctlFormRelleno


    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    Private bOtraVezNo As Boolean = False

    Private bHayCambios As Boolean

    Private sTexto As String

    Dim elToolTip As ToolTip

    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Single shared form handed out by Instance; it is replaced only when it is missing or has
    ''' been disposed.
    ''' </summary>
    Private Shared ChildInstance As frmInfoAlbedo = Nothing

    'cargar el idioma

    Private Sub Establecer_Idioma()

        Try

            Dim objResourceManager As New Resources.ResourceManager(GetType(frmInfoAlbedo))

            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)

            Me.Text = objResourceManager.GetString("titulo")

        Catch
            idiomaError(sIdioma)
        End Try

    End Sub

    Public Sub New()
        MyBase.new()
        'This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Shared Function Instance() As frmInfoAlbedo

        ' A disposed form cannot be shown again, so a new one is created in that case.
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmInfoAlbedo
        End If

        ChildInstance.BringToFront()
        Return ChildInstance

    End Function

    Public Function DaButi() As Boolean

        Dim bValor As Boolean = True

        Return bValor
    End Function


    Private Sub iniFormu()
        bHayCambios = False
    End Sub

    Private Sub btnAceptar_Click()

        bCerrarForm = True
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Hide()
    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' While bOtraVezNo is True every close attempt is cancelled, including those after accept.
        If bOtraVezNo = True Then
            e.Cancel = True
            Exit Sub
        End If

        ' A close that did not come from the accept routine sets DialogResult to OK and hides the
        ' form, and the close is then cancelled, so the instance survives for the next Instance
        ' call.
        If bCerrarForm = False Then

            Call btnAceptar_Click()

            e.Cancel = True

        End If

    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        elToolTip = New ToolTip

        sIdioma = IdiomaDeLaLibreria

        Establecer_Idioma()

        Me.SetBounds((Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

        Call iniFormu()

        ' Set only once the form has finished loading.
        bMeMeto = True

        Call DaButi()

    End Sub

End Class
