' Shows a dialog that edits one laCondicion in one of two modes, picked by the tens digit of
' nTipo: below 10 it watches an element chosen from the graph against a number and a comparison
' picked from laCondicion.aCondi, and from 10 up it watches an element for one of two states, 10
' or 11. The Load handler fills the combos, arms change handling and checks the mode radio button,
' whose handler rebuilds the panels and selection. DaButi checks the inputs and enables the accept
' button. The caller reads the Condicion property after either button hides the form with a
' DialogResult.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Threading
Imports funGene

Public Class frmCondiciones
    Inherits braraZo.ctlFormRelleno

#Region "Campos"

    Private _miGrafo As clsCapaGrafo
    Private _miElemento As clsGrafoEle
    Private _miCondi As laCondicion

    ''' <summary>
    ''' IDE of the element picked in cmbDatos_0, returned as nDepo by Condicion.
    ''' </summary>
    Private nIndexDepo As Integer
    ''' <summary>
    ''' Stays False until Load has filled the controls, so text and comparison changes made while
    ''' loading do not run DaButi.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set by either button, so FormClosing can tell a button close from closing the window
    ''' directly.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private sIdioma As String = "es-ES"

#End Region

#Region "Rutinas"

#Region "Via Código"

#End Region

#Region "Via Menú"

    Private Sub Establecer_Idioma()
        Try

            ' The leading ampersand makes the first letter of each caption an access key.
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            Dim ResourceManager As New System.Resources.ResourceManager(GetType(frmCondiciones))
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)


        Catch
            idiomaError(sIdioma)
        End Try

    End Sub

#End Region

#End Region

#Region "Propiedades"

    ''' <summary>
    ''' Builds a fresh condition from the controls and keeps only nId and nPeri from the stored one.
    ''' The units digit of nTipo is kept and the tens digit follows the mode: with a stored nTipo of
    ''' 23, deposit mode gives 3 and state mode gives 13.
    ''' </summary>
    Public ReadOnly Property Condicion() As laCondicion
        Get

            With Me
                Dim oci As Integer = _miCondi.nTipo Mod 10
                Dim sCondi As laCondicion

                sCondi.nId = _miCondi.nId
                sCondi.nDepo = nIndexDepo
                sCondi.nPeri = _miCondi.nPeri

                If .optTipoDat_1.Checked = True Then

                    sCondi.nTipo = CByte(oci)
                    sCondi.nCapa = CSng(ToNumber(.txtDatos_0.Text))
                    sCondi.nCondi = CByte(.cmbDatos_1.SelectedIndex)

                Else

                    sCondi.nTipo = CByte(oci + 10)
                    ' State conditions carry no threshold, so -9999 fills nCapa.
                    sCondi.nCapa = -9999
                    sCondi.nCondi = CByte(If(.optEstado_1.Checked = True, 11, 10))

                End If

                Return sCondi

            End With

        End Get
    End Property

#End Region

#Region "Constructores Destructores"
    Public Sub New(ByVal bEsNuevo As Boolean, ByVal eseGrafo As clsCapaGrafo, ByVal eseElemento As clsGrafoEle, ByVal esaCondicion As laCondicion)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _miGrafo = eseGrafo
        _miElemento = eseElemento
        _miCondi = esaCondicion

        ' When editing an existing condition the group is disabled, and the radio handler then
        ' preselects the stored element instead of clearing the choice.
        grpBox_1.Enabled = bEsNuevo

    End Sub

#End Region

    ''' <summary>
    ''' Returns True only when an element is selected and, in deposit mode, the text is numeric and
    ''' not negative; it also enables or disables the accept button. It reads the mode from
    ''' _miCondi.nTipo, which the radio handler keeps up to date.
    ''' </summary>
    Public Function DaButi() As Boolean

        Dim e_o_0 As Boolean
        Dim e_o_1 As Boolean
        Dim e_o_2 As Integer

        e_o_0 = Me.cmbDatos_0.SelectedIndex >= 0
        e_o_1 = _miCondi.nTipo >= 10

        If e_o_1 = True Then
            e_o_2 = 1
        Else
            If (IsNumeric(txtDatos_0.Text) AndAlso ToNumber(txtDatos_0.Text) >= 0) = True Then
                e_o_2 = 1
            Else
                e_o_2 = 0
            End If
        End If

        ' The Boolean becomes -1 or 0 before the And with 0 or 1, so the result is nonzero, and so
        ' True, only when both checks pass.
        DaButi = e_o_0 And e_o_2

        Me.BAceptar_1.Enabled = DaButi

    End Function

    Private Sub iniFormu()

        cargaCombo(Me.cmbDatos_0, _miGrafo, _miElemento, 30, True, False, False)

        cmbDatos_1.Items.Clear()

        For n As Integer = 0 To laCondicion.aCondi.GetUpperBound(0)
            Me.cmbDatos_1.Items.Add(laCondicion.aCondi(n))
        Next
        Me.cmbDatos_1.SelectedIndex = 0

    End Sub

#Region "Eventos"

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click

        Dim nIndexCapa As Integer
        Dim pBott As Button

        pBott = CType(sender, Button)
        nIndexCapa = getIndex(pBott.Name)

        Dim bContinua As Boolean = True

        ' The button whose name gives index 1 accepts and stays open while DaButi fails; any other
        ' button cancels.
        If nIndexCapa = 1 Then

            bContinua = DaButi()
            If bContinua = False Then Exit Sub

            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Else

            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End If

        ' The form is only hidden, so the caller can still read Condicion after ShowDialog
        ' returns.
        Me.Hide()

    End Sub

    Private Sub cmbDatos_0_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbDatos_0.SelectedIndexChanged

        Dim vTipo As vTipoDuplo
        Dim pCombo As ComboBox

        pCombo = CType(sender, ComboBox)
        vTipo = CType(pCombo.SelectedItem, vTipoDuplo)

        nIndexDepo = vTipo.nIDE

        DaButi()

    End Sub

    Private Sub cmbDatos_1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDatos_1.SelectedIndexChanged

        If bMeMeto Then DaButi()

    End Sub

    Private Sub frmHerramientas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Closing the window without a button is handled as a cancel.
        If bCerrarForm = False Then
            BAceptar_Click(BAceptar_0, New EventArgs)
        End If

    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        sIdioma = IdiomaDeLaLibreria

        Establecer_Idioma()

        Me.Height = 225
        ' Centres the form on the primary screen; only the location is applied.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        iniFormu()

        bMeMeto = True

        ' Setting the radio buttons fires optTipoDat_CheckedChanged, which loads the mode's panel,
        ' so iniFormu and bMeMeto must come first.
        optTipoDat_1.Checked = _miCondi.nTipo < 10

        optTipoDat_2.Checked = _miCondi.nTipo >= 10

    End Sub

    Private Sub optTipoDat_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optTipoDat_1.CheckedChanged, optTipoDat_2.CheckedChanged

        Dim nIndexCapa As Integer
        Dim pRadio As RadioButton

        pRadio = CType(sender, RadioButton)
        ' Both radio buttons raise this event on a switch; only the one being checked is handled.
        If pRadio.Name = vbNullString Or pRadio.Checked = False Then Exit Sub
        nIndexCapa = getIndex(pRadio.Name)

        If nIndexCapa = 1 Then

            lblCombo_0.Text = "Depósito que controla"
            cargaCombo(cmbDatos_0, _miGrafo, _miElemento, 30, True, False, False)

            ' Keeps the units digit and clears the tens digit, so DaButi sees deposit mode.
            _miCondi.nTipo = _miCondi.nTipo Mod 10
            pan_1.Visible = True

            txtDatos_0.Text = _miCondi.nCapa.ToString

            ' An out-of-range stored comparison falls back to the first entry so SelectedIndex
            ' gets a valid value.
            If _miCondi.nCondi > laCondicion.aCondi.GetUpperBound(0) Then
                _miCondi.nCondi = 0
            End If
            cmbDatos_1.SelectedIndex = _miCondi.nCondi
            pan_2.Visible = False

        Else

            lblCombo_0.Text = "Conducción que controla"
            cargaCombo(cmbDatos_0, _miGrafo, _miElemento, 21, True, False, False)

            _miCondi.nTipo = _miCondi.nTipo Mod 10 + 10
            pan_1.Visible = False

            pan_2.Visible = True
            ' Any value other than 10 or 11 becomes 11 so that one state button is always checked.
            If _miCondi.nCondi <> 11 And _miCondi.nCondi <> 10 Then _miCondi.nCondi = 11

            optEstado_1.Checked = _miCondi.nCondi = 11
            optEstado_0.Checked = _miCondi.nCondi = 10

        End If

        If grpBox_1.Enabled = False Then

            Dim itmDepo As clsGrafoEle

            ' nDepo is treated as one-based here, so the element is read at nDepo - 1.
            itmDepo = CType(_miGrafo.Item(_miCondi.nDepo - 1), clsGrafoEle)
            cmbDatos_0.SelectedItem = New vTipoDuplo(itmDepo.IDE, itmDepo.Texto)

        Else

            cmbDatos_0.SelectedIndex = -1

        End If

        DaButi()

    End Sub

    Private Sub txtDatos_0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_0.KeyDown

        Dim pTexto As TextBox

        pTexto = CType(sender, TextBox)

        Select Case e.KeyCode

            Case Keys.Enter
                e.Handled = True
                ' Enter is swallowed and turned into Tab, moving focus to the next control.
                SendKeys.Send("{TAB}")

        End Select

    End Sub

    Private Sub txtDatos_0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_0.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub

    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        Const cMin As Single = 0
        Const cMax As Single = 10000000000.0F

        If bMeMeto And txtDatos_0.Text.Trim <> vbNullString Then

            Dim mAux As Single = CSng(ToNumber(txtDatos_0.Text))

            ' Clamps the value to the range 0 to 1E10, so -5 becomes 0.
            mAux = fMax(cMin, fMin(mAux, cMax))

            txtDatos_0.Text = mAux.ToString

        End If

        DaButi()

    End Sub

    Private Sub txtDatos_0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.TextChanged

        If bMeMeto Then DaButi()

    End Sub

#End Region

End Class
