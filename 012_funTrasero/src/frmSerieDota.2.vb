' Dialog that creates or edits a time series: the user gives a name, a start and end date and,
' optionally, twelve monthly values applied across the period. On load the controls are filled
' from the series, the texts are localized and the twelve boxes are gathered into txtVol. DaButi
' keeps the accept button enabled only while the name is nonblank and the start precedes the end.
' Accepting rounds both dates to the series' time treatment, writes the name, start and values
' into the series, and hides the form with DialogResult OK. Cancelling, or closing the window,
' hides it with Cancel.
Option Explicit On
Option Strict On

Imports System.Threading
Imports System.Globalization
Imports System.Resources

Imports funGene.funMisce
Imports funGene.funDeclara
Imports funGene.funExtensiones
Imports funGene.funSerieDeDatos
Imports funGene.funForms
Imports funGene.funMates
Imports funGene.funValidaTeclas

Imports braraZo.braraZoForms

Imports funTrasero.funDeclaraTrasero
Imports funTrasero.funTrasero


Partial Public Class frmSerieDota
  Inherits braraZo.ctlFormRelleno

#Region "Las propieades de la clase"
  ''' <summary>
  ''' Returns the series being edited: the object given to the constructor, or a new one when none
  ''' was given.
  ''' </summary>
  ReadOnly Property MiSerie() As clsSerieDatosTempo
    Get
      MiSerie = _miSerie
    End Get
  End Property
  ''' <summary>
  ''' Setting trims the value into the name box and re-evaluates whether accept can be enabled.
  ''' </summary>
  Property Nombre() As String
    Get
      Nombre = txtDatos_0.Text
    End Get
    Set(ByVal value As String)
      txtDatos_0.Text = value.Trim
      DaButi()
    End Set
  End Property
  ''' <summary>
  ''' True when optSiNo_0 is checked; Load checks optSiNo_1, so this starts False.
  ''' </summary>
  ReadOnly Property HayQueEditar() As Boolean
    Get
      HayQueEditar = optSiNo_0.Checked
    End Get
  End Property
#End Region

#Region "ini-fin"
  ''' <summary>
  ''' With no series a new clsSerieDatosTempo is created; otherwise the given object is kept, so
  ''' accepting writes into the caller's series. bPeriodoFijo True disables GroupBox1.
  ''' </summary>
  Sub New(Optional ByVal esaSerie As clsSerieDatosTempo = Nothing, Optional ByVal bPeriodoFijo As Boolean = False)
    InitializeComponent()

    If esaSerie Is Nothing Then
      _miSerie = New clsSerieDatosTempo
    Else
      _miSerie = esaSerie
    End If

    ' De momento no se permite cambiar el periodo, al editar no se hace (jun$2011) 
    GroupBox1.Enabled = Not bPeriodoFijo

  End Sub

#End Region

#Region "Funciones privadas del formulario"
  ''' <summary>
  ''' Enables BAceptar_1 only for a nonblank name and a start date strictly before the end date, and
  ''' returns that same flag; it runs on load, from the Nombre setter and when the name or a date
  ''' picker loses focus.
  ''' </summary>
  Function DaButi() As Boolean
    Dim sKosa As String

    Dim bButi As Boolean = True

    sKosa = Trim(txtDatos_0.Text)
    If sKosa = "" Then
      bButi = False
    End If

    If DateTimePicker_1.Value >= DateTimePicker_2.Value Then
      bButi = False
    End If

    BAceptar_1.Enabled = bButi
    DaButi = bButi

  End Function
  Private Sub Establecer_Idioma()
    Try
      BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
      BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

      lblFecha_1.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_DESDE)
      lblFecha_2.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_HASTA)

      ' Month labels start at October: lblMes_1 shows month 10 and lblMes_12 month 9, the same
      ' order used on accept to pick a box for each date.
      lblMes_1.Text = aMesesLargo(10)
      lblMes_2.Text = aMesesLargo(11)
      lblMes_3.Text = aMesesLargo(12)
      lblMes_4.Text = aMesesLargo(1)
      lblMes_5.Text = aMesesLargo(2)
      lblMes_6.Text = aMesesLargo(3)
      lblMes_7.Text = aMesesLargo(4)
      lblMes_8.Text = aMesesLargo(5)
      lblMes_9.Text = aMesesLargo(6)
      lblMes_10.Text = aMesesLargo(7)
      lblMes_11.Text = aMesesLargo(8)
      lblMes_12.Text = aMesesLargo(9)

      ' The thread's UI culture is switched to IdiomaDeLaLibreria before reading, so GetString
      ' returns that language; any failure here goes to idiomaError.
      Dim mRM As New ResourceManager(GetType(frmSerieDota))
      Thread.CurrentThread.CurrentUICulture = New CultureInfo(IdiomaDeLaLibreria)

      Me.Text = mRM.GetString("titulo")

      lblRotulo_0.Text = mRM.GetString("nombre")

      GroupBox1.Text = mRM.GetString("grupo_1")
      GroupBox2.Text = mRM.GetString("grupo_2")
      GroupBox3.Text = mRM.GetString("grupo_3")

      optSiNo_0.Text = mRM.GetString("opt_0")
      optSiNo_1.Text = mRM.GetString("opt_1")

    Catch

      idiomaError(IdiomaDeLaLibreria)

    End Try

  End Sub
#End Region

#Region "Botones y otros controles del form"
  Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
  Handles BAceptar_0.Click, _
          BAceptar_1.Click
    ' Both buttons share this handler: index 1 from the button name is accept, anything else is
    ' cancel.
    Dim iBoton As Integer = getIndex(CType(sender, Windows.Forms.Button).Name)
    Dim bError As Boolean

    ' bError starts True and any failed check sets it False, so True means the input passed.
    bError = True

    Dim dIni As Date = DateTimePicker_1.Value
    Dim dFin As Date = DateTimePicker_2.Value

    If iBoton = 1 Then

      If Trim(txtDatos_0.Text) = "" Then
        ' The red background marks the empty name; clicking the box resets it.
        txtDatos_0.BackColor = Color.Red
        bError = False
      End If

      If dIni >= dFin Then
        MsgBox(APLI_TRASERO_AVISO102)
        bError = False
      End If

      ' The start is rounded with True and the end with False, as in the pickers' LostFocus
      ' handler.
      dIni = redondeaFecha(dIni, _miSerie.TratamientoTemporal, True)
      dFin = redondeaFecha(dFin, _miSerie.TratamientoTemporal, False)

      If Not bError Then
        Exit Sub
      End If

#Region "recogemos los datos"
      _miSerie.Nombre = txtDatos_0.Text
      _miSerie.FechaInicio = dIni

      Dim iLong As Integer
      ' The count includes both ends: for example, if the interval is months, January to December
      ' of one year gives DateDiff 11, so 12 points.
      iLong = CInt(DateDiff(intervaloFecha(_miSerie.TratamientoTemporal), dIni, dFin) + 1)

      Dim z() As Single

      If optSiNo_1.Checked Then
        ' ReDim gives indices 0 to iLong; only 1 to iLong are filled, leaving z(0) at 0.
        ReDim z(iLong)

        Dim dPun As Date
        Dim iPos As Integer

        For n As Integer = 1 To iLong
          dPun = DateAdd(intervaloFecha(_miSerie.TratamientoTemporal), n - 1, dIni)

          ' Maps the calendar month to the October-first box order: month 10 gives 1, 12 gives 3,
          ' 1 gives 4 and 9 gives 12.
          iPos = dPun.Month
          If iPos > 9 Then
            iPos -= 9
          Else
            iPos += 3
          End If

          ' Each point takes its month's box value, so the twelve values repeat for every year of
          ' the period.
          z(n) = CSng(ToNumber(txtVol(iPos).Text))

        Next
        _miSerie.insertarDatosVector(z)
      Else
        ' Without monthly values the series is set up with iLong points of 0.
        _miSerie.iniSerie(iLong, 0)
      End If
#End Region

      DialogResult = Windows.Forms.DialogResult.OK
    Else
      DialogResult = Windows.Forms.DialogResult.Cancel
    End If

    ' bCerrarForm records that a button has closed the form, so FormClosing does not run this
    ' handler again; hiding keeps the form and its series available to the caller.
    bCerrarForm = True
    Me.Hide()

  End Sub

  ''' <summary>
  ''' Snaps the picked date with redondeaFecha, picker 1 as a start (True) and picker 2 as an end
  ''' (False), then refreshes the accept button.
  ''' </summary>
  Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      DateTimePicker_1.LostFocus, _
      DateTimePicker_2.LostFocus
    Dim iEste As Integer = getIndex(CType(sender, DateTimePicker).Name)
    Dim dFecha As Date = CType(sender, DateTimePicker).Value

    CType(sender, DateTimePicker).Value = redondeaFecha(dFecha, _miSerie.TratamientoTemporal, (iEste = 1))

    DaButi()

  End Sub

  Private Sub frmSerieDota_FormClosing(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.FormClosingEventArgs) _
          Handles Me.FormClosing

    ' Closing the window without a button is handled as Cancel by running the click handler with
    ' BAceptar_0.
    If Not bCerrarForm Then
      Call BAceptar_Click(BAceptar_0, New System.EventArgs())
    End If

  End Sub

  Private Sub frmSerieDota_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Call Establecer_Idioma()

    DateTimePicker_1.Format = DateTimePickerFormat.Custom
    ' Both pickers use the format formatoFecha gives for the series' time treatment.
    DateTimePicker_1.CustomFormat = formatoFecha(_miSerie.TratamientoTemporal)

    DateTimePicker_2.Format = DateTimePickerFormat.Custom
    DateTimePicker_2.CustomFormat = formatoFecha(_miSerie.TratamientoTemporal)

    txtDatos_0.Text = _miSerie.Nombre
    DateTimePicker_1.Value = _miSerie.FechaInicio
    DateTimePicker_2.Value = _miSerie.FechaFinal

    ' Setting Checked raises CheckedChanged only when the state changes, so GroupBox3 is also set
    ' directly.
    optSiNo_1.Checked = True
    GroupBox3.Enabled = optSiNo_1.Checked

    ' txtVol must be filled before any monthly box handler or accept reads it.
    txtVol(1) = txtVol_1
    txtVol(2) = txtVol_2
    txtVol(3) = txtVol_3
    txtVol(4) = txtVol_4
    txtVol(5) = txtVol_5
    txtVol(6) = txtVol_6
    txtVol(7) = txtVol_7
    txtVol(8) = txtVol_8
    txtVol(9) = txtVol_9
    txtVol(10) = txtVol_10
    txtVol(11) = txtVol_11
    txtVol(12) = txtVol_12

    ' sTexto is the text placed in an empty monthly box on focus; it starts at 0 and then follows
    ' the last clamped value.
    sTexto = "0"

    Call DaButi()

  End Sub

  Private Sub optSiNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSiNo_0.CheckedChanged, optSiNo_1.CheckedChanged
    Dim este As RadioButton = CType(sender, RadioButton)
    Dim iEste As Integer = getIndex(este.Name)
    ' The raising button decides: an event from optSiNo_1 enables the monthly boxes, one from
    ' optSiNo_0 disables them.
    GroupBox3.Enabled = CBool(iEste = 1)
  End Sub

  Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
    Call DaButi()
  End Sub

  Private Sub txtDatos_0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDatos_0.MouseDown
    txtDatos_0.BackColor = Color.FromKnownColor(KnownColor.Window)
  End Sub

#Region "La entrada de datos, limitadas a un intervalo"
  ''' <summary>
  ''' Twelve monthly boxes indexed 1 to 12 in October-first order; element 0 is not used.
  ''' </summary>
  Private txtVol(12) As TextBox

  Private Sub txtVol_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles _
   txtVol_1.GotFocus, _
   txtVol_2.GotFocus, _
   txtVol_3.GotFocus, _
   txtVol_4.GotFocus, _
   txtVol_5.GotFocus, _
   txtVol_6.GotFocus, _
   txtVol_7.GotFocus, _
   txtVol_8.GotFocus, _
   txtVol_9.GotFocus, _
   txtVol_10.GotFocus, _
   txtVol_11.GotFocus, _
   txtVol_12.GotFocus

    Dim miCaja As TextBox = CType(sender, TextBox)

    ' An empty box gets the last entered value, then all text is selected so typing replaces it.
    If miCaja.Text = "" Then miCaja.Text = sTexto

    miCaja.SelectionStart = 0
    miCaja.SelectionLength = miCaja.TextLength

  End Sub
  Private Sub txtVol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    txtVol_1.KeyDown, _
    txtVol_2.KeyDown, _
    txtVol_3.KeyDown, _
    txtVol_4.KeyDown, _
    txtVol_5.KeyDown, _
    txtVol_6.KeyDown, _
    txtVol_7.KeyDown, _
    txtVol_8.KeyDown, _
    txtVol_9.KeyDown, _
    txtVol_10.KeyDown, _
    txtVol_11.KeyDown, _
    txtVol_12.KeyDown

    Dim miCaja As TextBox = CType(sender, TextBox)
    Dim dameIndex As Integer = getIndex(miCaja.Name)
    Dim bCambia As Boolean = False
    Dim iNew As Integer = dameIndex

    ' Enter moves to the next box but stops at 12; Down and Up wrap between 12 and 1; PageDown and
    ' PageUp jump to the last and first box. Ctrl+V replaces the current box with the clipboard
    ' text, and Ctrl+C copies it when nonblank.
    Select Case e.KeyCode
      Case Keys.Enter
        bCambia = True
        If iNew < 12 Then iNew += 1
      Case Keys.Down
        bCambia = True
        iNew += 1
        If iNew = 13 Then iNew = 1
      Case Keys.Up
        bCambia = True
        iNew -= 1
        If iNew = 0 Then iNew = 12
      Case Keys.PageDown
        bCambia = True
        iNew = 12
      Case Keys.PageUp
        bCambia = True
        iNew = 1
      Case Keys.V
        If e.Control Then
          bCambia = True
          txtVol(iNew).Text = Clipboard.GetText
          miCaja.SelectionStart = miCaja.TextLength
        End If
      Case Keys.C
        If e.Control AndAlso txtVol(iNew).Text <> "" Then
          Clipboard.SetText(txtVol(iNew).Text)
        End If
    End Select

    If bCambia Then
      ' Keeps the target within 1 to 12 before moving focus.
      iNew = fMax(1, fMin(iNew, 12))
      txtVol(iNew).Focus()
    End If
  End Sub

  Private Sub txtVol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
          Handles _
          txtVol_1.KeyPress, _
          txtVol_2.KeyPress, _
          txtVol_3.KeyPress, _
          txtVol_4.KeyPress, _
          txtVol_5.KeyPress, _
          txtVol_6.KeyPress, _
          txtVol_7.KeyPress, _
          txtVol_8.KeyPress, _
          txtVol_9.KeyPress, _
          txtVol_10.KeyPress, _
          txtVol_11.KeyPress, _
          txtVol_12.KeyPress

    ' Which keys are accepted is decided by limitaTeclas with the Solo5658 restriction.
    e = limitaTeclas(sender, e, RestriccionTeclas.Solo5658, "")

  End Sub
  Private Sub txtVol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _
        txtVol_1.LostFocus, _
        txtVol_2.LostFocus, _
        txtVol_3.LostFocus, _
        txtVol_4.LostFocus, _
        txtVol_5.LostFocus, _
        txtVol_6.LostFocus, _
        txtVol_7.LostFocus, _
        txtVol_8.LostFocus, _
        txtVol_9.LostFocus, _
        txtVol_10.LostFocus, _
        txtVol_11.LostFocus, _
        txtVol_12.LostFocus

    Dim miCaja As TextBox = CType(sender, TextBox)
    Dim iNumero As Integer = getIndex(miCaja.Name)

    Dim dValor As Single = CSng(ToNumber(miCaja.Text))
    Dim dMax As Single = 100000
    Dim dMin As Single = 0

    ' The parsed value is clamped to 0–100000, so 250000 becomes 100000; the result is written
    ' back and kept in sTexto for the next empty box.
    dValor = fMax(dMin, fMin(dValor, dMax))

    miCaja.Text = CType(dValor, String)
    sTexto = miCaja.Text

  End Sub
#End Region

#End Region

End Class
