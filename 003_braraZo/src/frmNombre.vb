' Shows a prompt with a caller-supplied title, label and initial text, and hands back the edited
' text through Texto. Accept is enabled only while the trimmed text is non-empty, and this is
' re-checked on every TextChanged. A button click sets DialogResult, marks bCerrarForm and hides
' the form, and any other close is sent down the Cancel path by FormClosing.
Imports funGDI
Imports funGene

Public Class frmNombre
    ''' <summary>
    ''' These constructor values reach the caption, label and box only in iniFormu at load.
    ''' </summary>
    Private elTitulo As String
    Private elRotulo As String
    Private elTexto As String
    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" + APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" + APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim res_mensaje As New System.Resources.ResourceManager(GetType(frmNombre))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            ' iniFormu runs later in Load and overwrites this resource title with elTitulo.
            Me.Text = res_mensaje.GetString("titulo")

        Catch
            funGene.idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the box directly, so after a Cancel it still holds whatever was typed; DialogResult
    ''' tells the two outcomes apart.
    ''' </summary>
    Public ReadOnly Property Texto() As String
        Get
            Return txtDatos_1.Text
        End Get
    End Property

    Public Sub New(ByVal sTitulo As String, ByVal sRotulo As String, ByVal sTexto As String)

        InitializeComponent()

        elTitulo = sTitulo
        elRotulo = sRotulo
        elTexto = sTexto

    End Sub

    Public Function DaButi() As Boolean
        Dim bB As Boolean = False

        ' Whitespace counts as empty: "  " trims to "", so Accept is disabled and the function
        ' returns False.
        bB = txtDatos_1.Text.Trim <> ""

        BAceptar_1.Enabled = bB

        Return bB
    End Function

    Private Sub iniFormu()
        Me.Text = elTitulo
        lblDatos_1.Text = elRotulo
        txtDatos_1.Text = elTexto
    End Sub

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim button As Button = sender
        Dim nIndEnu As Integer = getIndex(button.Name)

        Dim bSeguir As Boolean = True

        If nIndEnu = 1 Then
            ' Re-checked at click time, so empty text is never accepted; when the check fails the
            ' form stays open unchanged.
            bSeguir = DaButi()
            If Not bSeguir Then
                Exit Sub
            Else
                ' Set before DialogResult so that FormClosing does not run the cancel path again.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()
    End Sub

    ''' <summary>
    ''' A close not started by a button, such as the title-bar X, is treated as a Cancel click; the
    ''' close itself is not cancelled.
    ''' </summary>
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then
            BAceptar_Click(BAceptar_0, New EventArgs)
        End If
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        elToolTip = New ToolTip
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria()

        Establecer_Idioma()

        With Me
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With

        ' The box is editable, and setting it in iniFormu raises TextChanged, which
        ' refreshes the Accept button.
        txtDatos_1.ReadOnly = False
        txtDatos_1.BackColor = SystemColors.Info

        ' Runs after Establecer_Idioma so the caller's title replaces the resource title.
        iniFormu()
        bMeMeto = True

        ' Needed when the initial text equals the box's current text, because then no TextChanged
        ' is raised to update Accept.
        DaButi()
    End Sub

    Private Sub txtDatos_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_1.TextChanged
        DaButi()
    End Sub
End Class
