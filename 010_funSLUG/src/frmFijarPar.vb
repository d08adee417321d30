' A modal dialog for editing three integer parameters held by a clsInterpretaSlug object: TMAX,
' NCAM and FF. On load it localizes its captions, centres itself, hides the FF selector and the
' info button, and copies the interpreter's values into public fields and text boxes. Keystrokes
' in the text boxes are filtered, and edits are written to the fields when a box loses focus. OK
' stays enabled only while TMAX and NCAM are both positive, and closing the window by any other
' route becomes a Cancel.
Imports funGene
Imports funPibe

Public Class frmFijarPar
    Inherits braraZo.ctlFormRelleno
    '
    ' ##### Establece los parámetros para el problema a estudiar #####
    '
    ' FECHA DE CREACIÓN:        24-11-2012
    ' FECHA ULTIMA MODIFICAC.:  24-11-2012
    ' LENGUAJE:                 VB.Net
    '
    ' (Basado en frmParametros)
    '
    Private esaInterpreta As clsInterpretaSlug
    ''' <summary>
    ''' The caller reads these fields after an OK result; the shown code never assigns them back to
    ''' esaInterpreta.
    ''' </summary>
    Public TMAX, NCAM As Integer
    Public FF As Integer
    '
    Private sTexto As String        ' Para permitir sólo cambios válidos
    ''' <summary>
    ''' Stays False until Load, so focus and combo events raised before the form is set up are
    ''' ignored.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Marks that a button asked for the close, so FormClosing can tell it apart from other close
    ''' paths.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    '
    ' ToolTip para controles de un mismo tipo
    Private elToolTip As ToolTip
    '
    Private sIdioma As String = "es-ES"   ' Por defecto
    '
    Private Sub Establecer_Idioma()
        ' Any exception in the captions or resource lookups is passed to idiomaError instead of
        ' stopping the load.
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            '
            ' Agregará los tooltip
            elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)
            '
            '
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmFijarPar))
            '
            ' *** Para asumir el idioma seleccionado ***
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            ' GetString without a culture argument uses the thread's UI culture, so these lookups
            ' must follow the culture change.
            Me.Text = resources.GetString("titulo")
            '
            lblRotulo_1.Text = resources.GetString("lblR_1")
            lblRotulo_2.Text = resources.GetString("lblR_2")
            lblRotulo_3.Text = resources.GetString("lblR_3")
            '
            lblUnis_1.Text = APLI_PIBE_ITEM_SEGUNDOS
            '
            Me.Button1.Text = resources.GetString("btnIni")
            elToolTip.SetToolTip(Me.btn_1, resources.GetString("btn_1"))
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub
    '
    Public Sub New(ByVal Interpreta As clsInterpretaSlug)
        '
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        '
        ' Add any initialization after the InitializeComponent() call.
        '
        esaInterpreta = Interpreta
        '
    End Sub
    '
    Public Function DaButi() As Boolean
        Dim b As Boolean = True
        ' FF is not checked here. For example, TMAX=0 and NCAM=5 gives False, which disables OK.
        b = TMAX > 0 And NCAM > 0
        '
        BAceptar_1.Enabled = b
        '
        Return b
    End Function
    '
    Private Sub iniFormu()
        '
        Dim i As Integer
        '
        TMAX = esaInterpreta.TMAX
        NCAM = esaInterpreta.NCAM
        FF = esaInterpreta.FF
        '
        txtDatos_1.Text = TMAX.ToString
        txtDatos_2.Text = NCAM.ToString
        '
        cmbDatos_2.Items.Clear()

        ' Item k sits at index k-1, which is the mapping used when selecting and reading FF.
        For i = 1 To 6
            cmbDatos_2.Items.Add(i)
        Next
        If cmbDatos_2.Items.Count > 0 Then
            ' The result is used as a 1-based position, so it must lie in 1..6, or SelectedIndex
            ' throws.
            i = fMax(1, fMin(FF, 6))
            cmbDatos_2.SelectedIndex = i - 1
        End If
        '
    End Sub
    '
    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        '
        Dim tBoton As Button = CType(sender, Button)
        ' Index 1 is OK; any other index, including that of BAceptar_0, cancels.
        Dim nBoton As Integer = getIndex(tBoton.Name)
        Dim b As Boolean = True
        '
        Select Case nBoton

            Case 1
                b = DaButi()
                ' If the values are invalid, the method leaves without setting the flag, so the
                ' form stays open.
                If Not b Then Exit Sub
                '
                ' The flag comes before DialogResult, whose FormClosing Mono raises at once.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Case Else
                ' Assigning DialogResult on a modal form closes it, which raises FormClosing with
                ' the flag already set.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
        '
    End Sub
    '
    Private Sub btn_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_1.Click
        '
        Dim elFormu As frmInfo_1 = New frmInfo_1
        '
        If elFormu.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
        End If
        '
        elFormu.Close()
        ' The result is ignored. ShowDialog does not dispose the form, hence the explicit Dispose.
        elFormu.Dispose()
        '
    End Sub
    '
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '
        If IniParametros(esaInterpreta, TMAX, NCAM, FF) Then
            ' These lines repeat iniFormu's display logic with whatever the fields now hold;
            ' DaButi runs whether or not IniParametros succeeds.
            txtDatos_1.Text = TMAX.ToString
            txtDatos_2.Text = NCAM.ToString
            If cmbDatos_2.Items.Count > 0 Then
                Dim i As Integer = fMax(1, fMin(FF, 6))
                cmbDatos_2.SelectedIndex = i - 1
            End If
        End If
        '
        DaButi()
    End Sub
    '
    Private Sub cmbDatos_2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_2.SelectedIndexChanged
        '
        If Not bMeMeto Then Exit Sub
        '
        Dim i As Integer = cmbDatos_2.SelectedIndex
        ' Index 0 gives FF=1.
        FF = i + 1
        '
        DaButi()
    End Sub
    '
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '
        If Not bCerrarForm Then
            ' A title-bar close or Alt+F4 takes the cancel branch, which sets the flag, so the
            ' second FormClosing does nothing.
            BAceptar_Click(BAceptar_0, New System.EventArgs())
        End If
        '
    End Sub
    '
    Private Sub frmHerramientas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '
        elToolTip = New ToolTip    ' Para mostrar información
        ' **** Idioma usado en la librería ****
        sIdioma = IdiomaDeLaLibreria
        '
        Call Establecer_Idioma()
        '
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, Windows.Forms.BoundsSpecified.Location)
        '
        btn_1.Visible = False
        ' With these hidden, FF changes only through iniFormu or Button1.
        lblRotulo_3.Visible = False
        cmbDatos_2.Visible = False
        '
        bMeMeto = True
        ' bMeMeto must already be True, so selecting the combo item in iniFormu passes through the
        ' handler and keeps FF in step.
        Call iniFormu()
        Call DaButi()
        '
    End Sub
    '
    Private Sub txtDatos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.GotFocus, txtDatos_2.GotFocus
        Dim tTexto As TextBox = CType(sender, TextBox)
        If Not bMeMeto Then Exit Sub
        ' Stores the text on entry, so LostFocus updates a field only when the text really
        ' changed.
        sTexto = tTexto.Text
    End Sub
    '
    Private Sub txtDatos_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress, txtDatos_2.KeyPress
        '
        Dim tTexto As TextBox = CType(sender, TextBox)
        Dim nCampo As Integer = getIndex(tTexto.Name)
        ' Codes below 32, such as Backspace and Enter, skip the numeric filter.
        Dim KeyAscii As Integer = AscW(e.KeyChar)
        '
        If KeyAscii >= 32 Then
            Select Case nCampo
                Case 1, 2
                Case Else
                    GoTo salir
            End Select
            e = LimitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
        End If
        '
salir:
        ' Enter is swallowed and turned into a Tab, which moves focus and so triggers LostFocus.
        If KeyAscii = Keys.Enter Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
        '
    End Sub
    '
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus, txtDatos_2.LostFocus
        '
        Dim tTexto As TextBox = CType(sender, TextBox)
        Dim nCampo As Integer = getIndex(tTexto.Name)
        '
        tTexto.Text = controlValorCampo(8, nCampo, tTexto.Text)
        '
        If Not bMeMeto Then Exit Sub
        If sTexto <> tTexto.Text Then
            Select Case nCampo
                Case 1
                    ' For example, editing the text to "30" sets TMAX to 30, and DaButi then
                    ' re-checks OK.
                    TMAX = CInt(tTexto.Text.ToNumber)
                Case 2
                    NCAM = CInt(tTexto.Text.ToNumber)
            End Select
        End If
        '
        Call DaButi()
        '
    End Sub
    '
    Private Sub txtDatos_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.TextChanged, txtDatos_2.TextChanged
        '
    End Sub
    '
End Class
