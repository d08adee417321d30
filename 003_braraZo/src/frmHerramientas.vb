' Runs a singleton dialog with Accept and Cancel buttons; every close goes through cerrarFormu,
' which sets DialogResult, hides the form and raises QueMeCierro. FormClosing intercepts closes
' the buttons did not start: unless bCerrarForm is already set, it runs the cancel path and
' cancels that close, while bOtraVezNo keeps the form open after a refused attempt. Accept depends
' on bHayCambios through daButi, and Load sets the language, centres the form and clears that flag
' before the first daButi call.
Imports funGene

Public Class frmHerramientas

#Region "Declaraciones"
    ''' <summary>
    ''' Shared, so every Instance call reaches the same form until that form is disposed.
    ''' </summary>
    Private Shared ChildInstance As frmHerramientas = Nothing
    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    Private bOtraVezNo As Boolean = False
    Private bHayCambios As Boolean
    Private sTexto As String
    Private elToolTip As ToolTip

    Public Event QueMeCierro()
    Private sIdioma As String = "es-ES"
#End Region

    Sub New()
        ' Llamada necesaria para el servicio del Diseñador.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Creates a form only when none exists or the last one was disposed; otherwise it returns the
    ''' open one, raised above other windows.
    ''' </summary>
    Public Shared Function Instance() As frmHerramientas
        If ((ChildInstance Is Nothing) OrElse ChildInstance.IsDisposed) Then
            ChildInstance = New frmHerramientas()
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    Private Sub Establecer_Idioma()
        Try
            btnAceptar_1.Text = "&" + funGene.APLI_GENE_ITEM_ACEPTAR
            btnAceptar_0.Text = "&" + funGene.APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(btnAceptar_1, funGene.APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(btnAceptar_0, funGene.APLI_GENE_ITEM_CANCELAR)

            Dim res_mensaje As New System.Resources.ResourceManager(GetType(frmHerramientas))
            ' Must precede GetString, which picks the resource set from the current UI culture;
            ' the switch applies to the whole UI thread.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = res_mensaje.GetString("titulo")

        Catch
            ' Any failure, such as an unknown culture name, is reported with the language that was
            ' tried.
            funGene.idiomaError(sIdioma)
        End Try
    End Sub

    Private Sub cerrarFormu(ByVal bAceptar As Boolean)
        Dim bSeguir As Boolean = True
        ' Cleared on each attempt so an earlier refusal does not block this one.
        bOtraVezNo = False
        Dim bReturn As DialogResult

        If bAceptar Then
            bSeguir = daButi()
            If bSeguir Then
                ' Set before DialogResult so that the next FormClosing lets the close through instead
                ' of coming back here.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                bOtraVezNo = True
                Exit Sub
            End If
        Else
            If bHayCambios Then
                ' Yes accepts through a recursive call, No falls through to the cancel path, and
                ' Cancel sets bOtraVezNo and leaves the form open.
                bReturn = MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & APLI_GENE_AVISO80_1, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                If bReturn = DialogResult.Yes Then
                    cerrarFormu(True)
                    Exit Sub
                ElseIf bReturn = DialogResult.Cancel Then
                    bOtraVezNo = True
                    Exit Sub
                End If
            End If
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Me.Hide()
        RaiseEvent QueMeCierro()
    End Sub

    ''' <summary>
    ''' Both reports and applies the state: Accept is enabled only while bHayCambios is true, so an
    ''' Accept with no changes is refused.
    ''' </summary>
    Public Function daButi() As Boolean
        Dim bB As Boolean = bHayCambios

        btnAceptar_1.Enabled = bB

        Return bB
    End Function

    Private Sub iniFormu()
        bHayCambios = False
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar_0.Click, btnAceptar_1.Click
        Dim button As Button = CType(sender, Button)
        Dim nIndEnu As Integer = getIndex(button.Name)

        ' Index 1 takes the accept path; any other index cancels.
        cerrarFormu(nIndEnu = 1)
    End Sub

    ''' <summary>
    ''' For a title-bar close with bCerrarForm false, the cancel path runs (possibly prompting), and
    ''' this close is cancelled.
    ''' </summary>
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bOtraVezNo Then
            e.Cancel = True
        Else
            If Not bCerrarForm Then
                cerrarFormu(False)
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        elToolTip = New ToolTip

        sIdioma = funGene.IdiomaDeLaLibreria

        Establecer_Idioma()

        With Me
            ' Centres on the primary screen: on a 1920-wide screen, a 400-wide form gets x = 760;
            ' the zero sizes are ignored because only Location is specified.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With

        iniFormu()
        bMeMeto = True

        ' Disables Accept at start, since iniFormu has just cleared bHayCambios.
        daButi()
    End Sub

End Class
