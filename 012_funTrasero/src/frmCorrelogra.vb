' A dialog where the user picks two time series, a date period inside the project's range and an
' integer count, which the caller reads back through the read-only properties. The constructor
' stores the project, its series list and the caller's value array. Load applies the localized
' texts, bounds the date pickers to the project period and fills both combos. It then selects the
' series whose IDE match aValores(1) and aValores(2), which fires the selection handlers. Choosing
' the first series clones it, moves the pickers to its span and recomputes the count's upper
' limit. Date edits re-run DaButi, accept validates the period before hiding with OK, and every
' other close path ends as Cancel.
Imports funGene

Public Class frmCorrelogra
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set by every button path, so FormClosing can tell a button close from a title-bar close.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Picks the caption and label set in Establecer_Idioma and the extra checks on accept; 23 adds
    ''' a bad-data check on the first series and skips the range check on the second.
    ''' </summary>
    Private nOpc As Byte = 10
    Private _miProyecto As clsProyectoTrasero
    Private _listaSerie As ArrayList
    Private _miSerieP As clsSerieDatosTempo
    Private _miSerieT As clsSerieDatosTempo

    ''' <summary>
    ''' Replaced by the caller's array in the constructor; slots 1 and 2 hold series IDE to
    ''' preselect, 3 the initial count, 4 and 5 its minimum and maximum, and 6 the divisor for the
    ''' maximum.
    ''' </summary>
    Private aValores(10) As Single
    ''' <summary>
    ''' Only assigned on a successful accept, so NumParametros reads 0 after Cancel.
    ''' </summary>
    Private nPara As Integer
    ''' <summary>
    ''' Appended to the warning messages shown on accept; stays Nothing for an nOpc value the Select
    ''' Case does not list.
    ''' </summary>
    Private sTitulo As String
    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try
            'textos comunes
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
            lblFecha_2.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst
            ' The UI culture is set before any GetString call so lookups resolve in sIdioma; the
            ' thread keeps that culture after this method returns.
            Dim rm As New Resources.ResourceManager(GetType(frmCorrelogra))
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)

            GroupBox1.Text = rm.GetString("periodo")
            ' textos parametrizables
            Select Case nOpc
                Case 10
                    Me.Text = rm.GetString("titulo")
                    sTitulo = rm.GetString("label8")
                    Label3.Text = APLI_TRASERO_ROTU_VENTANA

                Case 21
                    Me.Text = APLI_TRASERO_HERRA_7
                    sTitulo = rm.GetString("label9")
                    Label3.Text = rm.GetString("label10")
                Case 22
                    Me.Text = APLI_TRASERO_HERRA_11
                    sTitulo = rm.GetString("label9")
                    Label3.Text = rm.GetString("label4")
                Case 23
                    Me.Text = rm.GetString("label11")
                    sTitulo = rm.GetString("label9")
                    Label3.Text = rm.GetString("label4")
                Case 30, 31
                    If nOpc = 30 Then
                        Me.Text = APLI_TRASERO_HERRA_61 & " (" & rm.GetString("label12").ToLower & ")"
                    Else
                        Me.Text = APLI_TRASERO_HERRA_61 & " (" & rm.GetString("label11").ToLower & ")"
                    End If

                    sTitulo = rm.GetString("label13")
                    Label3.Text = rm.GetString("label14")
            End Select
            Label1.Text = rm.GetString("label1")
            Label2.Text = rm.GetString("label2")
        Catch
            ' Any failure, such as an unknown culture name, jumps here and leaves the remaining
            ' texts unset.
            idiomaError(sIdioma)
        End Try
    End Sub

    Public ReadOnly Property FechaIni() As DateTime
        Get
            Return DateTimePicker_1.Value
        End Get
    End Property
    Public ReadOnly Property FechaFin() As DateTime
        Get
            Return DateTimePicker_2.Value
        End Get
    End Property
    Public ReadOnly Property NumParametros() As Integer
        Get
            Return nPara
        End Get
    End Property
    ''' <summary>
    ''' Needs both combos to have made a selection, because it reads the names of both cloned
    ''' series.
    ''' </summary>
    Public ReadOnly Property Observaciones() As String
        Get
            Dim sObser As String = ""
            sObser &= Me.Label1.Text & ": " & _miSerieP.Nombre & "." & vbCrLf
            sObser &= Me.Label2.Text & ": " & _miSerieT.Nombre & "." & vbCrLf
            sObser &= Me.Label3.Text & ": " & nPara.ToString & "."
            Return sObser.Trim
        End Get
    End Property
    Public ReadOnly Property SerieP() As clsSerieDatosTempo
        Get
            Return _miSerieP
        End Get
    End Property
    Public ReadOnly Property SerieT() As clsSerieDatosTempo
        Get
            Return _miSerieT
        End Get
    End Property

    Public Sub New(ByVal Opcion As Byte, ByVal eseProyecto As clsProyectoTrasero, ByVal Valores() As Single)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        nOpc = Opcion
        _miProyecto = eseProyecto
        _listaSerie = _miProyecto.EnumeraSeries
        ' Arrays are reference types, so the later writes to aValores(3) and aValores(5) are seen
        ' by the caller.
        aValores = Valores
    End Sub

    ''' <summary>
    ''' Enables accept only when the start date is strictly before the end date and the series list
    ''' is non-empty; the same result is returned so the accept path can reuse it.
    ''' </summary>
    Public Function DaButi() As Boolean
        DaButi = True
        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then
            DaButi = False
        End If
        If _listaSerie Is Nothing OrElse _listaSerie.Count <= 0 Then
            DaButi = False
        End If
        BAceptar_1.Enabled = DaButi
    End Function

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim oControl As System.Windows.Forms.Button
        Dim nIndice As Integer
        Dim Hecho As Boolean
        Dim dFecha1, dFecha2 As DateTime
        oControl = CType(sender, System.Windows.Forms.Button)
        ' The accept button (index 1) validates the input and returns OK; the other button returns
        ' Cancel.
        nIndice = getIndex(oControl.Name)

        Hecho = True
        dFecha1 = DateTimePicker_1.Value
        dFecha2 = DateTimePicker_2.Value

        If nIndice = 1 Then
            ' A false result from an empty series list shows no message, but it skips every later
            ' check and exits below.
            Hecho = DaButi()
            If dFecha1 >= dFecha2 Then
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                Hecho = False
            End If

            ' Rounding happens after the order check, so the series-span checks below compare
            ' against the rounded bounds.
            dFecha1 = redondeaFecha(dFecha1, _miProyecto.TratamientoTemporal, True)
            dFecha2 = redondeaFecha(dFecha2, _miProyecto.TratamientoTemporal, False)

            ' And and AndAlso share a precedence level, so this reads (Hecho And nOpc = 23)
            ' AndAlso count > 0; the bad-data count is only queried for option 23.
            If Hecho And nOpc = 23 AndAlso _miSerieP.obtenerNumeroDatosMalos(dFecha1, dFecha2) > 0 Then
                MsgBox(APLI_TRASERO_AVISO5_3 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & Me.sTitulo & ".", MsgBoxStyle.Exclamation)
                Hecho = False
            End If
            If Hecho AndAlso (dFecha1 < _miSerieP.FechaInicio Or _miSerieP.FechaFinal < dFecha2) Then
                MsgBox(APLI_TRASERO_AVISO13 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & Me.sTitulo & ".", MsgBoxStyle.Exclamation)
                Hecho = False
            End If
            ' Not applies to the whole comparison, so the second series' span is checked for every
            ' option except 23.
            If Hecho And Not nOpc = 23 AndAlso (dFecha1 < _miSerieT.FechaInicio Or _miSerieT.FechaFinal < dFecha2) Then
                MsgBox(APLI_TRASERO_AVISO15 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & Me.sTitulo & ".", MsgBoxStyle.Exclamation)
                Hecho = False
            End If

            If Not Hecho Then Exit Sub

            ' NumericUpDown.Value is Decimal and is narrowed to Integer here.
            nPara = NumericUpDown_2.Value
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        ' The form is hidden, not disposed, so the caller can still read the properties after
        ' ShowDialog returns.
        Me.Hide()
    End Sub

    Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
        Dim oTipo As vTipoDuploObjeto
        Dim nNume As Integer

        oTipo = CType(ComboBox_1.SelectedItem, vTipoDuploObjeto)
        ' The series is cloned, so work on _miSerieP does not touch the project's own series.
        _miSerieP = CType(CType(oTipo.oDato, clsSerieDatosTempo).clonaClase, clsSerieDatosTempo)

        ' Both dates are clamped into the picker bounds, because an out-of-range Value throws.
        DateTimePicker_1.Value = fMax(DateTimePicker_1.MinDate, fMin(Me._miSerieP.FechaInicio, DateTimePicker_1.MaxDate))
        DateTimePicker_2.Value = fMax(DateTimePicker_2.MinDate, fMin(Me._miSerieP.FechaFinal, DateTimePicker_2.MaxDate))
        ' The count of points in the period minus one; setting the picker values above already
        ' fired ValueChanged and DaButi.
        nNume = (_miSerieP.obtenerDatosVector(DateTimePicker_1.Value, DateTimePicker_2.Value, _miProyecto.TratamientoTemporal, _miProyecto.Intervalo, False, False).Count - 1)
        ' Integer division with slot 6 as divisor, so slot 6 must be non-zero: 101 points give
        ' 100, and with a divisor of 4 the maximum is 25.
        aValores(5) = nNume \ aValores(6)
        NumericUpDown_2.Maximum = aValores(5)
        ' Clamps the stored count into the new range and writes it back: with minimum 1, maximum
        ' 25 and a stored 30, both aValores(3) and the control become 25.
        aValores(3) = CInt(fMax(CSng(NumericUpDown_2.Minimum), fMin(aValores(3), CSng(NumericUpDown_2.Maximum))))
        NumericUpDown_2.Value = aValores(3)
        Label4.Text = "[" & NumericUpDown_2.Minimum.ToString & "," & NumericUpDown_2.Maximum.ToString & "]"
    End Sub

    Private Sub ComboBox_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_2.SelectedIndexChanged
        Dim oTipo As vTipoDuploObjeto
        Dim oControl As System.Windows.Forms.ComboBox

        oControl = CType(sender, System.Windows.Forms.ComboBox)
        oTipo = CType(oControl.SelectedItem, vTipoDuploObjeto)
        ' Unlike ComboBox_1, this selection changes neither the dates nor the count limits.
        _miSerieT = CType(CType(oTipo.oDato, clsSerieDatosTempo).clonaClase, clsSerieDatosTempo)
    End Sub

    Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_2.LostFocus, DateTimePicker_1.LostFocus
        Dim nIndice As Integer
        Dim oControl As System.Windows.Forms.DateTimePicker
        Dim dFecha As DateTime

        oControl = CType(sender, Windows.Forms.DateTimePicker)
        nIndice = getIndex(oControl.Name)
        dFecha = oControl.Value
        ' The start picker rounds with True and the end picker with False, the same as the accept
        ' path, clamped to the picker bounds as in ComboBox_1_SelectedIndexChanged.
        oControl.Value = fMax(oControl.MinDate, fMin(redondeaFecha(dFecha, _miProyecto.TratamientoTemporal, nIndice = 1), oControl.MaxDate))

        DaButi()
    End Sub

    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_2.ValueChanged, DateTimePicker_1.ValueChanged
        DaButi()
    End Sub

    Private Sub frmCorrelogra_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then
            ' A title-bar close takes the cancel path, so DialogResult is Cancel and bCerrarForm
            ' is set.
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If
    End Sub

    Private Sub frmCorrelogra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i, j, k As Integer
        Dim oSerie As clsSerieDatosTempo

        ' Must run before Establecer_Idioma, which reads sIdioma.
        sIdioma = IdiomaDeLaLibreria

        Establecer_Idioma()

        'situar la ventana
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_1.MinDate = _miProyecto.FechaInicio
        DateTimePicker_1.MaxDate = _miProyecto.FechaFinal
        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_2.MinDate = _miProyecto.FechaInicio
        DateTimePicker_2.MaxDate = _miProyecto.FechaFinal

        ' These values only hold until ComboBox_1's handler moves the pickers to the selected
        ' series' span.
        DateTimePicker_1.Value = _miProyecto.FechaInicio
        DateTimePicker_2.Value = _miProyecto.FechaFinal

        NumericUpDown_2.Minimum = aValores(4)
        NumericUpDown_2.Maximum = aValores(5)
        ' j is only a temporary for the clamped count here, and unlike the combo handler this does
        ' not write back to aValores(3); j is reset below for the loop.
        j = fMax(CSng(NumericUpDown_2.Minimum), fMin(aValores(3), CSng(NumericUpDown_2.Maximum)))
        NumericUpDown_2.Value = j
        NumericUpDown_2.Increment = 1
        Label4.Text = "[" & NumericUpDown_2.Minimum.ToString & "," & NumericUpDown_2.Maximum.ToString & "]"

        If Not _listaSerie Is Nothing AndAlso _listaSerie.Count > 0 Then
            ComboBox_1.Items.Clear()
            i = 0
            ComboBox_2.Items.Clear()
            j = 0
            k = 0
            ' The same series object backs an item in each combo; if no IDE matches, index 0 stays
            ' selected, and on duplicate IDE the last match wins.
            For Each oSerie In _listaSerie
                ComboBox_1.Items.Add(New vTipoDuploObjeto(oSerie, oSerie.Nombre))
                ComboBox_2.Items.Add(New vTipoDuploObjeto(oSerie, oSerie.Nombre))
                If oSerie.IDE = aValores(1) Then
                    i = k
                End If
                If oSerie.IDE = aValores(2) Then
                    j = k
                End If
                k = k + 1
            Next
            ' After Clear the index is -1, so these assignments fire the SelectedIndexChanged
            ' handlers that clone the series and reset the limits.
            ComboBox_1.SelectedIndex = i
            ComboBox_2.SelectedIndex = j
        End If
        ' Runs even when the list is empty, which leaves accept disabled.
        DaButi()
    End Sub

End Class
