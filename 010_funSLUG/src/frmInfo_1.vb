' A dialog form derived from ctlFormRelleno. On Load it sets the thread's UI culture from the
' library language, reads its title from resources and centers itself on the primary screen. Its
' accept/cancel handler sets DialogResult and hides the form instead of closing it, and index 1 is
' allowed only when DaButi returns True.
Imports System.Windows.Forms
Imports System.Resources
Imports System.Globalization
Imports System.Threading
Imports funGDI.funFigu.esaFigura
Imports funGDI.funRelleno
Imports funGDI.funPluma
Imports funGDI.funDeclara
Imports funGDI.funGDI
Imports funGene.funCadenas
Imports funGene.funTipos
Imports funGene.funMisce
Imports funGene.funMates
Imports funGene.funImagenes
Imports funGene.funDeclara
Imports funGene.funCtrs
Imports funGene.funExtensiones
Imports funPibe.funTextoAProps
Imports funHidro.funCATdeclara
Imports funHidro.esaAlgoPendientes
Imports funGDI.funOjbetos
Imports funGDI.funClipp
Imports braraZo.funDeclaControles
Imports braraZo.braraZo
Imports braraZo.ctlFormRelleno
Imports braraZo.ctlPanelTabulable
Imports braraZo.ctlAlgoPendientes
Imports braraZo.ctlProgreso
Imports braraZo.ctlCaption

Partial Public Class frmInfo_1
    Inherits braraZo.ctlFormRelleno

    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        'establece que idioma se va a usar
        Dim resources As ResourceManager
        ' Changing CurrentUICulture affects every later resource lookup on this thread. An invalid
        ' culture name or a missing resource ends in idiomaError.
        Try
            resources = New ResourceManager(GetType(frmInfo_1))
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)
            Me.Text = resources.GetString("titulo")
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub

    Public Sub New()

        ' Llamada necesaria para el diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue el código de inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Validation hook for the accept button; False stops the dialog from returning OK.
    ''' </summary>
    Public Function DaButi() As Boolean
        Return False
    End Function

    Private Sub iniFormu()
    End Sub

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim bRes As Boolean
        Dim nIndex As Integer
        Dim elBoton As Button
        elBoton = sender
        ' The button's role comes from its name index: 1 means accept, anything else cancels.
        nIndex = getIndex(elBoton.Name)
        bRes = True
        If nIndex = 1 Then
            bRes = DaButi()
            If Not bRes Then Exit Sub
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        bCerrarForm = True
        Me.Hide()
    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bCerrarForm Then
            'lo cierro
        Else
        End If
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        elToolTip = New System.Windows.Forms.ToolTip
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

        With Me
            ' BoundsSpecified.Location moves the form without applying the zero width and height.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With
        ' Set before iniFormu and DaButi run.
        bMeMeto = True
        iniFormu()
        DaButi()
    End Sub
End Class
