' Shows a modal dialog where the user picks one of the project's time series, a differencing order
' from 0 to 3, a starting value and two flags; the caller then reads the choices back through
' read-only properties. The constructor seeds the fields from its arguments, and Load fills the
' combo and selects the series that was passed in. Every control change calls DaButi, which
' enables or disables the accept button. Accept copies the text box and spinner into nValIn and
' nDifer. Both buttons set DialogResult and hide the form, and any other close is sent through the
' click handler with the cancel button.
Imports funGene

Public Class frmArimaIni
#Region "Declaraciones"
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set to True as soon as a button has decided the result, so that FormClosing does not call
    ''' the click handler a second time.
    ''' </summary>
    Private bCerrarForm As Boolean = False 'Para la accion al cerrar la ventana
    Dim _miProyecto As clsProyectoTrasero
    Dim _listaSerie As ArrayList
    Dim _laSerie As clsSerieDatosTempo

    ''' <summary>
    ''' nDifer and nValIn back the Diferenciacion and ValorIni properties; nTopeMin and nTopeMax are
    ''' the only bounds applied to the starting value.
    ''' </summary>
    Dim nDifer As Byte
    Dim nValIn, nTopeMax, nTopeMin As Single

    'Idioma
    Private sIdioma As String = "es-ES"
    Private Sub Establecer_Idioma()
        Try

            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            Dim rm As New Resources.ResourceManager(GetType(frmArimaIni))
            ' GetString reads the current UI culture when it is called, so the culture has to be
            ' set before the lookups below; any failure here goes to idiomaError.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)

            Me.Text = rm.GetString("titulo")
            lblCombo_1.Text = rm.GetString("nombre")
            lblRotulo_1.Text = rm.GetString("rotulo_1")
            lblRotulo_2.Text = rm.GetString("rotulo_2")
            lblNota_1.Text = rm.GetString("nota_1")

            chkInfo_1.Text = rm.GetString("chkInfo_1")
            chkInfo_2.Text = rm.GetString("chkInfo_2")
        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub

#End Region


    Public ReadOnly Property Diferenciacion() As Byte
        Get
            Return nDifer
        End Get
    End Property

    Public ReadOnly Property Serie() As clsSerieDatosTempo
        Get
            Return _laSerie
        End Get
    End Property

    Public ReadOnly Property SoloPositivos() As Boolean
        Get
            ' Reads the check box itself rather than a stored copy, so the caller still gets the
            ' current state after the form is hidden.
            Return chkInfo_1.Checked
        End Get
    End Property

    Public ReadOnly Property Tipificacion() As Boolean
        Get
            Return chkInfo_2.Checked
        End Get
    End Property

    Public ReadOnly Property ValorIni() As Single
        Get
            Return nValIn
        End Get
    End Property

    Public Sub New(ByVal eseProyecto As clsProyectoTrasero, ByVal esaSerie As clsSerieDatosTempo, ByVal Difer As Byte, Optional ByVal ValorIni As Single = 0, Optional ByVal SoloPosi As Boolean = True, Optional ByVal Tipifi As Boolean = True)
        'Iniciar componentes
        InitializeComponent()
        _miProyecto = eseProyecto
        _listaSerie = _miProyecto.EnumeraSeries
        _laSerie = esaSerie
        ' no puede ser menor que 0 ni mayorque 3
        nDifer = fMax(0, fMin(Difer, 3))
        nValIn = ValorIni
        'cuadro de tope de la derecha
        ' número exagerdamente grande o pequeño
        ' para que sirva, el resultado
        ' del contraste  ADF
        'por lo tanto tendrá que
        'irse a mano con literal
        nTopeMin = -1 * 1000000
        nTopeMax = +1000000
        chkInfo_1.Checked = SoloPosi
        chkInfo_2.Checked = Tipifi
    End Sub


    Public Function DaButi() As Boolean
        Dim bValor As Boolean

        ' Starts from InterCerrado's check of the stored nValIn against the two bounds, not the
        ' text box contents, then forces False when there is no series list, the list is empty, or
        ' no series is selected.
        bValor = InterCerrado(nTopeMin, nValIn, nTopeMax)

        If _listaSerie Is Nothing Then
            bValor = False
        Else
            If _listaSerie.Count <= 0 Then
                bValor = False
            End If
        End If

        If _laSerie Is Nothing Then
            bValor = False
        End If

        BAceptar_1.Enabled = bValor

        DaButi = bValor

    End Function


    Private Sub BAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim Boton As System.Windows.Forms.Button = eventSender
        Dim Index As Integer = getIndex(Boton.Name)
        Dim bOK As Boolean

        bOK = True
        Select Case Index
            Case 1

                bOK = Me.DaButi
                ' A failed check leaves the form open and DialogResult unset.
                If Not bOK Then Exit Sub

                nValIn = CType(txtDatos_3.Text.ToNumber, Single)
                ' The Byte conversion cannot overflow because Load limits the spinner to 0..3.
                nDifer = CType(NumericUpDown_1.Value, Byte)

                ' This is set before DialogResult so FormClosing does not run the cancel path again.
                ' The form is hidden rather than closed so the caller can still read the properties.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK

            Case Else
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select

        Me.Hide()
    End Sub

    Private Sub chkInfo_1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInfo_1.CheckedChanged
        Call DaButi()
    End Sub
    Private Sub chkInfo_2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInfo_2.CheckedChanged
        Call DaButi()
    End Sub


    Private Sub ComboBox_1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
        Dim objeto As vTipoDuploObjeto = ComboBox_1.SelectedItem
        Dim dato As vTipoDuploObjeto = objeto

        Dim Valor As Single

        'Recojo la serie de la elección
        _laSerie = CType(dato.oDato, clsSerieDatosTempo).clonaClase

        Valor = buscaPrimerNoNulo(_laSerie, _miProyecto)

        ' Shows buscaPrimerNoNulo's result rounded to two decimals, for example 12.3456 shows as
        ' 12.35.
        txtDatos_3.Text = Math.Round(Valor, 2).ToString
        Call DaButi()

    End Sub

    Private Sub frmArimaIni_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If Not (bCerrarForm) Then
            ' Passes the cancel button, so the Case Else branch sets DialogResult to Cancel.
            BAceptar_Click(BAceptar_0, New System.EventArgs())
        End If

    End Sub


    Private Sub frmArimaIni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sIdioma = funDeclara.IdiomaDeLaLibreria

        Call Establecer_Idioma()

        With Me
            ' Centres the form on the primary screen; the zero size is ignored because only
            ' Location is specified. For example, a 1920-pixel-wide screen and a 400-pixel-wide
            ' form give x = 760.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - .Width) / 2, (Screen.PrimaryScreen.Bounds.Height - .Height) / 2, 0, 0, BoundsSpecified.Location)
        End With

        ' Disabled, so Tipificacion keeps the value given to the constructor.
        chkInfo_2.Enabled = False

        If Not _listaSerie Is Nothing Then
            If _listaSerie.Count > 0 Then

                ComboBox_1.Items.Clear()

                Dim nElemen As Integer = 0, i As Integer = 0
                Dim ocSerie As clsSerieDatosTempo


                'Las cargo en el Combo
                For Each ocSerie In _listaSerie
                    ComboBox_1.Items.Add(New funGene.funDeclara.vTipoDuploObjeto(ocSerie, ocSerie.Nombre))

                    ' Remembers the position of the series whose IDE matches the one passed in;
                    ' with no match nElemen stays 0 and the first series is selected.
                    If Not _laSerie Is Nothing AndAlso ocSerie.IDE = _laSerie.IDE Then
                        nElemen = i
                    End If

                    i = i + 1
                Next

                If ComboBox_1.Items.Count > 0 Then

                    ' Setting the index can raise SelectedIndexChanged, which overwrites _laSerie
                    ' and the text box.
                    ComboBox_1.SelectedIndex = nElemen

                End If

            End If
        End If

        NumericUpDown_1.Minimum = 0
        NumericUpDown_1.Maximum = 3
        NumericUpDown_1.Increment = 1
        NumericUpDown_1.Value = nDifer

        ' Runs after the combo selection, so the box shows the caller's ValorIni instead of the
        ' value the selection handler just wrote.
        txtDatos_3.Text = nValIn.ToString
        Call DaButi()

    End Sub

    Private Sub NumericUpDown_1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown_1.ValueChanged
        Call DaButi()
    End Sub

    Private Sub txtDatos_3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_3.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub


    Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus
        Dim ValorIni As Single
        Dim Caja As TextBox = sender

        ValorIni = Caja.Text.ToNumber
        ' Clamps the typed value to ±1,000,000, so 2500000 becomes 1000000; nValIn itself is only
        ' updated on accept.
        ValorIni = fMax(nTopeMin, fMin(ValorIni, nTopeMax))

        Caja.Text = ValorIni

        Call DaButi()

    End Sub

End Class
