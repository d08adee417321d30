' A dialog for viewing and editing one time series' properties: name, units, period, time step,
' series type, value type, UTM coordinates, elevation, zone, latitude and notes, plus summary
' statistics of its data. The constructor decides what is editable and which series types are
' offered, and Load copies the series into the controls and localizes the captions. Field handlers
' round or bound each value when focus leaves and call DaButi, which enables Accept only while the
' name is non-blank and the start precedes the end. Accept either builds a new series or updates
' the existing one, then hides the form with DialogResult set; callers read MiSerie afterwards.
Imports funGene
Imports funGene.funExtensiones
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports funDeclara
Imports funSuiteCH

Public Class frmProSerie
    ''' <summary>
    ''' Series shown and returned; replaced by a new object on Accept when the dialog is writable.
    ''' </summary>
    Private _miSerie As clsSerieDatosTempo
    ''' <summary>
    ''' Time step, series type and value type currently selected by the radio buttons; Accept copies
    ''' them into the series.
    ''' </summary>
    Private nTratamiento As Tratamiento_Temporal
    Private nTipoSerie As Tipo_Serie_Temporal
    Private nTipoValor As Integer
    ''' <summary>
    ''' Latitude stored on Accept; set from the series in Load, from txtDatos_6, or by pasaUTMaGEO
    ''' when both UTM fields are filled.
    ''' </summary>
    Private nLati As Single
    ''' <summary>
    ''' Set just before hiding so FormClosing does not run the cancel path a second time.
    ''' </summary>
    Dim bCerrarForm As Boolean = False
    Private miCambioCoor As New clsCoordena(9)
    ''' <summary>
    ''' When True, Accept requires UTM values inside the bounds it checks, and the geographic label
    ''' is always shown instead of the latitude box.
    ''' </summary>
    Private bXY As Boolean
    Private lListaSeries As ArrayList
    Private nombresNoValidos As ArrayList
    ''' <summary>
    ''' Keeps the period and time-step groups disabled even when the dialog is writable.
    ''' </summary>
    Private bFijarTempo As Boolean
    Private _soloLectura As Boolean
    ''' <summary>
    ''' Captions for Label5 chosen by DaButi: sRotu1 when the geographic label is shown, sRotu2 when
    ''' the latitude box is shown.
    ''' </summary>
    Private sRotu1 As String
    Private sRotu2 As String
    Private elToolTip As ToolTip

    'Cambiar el idioma a los rótulos y demás
    Dim sIdioma As String = "es-ES"
    ''' <summary>
    ''' Fixed captions come from the library's text constants; group titles come from this form's
    ''' resources under the culture in sIdioma, which Load sets first. Any exception goes to
    ''' idiomaError, leaving the captions assigned before the failure in place.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            'Todos los controles con rótulo "&Aceptar"
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_DESDE)
            lblFecha_2.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_HASTA)
            optTipoDat_1.Text = EnumToString(Tratamiento_Temporal.diario)
            optTipoDat_2.Text = EnumToString(Tratamiento_Temporal.mensual)
            optTipoDat_3.Text = EnumToString(Tratamiento_Temporal.anual)
            optTipoDat_4.Text = EnumToString(Tratamiento_Temporal.año_hidro)
            optTipoSer_1.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Precipitación))
            optTipoSer_2.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Temperatura))
            optTipoSer_3.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Evapotranspiración))
            optTipoSer_4.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Escorrentía))
            optTipoSer_5.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Piezometría))
            optTipoSer_6.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Caudal))
            optTipoSer_7.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Extracciones))
            optTipoSer_8.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Aportaciones))
            optTipoSer_9.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Demandas))
            optTipoSer_10.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Dotaciones))
            optTipoSer_11.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Otra))
            ' Dots pad each caption so it reads as a dotted leader before its value box.
            lblEsta_0.Text = ToUpperFirst(APLI_TRASERO_ITEM_MEDIA) & StrDup(30, ".")
            lblEsta_1.Text = ToUpperFirst(APLI_TRASERO_ITEM_MEDIA_ANU) & StrDup(30, ".")
            lblEsta_2.Text = ToUpperFirst(APLI_TRASERO_ITEM_MINIMO) & StrDup(30, ".")
            lblEsta_3.Text = ToUpperFirst(APLI_TRASERO_ITEM_MAXIMO) & StrDup(30, ".")
            lblEsta_4.Text = ToUpperFirst(APLI_TRASERO_ITEM_RANGO) & StrDup(30, ".")
            lblEsta_5.Text = ToUpperFirst(APLI_TRASERO_ITEM_VARIANZA) & StrDup(30, ".")
            lblEsta_6.Text = ToUpperFirst(APLI_TRASERO_ITEM_DESV_TIPICA) & StrDup(20, ".")
            lblEsta_7.Text = ToUpperFirst(APLI_TRASERO_ITEM_COEF_VARI) & StrDup(15, ".")
            lblEsta_8.Text = ToUpperFirst(APLI_TRASERO_ITEM_COEF_ASIM) & StrDup(15, ".")
            lblEsta_9.Text = ToUpperFirst(APLI_TRASERO_ITEM_CURTOSIS) & StrDup(30, ".")
            lblEsta_10.Text = APLI_TRASERO_ROTU_NUM_DATOS_P & StrDup(20, ".")
            lblEsta_11.Text = APLI_TRASERO_ROTU_NUM_DATOS_E & StrDup(20, ".")
            sRotu1 = "Geogr."
            sRotu2 = APLI_TRASERO_LATITUD

            Dim myResources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmProSerie))
            ' Changes the UI culture of the whole thread, not only of this form, so the resource
            ' lookups below pick the matching language.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            Me.Text = myResources.GetString("titulo")
            lblRotulo_0.Text = myResources.GetString("nombre")
            lblRotulo_1.Text = myResources.GetString("unidad")
            GroupBox1.Text = myResources.GetString("periodo")
            GroupBox2.Text = myResources.GetString("tipo")
            GroupBox3.Text = myResources.GetString("serie")
            GroupBox4.Text = myResources.GetString("coordena")
            GroupBox6.Text = myResources.GetString("grupo6")
            optTipoAgr_1.Text = myResources.GetString("opt6_1")
            optTipoAgr_2.Text = myResources.GetString("opt6_2")
            Label3.Text = myResources.GetString("cota")
            lblRotulo_7.Text = APLI_GENE_ITEM_OBSERVA
        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub

    Public Property FechaInicio() As Date
        Get
            Return DateTimePicker_1.Value
        End Get
        Set(ByVal value As Date)
            ' Dates outside the bounds given to InterCerrado are ignored without any message, and
            ' the picker keeps its value.
            If InterCerrado(#1/1/1900#, value, #1/1/2100#) Then
                DateTimePicker_1.Value = value
                DaButi()
            End If
        End Set
    End Property
    Public Property FechaFinal() As Date
        Get
            Return DateTimePicker_2.Value
        End Get
        Set(ByVal value As Date)
            If InterCerrado(#1/1/1900#, value, #1/1/2100#) Then
                DateTimePicker_2.Value = value
                DaButi()
            End If
        End Set
    End Property
    ReadOnly Property MiSerie() As clsSerieDatosTempo
        Get
            Return _miSerie
        End Get
    End Property
    ''' <summary>
    ''' Name shown in txtDatos_0; the setter trims the value, so assigning Nothing raises an
    ''' exception.
    ''' </summary>
    Property Nombre() As String
        Get
            Return txtDatos_0.Text
        End Get
        Set(ByVal value As String)
            txtDatos_0.Text = value.Trim
            DaButi()
        End Set
    End Property
    ''' <summary>
    ''' Reads back GroupBox3.Enabled, so the constructor's later test of deEscritura sees what was
    ''' set here; bFijarTempo must already be set before the setter runs.
    ''' </summary>
    Public Property deEscritura() As Boolean
        Get
            Return GroupBox3.Enabled
        End Get
        Set(ByVal value As Boolean)
            GroupBox1.Enabled = value And Not bFijarTempo
            GroupBox2.Enabled = value And Not bFijarTempo
            GroupBox3.Enabled = value
            txtDatos_1.Enabled = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the same list passed to the constructor, which may be Nothing.
    ''' </summary>
    ReadOnly Property listaSeries() As ArrayList
        Get
            Return lListaSeries
        End Get
    End Property

    ''' <summary>
    ''' With no series given, an empty one is created and the dialog is always writable; otherwise
    ''' nuevaSerie decides. Writable means Accept builds a new series from the fields instead of
    ''' editing the given one.
    ''' </summary>
    Public Sub New(Optional ByVal esaSerie As clsSerieDatosTempo = Nothing, Optional ByVal tiposDeSeries As ArrayList = Nothing, Optional ByVal nuevaSerie As Boolean = False, Optional ByVal nombresNoValidos As ArrayList = Nothing, Optional ByVal obligarXY As Boolean = False, Optional ByVal fijarTempo As Boolean = False, Optional ByVal aUnidades As ArrayList = Nothing, Optional ByVal bSoloLectura As Boolean = False)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        Dim miAux As Boolean
        miAux = nuevaSerie
        If esaSerie Is Nothing Then
            _miSerie = New clsSerieDatosTempo
            miAux = True
        Else
            _miSerie = esaSerie
        End If
        ' Set before deEscritura because its setter reads bFijarTempo.
        Me.bFijarTempo = fijarTempo
        Me.deEscritura = miAux
        Me.nombresNoValidos = nombresNoValidos
        'Establecer lista -tipos- de series
        Me.lListaSeries = tiposDeSeries
        ' When the type list is Nothing, empty or holds a blank entry, every control in GroupBox3
        ' is enabled; OrElse then skips Contains, so a Nothing list is never used.
        miAux = Not comprobarSeries()
        Dim miControl As Control, nomControl As String
        For Each miControl In GroupBox3.Controls
            ' Matching uses each control's Text as left by InitializeComponent, since the
            ' localized captions are applied later in Load.
            If miAux OrElse tiposDeSeries.Contains(miControl.Text) Then miControl.Enabled = True Else miControl.Enabled = False
        Next
        'Establecer XY obligatorio
        bXY = obligarXY
        'Establecer unidades en un Combo
        If deEscritura And (Not aUnidades Is Nothing) AndAlso aUnidades.Count > 0 Then
            cmbDatos_1.Visible = True
            txtDatos_1.Visible = False
            cmbDatos_1.Items.Clear()
            For Each nomControl In aUnidades : cmbDatos_1.Items.Add(nomControl) : Next
            cmbDatos_1.SelectedIndex = 0
            txtDatos_1.Text = cmbDatos_1.Text
        Else
            cmbDatos_1.Visible = False
            txtDatos_1.Visible = True
        End If
        _soloLectura = bSoloLectura
        'Establecer cosas en el formulario
        iniFormulario()
    End Sub
    ''' <summary>
    ''' Validates and refreshes the form, and returns whether Accept is allowed. Example: name
    ''' "Pozo" with start equal to end gives False and a disabled Accept button.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bValido As Boolean
        bValido = True
        If Trim(txtDatos_0.Text) = "" Then bValido = False
        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then bValido = False
        ' The geographic label replaces the latitude box when XY is compulsory or when both UTM
        ' fields hold text.
        If bXY OrElse (txtDatos_2.Text <> "" And txtDatos_3.Text <> "") Then
            Label5.Text = sRotu1
            lblGeogra.Visible = True
            txtDatos_6.Visible = False
        Else
            Label5.Text = sRotu2
            lblGeogra.Visible = False
            txtDatos_6.Visible = True
        End If
        Me.BAceptar_1.Enabled = bValido
        Return bValido
    End Function
    Private Sub iniFormulario()
    End Sub
    ''' <summary>
    ''' True only for a non-empty list with no Nothing or blank entries; the constructor restricts
    ''' the series types only in that case.
    ''' </summary>
    Private Function comprobarSeries() As Boolean
        If lListaSeries Is Nothing OrElse lListaSeries.Count = 0 Then Return False
        Dim sTipoSerie As String
        For Each sTipoSerie In lListaSeries
            If sTipoSerie Is Nothing OrElse sTipoSerie = "" Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' Converts the two UTM fields to geographic text in lblGeogra and a decimal value in nLati,
    ''' then revalidates. If either field is blank, nothing is converted and the current nLati is
    ''' written back to txtDatos_6.
    ''' </summary>
    Private Sub pasaUTMaGEO()
        Dim grad As Integer, Longi As Double, Lati As Double, nMin As Integer, nSeg As Single, sSigno As String = "", sALati As String = ""
        Dim xUTM As Integer = 0, yUTM As Integer = 0
        Try
            If txtDatos_2.Text <> "" And txtDatos_3.Text <> "" Then
                xUTM = Val(txtDatos_2.Text)
                ' Limited to six digits; the bounds come from fMax and fMin. Example: 50 becomes
                ' 100000 and 1234567 becomes 999999.
                xUTM = fMax(100000, fMin(xUTM, 999999))
                yUTM = Val(txtDatos_3.Text)
                yUTM = fMax(1000000, fMin(yUTM, 9999999))
                ' Zone 30 and hemisphere "N" are passed as constants, so the zone typed in
                ' txtDatos_5 does not affect this conversion.
                miCambioCoor.Utm2Grados(xUTM, yUTM, 30, "N", Lati, Longi)
                GradoMinutoSegundo(Lati, sSigno, grad, nMin, nSeg, 0)
                ' The first value is written with a W or E suffix from its sign and the second
                ' with S or N; seconds are rounded to whole numbers.
                sALati = grad.ToString & "º" & nMin.ToString & "'" & Math.Round(nSeg).ToString & If(sSigno = "-", " W ", " E ")
                GradoMinutoSegundo(Longi, sSigno, grad, nMin, nSeg, 0)
                sALati &= grad.ToString & "º" & nMin.ToString & "'" & Math.Round(nSeg).ToString & If(sSigno = "-", " S ", " N ")
                ' Built from the degrees and minutes of the last GradoMinutoSegundo call, with the
                ' seconds left out. Example: 40 degrees 30 minutes with sign "-" gives -40.5.
                nLati = If(sSigno = "-", -1, 1) * CSng(grad + nMin / 60)
                nLati = Math.Round(nLati, 5)
            End If
        Catch ex As Exception
            ' A failed conversion blanks the label and sets the latitude to zero instead of
            ' raising an error.
            sALati = "" : nLati = 0
        End Try
        lblGeogra.Text = sALati
        txtDatos_6.Text = nLati.ToString
        DaButi()
    End Sub

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim miBoton As Button, nInd As Integer
        Dim bValido As Boolean, nOtro As Integer, fInicio As Date, fFin As Date, xUTM As Integer, yUTM As Integer
        ' Index 1 is Accept; any other index takes the cancel branch.
        miBoton = sender : nInd = getIndex(miBoton.Name)
        bValido = True
        fInicio = DateTimePicker_1.Value : fFin = DateTimePicker_2.Value
        xUTM = Val(txtDatos_2.Text) : yUTM = Val(txtDatos_3.Text)
        If nInd = 1 Then
            'Comprobaciones varias
            If Trim(txtDatos_0.Text) = "" Then _
                txtDatos_0.BackColor = Color.Red : bValido = False
            If fInicio >= fFin Then _
                MsgBox(APLI_TRASERO_AVISO102) : bValido = False
            ' UTM ranges are enforced only when XY is compulsory; otherwise out-of-range values
            ' are stored as zero further down.
            If (bXY AndAlso Not InterCerrado(100000, xUTM, 900000)) Or (bXY AndAlso Not InterCerrado(1000000, yUTM, 9000000)) Then
                MsgBox(APLI_TRASERO_AVISO110) : bValido = False
            End If

            ' Both dates are rounded to the selected time step, the start with True, before a new
            ' series is built from them.
            fInicio = redondeaFecha(fInicio, nTratamiento, True)
            fFin = redondeaFecha(fFin, nTratamiento, False)
            'aquí han de ir las comprobaciones de integridad
            If bValido Then
                ' A name already in the excluded list keeps the dialog open with the name
                ' highlighted, and nothing is written to the series.
                If Not nombresNoValidos Is Nothing AndAlso nombresNoValidos.Contains(txtDatos_0.Text) Then
                    MsgBox(APLI_TRASERO_AVISO103 & ". " & APLI_TRASERO_AVISO103_1)
                    txtDatos_0.BackColor = Color.Red : txtDatos_0.Focus()
                    Exit Sub
                End If
                If deEscritura Then
                    ' A fresh series is created from the rounded dates, the selected step and the
                    ' literal 1, so MiSerie then refers to a different object than the one passed
                    ' in.
                    _miSerie = New clsSerieDatosTempo(txtDatos_0.Text, fInicio, fFin, nTratamiento, 1)
                    _miSerie.TipoSerieTemporal = nTipoSerie
                    _miSerie.TipoValor = nTipoValor
                Else
                    ' The existing series keeps its other dates; only its name and FechaInicio are
                    ' changed, and FechaInicio takes the unrounded picker value.
                    _miSerie.Nombre = txtDatos_0.Text
                    _miSerie.FechaInicio = DateTimePicker_1.Value
                End If
                ' Values below six or seven digits count as absent and are stored as zero,
                ' matching what Load turns back into blank fields.
                _miSerie.X_UTM = If(xUTM < 100000, 0, xUTM)
                _miSerie.Y_UTM = If(yUTM < 1000000, 0, yUTM)
                nOtro = Val(txtDatos_4.Text)
                _miSerie.COTA = nOtro
                ' Zone limited to 0..60 through fMax and fMin; a blank field gives 0.
                nOtro = Val(txtDatos_5.Text) : nOtro = fMax(0, fMin(nOtro, 60))
                _miSerie.Huso = nOtro
                _miSerie.Latitud = nLati
                _miSerie.Unidades = txtDatos_1.Text
                _miSerie.Observaciones = txtDatos_7.Text
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' Failed validation returns without hiding, so the user can correct the fields.
                Exit Sub
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        ' Marks the close as handled so FormClosing does not go through the cancel path again; the
        ' form is hidden rather than disposed so the caller can still read MiSerie.
        bCerrarForm = True
        Me.Hide()
    End Sub

    'Se produce al seleccionar otra unidad comentada
    Private Sub cmbDatos_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_1.SelectedIndexChanged
        ' Keeps txtDatos_1 in step with the combo, because Accept reads units only from the text
        ' box.
        txtDatos_1.Text = cmbDatos_1.Text
    End Sub

    'Se produce al cambiar la fecha
    Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus
        ' Each picker is snapped to the current time step when it loses focus, so the value
        ' matches the displayed format before validation.
        Dim miPicker As DateTimePicker, nInd As Integer, fFecha As Date
        miPicker = sender : nInd = getIndex(miPicker.Name)
        fFecha = miPicker.Value
        ' The third argument is True only for the start picker (index 1). Rounding uses the
        ' time step currently selected in the dialog.
        miPicker.Value = redondeaFecha(fFecha, nTratamiento, nInd = 1)
        DaButi()
    End Sub

    'Condiciones para que cierre el formulario
    Private Sub frmProSerie_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by the window frame goes through the cancel path, so DialogResult becomes Cancel
        ' and the series is left untouched.
        If Not bCerrarForm Then BAceptar_Click(BAceptar_0, New EventArgs)
    End Sub

    Private Sub frmProSerie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sArch As String, nMedia As Single, nMediaAnu As Single, nVari As Single, nMinimo As Single, nDesvTip As Single, nCoeVar As Single, nMaximo As Single, nCoeAsim As Single, nRango As Single, nCurtosis As Single

        ' The language must be known before Establecer_Idioma, which also fills the captions
        ' DaButi uses.
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()
        ' Full file path of the series; the tooltip shows it whole, since the label may be wider
        ' than the form.
        sArch = _miSerie.Archivo.NombreCompleto : lblRotulo_2.Text = sArch

        elToolTip = New ToolTip
        elToolTip.BackColor = Color.FromArgb(255, 255, 192, 192)
        elToolTip.UseFading = True : elToolTip.UseAnimation = True : elToolTip.ShowAlways = True
        elToolTip.AutoPopDelay = 5000 : elToolTip.InitialDelay = 100 : elToolTip.ReshowDelay = 500
        elToolTip.SetToolTip(lblRotulo_2, _miSerie.Archivo.NombreCompleto)

        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = formatoFecha(_miSerie.TratamientoTemporal)
        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_miSerie.TratamientoTemporal)

        txtDatos_0.Text = _miSerie.Nombre
        DateTimePicker_1.Value = _miSerie.FechaInicio : DateTimePicker_2.Value = _miSerie.FechaFinal

        ' Checking a radio raises its CheckedChanged handler, which sets the same step and the
        ' picker format again.
        nTratamiento = _miSerie.TratamientoTemporal
        Select Case nTratamiento
            Case Tratamiento_Temporal.diario : optTipoDat_1.Checked = True
            Case Tratamiento_Temporal.mensual : optTipoDat_2.Checked = True
            Case Tratamiento_Temporal.anual : optTipoDat_3.Checked = True
            Case Tratamiento_Temporal.año_hidro : optTipoDat_4.Checked = True
        End Select
        ' Checking a type radio runs CambiarTipoSerie, which overwrites the value type, units and
        ' GroupBox6; the lines below then restore the series' own values.
        nTipoSerie = _miSerie.TipoSerieTemporal
        Dim sControlName As String
        Select Case nTipoSerie
            Case Tipo_Serie_Temporal.Precipitación : optTipoSer_1.Checked = True
            Case Tipo_Serie_Temporal.Temperatura : optTipoSer_2.Checked = True
            Case Tipo_Serie_Temporal.Evapotranspiración : optTipoSer_3.Checked = True
            Case Tipo_Serie_Temporal.Escorrentía : optTipoSer_4.Checked = True
            Case Tipo_Serie_Temporal.Piezometría : optTipoSer_5.Checked = True
            Case Tipo_Serie_Temporal.Caudal : optTipoSer_6.Checked = True
            Case Tipo_Serie_Temporal.Extracciones : optTipoSer_7.Checked = True
            Case Tipo_Serie_Temporal.Aportaciones : optTipoSer_8.Checked = True
            Case Tipo_Serie_Temporal.Demandas : optTipoSer_9.Checked = True
            Case Tipo_Serie_Temporal.Dotaciones : optTipoSer_10.Checked = True
            Case Tipo_Serie_Temporal.Otra : optTipoSer_11.Checked = True
            Case Else : optTipoSer_1.Checked = True
        End Select
        ' Disabled whatever type was loaded, even though CambiarTipoSerie enables it for Otra.
        GroupBox6.Enabled = False
        nTipoValor = _miSerie.TipoValor
        Select Case nTipoValor
            Case 1 : optTipoAgr_1.Checked = True
            Case 2 : optTipoAgr_2.Checked = True
            Case Else : optTipoAgr_1.Checked = True
        End Select

        If txtDatos_1.Visible Then
            txtDatos_1.Text = _miSerie.Unidades
            ' The box stays read-only only when the type handler made it so and the series has
            ' units; blank units leave it editable.
            txtDatos_1.ReadOnly = txtDatos_1.ReadOnly And txtDatos_1.Text <> ""
        Else
            If MiSerie.Unidades <> "" Then
                For Each sControlName In cmbDatos_1.Items
                    ' Picks the combo item equal to the series' units; with no match the first
                    ' item, chosen in the constructor, stays selected.
                    If MiSerie.Unidades = sControlName Then cmbDatos_1.SelectedItem = sControlName : Exit For
                Next
            End If
            txtDatos_1.Text = cmbDatos_1.Text
        End If

        txtDatos_1.MaxLength = 10
        ' Lengths match the digit counts of the accepted UTM ranges, six for X and seven for Y.
        txtDatos_2.MaxLength = 6 : txtDatos_3.MaxLength = 7
        If _miSerie.X_UTM < 100000 Then
            txtDatos_2.Text = ""
        Else
            txtDatos_2.Text = _miSerie.X_UTM.ToString
        End If
        If _miSerie.Y_UTM < 1000000 Then
            txtDatos_3.Text = ""
        Else
            txtDatos_3.Text = _miSerie.Y_UTM.ToString
        End If
        txtDatos_4.Text = _miSerie.COTA.ToString
        ' Zones outside 1..60 are shown blank; Accept turns a blank zone back into 0.
        If Not InterCerrado(1, _miSerie.Huso, 60) Then
            txtDatos_5.Text = ""
        Else
            txtDatos_5.Text = _miSerie.Huso.ToString
        End If
        ' Set before pasaUTMaGEO so that, without both UTM values, the series' stored latitude is
        ' what appears in txtDatos_6.
        nLati = _miSerie.Latitud
        pasaUTMaGEO()

        '...Obtener datos estadísticos (cálculos sencillos)...
        If calculosIniciales(_miSerie, _miSerie, False) AndAlso calculosEstadisticos(_miSerie, _miSerie, nMedia, nMediaAnu, nMinimo, nMaximo, nRango, nVari, nDesvTip, nCoeVar, nCoeAsim, nCurtosis) Then
            txtEsta_0.Text = Valor2Formato(nMedia)
            txtEsta_1.Text = Valor2Formato(nMediaAnu)
            txtEsta_2.Text = Valor2Formato(nMinimo)
            txtEsta_3.Text = Valor2Formato(nMaximo)
            txtEsta_4.Text = Valor2Formato(nRango)
            txtEsta_5.Text = Valor2Formato(nVari)
            txtEsta_6.Text = Valor2Formato(nDesvTip)
            txtEsta_7.Text = Valor2Formato(nCoeVar)
            txtEsta_8.Text = Valor2Formato(nCoeAsim)
            txtEsta_9.Text = Valor2Formato(nCurtosis)
            txtEsta_10.Text = _miSerie.NumeroDatos.ToString
            txtEsta_11.Text = _miSerie.NumeroDatosBuenos.ToString
        End If
        'datos locales
        txtDatos_7.Text = _miSerie.Observaciones
        'Permitir tocar
        panTodo.Enabled = Not _soloLectura
        DaButi()
    End Sub
    'formatear número (valor) (solo dos decimales)
    Private Function Valor2Formato(ByVal nValor As Single) As String
        Dim sFor As String = "0.00"

        If nValor = _miSerie.ValorNulo Then
            Valor2Formato = ""

        Else
            Valor2Formato = Format(nValor, sFor)
        End If
    End Function

    Private Sub lblRotulo_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRotulo_2.Click
        ' Toggles between two positions so a long path can be read. Example: width 400 and label
        ' width 600 gives Right 615, so Left becomes -205 and the end of the path comes into view.
        If lblRotulo_2.Right > Me.ClientSize.Width Then
            lblRotulo_2.Left = Me.ClientSize.Width - (lblRotulo_2.Width + 5)
        Else
            lblRotulo_2.Left = 15
        End If
    End Sub

    'Actualización de datos (DaButi)
    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        DaButi()
    End Sub
    Private Sub txtDatos_0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDatos_0.MouseDown
        ' Clears the red background that Accept sets on an empty or excluded name.
        txtDatos_0.BackColor = Color.FromKnownColor(KnownColor.Window)
    End Sub
    'limitar tecla Enlace
    Private Sub txtDatos_2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_2.KeyPress, txtDatos_3.KeyPress, txtDatos_4.KeyPress, txtDatos_5.KeyPress
        ' The UTM, elevation and zone boxes use the Numeros key restriction of limitaTeclas.
        e = limitaTeclas(sender, e, RestriccionTeclas.Numeros, "")
    End Sub
    'A partir de aquí no se actualiza hasta perder el foco
    Private Sub txtDatos_2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_2.LostFocus
        Dim nInt As Integer
        nInt = Val(txtDatos_2.Text)
        ' Values below six digits blank the field and larger ones are cut to 999999. Example:
        ' "12345" becomes blank; "1234567" becomes 999999.
        nInt = fMin(nInt, 999999)
        If nInt < 100000 Then
            txtDatos_2.Text = ""
        Else
            txtDatos_2.Text = nInt
        End If
        ' Recomputes the geographic coordinates from the updated field, which also revalidates the
        ' form.
        pasaUTMaGEO()
    End Sub
    Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus
        Dim nInt As Integer
        nInt = Val(txtDatos_3.Text)
        ' Same rule for Y with seven digits. Example: "999" becomes blank and "12345678" becomes
        ' 9999999.
        nInt = fMin(nInt, 9999999)
        If nInt < 1000000 Then
            txtDatos_3.Text = ""
        Else
            txtDatos_3.Text = nInt
        End If
        pasaUTMaGEO()
    End Sub
    Private Sub txtDatos_4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_4.LostFocus
        Dim nInt As Integer
        nInt = Val(txtDatos_4.Text)
        ' Elevation limited to 0..5000 through fMax and fMin. Example: 7000 becomes 5000.
        nInt = fMax(0, fMin(nInt, 5000))
        txtDatos_4.Text = nInt
    End Sub
    Private Sub txtDatos_5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_5.LostFocus
        Dim nInt As Integer
        nInt = Val(txtDatos_5.Text)
        ' Zone capped at 60, and anything below 1, including a blank field, is shown blank.
        ' Example: 75 becomes 60.
        nInt = fMin(nInt, 60)
        If nInt < 1 Then
            txtDatos_5.Text = ""
        Else
            txtDatos_5.Text = nInt
        End If
    End Sub
    Private Sub txtDatos_6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_6.KeyPress
        ' The latitude box uses the Reales key restriction of limitaTeclas.
        e = limitaTeclas(sender, e, RestriccionTeclas.Reales, "")
    End Sub
    Private Sub txtDatos_6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_6.LostFocus
        Dim nDoble As Single
        nDoble = ToNumber(txtDatos_6.Text)
        ' Latitude limited to 10..80 and stored in nLati for Accept. Example: 5 becomes 10. A
        ' later pasaUTMaGEO with both UTM fields filled overwrites it.
        nDoble = fMax(10, fMin(nDoble, 80))
        txtDatos_6.Text = nDoble : nLati = nDoble
    End Sub

    'cuando cambia el tipo de valor a agregar
    Private Sub optTipoAgr_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoAgr_1.CheckedChanged, optTipoAgr_2.CheckedChanged
        Dim miRadio As RadioButton, nInd As Integer
        miRadio = sender : nInd = getIndex(miRadio.Name)
        ' The radio's index becomes the value type directly, 1 or 2, and Accept stores it only
        ' when building a new series.
        nTipoValor = nInd
    End Sub

    'Cuando se selecciona el tipo de tratamiento de datos
    Private Sub optTipoDat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoDat_1.CheckedChanged, optTipoDat_2.CheckedChanged, optTipoDat_3.CheckedChanged, optTipoDat_4.CheckedChanged
        ' Runs without testing Checked; it maps index 1..4 to a time step and only changes the
        ' picker format, while the dates are snapped later on picker focus loss or on Accept.
        Dim miRadio As RadioButton, nInd As Integer
        miRadio = sender : nInd = getIndex(miRadio.Name)
        Select Case nInd
            Case 1 : nTratamiento = Tratamiento_Temporal.diario
            Case 2 : nTratamiento = Tratamiento_Temporal.mensual
            Case 3 : nTratamiento = Tratamiento_Temporal.anual
            Case 4 : nTratamiento = Tratamiento_Temporal.año_hidro
        End Select
        DateTimePicker_1.CustomFormat = formatoFecha(nTratamiento)
        DateTimePicker_2.CustomFormat = formatoFecha(nTratamiento)
    End Sub

    'Se produce al cambiar el tipo de serie
    Private Sub CambiarTipoSerie(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoSer_1.CheckedChanged, optTipoSer_2.CheckedChanged, optTipoSer_3.CheckedChanged, optTipoSer_4.CheckedChanged, optTipoSer_5.CheckedChanged, optTipoSer_6.CheckedChanged, optTipoSer_7.CheckedChanged, optTipoSer_8.CheckedChanged, optTipoSer_9.CheckedChanged, optTipoSer_10.CheckedChanged, optTipoSer_11.CheckedChanged
        ' Handles only the radio that became checked. Indices 1..4 get read-only default units
        ' when those units are non-empty; 5..11 keep the units editable, and any other index is
        ' treated as Otra.
        Dim miRadio As RadioButton, nInd As Integer, bOk As Boolean
        miRadio = sender : nInd = getIndex(miRadio.Name)
        If miRadio.Checked Then
            Select Case nInd
                Case 1 : nTipoSerie = Tipo_Serie_Temporal.Precipitación : bOk = True
                Case 2 : nTipoSerie = Tipo_Serie_Temporal.Temperatura : bOk = True
                Case 3 : nTipoSerie = Tipo_Serie_Temporal.Evapotranspiración : bOk = True
                Case 4 : nTipoSerie = Tipo_Serie_Temporal.Escorrentía : bOk = True
                Case 5 : nTipoSerie = Tipo_Serie_Temporal.Piezometría : bOk = False
                Case 6 : nTipoSerie = Tipo_Serie_Temporal.Caudal : bOk = False
                Case 7 : nTipoSerie = Tipo_Serie_Temporal.Extracciones : bOk = False
                Case 8 : nTipoSerie = Tipo_Serie_Temporal.Aportaciones : bOk = False
                Case 9 : nTipoSerie = Tipo_Serie_Temporal.Demandas : bOk = False
                Case 10 : nTipoSerie = Tipo_Serie_Temporal.Dotaciones : bOk = False
                Case Else : nTipoSerie = Tipo_Serie_Temporal.Otra : bOk = False
            End Select
            ' Choosing a type resets the value type to that type's default and checks the matching
            ' radio, which runs optTipoAgr_CheckedChanged.
            nTipoValor = tipoValorDefecto(nTipoSerie)
            Select Case nTipoValor
                Case 1 : optTipoAgr_1.Checked = True
                Case 2 : optTipoAgr_2.Checked = True
                Case Else : optTipoAgr_1.Checked = True
            End Select
            ' The value-type group can be changed only for the Otra type.
            GroupBox6.Enabled = (nTipoSerie = Tipo_Serie_Temporal.Otra)

            txtDatos_1.Text = unidadesDefecto(nTipoSerie) : txtDatos_1.ReadOnly = bOk And txtDatos_1.Text <> ""
        End If
    End Sub
End Class
