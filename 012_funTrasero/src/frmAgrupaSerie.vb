' Dialog that takes a source time series and lets the user define an aggregated copy of it, with a
' name, start and end dates, a temporal treatment (daily, monthly, annual or hydrological year)
' and an interval. The constructor stores the source. Load sets the captions in the library
' language, centres the form, copies the source values into both groups, and only then opens the
' event handlers by setting bMeMeto. The first group shows the source read-only, and edits in the
' second group update elTratamiento, the picker formats and the suggested name. A valid Accept
' builds a clsSerieDatosTempo, which the caller reads through Tempo and Nombre once the dialog
' returns OK.
Imports funGene

Public Class frmAgrupaSerie
    Inherits braraZo.ctlFormRelleno
    ''' <summary>
    ''' Source series passed to the constructor; it is only read here, to fill both groups.
    ''' </summary>
    Private tempoOri As ITratamientoTempo
    ''' <summary>
    ''' Result series, built only on a valid Accept; it stays Nothing after Cancel or a window
    ''' close, so callers must check DialogResult before using Tempo.
    ''' </summary>
    Private tempoAgr As clsSerieDatosTempo

    Private sNombre As String
    ''' <summary>
    ''' Treatment of the new series; it starts as the source's, is changed by radio buttons 11 to
    ''' 14, and then drives the picker formats, unit label, date rounding and the result.
    ''' </summary>
    Private elTratamiento As Tratamiento_Temporal
    ''' <summary>
    ''' Stays False until Load has finished, so CheckedChanged and LostFocus events raised while
    ''' iniFormu sets checks and values neither change elTratamiento nor reformat the interval.
    ''' </summary>
    Private bMeMeto As Boolean

    ''' <summary>
    ''' Both button paths set this before DialogResult; while it is False, FormClosing treats any
    ''' close as Cancel.
    ''' </summary>
    Private bCerrarForm As Boolean = False

    Private elToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Default culture, overwritten in Load by the library's language before any text is loaded.
    ''' </summary>
    Dim sIdioma As String = "es-ES"

#Region "Inicio"

    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            lblFecha_1.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
            lblFecha_2.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst
            lblFecha_11.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
            lblFecha_12.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst

            lblRotulo_0.Text = APLI_GENE_ITEM_NOMBRE.ToUpperFirst
            lblRotulo_10.Text = APLI_GENE_ITEM_NOMBRE.ToUpperFirst

            optTipoDat_1.Text = EnumToString(Tratamiento_Temporal.diario)
            optTipoDat_2.Text = EnumToString(Tratamiento_Temporal.mensual)
            optTipoDat_3.Text = EnumToString(Tratamiento_Temporal.anual)
            optTipoDat_4.Text = EnumToString(Tratamiento_Temporal.año_hidro)

            optTipoDat_11.Text = EnumToString(Tratamiento_Temporal.diario)
            optTipoDat_12.Text = EnumToString(Tratamiento_Temporal.mensual)
            optTipoDat_13.Text = EnumToString(Tratamiento_Temporal.anual)
            optTipoDat_14.Text = EnumToString(Tratamiento_Temporal.año_hidro)

            Dim elRM As New System.Resources.ResourceManager(GetType(frmAgrupaSerie))
            ' The UI culture is switched before any GetString call so the titles resolve from the
            ' resources for sIdioma; this affects the whole UI thread, not just this form.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = elRM.GetString("titulo")

            grpSerie_1.Text = elRM.GetString("grp_1")
            grpSerie_2.Text = elRM.GetString("grp_2")
            GroupBox1.Text = elRM.GetString("periodo")
            GroupBox2.Text = elRM.GetString("tipo")

            GroupBox3.Text = elRM.GetString("tipo")
            GroupBox4.Text = elRM.GetString("periodo")

            lblRotulo_1.Text = elRM.GetString("rotu_1")
            lblRotulo_11.Text = elRM.GetString("rotu_1")

        Catch ex As Exception
            ' A failure while loading texts is reported for the language instead of being raised,
            ' and captions after the failing line keep their designer values.
            idiomaError(sIdioma)
        End Try


    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            ' Reads the text box live, so it carries the treatment suffix last written by
            ' optTipoDat_CheckedChanged.
            Nombre = txtDatos_10.Text
        End Get
    End Property

    Public ReadOnly Property Tempo() As ITratamientoTempo
        Get
            Tempo = tempoAgr
        End Get
    End Property

    Public Sub New(ByVal conTempoVoy As ITratamientoTempo, ByVal nombreSerie As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        tempoOri = conTempoVoy
        sNombre = nombreSerie
        elTratamiento = tempoOri.TratamientoTemporal

    End Sub

    ''' <summary>
    ''' Returns True in every case and enables Accept; other methods call it to refresh the button,
    ''' and the Accept path uses it to seed bVale.
    ''' </summary>
    Function DaButi() As Boolean
        'Declaraciones
        DaButi = True

        'Cuerpo del procedimiento
        Me.BAceptar_1.Enabled = DaButi

    End Function

    Private Sub iniFormu()
        'FORMULARIO
        'Declaraciones
        'Cuerpo del procedimiento

        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        ' The pickers use the format of the source's treatment, so the shown precision matches the
        ' data granularity.
        DateTimePicker_1.CustomFormat = formatoFecha(tempoOri.TratamientoTemporal)
        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(tempoOri.TratamientoTemporal)

        txtDatos_0.Text = sNombre
        DateTimePicker_1.Value = tempoOri.FechaInicio
        DateTimePicker_2.Value = tempoOri.FechaFinal

        ' At most one of the four buttons is checked; a treatment outside these four leaves all of
        ' them unchecked.
        Select Case elTratamiento
            Case Tratamiento_Temporal.diario : Me.optTipoDat_1.Checked = True
            Case Tratamiento_Temporal.mensual : Me.optTipoDat_2.Checked = True
            Case Tratamiento_Temporal.anual : Me.optTipoDat_3.Checked = True
            Case Tratamiento_Temporal.año_hidro : Me.optTipoDat_4.Checked = True
        End Select

        txtDatos_1.Text = tempoOri.Intervalo.ToString
        ' Choose is 1-based, so adding one maps enum value 0 to an empty label, 1 to days, 2 to
        ' months, and both 3 and 4 to years; an index outside 1 to 5 makes Choose return Nothing,
        ' which CStr turns into an empty string.
        Me.lblUnis_1.Text = CStr(Choose(elTratamiento + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS))
        ' The first group stays a read-only reference to the source.
        Me.grpSerie_1.Enabled = False

        DateTimePicker_11.Format = DateTimePickerFormat.Custom
        DateTimePicker_11.CustomFormat = formatoFecha(tempoOri.TratamientoTemporal)
        DateTimePicker_12.Format = DateTimePickerFormat.Custom
        DateTimePicker_12.CustomFormat = formatoFecha(tempoOri.TratamientoTemporal)

        ' The suggested name is the source name followed by the treatment text in parentheses; the
        ' box is disabled below, so the name changes only when the treatment does.
        txtDatos_10.Text = sNombre & " (" & EnumToString(elTratamiento) & ")"
        DateTimePicker_11.Value = tempoOri.FechaInicio
        DateTimePicker_12.Value = tempoOri.FechaFinal

        Select Case elTratamiento
            Case Tratamiento_Temporal.diario : Me.optTipoDat_11.Checked = True
            Case Tratamiento_Temporal.mensual : Me.optTipoDat_12.Checked = True
            Case Tratamiento_Temporal.anual : Me.optTipoDat_13.Checked = True
            Case Tratamiento_Temporal.año_hidro : Me.optTipoDat_14.Checked = True
        End Select

        txtDatos_11.Text = tempoOri.Intervalo.ToString
        Me.lblUnis_11.Text = CStr(Choose(elTratamiento + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS))

        txtDatos_10.Enabled = False


    End Sub

#End Region
    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        'FORMULARIO
        'Declaraciones
        Dim objetBoton As System.Windows.Forms.Button
        Dim elIndex As Integer
        Dim bVale As Boolean
        Dim fechaI As Date

        Dim fechaF As Date

        'Cuerpo del procedimiento
        objetBoton = sender
        ' getIndex yields the numeric suffix of the button name, so BAceptar_1 accepts and any
        ' other index, including the call from FormClosing with BAceptar_0, cancels.
        elIndex = getIndex(objetBoton.Name)

        bVale = True

        fechaI = DateTimePicker_11.Value
        fechaF = DateTimePicker_12.Value

        'Si el botón es de validar los datos
        If elIndex = 1 Then

            bVale = DaButi()

            ' An end date equal to or before the start shows the warning and jumps past Hide,
            ' leaving the dialog open with no result.
            If fechaI >= fechaF Then MsgBox(APLI_TRASERO_AVISO102) : bVale = False

            If bVale = False Then GoTo Salida

            ' The interval is read again from the box and passed through fMin with 30 and fMax
            ' with 1, the same bounds as txtDatos_11_LostFocus, so the stored value does not
            ' depend on that handler having run.
            tempoAgr = New clsSerieDatosTempo(txtDatos_10.Text, fechaI, fechaF, elTratamiento, CInt(fMax(1, fMin(txtDatos_11.Text.ToNumber, 30))))
            ' This must be set before DialogResult so FormClosing does not run the cancel path
            ' again.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End If

        ' Hide does not dispose the form, so Tempo and Nombre stay readable after the dialog
        ' returns.
        Me.Hide()

Salida:

    End Sub

    Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_11.LostFocus, DateTimePicker_12.LostFocus
        'Declaraciones
        Dim LasFechas As System.Windows.Forms.DateTimePicker
        Dim elIndex As Integer
        Dim fecha As Date

        'Cuerpo del procedimiento
        LasFechas = sender
        elIndex = getIndex(LasFechas.Name)
        fecha = LasFechas.Value

        ' Snaps the date to the current treatment; the last argument is True only for the start
        ' picker (index 11), telling redondeaFecha whether the value opens or closes the range.
        LasFechas.Value = redondeaFecha(fecha, elTratamiento, elIndex = 11)

        Call Me.DaButi()

    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Cuerpo del procedimiento
        If bCerrarForm = False Then
            ' Closing from the title bar or with Alt+F4 runs the Cancel path, which sets
            ' bCerrarForm and DialogResult Cancel, so tempoAgr is never built.
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If

    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'FORMULARIO
        'Declaraciones
        'Cuerpo del procedimiento
        elToolTip = New ToolTip
        sIdioma = funGene.IdiomaDeLaLibreria

        Call Establecer_Idioma()

        With Me
            ' BoundsSpecified.Location applies only X and Y, so the zero width and height are
            ' ignored; for example, a 1920-pixel screen and a 400-pixel form give X = 760.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - .Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - .Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With

        Call iniFormu()

        bMeMeto = True

        Call DaButi()

    End Sub

    ''' <summary>
    ''' Only the second group's buttons are handled. Each change raises this handler for the button
    ''' being unchecked as well as for the one being checked, and it uses the sender's suffix either
    ''' way.
    ''' </summary>
    Private Sub optTipoDat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoDat_14.CheckedChanged, optTipoDat_13.CheckedChanged, optTipoDat_12.CheckedChanged, optTipoDat_11.CheckedChanged
        'FORMULARIO
        'Declaraciones
        Dim objetBoton As System.Windows.Forms.RadioButton
        Dim elIndex As Integer
        'Cuerpo del procedimiento
        If bMeMeto = True Then

            objetBoton = sender
            elIndex = getIndex(objetBoton.Name)

            Select Case elIndex
                Case 11 : elTratamiento = Tratamiento_Temporal.diario
                Case 12 : elTratamiento = Tratamiento_Temporal.mensual
                Case 13 : elTratamiento = Tratamiento_Temporal.anual
                Case 14 : elTratamiento = Tratamiento_Temporal.año_hidro
            End Select

            ' A new treatment reformats both pickers but does not re-round their values; rounding
            ' happens on each picker's next LostFocus.
            DateTimePicker_11.CustomFormat = formatoFecha(elTratamiento)
            DateTimePicker_12.CustomFormat = formatoFecha(elTratamiento)

            lblUnis_11.Text = CStr(Choose(elTratamiento + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS))
            ' Keeps the read-only name in step with the chosen treatment, so Nombre always reports
            ' the current suffix.
            txtDatos_10.Text = sNombre & " (" & EnumToString(elTratamiento) & ")"
        End If

    End Sub

    Private Sub txtDatos_10_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDatos_10.MouseDown
        'FORMULARIO
        'Cuerpo del procedimiento
        txtDatos_0.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Window)

    End Sub

    Private Sub txtDatos_11_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_11.GotFocus
        'Declaraciones
        'Cuerpo del procedimiento
    End Sub

    Private Sub txtDatos_11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_11.KeyPress
        'FORMULARIO
        'Declaraciones
        Dim elIndex As Integer
        Dim KeyAscii As Integer
        Dim elTextBox As System.Windows.Forms.TextBox


        'Cuerpo del procedimiento
        elTextBox = sender
        elIndex = getIndex(elTextBox.Name)

        KeyAscii = AscW(e.KeyChar)

        ' Control characters such as Backspace (8) skip the filter, so editing keys keep working;
        ' printable characters go through limitaTeclas in numbers-only mode, which returns the
        ' event args to use.
        If KeyAscii >= 32 Then
            Select Case elIndex
                Case 11 : e = limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
            End Select

        End If

        ' Enter is swallowed and turned into Tab, which moves focus on and so fires LostFocus,
        ' where the value is bounded.
        If KeyAscii = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If


    End Sub

    Private Sub txtDatos_11_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_11.LostFocus
        'FORMULARIO
        'Declaraciones
        Dim elTextBox As System.Windows.Forms.TextBox
        Dim elIndex As Integer

        'Cuerpo del procedimiento
        If bMeMeto = True Then

            elTextBox = sender
            elIndex = getIndex(elTextBox.Name)

            Dim dato As Single = elTextBox.Text.ToNumber

            ' The converted number is passed through fMin with 30 and fMax with 1, then written
            ' back through fFormatoLimitado, so the box shows the value Accept will store.
            elTextBox.Text = fFormatoLimitado(fMax(1, fMin(dato, 30)), 5, True)

        End If


    End Sub


End Class
