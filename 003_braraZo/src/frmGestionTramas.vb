' A dialog form kept as one shared instance, with an accept button and a cancel button. On load it
' localizes its texts, centers itself on the primary screen and clears the change flag, which
' gates the accept button. The click handler picks a DialogResult and hides the form. FormClosing
' turns any other close into the cancel path. The flags bCerrarForm and bOtraVezNo carry the click
' outcome to the closing handler.
Imports funGene
Imports funGene.funInier
Imports funGene.funDeclara
Imports funGene.funMisce
Public Class frmGestionTramas

#Region "Variables globales"
    Private bMeMeto As Boolean

    ''' <summary>
    ''' Set once a button has chosen a result; FormClosing lets the close proceed only when this is
    ''' True.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Set when accept is refused or the discard prompt is cancelled, so the next FormClosing is
    ''' cancelled and the form stays open.
    ''' </summary>
    Private bOtraVezNo As Boolean = False
    ''' <summary>
    ''' Pending-changes flag: it enables accept and triggers the confirmation prompt on cancel;
    ''' iniFormu resets it.
    ''' </summary>
    Private bHayCambios As Boolean
    Private elToolTip As ToolTip

    Private sIdioma As String = "es-ES"

#End Region

#Region "Constructor"

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
    End Sub

#End Region

#Region "Control de Instancias"

    ' Matiene el puntero al Singleton
    Private Shared ChildInstance As frmGestionTramas = Nothing

    ''' <summary>
    ''' Creates a new form only when none exists or the previous one was disposed, then brings it to
    ''' the front.
    ''' </summary>
    Public Shared Function Instance() As frmGestionTramas

        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmGestionTramas()
        End If
        ChildInstance.BringToFront()

        Return ChildInstance
    End Function

#End Region

#Region "Establecer Idioma"

    ''' <summary>
    ''' Needs elToolTip already created, which Load does first. An unknown culture name or any other
    ''' failure is passed to idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()

        Try
            btnAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            btnAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(btnAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(btnAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim MiResourceManager As New Resources.ResourceManager(GetType(frmGestionTramas))
            Dim MiCultureInfo As New System.Globalization.CultureInfo(sIdioma)
            ' The UI culture must be switched before GetString so "titulo" is read for sIdioma.
            System.Threading.Thread.CurrentThread.CurrentUICulture = MiCultureInfo

            Me.Text = MiResourceManager.GetString("titulo")

        Catch ex As Exception
            idiomaError(sIdioma)
        End Try

    End Sub

#End Region

#Region "Actualizar"

    ''' <summary>
    ''' Refreshes the accept button and returns the same value, so callers can use it both to
    ''' refresh and to test.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bBool As Boolean

        bBool = bHayCambios

        btnAceptar_1.Enabled = bBool

        Return bBool
    End Function

#End Region

#Region "Inicializacion de las variables del formulario"

    Private Sub iniFormu()
        bHayCambios = False
    End Sub

#End Region

#Region "Eventos Botones Aceptar y Cancelar"

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar_1.Click, btnAceptar_0.Click
        Dim MiBoton As Button = DirectCast(sender, Button)
        Dim iBoton As Integer

        iBoton = getIndex(MiBoton.Name)

        Dim bBool As Boolean = True
        'Comprobaciones previas para salir

        bOtraVezNo = False
        ' Index 1 is accept; any other index takes the cancel path.
        Select Case iBoton
            Case 1
                bBool = DaButi()

                If bBool Then
                    bCerrarForm = True
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Else
                    bOtraVezNo = True
                    Exit Sub
                End If

            Case Else

                If bHayCambios Then
                    Dim Opc As System.Windows.Forms.DialogResult
                    Dim sMsg As String
                    Dim sTit As String

                    sMsg = APLI_GENE_AVISO93 & "." & vbCrLf & APLI_GENE_AVISO80_1
                    sTit = APLI_GENE_ITEM_CONFIRMAR

                    ' Yes re-enters as accept, No falls through to cancel, Cancel keeps the form
                    ' open.
                    Opc = MessageBox.Show(sMsg, sTit, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    If Opc = System.Windows.Forms.DialogResult.Yes Then
                        btnAceptar_Click(btnAceptar_1, e)
                        Exit Sub
                    ElseIf Opc = System.Windows.Forms.DialogResult.Cancel Then
                        bOtraVezNo = True
                        Exit Sub
                    End If
                End If
                bCerrarForm = True
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Select

        ' Hides rather than disposes, so Instance can hand back the same object.
        Me.Hide()
    End Sub

    Private Sub frmGestionTramas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If bOtraVezNo Then
            e.Cancel = True
            Exit Sub
        End If

        ' A close not started by the buttons, such as the title-bar X, runs the cancel path, and
        ' this close is cancelled.
        If Not bCerrarForm Then
            btnAceptar_Click(btnAceptar_0, New System.EventArgs)
            e.Cancel = True
        End If

    End Sub

#End Region

#Region "Load"
    Private Sub frmGestionTramas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        elToolTip = New ToolTip

        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

        With Me
            ' Only Location is applied, so the zero size is ignored; a 1920-wide screen and
            ' 400-wide form give X = 760.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With

        iniFormu()
        bMeMeto = True
        ' Applies the cleared flag, so accept starts disabled.
        DaButi()
    End Sub

#End Region

End Class
