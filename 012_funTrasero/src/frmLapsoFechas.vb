' A dialog that lets the user pick a start and end date for a time series and returns a new series
' built from that range through SerieOut. Load fills the pickers and texts and sets the picker
' limits, then turns on bMeMeto so change events start refreshing the bad-data count and the
' DaButi check. Accept rounds both dates and calls agrupaSerie. Cancel and the window's close box
' leave SerieOut as Nothing. The form is hidden, not closed, so the caller can still read SerieOut
' and Valor after ShowDialog returns.
Option Strict Off
Option Explicit On

Imports funGene.funExtensiones
Imports funGene.funMisce
Imports funGene.funMates
Imports funGene.funDeclara

Imports funSeries

Imports System.Resources.ResourceManager

Public Class frmLapsoFechas
    Inherits braraZo.ctlFormRelleno
    Private bMeMeto As Boolean = False
    Private bCerrarForm As Boolean = False

    Private Overloads Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" + APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" + APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_DESDE)
            lblFecha_2.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_HASTA)

            Dim cad As String
            Dim aResourceManager As New Resources.ResourceManager(GetType(frmLapsoFechas))
            ' The UI culture is set before any GetString call so the resources come from the
            ' library's language. This changes the culture of the whole calling thread, not only
            ' this form.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(funDeclara.IdiomaDeLaLibreria)

            ' nOpc picks which title resource is used. Values outside 1 to 4 leave the title
            ' empty.
            Select Case nOpc
                Case 1 : cad = aResourceManager.GetString("titulo1")
                Case 2 : cad = aResourceManager.GetString("titulo2")
                Case 3 : cad = aResourceManager.GetString("titulo3")
                Case 4 : cad = aResourceManager.GetString("titulo4")
                Case Else : cad = ""

            End Select
            Me.Text = cad

            lblRotulo_0.Text = aResourceManager.GetString("rotulo0")
            lblRotulo_2.Text = aResourceManager.GetString("rotulo2")
            lblNota_2.Text = aResourceManager.GetString("nota2")
            GroupBox2.Text = aResourceManager.GetString("grupo2")
            Label3.Text = aResourceManager.GetString("titulo5")
        Catch
            funGene.funDeclara.idiomaError(funDeclara.IdiomaDeLaLibreria)
        End Try
    End Sub

    Private _laSerieOut As clsSerieDatosTempo = Nothing
    Public ReadOnly Property SerieOut() As clsSerieDatosTempo
        Get
            Return _laSerieOut
        End Get
    End Property


    ''' <summary>
    ''' Shared, so the value outlives the form and is seen by every later instance of the dialog.
    ''' </summary>
    Private Shared nVal As Integer = 0
    Public Property Valor() As Integer
        Get
            Return nVal
        End Get
        Set(ByVal Value As Integer)
            ' The value is passed through fMin with nValMax and then fMax with nValMin, so the
            ' setter uses the instance limits while writing the shared field.
            nVal = fMax(nValMin, fMin(Value, nValMax))
        End Set
    End Property

    Private nOpc As Byte = 1
    Private _miProyecto As funDeclara.ITratamientoTempo
    Private _laSerieIn As clsSerieDatosTempo
    Private nValMin As Integer
    Private nValMax As Integer
    Public Sub New(ByVal Opcion As Byte, _
                   ByVal eseProyecto As funDeclara.ITratamientoTempo, _
                   ByVal esaSerie As clsSerieDatosTempo, _
                   ByVal ValMin As Integer, ByVal ValMax As Integer, ByVal Valor As Integer)
        MyBase.New()
        'Llamada necesaria para el diseñador.
        InitializeComponent()
        'Agregue cualquier inicialización después de llamar a InitializeComponent().
        nOpc = Opcion
        _miProyecto = eseProyecto
        _laSerieIn = esaSerie

        ' The limits are built from both arguments through fMin and fMax, so the call does not
        ' depend on which of ValMin and ValMax the caller passes first.
        nValMin = fMin(ValMin, ValMax)
        nValMax = fMax(ValMin, ValMax)
        ' A shared value left by an earlier dialog is kept whenever it passes InterCerrado against
        ' the new limits. In that case the Valor argument is not applied.
        If Not InterCerrado(nValMin, nVal, nValMax) Then
            nVal = fMax(nValMin, fMin(Valor, nValMax))
        End If
    End Sub

    ''' <summary>
    ''' Returns whether the dialog may be accepted and shows that state on screen. It requires the
    ''' start date to be strictly earlier than the end date, and nOpc and the shared value to pass
    ''' their InterCerrado checks. Equal dates fail.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bBien As Boolean = True

        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then
            bBien = False
        End If
        bBien = bBien AndAlso InterCerrado(1, CInt(nOpc), 4)
        bBien = bBien AndAlso InterCerrado(nValMin, nVal, nValMax)

        BAceptar_1.Enabled = bBien
        lblNota_2.Visible = bBien

        Return bBien
    End Function


    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim Clicked As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        Dim Index As Integer = getIndex(Clicked.Name)

        Dim bBien As Boolean = True
        Dim tFecha_1 As Date
        Dim tFecha_2 As Date

        tFecha_1 = DateTimePicker_1.Value
        tFecha_2 = DateTimePicker_2.Value

        If Index = 1 Then
            bBien = DaButi()
            ' The date test is repeated here only so the user gets a message. DaButi alone just
            ' disables the button.
            If tFecha_1 >= tFecha_2 Then
                MsgBox(funDeclara.APLI_TRASERO_AVISO102, vbExclamation)
                bBien = False
            End If
            If Not bBien Then Exit Sub

            ' The start date is rounded with True and the end date with False, both using the
            ' input series' own TratamientoTemporal.
            tFecha_1 = redondeaFecha(tFecha_1, _laSerieIn.TratamientoTemporal, True)
            tFecha_2 = redondeaFecha(tFecha_2, _laSerieIn.TratamientoTemporal, False)

            _laSerieOut = agrupaSerie(_laSerieIn, tFecha_1, tFecha_2, _
                                      _laSerieIn.TratamientoTemporal, _laSerieIn.Intervalo)
            ' The spinner value is written straight into the shared field, without going through
            ' the Valor setter.
            nVal = CInt(NumericUpDown_1.Value)

            ' The flag makes the FormClosing handler skip its own call into this method.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()
    End Sub

    Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus
        Dim Index As Integer = getIndex(CType(sender, DateTimePicker).Name)
        Dim tFecha As Date = CType(sender, DateTimePicker).Value
        ' Focus loss rounds using the project's TratamientoTemporal, while accept uses the series'
        ' one. Index 1 picks the same True argument as the start date on accept.
        CType(sender, DateTimePicker).Value = redondeaFecha(tFecha, _miProyecto.TratamientoTemporal, Index = 1)

        lblDato_2.Text = _laSerieIn.obtenerNumeroDatosMalos(DateTimePicker_1.Value, DateTimePicker_2.Value).ToString
        DaButi()
    End Sub

    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles DateTimePicker_1.ValueChanged, DateTimePicker_2.ValueChanged
        ' Load sets the picker limits and values before the flag is on, so those changes do not
        ' count bad data or validate an unfinished form.
        If bMeMeto Then
            lblDato_2.Text = _laSerieIn.obtenerNumeroDatosMalos(DateTimePicker_1.Value, DateTimePicker_2.Value).ToString
            DaButi()
        End If
    End Sub
    Private Sub frmLapsoFechas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the window any other way goes through the cancel path, so DialogResult becomes
        ' Cancel and SerieOut stays unset.
        If Not bCerrarForm Then
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If
    End Sub

    Private Sub frmLapsoFechas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The picker range covers the project's dates and the series' dates together. The series'
        ' own dates must lie inside it for the Value assignments below to succeed.
        Dim fechaMin As Date = fMin(_miProyecto.FechaInicio, _laSerieIn.FechaInicio)
        Dim fechaMax As Date = fMax(_miProyecto.FechaFinal, _laSerieIn.FechaFinal)

        Me.Establecer_Idioma()

        ' Centres the form on the primary screen and leaves its size alone. For example, a
        ' 1920-pixel-wide screen and a 400-pixel-wide form give X = 760.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                     (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, _
                     BoundsSpecified.X Or BoundsSpecified.Y)

        txtDatos_0.ReadOnly = True
        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = formatoFecha(_laSerieIn.TratamientoTemporal)
        DateTimePicker_1.MinDate = fechaMin
        DateTimePicker_1.MaxDate = fechaMax
        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_laSerieIn.TratamientoTemporal)
        DateTimePicker_2.MinDate = fechaMin
        DateTimePicker_2.MaxDate = fechaMax

        Label3.Visible = nOpc = 3
        NumericUpDown_1.Visible = nOpc = 3

        DateTimePicker_1.Value = _laSerieIn.FechaInicio
        DateTimePicker_2.Value = _laSerieIn.FechaFinal

        txtDatos_0.Text = _laSerieIn.Nombre

        ' The first count comes from the series totals. Later counts come from
        ' obtenerNumeroDatosMalos for the chosen range.
        lblDato_2.Text = (_laSerieIn.NumeroDatos - _laSerieIn.NumeroDatosBuenos).ToString()

        NumericUpDown_1.Minimum = nValMin
        NumericUpDown_1.Maximum = nValMax
        NumericUpDown_1.Value = fMax(nValMin, fMin(nVal, nValMax))
        NumericUpDown_1.Increment = 1

        bMeMeto = True
        DaButi()
    End Sub
End Class
