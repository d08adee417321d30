' Edits three numeric settings and a notes check box held in shared globals (ITEMAX, ERMIN, DIFER,
' bVerNotas). On load it copies the globals into aVar and shows them formatted. The text boxes
' then edit aVar: focus shows the raw value, and leaving a box reformats it and stores it back.
' The globals are written only when the accept button is clicked. The form can close only through
' its two buttons.
Imports funGene
Imports funSLUG

Public Class frmEntorno

    ''' <summary>
    ''' Working copies of the three settings, indexed 1 to 3 to match the text box index; slot 0 is
    ''' not used by this code.
    ''' </summary>
    Private aVar(3) As Single

    ''' <summary>
    ''' Gates FormClosing, so the window cannot be closed from the title bar until one of the
    ''' buttons sets this.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private sIdioma As String = "es-ES"


    Private Sub Establecer_Idioma()
        Try
            Me.BAceptar_1.Text = "&" & funGene.APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & funGene.APLI_GENE_ITEM_CANCELAR

            Dim oRes As New Resources.ResourceManager(GetType(frmEntorno))
            ' The UI culture is set before the lookups below, so GetString resolves against
            ' sIdioma; it changes the culture of the whole UI thread, not only this form.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = oRes.GetString("titulo")

            Me.GroupBox1.Text = oRes.GetString("grupo1")
            Me.GroupBox2.Text = oRes.GetString("grupo2")
            Me.GroupBox3.Text = oRes.GetString("grupo3")
            Me.lblDatos_1.text = oRes.GetString("label1")
            Me.lblDatos_2.text = oRes.GetString("label2")
            Me.lblDatos_3.text = oRes.GetString("label3")

            Me.optTipoDat_1.text = oRes.GetString("opt1")
            Me.optTipoDat_2.text = oRes.GetString("opt2")
            Me.chkDatos_0.Text = oRes.GetString("chek0")


        Catch
            ' Any failure, such as an unknown culture name or missing resources, is passed to
            ' idiomaError with the requested language.
            idiomaError(sIdioma)
        End Try
    End Sub
    ''' <summary>
    ''' Enables the accept button and reports the same flag; with bExiste fixed at True, this always
    ''' returns True.
    ''' </summary>
    Public Function DaButi() As Boolean

        Dim bExiste As Boolean = True

        BAceptar_1.Enabled = bExiste

        Return bExiste
    End Function

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click

        Dim oDato As Button = CType(sender, Button)

        Dim iIndex As Integer = getIndex(oDato.Name)


        Dim bSegui As Boolean
        bSegui = True

        ' Set before DialogResult: under Mono setting it raises FormClosing at once, which must
        ' pass.
        bCerrarForm = True
        ' The index taken from the clicked button chooses the outcome: 1 commits the edits, and
        ' anything else cancels them.
        Select Case iIndex
            Case 1
                If bSegui Then

                    oDato.Focus()
                    ' The text boxes never write the globals directly, so edits reach them only
                    ' here, on accept.
                    ITEMAX = aVar(1)
                    ERMIN = aVar(2)
                    DIFER = aVar(3)


                    bVerNotas = chkDatos_0.Checked


                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Exit Sub
                End If

            Case Else
                DialogResult = Windows.Forms.DialogResult.Cancel

        End Select
    End Sub

    Private Sub frmProProyecto_FormClosing(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing

        ' Example: a title-bar close before any button click leaves bCerrarForm False, so Cancel
        ' becomes True and the form stays open.
        e.Cancel = Not bCerrarForm
    End Sub

    Private Sub frmProProyecto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        sIdioma = idiomaAplicacion
        Call Establecer_Idioma()

        GroupBox3.visible = False
        GroupBox1.visible = False

        ' Each global is copied into its slot first, so the box shows the formatted text while
        ' aVar keeps the unformatted number.
        aVar(1) = ITEMAX
        Me.txtDatos_1.Text = controlValorCampo(0, 1, aVar(1).ToString)

        aVar(2) = ERMIN
        Me.txtDatos_2.Text = controlValorCampo(0, 2, aVar(2).ToString)
        aVar(3) = DIFER
        Me.txtDatos_3.Text = controlValorCampo(0, 3, aVar(3).ToString)

        chkDatos_0.Checked = bVerNotas

        Call DaButi()

    End Sub
    Private Sub optTipoDat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoDat_2.CheckedChanged, optTipoDat_1.CheckedChanged

        Dim rad As RadioButton = CType(sender, RadioButton)
        Dim iIndex As Integer
        iIndex = getIndex(rad.Name)

    End Sub
    Private Sub txtDatos_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_1.GotFocus, txtDatos_2.GotFocus, txtDatos_3.GotFocus

        Dim oDato As TextBox = CType(sender, TextBox)
        Dim iIndex As Integer = getIndex(oDato.Name)


        ' On focus the box swaps to the raw stored number, which undoes the display formatting
        ' while the user edits.
        oDato.Text = aVar(iIndex).ToString

    End Sub

    Private Sub txtDatos_1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub

    Private Sub txtDatos_1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus
        Dim oDato As TextBox = CType(sender, TextBox)

        oDato.Text = controlValorCampo(0, 1, oDato.Text)
        ' Field 1 is kept as a whole number: CInt rounds the parsed text before it is stored as a
        ' Single.
        aVar(1) = CInt(oDato.Text.ToNumber)

    End Sub

    Private Sub txtDatos_2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_2.KeyPress, txtDatos_3.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub
    Private Sub txtDatos_2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_2.LostFocus, txtDatos_3.LostFocus
        Dim oDato As TextBox = CType(sender, TextBox)

        Dim iIndex As Integer = getIndex(oDato.Name)

        Try

            ' Fields 2 and 3 share this handler, and the control index decides which aVar slot and
            ' format rule apply.
            oDato.Text = controlValorCampo(0, iIndex, oDato.Text)
            aVar(iIndex) = oDato.Text.ToNumber

        Catch ex As Exception
            Stop
        End Try

    End Sub

End Class
