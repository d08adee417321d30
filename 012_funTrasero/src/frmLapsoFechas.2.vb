' Shows a dialog for choosing a start and end date within the combined span of a project and an
' input series, plus an integer kept inside a given range. On acceptance it builds an output
' series grouped over the chosen dates, which callers read through SerieOut, and stores the
' integer for Valor. Load fills the pickers from the input series and then sets bMeMeto, so date
' changes only start refreshing the bad-data count and the Accept button through DaButi from then
' on. Both buttons and the window's own close funnel into BAceptar_Click, which hides the form
' rather than disposing it.
Option Strict Off
Option Explicit On

Imports funGene
Imports funDeclara
Imports braraZo
Imports funSuiteCH
Imports funGDI
Imports System.Resources
Imports System.Threading
Imports System.Globalization

Public Class frmLapsoFechas
    Inherits braraZo.ctlFormRelleno
#Region "Declaraciones..."
    ''' <summary>
    ''' Stays False while Load assigns MinDate, MaxDate and Value, so the ValueChanged events those
    ''' assignments raise do no recomputation on a half-filled form.
    ''' </summary>
    Private bMeMeto As Boolean = False
    ''' <summary>
    ''' Set once a button has been handled, so FormClosing does not run the cancel path a second
    ''' time.
    ''' </summary>
    Private bCerrarForm As Boolean = False

    ''' <summary>
    ''' Selects the title resource (1 to 4) and shows the numeric control only for 3; DaButi rejects
    ''' any other value.
    ''' </summary>
    Private nOpc As Byte = 1

    Private _miProyecto As ITratamientoTempo
    Private _laSerieIn As clsSerieDatosTempo
    Private _laSerieOut As clsSerieDatosTempo = Nothing

    Private nValMin As Integer
    Private nValMax As Integer

    ''' <summary>
    ''' Shared, so it carries over between instances; the constructor replaces it only when the kept
    ''' value lies outside the new range. For example, with a kept 5 and a new range of 1 to 10, the
    ''' passed Valor is ignored and 5 remains.
    ''' </summary>
    Private Shared nVal As Integer = 0
#End Region
#Region "Establecer_Idioma"
    Private Sub Establecer_Idioma()
        Dim rm As ResourceManager
        Dim sCad As String = ""

        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_DESDE)
            lblFecha_2.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_HASTA)

            rm = New ResourceManager(GetType(frmLapsoFechas))
            ' The UI culture is set before any GetString call so that the strings resolve in the
            ' library's language; the thread keeps this culture afterwards.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(IdiomaDeLaLibreria)

            Select Case nOpc
                Case 1 : sCad = rm.GetString("titulo1")
                Case 2 : sCad = rm.GetString("titulo2")
                Case 3 : sCad = rm.GetString("titulo3")
                Case 4 : sCad = rm.GetString("titulo4")
                Case Else : sCad = ""
            End Select

            Me.Text = sCad
            lblRotulo_0.Text = rm.GetString("rotulo0")
            lblRotulo_2.Text = rm.GetString("rotulo2")
            lblNota_2.Text = rm.GetString("nota2")
            Me.GroupBox2.Text = rm.GetString("grupo2")
            Me.Label3.Text = rm.GetString("titulo5")
        Catch
            ' Any failure while loading the texts is reported through idiomaError.
            idiomaError(IdiomaDeLaLibreria)
        End Try
    End Sub
#End Region
    Public ReadOnly Property SerieOut() As clsSerieDatosTempo
        Get
            Return _laSerieOut
        End Get
    End Property

    Public Property Valor() As Integer
        Get
            Return nVal
        End Get
        Set(ByVal value As Integer)
            ' Clamps into the range: with 1 to 10, setting 15 gives fMin(15,10)=10, then
            ' fMax(1,10)=10.
            nVal = fMax(nValMin, fMin(value, nValMax))
        End Set
    End Property

    Public Sub New(ByVal Opcion As Byte, ByVal eseProyecto As ITratamientoTempo, ByVal esaSerie As clsSerieDatosTempo, ByVal ValMin As Integer, ByVal ValMax As Integer, ByVal Valor As Integer)
        Me.InitializeComponent()
        nOpc = Opcion
        _miProyecto = eseProyecto
        _laSerieIn = esaSerie
        ' Bounds do not depend on argument order: ValMin 10 and ValMax 1 give a range of 1 to 10.
        nValMin = fMin(ValMin, ValMax)
        nValMax = fMax(ValMin, ValMax)
        If Not InterCerrado(nValMin, nVal, nValMax) Then nVal = fMax(nValMin, fMin(Valor, nValMax))
    End Sub
#Region "Modulos de usuario"
    ''' <summary>
    ''' Enables Accept and shows the note only when start is strictly before end, nOpc is 1 to 4,
    ''' and nVal is in range. It is run after each date change and at the end of Load.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bCade As Boolean = True

        If (DateTimePicker_1.Value >= DateTimePicker_2.Value) Then bCade = False

        bCade = bCade AndAlso InterCerrado(1, nOpc, 4)

        ' Checks the stored nVal, not the current value of NumericUpDown_1, which is copied into
        ' nVal only on acceptance.
        bCade = bCade AndAlso InterCerrado(nValMin, nVal, nValMax)

        BAceptar_1.Enabled = bCade
        Me.lblNota_2.Visible = bCade

        Return bCade
    End Function
#End Region
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim leBoton As Button = CType(sender, Button)
        ' Index 1 is the Accept button; every other index takes the cancel branch.
        Dim Index As Integer = getIndex(leBoton.Name)

        Dim bCade As Boolean = True
        Dim dFechaInicio As Date
        Dim dFechaFinal As Date

        dFechaInicio = DateTimePicker_1.Value
        dFechaFinal = DateTimePicker_2.Value

        If Index = 1 Then
            bCade = DaButi()
            ' Only a bad date order gets a message; other DaButi failures return silently.
            If dFechaInicio >= dFechaFinal Then
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                bCade = False
            End If

            If Not bCade Then Exit Sub

            ' Start and end are rounded with opposite flags, True for the start, matching the
            ' per-picker flag used in LostFocus.
            dFechaInicio = redondeaFecha(dFechaInicio, _laSerieIn.TratamientoTemporal, True)
            dFechaFinal = redondeaFecha(dFechaFinal, _laSerieIn.TratamientoTemporal, False)
            _laSerieOut = funSeries.agrupaSerie(_laSerieIn, dFechaInicio, dFechaFinal, _laSerieIn.TratamientoTemporal, _laSerieIn.Intervalo)
            nVal = NumericUpDown_1.Value
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        ' Hiding ends the dialog but keeps the instance, so the caller can still read SerieOut and
        ' Valor.
        bCerrarForm = True
        Me.Hide()
    End Sub

    Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus
        Dim laFecha As Date
        Dim laOpcion As Integer

        Dim elControl As DateTimePicker

        elControl = CType(sender, DateTimePicker)
        laOpcion = getIndex(elControl.Name)

        laFecha = elControl.Value
        ' Rounds using the project's temporal treatment, whereas acceptance uses the series'.
        ' Setting Value also raises ValueChanged, which repeats the refresh below.
        elControl.Value = redondeaFecha(laFecha, _miProyecto.TratamientoTemporal, (laOpcion = 1))
        Me.lblDato_2.Text = _laSerieIn.obtenerNumeroDatosMalos(DateTimePicker_1.Value, DateTimePicker_2.Value).ToString
        DaButi()
    End Sub
    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.ValueChanged, DateTimePicker_2.ValueChanged
        If bMeMeto Then
            Me.lblDato_2.Text = _laSerieIn.obtenerNumeroDatosMalos(DateTimePicker_1.Value, DateTimePicker_2.Value).ToString
            DaButi()
        End If
    End Sub

    Private Sub frmLapsoFechas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the window by other means goes through the cancel path.
        If Not bCerrarForm Then BAceptar_Click(Me.BAceptar_0, New EventArgs)
    End Sub

    Private Sub frmLapsoFechas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dFechaMinima As Date
        Dim dFechaMaxima As Date

        ' The pickers allow the union of the project's and the series' date spans.
        dFechaMinima = fMin(_miProyecto.FechaInicio, _laSerieIn.FechaInicio)
        dFechaMaxima = fMax(_miProyecto.FechaFinal, _laSerieIn.FechaFinal)

        Establecer_Idioma()

        ' Centers on the primary screen; only the location is applied.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, Windows.Forms.BoundsSpecified.Location)

        txtDatos_0.ReadOnly = True

        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = formatoFecha(_laSerieIn.TratamientoTemporal)
        ' Limits are set before Value; a Value outside them would throw. The series dates fall
        ' inside this union.
        DateTimePicker_1.MinDate = dFechaMinima
        DateTimePicker_1.MaxDate = dFechaMaxima

        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_laSerieIn.TratamientoTemporal)
        DateTimePicker_2.MinDate = dFechaMinima
        DateTimePicker_2.MaxDate = dFechaMaxima

        Label3.Visible = nOpc = 3
        NumericUpDown_1.Visible = nOpc = 3

#Region "Carga Valores"
        DateTimePicker_1.Value = _laSerieIn.FechaInicio
        DateTimePicker_2.Value = _laSerieIn.FechaFinal
        txtDatos_0.Text = _laSerieIn.Nombre
        ' The initial bad-data count comes from the series totals, not from
        ' obtenerNumeroDatosMalos over the range.
        lblDato_2.Text = (_laSerieIn.NumeroDatos - _laSerieIn.NumeroDatosBuenos).ToString
        ' Minimum and Maximum are set before Value, and aux is clamped to them, so the assignment
        ' cannot fall out of range.
        Me.NumericUpDown_1.Minimum = nValMin
        Me.NumericUpDown_1.Maximum = nValMax
        Dim aux As Integer = fMax(Me.nValMin, fMin(nVal, nValMax))
        Me.NumericUpDown_1.Value = aux
        Me.NumericUpDown_1.Increment = 1
#End Region
        ' Only from here do ValueChanged events refresh the count and the button.
        bMeMeto = True
        DaButi()
    End Sub

End Class
