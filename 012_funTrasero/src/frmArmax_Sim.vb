' Dialog that collects settings for a simulation run over a project's series: a date range, an
' independent series picked from a combo box, an initial value kept within ±1,000,000, and two
' option flags. The constructor stores the project, the IDE of the series to preselect, the
' initial value and a list of text items, and Load fills the controls from that state. DaButi
' recomputes whether Accept may be enabled and runs after every change. Accept runs further checks
' on the selected series before returning OK. Closing the window any other way goes through the
' same click handler with the Cancel button as sender.
Imports funGene

Public Class frmArmax_Sim

#Region "Declaraciones"
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set by the click handler once a result is chosen, so FormClosing does not call the handler a
    ''' second time.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private _miProyecto As clsProyectoTrasero
    Private _listaSerie As ArrayList
    ''' <summary>
    ''' IDE of the series that Load preselects in the combo box.
    ''' </summary>
    Private nImpulso As Integer = 0
    ''' <summary>
    ''' Stays Nothing until a combo box selection, and DaButi keeps Accept disabled while it is
    ''' Nothing.
    ''' </summary>
    Private _miSerieInd As clsSerieDatosTempo
    ''' <summary>
    ''' Holds the constructor value until Accept reads the text box, so ValorIni returns the typed
    ''' value only after a successful Accept.
    ''' </summary>
    Private nValIn As Single
    Private nTopeMax As Single
    Private nTopeMin As Single
    ''' <summary>
    ''' Text items shown in ListBox1. If this list is Nothing or empty, DaButi keeps Accept
    ''' disabled.
    ''' </summary>
    Private listaItems As ArrayList
#End Region

#Region "Idioma"
    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
            lblFecha_2.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst
            lblRotulo_1.Text = APLI_TRASERO_ITEM_PARAMETROS.ToUpper
            Dim ResourceManager As New Resources.ResourceManager(GetType(frmArmax_Sim))
            ' The UI culture is switched before the GetString calls so that the resources resolve
            ' for sIdioma.
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            Me.Text = ResourceManager.GetString("titulo")
            GroupBox_1.Text = ResourceManager.GetString("periodo")
            lblCombo_1.Text = ResourceManager.GetString("combo_1")
            lblRotulo_3.Text = ResourceManager.GetString("label7")
            chkInfo_1.Text = ResourceManager.GetString("chkInfo_1")
            chkInfo_3.Text = ResourceManager.GetString("chkInfo_3")
        Catch ex As Exception
            ' Any failure, such as an unrecognised culture name, ends here, and the captions set
            ' before the failure keep their new text.
            idiomaError(sIdioma)
        End Try
    End Sub
#End Region

#Region "Propiedades"
    Public ReadOnly Property FechaIni As Date
        Get
            Return DateTimePicker_1.Value
        End Get
    End Property

    Public ReadOnly Property FechaFin As Date
        Get
            Return DateTimePicker_2.Value
        End Get
    End Property

    Public ReadOnly Property SerieIndependiente As clsSerieDatosTempo
        Get
            Return _miSerieInd
        End Get
    End Property

    Public ReadOnly Property SoloPositivos As Boolean
        Get
            Return chkInfo_1.Checked
        End Get
    End Property

    Public ReadOnly Property UsarResiduos As Boolean
        Get
            Return chkInfo_3.Checked
        End Get
    End Property

    Public ReadOnly Property ValorIni As Single
        Get
            Return nValIn
        End Get
    End Property
#End Region

    Public Sub New(ByVal eseProyecto As clsProyectoTrasero, ByVal Impulso As Integer, ByVal ValorIni As Single, ByVal SoloPosi As Boolean, ByVal UsarResiduos As Boolean, ByVal esosItems As ArrayList)
        InitializeComponent()
        _miProyecto = eseProyecto
        ' The series list is read once here, and both Load and DaButi use this snapshot.
        _listaSerie = _miProyecto.EnumeraSeries
        nImpulso = Impulso
        _miSerieInd = Nothing
        nValIn = ValorIni
        nTopeMin = -1000000
        nTopeMax = 1000000
        chkInfo_1.Checked = SoloPosi
        chkInfo_3.Checked = UsarResiduos
        listaItems = esosItems
    End Sub

    Public Function DaButi() As Boolean
        ' Accept needs InterCerrado to hold for nValIn between the bounds, a non-empty item list,
        ' a start date strictly before the end date, a non-empty series list and a selected
        ' series. For example, equal picker dates disable it.
        Dim bRes As Boolean = InterCerrado(nTopeMin, nValIn, nTopeMax) AndAlso listaItems IsNot Nothing AndAlso listaItems.Count > 0
        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then
            bRes = False
        End If
        If (_listaSerie Is Nothing OrElse _listaSerie.Count <= 0) Then bRes = False
        If _miSerieInd Is Nothing Then bRes = False
        BAceptar_1.Enabled = bRes
        DaButi = bRes
    End Function

#Region "Controles"

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim oBoton As Button = sender
        ' GetIndex derives the index from the button name, and 1 is the Accept button.
        Dim nIndice As Integer = GetIndex(oBoton.Name)
        Dim bAcepta As Boolean = True

        Dim d0 As Date = DateTimePicker_1.Value
        Dim d1 As Date = DateTimePicker_2.Value

        If nIndice = 1 Then
            ' Calling DaButi again also refreshes the enabled state of the button.
            bAcepta = DaButi()
            If d0 >= d1 Then
                MsgBox(APLI_TRASERO_AVISO102, vbExclamation)
                bAcepta = False
            End If
            ' The rounded dates are used only for the checks below. FechaIni and FechaFin still
            ' return the raw picker values.
            d0 = redondeaFecha(d0, _miProyecto.TratamientoTemporal, True)
            d1 = redondeaFecha(d1, _miProyecto.TratamientoTemporal, False)
            ' Because this test starts with bAcepta, a missing series, which already made DaButi
            ' false, is never dereferenced here.
            If bAcepta AndAlso _miSerieInd.obtenerNumeroDatosMalos(d0, d1) > 0 Then
                MsgBox(APLI_TRASERO_AVISO5_3 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & APLI_TRASERO_HERRA_60 & ".", vbExclamation)
                bAcepta = False
            End If
            ' This check rejects a rounded range that starts before or ends after the selected
            ' series' own dates.
            If bAcepta AndAlso (d0 < _miSerieInd.FechaInicio OrElse _miSerieInd.FechaFinal < d1) Then
                MsgBox(APLI_TRASERO_AVISO13 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & APLI_TRASERO_HERRA_60 & ".", vbExclamation)
                bAcepta = False
            End If
            If Not bAcepta Then Exit Sub

            nValIn = txtDatos_3.Text.ToNumber()

            ' This is set before DialogResult so FormClosing does not route the close through the
            ' Cancel path again.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        ' Hiding keeps the instance alive, so the caller can still read the properties.
        Me.Hide()
    End Sub

    Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
        Dim odv As vTipoDuploObjeto = ComboBox_1.SelectedItem
        ' The form works on a clone made by clonaClase rather than on the project's own series
        ' object.
        _miSerieInd = CType(CType(odv.oDato, clsSerieDatos).clonaClase, clsSerieDatosTempo)
        ' The series dates are clamped into each picker's MinDate and MaxDate, because assigning a
        ' Value outside that range throws. A series starting before the project start therefore
        ' shows the project start.
        DateTimePicker_1.Value = fMax(Of Date)(DateTimePicker_1.MinDate, fMin(Of Date)(_miSerieInd.FechaInicio, DateTimePicker_1.MaxDate))
        DateTimePicker_2.Value = fMax(Of Date)(DateTimePicker_2.MinDate, fMin(Of Date)(_miSerieInd.FechaFinal, DateTimePicker_2.MaxDate))
        DaButi()
    End Sub

#End Region


    Private Sub frmArmax_Sim_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If bCerrarForm Then Exit Sub
        ' Any close that did not come from a button is treated as Cancel, and that path sets
        ' bCerrarForm.
        BAceptar_Click(BAceptar_0, New System.EventArgs)
    End Sub

    Private Sub frmArmax_Sim_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

        ' This centres the form on the primary screen. The zero size is ignored because only
        ' Location is specified.
        Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, Windows.Forms.BoundsSpecified.Location)

        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        ' MinDate and MaxDate are set before Value so that the assignments on the next lines fall
        ' within range.
        DateTimePicker_1.MinDate = _miProyecto.FechaInicio
        DateTimePicker_1.MaxDate = _miProyecto.FechaFinal

        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_2.MinDate = _miProyecto.FechaInicio
        DateTimePicker_2.MaxDate = _miProyecto.FechaFinal

        DateTimePicker_1.Value = _miProyecto.FechaInicio
        DateTimePicker_2.Value = _miProyecto.FechaFinal

        If _listaSerie IsNot Nothing AndAlso _listaSerie.Count > 0 Then
            ComboBox_1.Items.Clear()
            Dim nEsco As Integer = 0
            Dim i As Integer = 0
            For Each oSeLoc As clsSerieDatosTempo In _listaSerie
                ComboBox_1.Items.Add(New vTipoDuploObjeto(oSeLoc, oSeLoc.Nombre))
                ' If no series matches nImpulso, the first series is selected. Setting
                ' SelectedIndex raises SelectedIndexChanged, which replaces the dates assigned
                ' above with the series' own dates.
                If oSeLoc.IDE = nImpulso Then nEsco = i
                i += 1
            Next
            If ComboBox_1.Items.Count > 0 Then ComboBox_1.SelectedIndex = nEsco
        End If

        txtDatos_3.Text = nValIn.ToString

        ListBox1.Items.Clear()
        For Each sItem As String In listaItems
            ListBox1.Items.Add(sItem)
        Next

        DaButi()
    End Sub

#Region "Validaciones"

    Private Sub txtDatos_3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_3.KeyPress
        ' Keystrokes are filtered by limitaTeclas to decimal numeric input.
        e = limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub

    Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus
        Dim oControl As TextBox = sender
        Dim nValLoc As Single = oControl.Text.ToNumber
        ' The value is clamped to the bounds, so typing 2000000 becomes 1000000.
        nValLoc = fMax(Of Single)(nTopeMin, fMin(Of Single)(nValLoc, nTopeMax))
        oControl.Text = nValLoc

        ' DaButi still tests nValIn, which changes only when Accept succeeds, not this clamped
        ' text.
        DaButi()
    End Sub

#End Region
End Class
