' Edits a time series, either the one passed in or a new one: its name, its start and end dates,
' and whether its values are filled from twelve monthly figures or set to zero. DaButi enables the
' accept button and runs whenever the name or a date changes. Each date is rounded to the series'
' temporal treatment when its picker loses focus and again on accept. The twelve month boxes run
' from October to September and are reached through the txtVol array, which Load fills. Any close
' not started from a button runs the cancel branch of BAceptar_Click.
Imports funGene

Public Class frmSerieDota
	Inherits braraZo.ctlFormRelleno
	''' <summary>
	''' Holds the series being edited; accepting writes the name, start date and values into it.
	''' </summary>
	Private _miSerie As clsSerieDatosTempo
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
			txtDatos_0.Text = value.Trim()
			DaButi()
		End Set
	End Property
	''' <summary>
	''' True when optSiNo_0 is chosen; the caller reads it after the dialog hides.
	''' </summary>
	Public ReadOnly Property HayQueEditar() As Boolean
		Get
			HayQueEditar = optSiNo_0.Checked
		End Get
	End Property
	''' <summary>
	''' Value of the last month box that lost focus, clamped. An empty box gets it on focus so a
	''' repeated figure need not be retyped. Load sets it to "0".
	''' </summary>
	Private sTexto As String = ""
	''' <summary>
	''' Indexed 1 to 12 to match the numeric suffix that getIndex returns for each month box, so
	''' slot 0 is never filled.
	''' </summary>
	Private txtVol(12) As System.Windows.Forms.TextBox
	''' <summary>
	''' Stays False until a button has run, which is how FormClosing tells a button close from any
	''' other close.
	''' </summary>
	Private bCerrarForm As Boolean = False
	Public Sub New(Optional ByVal esaSerie As clsSerieDatosTempo = Nothing, Optional ByVal bPeriodoFijo As Boolean = False)
		InitializeComponent()
		If esaSerie Is Nothing Then
			_miSerie = New clsSerieDatosTempo
		Else
			_miSerie = esaSerie
		End If
		' A fixed period locks GroupBox1 for the whole life of the form.
		GroupBox1.Enabled = Not bPeriodoFijo
	End Sub
	''' <summary>
	''' Returns True and enables accept only when the trimmed name is non-empty and the start date
	''' is strictly earlier than the end date.
	''' </summary>
	Public Function DaButi() As Boolean
		Dim bSalida As Boolean = True
		If Trim$(txtDatos_0.Text) = "" Then bSalida = False
		If DateTimePicker_1.Value >= DateTimePicker_2.Value Then bSalida = False
		BAceptar_1.Enabled = bSalida
		Return bSalida
	End Function
	Private Sub Establecer_Idioma()

		Try

			' The leading & gives each button a keyboard mnemonic.
			BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
			BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

			lblFecha_1.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
			lblFecha_2.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst

			' The labels start at month 10, so box 1 is October and box 12 is September. This
			' order must match the month-to-box mapping in BAceptar_Click.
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

			' The UI culture is set on the current thread before the strings are read, so the
			' resources load in the library language; the thread keeps that culture afterwards.
			' Any exception goes to idiomaError.
			Dim Idioma As New System.Resources.ResourceManager(GetType(frmSerieDota))
			System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(IdiomaDeLaLibreria)
			Me.Text = Idioma.GetString("titulo")
			lblRotulo_0.Text = Idioma.GetString("nombre")
			GroupBox1.Text = Idioma.GetString("grupo_1")
			GroupBox2.Text = Idioma.GetString("grupo_2")
			GroupBox3.Text = Idioma.GetString("grupo_3")
			optSiNo_0.Text = Idioma.GetString("opt_0")
			optSiNo_1.Text = Idioma.GetString("opt_1")

		Catch
			idiomaError(IdiomaDeLaLibreria)
		End Try

	End Sub
#Region "eventos"
	Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) _
			 Handles BAceptar_1.Click, _
					 BAceptar_0.Click
		Dim BAceptar As Button = sender
		Dim Index As Integer = getIndex(BAceptar.Name)
		Dim sNombre As String
		Dim bTodoOK As Boolean = True
		Dim dFechaIni As Date = DateTimePicker_1.Value
		Dim dFechaFin As Date = DateTimePicker_2.Value
		Dim dFechaAux As Date
		' Index 1 is accept and index 0 is cancel; FormClosing also calls this with BAceptar_0.
		If Index = 1 Then
			If Trim$(txtDatos_0.Text) = "" Then
				txtDatos_0.BackColor = Color.Red
				bTodoOK = False
			End If
			If dFechaIni >= dFechaFin Then
				MsgBox(APLI_TRASERO_AVISO102)
				bTodoOK = False
			End If
			' The dates are checked before rounding and rounded before the early exit, but nothing
			' is written to the series unless both checks pass.
			dFechaIni = redondeaFecha(dFechaIni, _miSerie.TratamientoTemporal, True)
			dFechaFin = redondeaFecha(dFechaFin, _miSerie.TratamientoTemporal, False)
			If bTodoOK = False Then Exit Sub
			_miSerie.Nombre = txtDatos_0.Text
			_miSerie.FechaInicio = dFechaIni
			' Counts both end dates, so two intervals between the rounded dates give three values. A
			' hydrological year starts on 1 October: three months on, its boundaries fall on the 1
			' January that DateDiff counts.
			Dim nMeses As Integer = If(_miSerie.TratamientoTemporal = Tratamiento_Temporal.año_hidro, 3, 0)
			Dim iNC As Integer = CInt(DateDiff(intervaloFecha(_miSerie.TratamientoTemporal), DateAdd(DateInterval.Month, nMeses, dFechaIni), DateAdd(DateInterval.Month, nMeses, dFechaFin), _
										  vbSunday, vbFirstJan1) + 1)
			If optSiNo_1.Checked Then
				' Values go into slots 1 to iNC, one for each period counted from the rounded
				' start date.
				Dim adValores(iNC) As Single
				For iCont As Integer = 1 To iNC
					dFechaAux = DateAdd(intervaloFecha(_miSerie.TratamientoTemporal), iCont - 1, dFechaIni)
					Dim iMes As Integer = dFechaAux.Month
					' Maps a calendar month to its box. For example, October (10) becomes 1,
					' December becomes 3, and March (3) becomes 6, whose label is aMesesLargo(3).
					If iMes > 9 Then
						iMes -= 9
					Else
						iMes += 3
					End If
					adValores(iCont) = CSng(txtVol(iMes).Text.ToNumber)
				Next
				_miSerie.insertarDatosVector(adValores)
			Else
				' Without monthly figures, the series gets iNC zero values.
				_miSerie.iniSerie(iNC, 0.0F)
			End If
			' Set before DialogResult so FormClosing does not run the cancel path again. Hiding keeps the
			' form alive, so the caller can still read MiSerie and HayQueEditar.
			bCerrarForm = True
			DialogResult = DialogResult.OK
		Else
			bCerrarForm = True
			DialogResult = DialogResult.Cancel
		End If
		Me.Hide()
	End Sub
	Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As EventArgs) _
				Handles DateTimePicker_2.LostFocus, DateTimePicker_1.LostFocus
		Dim DateTimePicker As DateTimePicker = sender
		Dim Index As Integer = getIndex(DateTimePicker.Name)
		Dim dFecha As Date = DateTimePicker.Value
		' A start picker (index 1) rounds with True and an end picker with False, the same flags
		' used on accept.
		DateTimePicker.Value = redondeaFecha(dFecha, _miSerie.TratamientoTemporal, Index = 1)
		DaButi()
	End Sub
	Private Sub frmSerieDota_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' A close from the title bar or any other non-button route runs the cancel branch, which
		' sets DialogResult to Cancel and hides the form.
		If bCerrarForm = False Then
			BAceptar_Click(BAceptar_0, New EventArgs)
		End If
	End Sub
	Private Sub frmSerieDota_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Establecer_Idioma()
		DateTimePicker_1.Format = DateTimePickerFormat.Custom
		DateTimePicker_1.CustomFormat = formatoFecha(_miSerie.TratamientoTemporal)
		DateTimePicker_2.Format = DateTimePickerFormat.Custom
		DateTimePicker_2.CustomFormat = formatoFecha(_miSerie.TratamientoTemporal)
		txtDatos_0.Text = _miSerie.Nombre
		DateTimePicker_1.Value = _miSerie.FechaInicio
		DateTimePicker_2.Value = _miSerie.FechaFinal
		' The monthly-values option starts selected, so GroupBox3 starts enabled.
		optSiNo_1.Checked = True
		GroupBox3.Enabled = optSiNo_1.Checked
		' The array must be filled here before the month boxes are used through txtVol(index).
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
		sTexto = "0"
		DaButi()
	End Sub
	Private Sub optSiNo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
			 Handles optSiNo_0.CheckedChanged, _
					 optSiNo_1.CheckedChanged
		Dim optR As RadioButton = sender
		Dim Index As Integer = getIndex(optR.Name)
		' The group follows which button raised the event, not its Checked value.
		GroupBox3.Enabled = (Index = 1)
	End Sub
	Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDatos_0.LostFocus
		DaButi()
	End Sub
	Private Sub txtDatos_0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDatos_0.MouseDown
		' Clears the red background that a failed accept sets on an empty name.
		txtDatos_0.BackColor = Color.FromKnownColor(KnownColor.Window)
	End Sub
	Private Sub txtVol_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
			 Handles txtVol_1.GotFocus, _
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

		Dim txtBox As TextBox = sender
		' An empty box takes the last accepted value and is fully selected, so typing replaces it.
		If txtBox.Text = "" Then txtBox.Text = sTexto
		txtBox.SelectionStart = 0
		txtBox.SelectionLength = txtBox.TextLength

	End Sub
	Private Sub txtVol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
			 Handles txtVol_1.KeyDown, _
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
		Dim txt As TextBox = sender
		Dim indice As Integer = getIndex(txt.Name)
		Dim bSii As Boolean = False
		Dim ind As Integer = indice
		' Enter moves down but stops at box 12. Down wraps from 12 to 1, Up wraps from 1 to 12,
		' and PageDown and PageUp jump to the last and first box.
		Select Case e.KeyCode
			Case Keys.Enter
				bSii = True
				If ind < 12 Then ind += 1
			Case Keys.Down
				bSii = True
				ind += 1
				If ind = 13 Then ind = 1
			Case Keys.Up
				bSii = True
				ind -= 1
				If ind = 0 Then ind = 12
			Case Keys.PageDown
				bSii = True
				ind = 12
			Case Keys.PageUp
				bSii = True
				ind = 1
			Case Keys.V
				If e.Control Then
					bSii = True
					' Ctrl+V puts the clipboard text into the current box and keeps focus there.
					' Ctrl+C copies only a non-empty box and moves nothing.
					txtVol(ind).Text = Clipboard.GetText
					txt.SelectionStart = txt.TextLength
				End If
			Case Keys.C
				If e.Control AndAlso txtVol(ind).Text <> "" Then
					Clipboard.SetText(txtVol(ind).Text)
				End If
		End Select
		If bSii Then
			' The clamp keeps the target within 1 to 12 before txtVol is indexed.
			ind = fMax(1, fMin(ind, 12))
			txtVol(ind).Focus()
		End If
	End Sub
	Private Sub txtVol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
			 Handles txtVol_1.KeyPress, _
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
		' Each key passes through limitaTeclas with the decimal-number restriction.
		e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
	End Sub
	Private Sub txtVol_LostFocus(ByVal sender As Object, ByVal e As EventArgs) _
			 Handles txtVol_1.LostFocus, _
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
		Dim txtVol As TextBox = sender
		Dim ind As Integer = getIndex(txtVol.Name)
		Dim nValor As Single = CSng(txtVol.Text.ToNumber)
		Dim ValorMaximo As Single = 100000
		Dim ValorMinimo As Single = 0

		' Keeps every monthly figure within 0 to 100000. For example, 250000 is stored as 100000
		' and -5 as 0.
		nValor = fMax(ValorMinimo, fMin(nValor, ValorMaximo))

		txtVol.Text = CStr(nValor)
		' The clamped text becomes the default for the next empty box that gets focus.
		sTexto = txtVol.Text
	End Sub
#End Region
End Class
