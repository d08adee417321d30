' Dialog that edits the descriptive data of one time series (name, period, temporal treatment,
' series type, units, UTM coordinates, elevation, zone, latitude and notes) and shows its summary
' statistics. The constructor takes or creates the series object and decides which fields are
' writable. Load copies the series into the controls and computes the statistics. The change and
' LostFocus handlers normalise each entry and keep nTratamiento, nTipoSerie, nTipoValor and nLati
' in step with the radio buttons and boxes, while DaButi re-checks the name and dates after each
' edit. On Accept the fields are written into MiSerie and the form hides with DialogResult OK, so
' the caller reads MiSerie afterwards; any other way out goes through the cancel branch.
Option Strict On
Option Explicit On 

Imports funDeclara
Imports funGene.funExtensiones
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports funEstadis
Imports funSeries

''' <summary>
''' Formulario para manipular los datos referentes a una serie de datos temporales
''' </summary>
Public Class frmProSerie
    Inherits braraZo.ctlFormRelleno

#Region "Declaraciones Privadas"
    ''' <summary>
    ''' Series shown and edited; in writable mode Accept replaces it with a new object built from
    ''' the form, otherwise Accept updates it in place.
    ''' </summary>
    Private _miSerie As clsSerieDatosTempo
    ''' <summary>
    ''' Temporal treatment chosen with optTipoDat_1..4; drives the pickers' display format and the
    ''' date rounding on focus loss and on Accept.
    ''' </summary>
    Private nTratamiento As Tratamiento_Temporal
    Private nTipoSerie As Tipo_Serie_Temporal
    ''' <summary>
    ''' Value kind chosen with optTipoAgr_1/2 (1 or 2); copied to the new series on Accept in
    ''' writable mode.
    ''' </summary>
    Private nTipoValor As Integer
    ''' <summary>
    ''' Latitude shared by pasaUTMaGEO, the txtDatos_6 handler and Accept, which stores it in the
    ''' series as it stands.
    ''' </summary>
    Private nLati As Single

    ''' <summary>
    ''' Set just before the form hides, so FormClosing does not route the closing through the cancel
    ''' branch again.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Coordinate converter used only by pasaUTMaGEO.
    ''' </summary>
    Private miCambioCoor As New funGene.clsCoordena(9)
    ''' <summary>
    ''' When set, Accept demands valid UTM coordinates and DaButi always shows the geographic label
    ''' instead of the latitude box.
    ''' </summary>
    Private bXY As Boolean
    ''' <summary>
    ''' Series types offered by the caller; when usable, only the type buttons whose Text appears in
    ''' it are enabled.
    ''' </summary>
    Private lListaSeries As ArrayList
    ''' <summary>
    ''' Names the series may not take; Accept rejects a name found in this list.
    ''' </summary>
    Private nombresNoValidos As ArrayList
    ''' <summary>
    ''' When set, the period and treatment groups stay disabled even in writable mode.
    ''' </summary>
    Private bFijarTempo As Boolean
    Private _soloLectura As Boolean
    ''' <summary>
    ''' Caption for the coordinate row when the geographic label is shown.
    ''' </summary>
    Private sRotu1 As String
    ''' <summary>
    ''' Caption for the coordinate row when the latitude box is shown instead.
    ''' </summary>
    Private sRotu2 As String
    Private elToolTip As System.Windows.Forms.ToolTip


    ''' <summary>
    ''' Replaced in Load by the library's language before Establecer_Idioma runs.
    ''' </summary>
    Private sIdioma As String = "es-ES" 'Idioma por defecto
#End Region

    'Establece los textos del formulario según el idioma
    Private Sub Establecer_Idioma()
        ' The dot runs pad each statistic caption towards its value box; the shorter runs go with
        ' the longer captions.
        Try
            BAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_DESDE)
            lblFecha_2.Text = ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_HASTA)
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
            optTipoSer_11.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Nivel))
            optTipoSer_12.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Calidad))
            optTipoSer_13.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Humedad))
            optTipoSer_14.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Velocidad))
            optTipoSer_15.Text = ToUpperFirst(EnumToString(Tipo_Serie_Temporal.Otra))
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

            Dim recursos As New System.Resources.ResourceManager(GetType(frmProSerie))
            ' Changing CurrentUICulture affects the whole calling thread from here on, not just
            ' this form, so later resource lookups on that thread also use sIdioma.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            Me.Text = recursos.GetString("titulo")
            lblRotulo_0.Text = recursos.GetString("nombre")
            lblRotulo_1.Text = recursos.GetString("unidad")
            GroupBox1.Text = recursos.GetString("periodo")
            GroupBox2.Text = recursos.GetString("tipo")
            GroupBox3.Text = recursos.GetString("serie")
            GroupBox4.Text = recursos.GetString("coordena")
            GroupBox6.Text = recursos.GetString("grupo6")
            optTipoAgr_1.Text = recursos.GetString("opt6_1")
            optTipoAgr_2.Text = recursos.GetString("opt6_2")
            Label3.Text = recursos.GetString("cota")
            lblRotulo_7.Text = funGene.funDeclara.APLI_GENE_ITEM_OBSERVA
        Catch ex As Exception
            ' Any failure, such as a missing resource or an invalid culture name, ends the caption
            ' setup early and is reported through idiomaError; captions set before the failure
            ' stay.
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

#Region "Propiedades"
    ''' <summary>
    ''' Reads and writes the start picker directly; no separate field holds the start date.
    ''' </summary>
    Public Property FechaInicio() As Date
        Get
            Return DateTimePicker_1.Value
        End Get
        Set(ByVal value As Date)
            ' Dates outside the tested bounds are ignored silently, leaving the picker unchanged
            ' and skipping DaButi.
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
            ' Same bound check as FechaInicio; the order of the two dates is checked by DaButi,
            ' not here.
            If InterCerrado(#1/1/1900#, value, #1/1/2100#) Then
                DateTimePicker_2.Value = value
                DaButi()
            End If
        End Set
    End Property

    ''' <summary>
    ''' In writable mode this is a different object after Accept from the one passed to the
    ''' constructor.
    ''' </summary>
    Public ReadOnly Property MiSerie() As clsSerieDatosTempo
        Get
            Return _miSerie
        End Get
    End Property

    Public Property Nombre() As String
        Get
            Return txtDatos_0.Text
        End Get
        Set(ByVal value As String)
            ' The name is stored trimmed; Trim on a Nothing value throws NullReferenceException.
            txtDatos_0.Text = value.Trim
            DaButi()
        End Set
    End Property

    ''' <summary>
    ''' The state lives in GroupBox3.Enabled, so the constructor must set bFijarTempo before
    ''' assigning this property, as it does.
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
    ''' Returns the same ArrayList instance the constructor received, or Nothing.
    ''' </summary>
    Public ReadOnly Property listaSeries() As ArrayList
        Get
            Return lListaSeries
        End Get
    End Property
#End Region

    'Constructor
    Public Sub New(Optional ByVal esaSerie As clsSerieDatosTempo = Nothing, _
                   Optional ByVal tiposDeSeries As ArrayList = Nothing, _
                   Optional ByVal nuevaSerie As Boolean = False, _
                   Optional ByVal nombresNoValidos As ArrayList = Nothing, _
                   Optional ByVal obligarXY As Boolean = False, _
                   Optional ByVal fijarTempo As Boolean = False, _
                   Optional ByVal aUnidades As ArrayList = Nothing, _
                   Optional ByVal bSoloLectura As Boolean = False)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' A missing series forces writable mode whatever nuevaSerie says, since the empty new
        ' object must be filled in.
        Dim nueva As Boolean = nuevaSerie
        If esaSerie Is Nothing Then
            _miSerie = New clsSerieDatosTempo
            nueva = True
        Else
            _miSerie = esaSerie
        End If
        bFijarTempo = fijarTempo
        deEscritura = nueva
        Me.nombresNoValidos = nombresNoValidos
        lListaSeries = tiposDeSeries


        ' nueva is reused here with another meaning: true when the type list is missing, empty or
        ' has a blank entry, which enables every type button. Otherwise the list is known to be
        ' non-null, so Contains is safe. This runs before Load applies the localized captions, so
        ' the match is against each button's designer-time Text.
        nueva = Not comprobarSeries()
        Dim sContro As Control
        For Each sContro In GroupBox3.Controls
            If nueva OrElse tiposDeSeries.Contains(sContro.Text) Then
                sContro.Enabled = True
            Else
                sContro.Enabled = False
            End If
        Next
        bXY = obligarXY

        ' --> Preparación del cuadro combinado
        If (deEscritura And Not aUnidades Is Nothing) AndAlso (aUnidades.Count > 0) Then
            cmbDatos_1.Visible = True
            txtDatos_1.Visible = False
            cmbDatos_1.Items.Clear()
            Dim sUni As String
            For Each sUni In aUnidades
                cmbDatos_1.Items.Add(sUni)
            Next
            cmbDatos_1.SelectedIndex = 0
            txtDatos_1.Text = cmbDatos_1.Text
        Else
            cmbDatos_1.Visible = False
            txtDatos_1.Visible = True
            ' Quality series get an editable, enabled units box even when the form is not
            ' writable.
            If _miSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Calidad Then
                txtDatos_1.ReadOnly = False
                txtDatos_1.Enabled = True
            End If
        End If
        _soloLectura = bSoloLectura
        iniFormulario()
    End Sub

    'Comprueba si los datos permiten aceptar y ajusta los rótulos de las coordenadas
    Public Function DaButi() As Boolean
        ' The name must be non-blank and the start strictly before the end; equal dates fail.
        Dim bValido As Boolean = True
        If Trim(txtDatos_0.Text) = "" Then
            bValido = False
        End If
        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then
            bValido = False
        End If
        ' The geographic label is shown when coordinates are required or both UTM boxes have text;
        ' otherwise the typed latitude box is shown. This choice does not affect bValido.
        If bXY OrElse (txtDatos_2.Text <> "" And txtDatos_3.Text <> "") Then
            Label5.Text = sRotu1
            lblGeogra.Visible = True
            txtDatos_6.Visible = False
        Else
            Label5.Text = sRotu2
            lblGeogra.Visible = False
            txtDatos_6.Visible = True
        End If
        BAceptar_1.Enabled = bValido
        Return bValido
    End Function


    'Inicia los aspectos gráficos  del formulario
    Private Sub iniFormulario()
    End Sub

    ''' <summary>
    ''' True only for a non-null, non-empty list with no Nothing or empty entries. Under Option
    ''' Strict each item is cast to String, so a non-string entry throws InvalidCastException.
    ''' </summary>
    Private Function comprobarSeries() As Boolean
        If lListaSeries Is Nothing OrElse lListaSeries.Count = 0 Then Return False
        Dim valor As String
        For Each valor In lListaSeries
            If valor Is Nothing OrElse valor = "" Then Return False
        Next
        Return True
    End Function


    ''' <summary>
    ''' Actualiza las coordenadas geográficas a partir de las coordenadas UTM 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub pasaUTMaGEO()
        Dim nDeg As Integer
        Dim nLong As Double, nLat As Double
        Dim nMin As Integer
        Dim nSeg As Single

        Dim alfa As String = ""
        Dim txtCoorGEO As String = ""
        Dim Huso As String = "N"
        Dim xpos As Integer, ypos As Integer
        Try
            ' With either UTM box empty the conversion is skipped, and nLati keeps what it held
            ' before: the series latitude from Load or a value typed in txtDatos_6.
            If txtDatos_2.Text <> "" And txtDatos_3.Text <> "" Then
                xpos = CInt(Val(txtDatos_2.Text))
                ' Val reads the leading number of the text, and the result is clamped to six
                ' digits. For example "45000" becomes 100000 and "1234567" becomes 999999, so the
                ' converter always receives in-range values.
                xpos = fMax(100000, fMin(xpos, 999999))
                ypos = CInt(Val(txtDatos_3.Text))
                ypos = fMax(1000000, fMin(ypos, 9999999))
                miCambioCoor.Utm2Grados(xpos, ypos, 30, Huso, nLat, nLong)
                GradoMinutoSegundo(nLat, alfa, nDeg, nMin, nSeg, 0)
                txtCoorGEO = nDeg.ToString & "º" & nMin.ToString & "'" & System.Math.Round(nSeg).ToString & If(alfa = "-", " W ", " E ")
                GradoMinutoSegundo(nLong, alfa, nDeg, nMin, nSeg, 0)
                txtCoorGEO = txtCoorGEO & nDeg.ToString & "º" & nMin.ToString & "'" & System.Math.Round(nSeg).ToString & If(alfa = "-", " S ", " N ")
                ' Signed degrees plus minutes/60, with seconds dropped, rounded to five decimals:
                ' 40º30' gives 40.5, and a "-" sign gives -40.5.
                nLati = If(alfa = "-", -1, 1) * CSng(nDeg + nMin / 60)
                nLati = CSng(System.Math.Round(nLati, 5))
            End If
        Catch ex As Exception
            ' Any failure in parsing or conversion blanks the label and zeroes nLati, which then
            ' appears in txtDatos_6.
            txtCoorGEO = ""
            nLati = 0
        End Try
        lblGeogra.Text = txtCoorGEO 'El valor que préviamente tengamos
        'En nLati se guarda el valor numérico de la latitud
        txtDatos_6.Text = nLati.ToString
        'Y por último, activo el botón de aceptar
        DaButi()
    End Sub

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim resp As Boolean
        Dim fechInicio, fechFinal As Date
        Dim nTexto As Integer
        Dim oboton As System.Windows.Forms.Button
        Dim inde As Integer
        oboton = CType(sender, Button)
        ' getIndex reads the number from the button name; only index 1 takes the accept path, and
        ' any other index cancels.
        inde = getIndex(oboton.Name)
        resp = True
        fechInicio = DateTimePicker_1.Value
        fechFinal = DateTimePicker_2.Value

        Dim xpos, ypos As Integer

        ' Val of an empty box is 0, so missing coordinates become 0 here and fail the bXY check
        ' below.
        xpos = CInt(Val(txtDatos_2.Text))
        ypos = CInt(Val(txtDatos_3.Text))

        If inde = 1 Then
            ' All checks run before any exit, so every failing field is flagged at once; the red
            ' name background is cleared in txtDatos_0_MouseDown.
            If Trim(txtDatos_0.Text) = "" Then
                txtDatos_0.BackColor = Drawing.Color.Red
                resp = False
            End If
            If fechInicio >= fechFinal Then
                MsgBox(APLI_TRASERO_AVISO102)
                resp = False
            End If

            If bXY AndAlso (Not InterCerrado(100000, xpos, 999999) Or _
                            Not InterCerrado(1000000, ypos, 9999999)) Then
                MsgBox(APLI_TRASERO_AVISO110)
                resp = False
            End If

            ' Rounded by the current treatment, the start with True and the end with False, as in
            ' DateTimePicker_LostFocus; these rounded dates are used only in writable mode.
            fechInicio = redondeaFecha(fechInicio, nTratamiento, True)
            fechFinal = redondeaFecha(fechFinal, nTratamiento, False)

            If resp Then 'Todo perfecto
                ' The duplicate-name check leaves the form open with focus on the name so the user
                ' can correct it.
                If Not nombresNoValidos Is Nothing AndAlso nombresNoValidos.Contains(txtDatos_0.Text) Then
                    MsgBox(APLI_TRASERO_AVISO103 & ". " & APLI_TRASERO_AVISO103_1)
                    txtDatos_0.BackColor = Drawing.Color.Red
                    txtDatos_0.Focus()
                    Exit Sub
                End If

                If deEscritura Then
                    _miSerie = New clsSerieDatosTempo(txtDatos_0.Text, _
                                                      fechInicio, fechFinal, _
                                                      nTratamiento, 1)
                    _miSerie.TipoSerieTemporal = nTipoSerie
                    _miSerie.TipoValor = nTipoValor
                Else
                    ' In place, only the name and the unrounded start picker value are updated;
                    ' the end date, treatment, type and value kind of the series are kept.
                    _miSerie.Nombre = txtDatos_0.Text
                    _miSerie.FechaInicio = DateTimePicker_1.Value
                End If
                ' Coordinates below the six- or seven-digit minimum are stored as 0, so blank
                ' boxes save 0 rather than a partial number.
                _miSerie.X_UTM = If(xpos < 100000, 0, xpos)
                _miSerie.Y_UTM = If(ypos < 1000000, 0, ypos)
                nTexto = CInt(Val(txtDatos_4.Text))
                _miSerie.Cota = nTexto 'La cota no la uso porque la puedo sustituir por la actual, pero en un futuro...
                nTexto = CInt(Val(txtDatos_5.Text))
                ' Clamped to 0..60 so CByte cannot overflow; a blank box stores 0 and "75" stores
                ' 60.
                nTexto = fMax(0, fMin(nTexto, 60))
                _miSerie.Huso = CByte(nTexto)
                _miSerie.Latitud = nLati

                _miSerie.Unidades = txtDatos_1.Text
                _miSerie.Observaciones = txtDatos_7.Text
                ' Setting this before DialogResult stops FormClosing from running the cancel path a
                ' second time. The form is hidden, not closed, so the caller can still read MiSerie.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' A failed validation leaves the form visible, with DialogResult unchanged, for
                ' correction.
                Exit Sub
            End If
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        ' Hide, not Close, so the object and MiSerie stay available to the caller after ShowDialog
        ' returns.
        Me.Hide()
    End Sub

    Private Sub cmbDatos_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_1.SelectedIndexChanged
        ' Keeps the text box in step with the combo because Accept reads units only from
        ' txtDatos_1.
        txtDatos_1.Text = cmbDatos_1.Text
    End Sub

    ''' <summary>
    ''' Shared by both pickers; the index from the control name picks start (1) or end rounding for
    ''' the current treatment.
    ''' </summary>
    Private Sub DateTimePicker_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker_2.LostFocus, DateTimePicker_1.LostFocus
        Dim oDTP As DateTimePicker
        Dim fechita As Date
        Dim inde As Integer
        oDTP = CType(sender, DateTimePicker)
        inde = getIndex(oDTP.Name)
        fechita = oDTP.Value
        oDTP.Value = redondeaFecha(fechita, nTratamiento, (inde = 1))
        DaButi()
    End Sub

    Private Sub frmProSerie_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing without a button (title bar, Alt+F4) runs the cancel branch with BAceptar_0,
        ' which sets DialogResult Cancel.
        If Not bCerrarForm Then
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If
    End Sub

    Private Sub frmProSerie_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mFINA As Single, mMEDI As Single, mMAXI As Single, mMINI As Single, mRANG As Single, mVAR As Single, mDEST As Single, mCOEF As Single, mASIM As Single, mCURT As Single

        ' The language must be set before Establecer_Idioma, which reads sIdioma to load the
        ' resources.
        sIdioma = IdiomaDeLaLibreria 'Idioma del formulario = Idioma de la libreria
        Establecer_Idioma() 'Idioma

        Dim nombreArchi As String
        nombreArchi = _miSerie.Archivo.NombreCompleto
        lblRotulo_2.Text = nombreArchi

        elToolTip = New System.Windows.Forms.ToolTip
        elToolTip.BackColor = System.Drawing.Color.FromArgb(255, CType(255, Byte), CType(192, Byte), CType(192, Byte))
        elToolTip.UseFading = True
        elToolTip.UseAnimation = True
        elToolTip.ShowAlways = True
        elToolTip.AutoPopDelay = 5000
        elToolTip.InitialDelay = 100
        elToolTip.ReshowDelay = 500
        elToolTip.SetToolTip(lblRotulo_2, _miSerie.Archivo.NombreCompleto)

        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        ' The display format follows the series' own treatment at load; optTipoDat_CheckedChanged
        ' changes it later.
        DateTimePicker_1.CustomFormat = formatoFecha(_miSerie.TratamientoTemporal)
        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_miSerie.TratamientoTemporal)
        txtDatos_0.Text = _miSerie.Nombre
        DateTimePicker_1.Value = _miSerie.FechaInicio
        DateTimePicker_2.Value = _miSerie.FechaFinal
        nTratamiento = _miSerie.TratamientoTemporal
        ' Checking a button raises optTipoDat_CheckedChanged, which sets nTratamiento again and
        ' reapplies the same format.
        Select Case nTratamiento
            Case Tratamiento_Temporal.diario : optTipoDat_1.Checked = True
            Case Tratamiento_Temporal.mensual : optTipoDat_2.Checked = True
            Case Tratamiento_Temporal.anual : optTipoDat_3.Checked = True
            Case Tratamiento_Temporal.año_hidro : optTipoDat_4.Checked = True
        End Select

        nTipoSerie = _miSerie.TipoSerieTemporal
        ' Checking a button here can raise CambiarTipoSerie, which loads the type's default value
        ' kind and units; the lines below then restore the series' own values, so this order
        ' matters. Unknown types fall back to the first button.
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
            Case Tipo_Serie_Temporal.Nivel : optTipoSer_11.Checked = True
            Case Tipo_Serie_Temporal.Calidad : optTipoSer_12.Checked = True
            Case Tipo_Serie_Temporal.Humedad : optTipoSer_13.Checked = True
            Case Tipo_Serie_Temporal.Velocidad : optTipoSer_14.Checked = True
            Case Tipo_Serie_Temporal.Otra : optTipoSer_15.Checked = True
            Case Else : optTipoSer_1.Checked = True
        End Select
        ' The value kind group is only editable for the Otra type, matching the rule in
        ' CambiarTipoSerie.
        GroupBox6.Enabled = optTipoSer_15.Checked
        nTipoValor = _miSerie.TipoValor
        Select Case nTipoValor
            Case 1 : optTipoAgr_1.Checked = True
            Case 2 : optTipoAgr_2.Checked = True
            Case Else : optTipoAgr_1.Checked = True
        End Select
        ' txtDatos_1 is visible only when the constructor did not switch to the unit combo.
        If txtDatos_1.Visible Then
            txtDatos_1.Text = _miSerie.Unidades
            ' The box stays read-only only if CambiarTipoSerie locked it and the series has units;
            ' an empty units value leaves it editable.
            txtDatos_1.ReadOnly = txtDatos_1.ReadOnly And (txtDatos_1.Text <> "")
        Else
            'Selecciono la unidad más adecuada.
            If MiSerie.Unidades <> "" Then
                Dim valor As String
                For Each valor In cmbDatos_1.Items
                    If MiSerie.Unidades = valor Then
                        cmbDatos_1.SelectedItem = valor
                        Exit For
                    End If
                Next
            End If
            txtDatos_1.Text = cmbDatos_1.Text
        End If

        ' The length limits match the six- and seven-digit UTM ranges checked elsewhere.
        txtDatos_1.MaxLength = 10
        txtDatos_2.MaxLength = 6
        txtDatos_3.MaxLength = 7

        ' Stored values below the minimum, including 0 written by Accept for blanks, are shown as
        ' empty boxes.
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

        txtDatos_4.Text = _miSerie.Cota.ToString
        ' A zone outside 1..60, including the 0 Accept stores for blank, is shown as empty.
        If InterCerrado(1, _miSerie.Huso, 60) Then
            txtDatos_5.Text = _miSerie.Huso.ToString
        Else
            txtDatos_5.Text = ""
        End If
        ' Loaded before pasaUTMaGEO so that, without both UTM values, the stored latitude is what
        ' appears in txtDatos_6.
        nLati = _miSerie.Latitud
        pasaUTMaGEO()
        ' Statistics fill the boxes only when both steps succeed; otherwise the boxes keep their
        ' designer text.
        If calculosIniciales(_miSerie, _miSerie, False) Then
            If calculosEstadisticos(_miSerie, _miSerie, mMEDI, mFINA, mMINI, mMAXI, mRANG, mVAR, mDEST, mCOEF, mASIM, mCURT) Then
                txtEsta_0.Text = Valor2Formato(mMEDI) 'Formateador del número (Format$ de VB6)
                txtEsta_1.Text = Valor2Formato(mFINA)
                txtEsta_2.Text = Valor2Formato(mMINI)
                txtEsta_3.Text = Valor2Formato(mMAXI)
                txtEsta_4.Text = Valor2Formato(mRANG)
                txtEsta_5.Text = Valor2Formato(mVAR)
                txtEsta_6.Text = Valor2Formato(mDEST)
                txtEsta_7.Text = Valor2Formato(mCOEF)
                txtEsta_8.Text = Valor2Formato(mASIM)
                txtEsta_9.Text = Valor2Formato(mCURT)
                txtEsta_10.Text = _miSerie.NumeroDatos.ToString
                txtEsta_11.Text = _miSerie.NumeroDatosBuenos.ToString
            End If
        End If
        txtDatos_7.Text = _miSerie.Observaciones
        ' Read-only mode disables the whole content panel, not just the editable groups.
        panTodo.Enabled = Not _soloLectura
        ' Final check so the Accept button reflects the loaded name and dates.
        DaButi()
    End Sub

    ''' <summary>
    ''' The series' null marker shows as an empty box; other values get two decimals in the current
    ''' culture, for example 3.14159 shows as "3.14".
    ''' </summary>
    Private Function Valor2Formato(ByVal nValor As Single) As String
        Dim otroFormato As String = "0.00"
        If nValor = _miSerie.ValorNulo Then Return ""
        Return Format(nValor, otroFormato)
    End Function

    'Si el rótulo no cabe, lo desplazo para que se vea entero
    Private Sub lblRotulo_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRotulo_2.Click
        ' Each click toggles the label: an overflowing label moves left so its right edge sits 5
        ' pixels inside the client area, and the next click puts it back at 15.
        If lblRotulo_2.Right > Me.ClientSize.Width Then
            lblRotulo_2.Left = Me.ClientSize.Width - (lblRotulo_2.Width + 5)
        Else
            lblRotulo_2.Left = 15
        End If
    End Sub

    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        DaButi()
    End Sub

    Private Sub txtDatos_0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDatos_0.MouseDown
        txtDatos_0.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Window)
    End Sub

    ''' <summary>
    ''' One handler for the X, Y, elevation and zone boxes, restricted to digits through
    ''' limitaTeclas.
    ''' </summary>
    Private Sub txtDatos_2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_3.KeyPress, txtDatos_4.KeyPress, txtDatos_2.KeyPress, txtDatos_5.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub

    Private Sub txtDatos_2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_2.LostFocus
        Dim nX As Integer
        ' Text is parsed and capped at six digits, and anything under 100000 is blanked, for
        ' example "45000" becomes "". The geographic label is then recomputed.
        nX = CInt(Val(txtDatos_2.Text))
        nX = fMin(nX, 999999)
        If nX < 100000 Then
            txtDatos_2.Text = ""
        Else
            txtDatos_2.Text = CStr(nX)
        End If
        pasaUTMaGEO()
    End Sub

    Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus
        Dim nY As Integer
        nY = CInt(Val(txtDatos_3.Text))
        ' Same rule for Y at seven digits; anything under 1000000 is blanked.
        nY = fMin(nY, 9999999)

        If nY < 1000000 Then
            txtDatos_3.Text = ""
        Else
            txtDatos_3.Text = CStr(nY)
        End If
        pasaUTMaGEO()
    End Sub

    Private Sub txtDatos_4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_4.LostFocus
        Dim nCota As Integer
        nCota = CInt(Val(txtDatos_4.Text))
        ' Elevation is clamped to 0..5000: "7000" becomes "5000" and a blank box becomes "0".
        nCota = fMax(0, fMin(nCota, 5000))
        txtDatos_4.Text = CStr(nCota)
    End Sub

    Private Sub txtDatos_5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_5.LostFocus
        Dim nCota As Integer
        nCota = CInt(Val(txtDatos_5.Text))
        ' Zone is capped at 60, and anything below 1 is blanked; Accept later turns a blank into
        ' 0.
        nCota = fMin(nCota, 60)
        If nCota < 1 Then
            txtDatos_5.Text = ""
        Else
            txtDatos_5.Text = CStr(nCota)
        End If
    End Sub

    Private Sub txtDatos_6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_6.KeyPress
        ' Latitude accepts decimal input, unlike the other numeric boxes.
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub

    Private Sub txtDatos_6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_6.LostFocus
        Dim nLat As Single
        nLat = CSng(ToNumber(txtDatos_6.Text))
        ' Clamped to 10..80, so "5" becomes "10". The result is also stored in nLati, which Accept
        ' saves.
        nLat = fMax(10.0!, fMin(nLat, 80.0!))
        txtDatos_6.Text = CStr(nLat)
        nLati = nLat
    End Sub

    Private Sub optTipoAgr_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoAgr_2.CheckedChanged, optTipoAgr_1.CheckedChanged
        Dim valor As Integer
        Dim oRadio As System.Windows.Forms.RadioButton
        oRadio = CType(sender, RadioButton)
        ' Runs for both the checked and the unchecked button without testing Checked; the index
        ' from the control name becomes nTipoValor.
        valor = getIndex(oRadio.Name)
        nTipoValor = valor
    End Sub

    Private Sub optTipoDat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoDat_4.CheckedChanged, optTipoDat_3.CheckedChanged, optTipoDat_2.CheckedChanged, optTipoDat_1.CheckedChanged
        Dim inde As Integer
        Dim oRadio As System.Windows.Forms.RadioButton
        oRadio = CType(sender, RadioButton)
        ' Also runs for both buttons of a change without testing Checked. The pickers' formats
        ' change at once, but their values are only re-rounded on focus loss or on Accept.
        inde = getIndex(oRadio.Name)
        Select Case inde
            Case 1 : nTratamiento = Tratamiento_Temporal.diario
            Case 2 : nTratamiento = Tratamiento_Temporal.mensual
            Case 3 : nTratamiento = Tratamiento_Temporal.anual
            Case 4 : nTratamiento = Tratamiento_Temporal.año_hidro
        End Select
        DateTimePicker_1.CustomFormat = formatoFecha(nTratamiento)
        DateTimePicker_2.CustomFormat = formatoFecha(nTratamiento)
    End Sub

    Private Sub CambiarTipoSerie(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoSer_10.CheckedChanged, optTipoSer_9.CheckedChanged, optTipoSer_8.CheckedChanged, optTipoSer_7.CheckedChanged, optTipoSer_6.CheckedChanged, optTipoSer_5.CheckedChanged, optTipoSer_4.CheckedChanged, optTipoSer_3.CheckedChanged, optTipoSer_2.CheckedChanged, optTipoSer_1.CheckedChanged, optTipoSer_11.CheckedChanged, optTipoSer_12.CheckedChanged, optTipoSer_15.CheckedChanged, optTipoSer_14.CheckedChanged, optTipoSer_13.CheckedChanged
        Dim inde As Integer
        Dim nTipoUnidad As Boolean
        Dim oRadio As System.Windows.Forms.RadioButton
        oRadio = CType(sender, RadioButton)
        inde = getIndex(oRadio.Name)
        ' Acts only for the newly checked button; the unchecked one raises the event too and is
        ' ignored.
        If oRadio.Checked Then
            Select Case inde
                ' nTipoUnidad marks the first four types, whose default units lock the units box
                ' when that default is not empty.
                Case 1 : nTipoSerie = Tipo_Serie_Temporal.Precipitación : nTipoUnidad = True
                Case 2 : nTipoSerie = Tipo_Serie_Temporal.Temperatura : nTipoUnidad = True
                Case 3 : nTipoSerie = Tipo_Serie_Temporal.Evapotranspiración : nTipoUnidad = True
                Case 4 : nTipoSerie = Tipo_Serie_Temporal.Escorrentía : nTipoUnidad = True
                Case 5 : nTipoSerie = Tipo_Serie_Temporal.Piezometría : nTipoUnidad = False
                Case 6 : nTipoSerie = Tipo_Serie_Temporal.Caudal : nTipoUnidad = False
                Case 7 : nTipoSerie = Tipo_Serie_Temporal.Extracciones : nTipoUnidad = False
                Case 8 : nTipoSerie = Tipo_Serie_Temporal.Aportaciones : nTipoUnidad = False
                Case 9 : nTipoSerie = Tipo_Serie_Temporal.Demandas : nTipoUnidad = False
                Case 10 : nTipoSerie = Tipo_Serie_Temporal.Dotaciones : nTipoUnidad = False
                Case 11 : nTipoSerie = Tipo_Serie_Temporal.Nivel : nTipoUnidad = False
                Case 12 : nTipoSerie = Tipo_Serie_Temporal.Calidad : nTipoUnidad = False
                Case 13 : nTipoSerie = Tipo_Serie_Temporal.Humedad : nTipoUnidad = False
                Case 14 : nTipoSerie = Tipo_Serie_Temporal.Velocidad : nTipoUnidad = False
                Case Else : nTipoSerie = Tipo_Serie_Temporal.Otra : nTipoUnidad = False
            End Select
            ' The type's default value kind replaces any earlier choice and checks the matching
            ' button, raising optTipoAgr_CheckedChanged.
            nTipoValor = tipoValorDefecto(nTipoSerie)
            Select Case nTipoValor
                Case 1 : optTipoAgr_1.Checked = True
                Case 2 : optTipoAgr_2.Checked = True
                Case Else : optTipoAgr_1.Checked = True
            End Select
            GroupBox6.Enabled = nTipoSerie = Tipo_Serie_Temporal.Otra
            ' Each type change overwrites the units with the type's default, discarding what the
            ' user had typed.
            txtDatos_1.Text = unidadesDefecto(nTipoSerie)
            txtDatos_1.ReadOnly = nTipoUnidad And (txtDatos_1.Text <> "")
        End If
    End Sub
End Class
