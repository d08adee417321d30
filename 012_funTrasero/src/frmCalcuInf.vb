' Dialog for choosing one data series, a date period and a threshold with a linked curve number
' before a calculation. The constructor clamps the starting threshold, and Load limits both date
' pickers to the project's period and fills the series list; selecting a list entry swaps in a
' clone of that series and moves the pickers to its dates. Date changes, focus changes and the
' curve table keep the threshold fields and the accept button in step. On accept, the period is
' checked and the chosen series may be cut down to it; the caller then reads Umbral, SerieP and
' Observaciones.
Imports funGene

Public Class frmCalcuINF
    Inherits braraZo.ctlFormRelleno


    Private _miProyecto As clsProyectoTrasero

    Private _misSeriesP As ArrayList
    Private _miSerieP As clsSerieDatosTempo

    Private bMeMeto As Boolean

    ''' <summary>
    ''' Set to True by both button paths before the form hides, so FormClosing can tell a button
    ''' close from a close by the window's own controls.
    ''' </summary>
    Private bCerrarForm As Boolean = False

    ''' <summary>
    ''' Threshold, always kept between 0 and 1000 when set by the constructor or typed in
    ''' txtDatos_3.
    ''' </summary>
    Private nP0 As Single = 10.0F

    ''' <summary>
    ''' Text of each threshold box as it was on focus, so LostFocus only recalculates when the user
    ''' actually changed it.
    ''' </summary>
    Private sValor3 As String
    Private sValor4 As String


    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try
            ' The leading "&" makes the next letter the button's keyboard access key.
            Me.BAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR

            Me.lblFecha_1.Text = funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
            Me.lblFecha_2.Text = funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst

            Dim manager As System.Resources.ResourceManager = _
                 New System.Resources.ResourceManager(GetType(frmCalcuINF))
            ' The UI culture is set before any GetString call so the resources resolve to sIdioma;
            ' this changes the culture of the whole current thread, not just this form.
            System.Threading.Thread.CurrentThread.CurrentUICulture = _
                 New System.Globalization.CultureInfo(sIdioma)

            Me.Text = manager.GetString("titulo")

            Me.GroupBox1.Text = manager.GetString("periodo")
            Me.Label1.Text = manager.GetString("serieP")

            Me.lblRotulo_3.Text = manager.GetString("umbral")
            Me.lblRotulo_4.Text = manager.GetString("numero")
        Catch ex As Exception
            ' Any failure, for example an unknown culture name, is passed to idiomaError with the
            ' requested language instead of propagating.
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

    Public ReadOnly Property Observaciones() As String
        Get
            Dim sObservaciones As String = ""

            ' Uses the translated label texts, so it reflects Establecer_Idioma having run, and
            ' needs _miSerieP set.
            sObservaciones &= Me.Label1.Text & ": " & _miSerieP.Nombre & "." & vbCrLf
            sObservaciones &= Me.lblRotulo_3.Text & ": " & Me.nP0.ToString & "."
            Return sObservaciones.Trim
        End Get
    End Property
    Public ReadOnly Property Umbral() As Single
        Get
            Return Me.nP0
        End Get
    End Property
    Public ReadOnly Property SerieP() As clsSerieDatosTempo
        Get
            Return _miSerieP
        End Get
    End Property


    Public Sub New(ByVal eseProyecto As clsProyectoTrasero, ByVal seriesP As ArrayList, ByVal miSerieP As clsSerieDatosTempo, ByVal P0 As Single)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        Me._miProyecto = eseProyecto
        Me._misSeriesP = seriesP
        Me._miSerieP = miSerieP

        ' Clamps the incoming threshold to 0..1000, e.g. 1500 becomes 1000 and -5 becomes 0.
        Me.nP0 = funMates.fMax(0.0F, funMates.fMin(P0, 1000.0F))
    End Sub

    ''' <summary>
    ''' Enables the accept button only when the start date is strictly before the end date and there
    ''' is at least one series to choose from; equal dates also disable it.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bAux As Boolean

        bAux = True

        If (Me.DateTimePicker_1.Value >= Me.DateTimePicker_2.Value) Then bAux = False

        If (Me._misSeriesP Is Nothing) OrElse (Me._misSeriesP.Count <= 0) Then
            bAux = False
        End If

        Me.BAceptar_1.Enabled = bAux
        DaButi = bAux

    End Function

    ''' <summary>
    ''' Both buttons share this handler: only index 1 runs the checks and accept path; any other
    ''' index, including the call from FormClosing, cancels.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim boton As System.Windows.Forms.Button
        Dim index As Integer

        Dim bAux As Boolean

        Dim d1 As Date, d2 As Date

        boton = DirectCast(sender, System.Windows.Forms.Button)
        index = funGene.getIndex(boton.Name)

        bAux = True
        d1 = Me.DateTimePicker_1.Value
        d2 = Me.DateTimePicker_2.Value

        If (index = 1) Then
            bAux = DaButi()

            If (d1 >= d2) Then
                MsgBox(funDeclara.APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                bAux = False
            End If


            ' Dates are rounded to the project's time step, the start as a start and the end as an
            ' end, before the length and bad-data checks, so those checks see the period the
            ' series will be cut to.
            d1 = redondeaFecha(d1, Me._miProyecto.TratamientoTemporal, True)
            d2 = redondeaFecha(d2, Me._miProyecto.TratamientoTemporal, False)

            ' Needs at least 365 whole days between the rounded dates; a period of 364 days is
            ' rejected.
            If (bAux) AndAlso (DateDiff(DateInterval.Day, d1, d2) < 365) Then
                MsgBox(funDeclara.APLI_TRASERO_AVISO4, MsgBoxStyle.Exclamation)
                bAux = False
            End If

            ' This check and the trimming only run if the earlier checks passed. A series with any
            ' bad data inside the rounded period is rejected rather than trimmed.
            If (bAux) AndAlso (Me._miSerieP.obtenerNumeroDatosMalos(d1, d2) > 0) Then
                MsgBox(funDeclara.APLI_TRASERO_AVISO5_1 & "." & vbCrLf & funDeclara.APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                bAux = False
            ElseIf (bAux) AndAlso ((Me._miSerieP.FechaInicio <> d1) Or (Me._miSerieP.FechaFinal <> d2)) Then
                Dim serieAUX As clsSerieDatosTempo
                serieAUX = CType(Me._miSerieP.clonaClase, clsSerieDatosTempo)
                ' Runs only when the rounded period differs from the series' own start or end; a
                ' clone is passed in with d1 and d2, so the call on _miSerieP works from a
                ' separate copy of the current data.
                Me._miSerieP.copiaRestringida(serieAUX, d1, d2, 1.0F)
            End If

            ' Leaves the dialog open so the user can correct the period.
            If (bAux = False) Then Exit Sub

            ' This flag is set before DialogResult so FormClosing does not run the Cancel path a
            ' second time.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' Hides instead of closing so the caller can still read the result properties.
        Me.Hide()
    End Sub

    Private Sub cmdTabla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTabla_2.Click, cmdTabla_1.Click
        Dim boton As System.Windows.Forms.Button
        Dim index As Integer

        Dim bAux As Boolean

        boton = CType(sender, System.Windows.Forms.Button)
        index = funGene.getIndex(boton.Name)

        ' Index 2 opens the table to pick a curve number; otherwise the table returns a threshold
        ' directly.
        bAux = (index = 2)

        Dim frmNC As New frmNumCurva(bAux)
        If frmNC.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim nVal As Integer
            nVal = frmNC.Parametro
            If bAux Then
                ' nP0 keeps the unrounded threshold while the text box shows it rounded.
                Me.nP0 = calculaUmbralESC(nVal)
                Me.txtDatos_4.Text = nVal.ToString
                Me.txtDatos_3.Text = Math.Round(calculaUmbralESC(nVal)).ToString
            Else
                Me.nP0 = nVal
                Me.txtDatos_3.Text = nVal.ToString
                ' The other box is always derived from the chosen value, so both fields describe
                ' the same threshold.
                Me.txtDatos_4.Text = Math.Round(calculaNumCurva(nVal)).ToString
            End If
        End If
        frmNC.Close()
        frmNC.Dispose()

    End Sub

    Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
        Dim vDato As funGene.funDeclara.vTipoDuploObjeto
        vDato = CType(Me.ComboBox_1.SelectedItem, funGene.funDeclara.vTipoDuploObjeto)

        ' A clone is kept so later trimming on accept does not alter the series stored in the
        ' list.
        Me._miSerieP = CType(CType(vDato.oDato, clsSerieDatosTempo).clonaClase, clsSerieDatosTempo)

        ' Setting a DateTimePicker value outside MinDate..MaxDate throws, so the series dates are
        ' clamped to the project range first.
        Me.DateTimePicker_1.Value = funMates.fMax(Me.DateTimePicker_1.MinDate, funMates.fMin(Me._miSerieP.FechaInicio, Me.DateTimePicker_1.MaxDate))
        Me.DateTimePicker_2.Value = funMates.fMax(Me.DateTimePicker_2.MinDate, funMates.fMin(Me._miSerieP.FechaFinal, Me.DateTimePicker_2.MaxDate))
    End Sub

    Private Sub DateTimePicker_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus
        Dim oPeticion As System.Windows.Forms.DateTimePicker
        Dim index As Integer
        Dim dFechaTMP As Date

        oPeticion = CType(sender, System.Windows.Forms.DateTimePicker)
        index = funGene.getIndex(oPeticion.Name)
        dFechaTMP = oPeticion.Value

        ' The start picker rounds as a start date and the end picker as an end date, matching the
        ' rounding done on accept, clamped to the picker range as in ComboBox_1_SelectedIndexChanged.
        oPeticion.Value = funMates.fMax(oPeticion.MinDate, funMates.fMin(redondeaFecha(dFechaTMP, Me._miProyecto.TratamientoTemporal, (index = 1)), oPeticion.MaxDate))
        ' Re-checks the accept button against the rounded value.
        DaButi()
    End Sub

    Private Sub DateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.ValueChanged, DateTimePicker_2.ValueChanged
        ' Runs on every change, including values set in code by Load, the series list and the
        ' rounding on LostFocus.
        DaButi()
    End Sub

    Private Sub frmCalcuINF_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A close by the window's controls takes the cancel path, so the caller gets Cancel and
        ' the form is hidden.
        If Not bCerrarForm Then
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If
    End Sub

    Private Sub frmCalcuINF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bAux As Boolean = False

        sIdioma = funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        ' Centres the form on the primary screen; the zero width and height are ignored because
        ' only Location is specified.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        Me.DateTimePicker_1.Format = DateTimePickerFormat.Custom
        Me.DateTimePicker_1.CustomFormat = formatoFecha(Me._miProyecto.TratamientoTemporal)
        ' The picker ranges are set before the series list is filled so the clamping in
        ' ComboBox_1_SelectedIndexChanged uses the project period.
        Me.DateTimePicker_1.MinDate = _miProyecto.FechaInicio
        Me.DateTimePicker_1.MaxDate = _miProyecto.FechaFinal

        Me.DateTimePicker_2.Format = DateTimePickerFormat.Custom
        Me.DateTimePicker_2.CustomFormat = formatoFecha(Me._miProyecto.TratamientoTemporal)
        Me.DateTimePicker_2.MinDate = _miProyecto.FechaInicio
        Me.DateTimePicker_2.MaxDate = _miProyecto.FechaFinal

        Me.DateTimePicker_1.Value = _miProyecto.FechaInicio
        Me.DateTimePicker_2.Value = _miProyecto.FechaFinal

        sValor3 = Me.nP0.ToString
        Me.txtDatos_3.Text = sValor3
        ' The curve number is derived from the threshold and shown rounded.
        sValor4 = Math.Round(calculaNumCurva(Me.nP0)).ToString
        Me.txtDatos_4.Text = sValor4


        ' With no series the list stays unfilled, _miSerieP stays as passed and DaButi disables
        ' accept.
        If Not (Me._misSeriesP Is Nothing) AndAlso (Me._misSeriesP.Count > 0) Then
            Dim eSerie As clsSerieDatosTempo

            Me.ComboBox_1.Items.Clear()

            Dim nCont As Integer = 0
            Dim nSel As Integer = 0
            For Each eSerie In Me._misSeriesP
                Me.ComboBox_1.Items.Add(New funGene.funDeclara.vTipoDuploObjeto(eSerie, eSerie.Nombre))
                ' Preselects the series passed to the constructor by reference; if it is not in
                ' the list, the first entry (index 0) is chosen.
                If Not Me._miSerieP Is Nothing AndAlso Me._miSerieP Is eSerie Then nSel = nCont
                nCont += 1
            Next

            If (Me.ComboBox_1.Items.Count > 0) Then
                ' Setting SelectedIndex fires the change handler, which replaces _miSerieP with a
                ' clone and moves the pickers off the project dates set above.
                Me.ComboBox_1.SelectedIndex = nSel
            End If
            bAux = True
        End If


        DaButi()
    End Sub

    Private Sub txtDatos_3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.GotFocus
        sValor3 = Me.txtDatos_3.Text
    End Sub
    Private Sub txtDatos_3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_3.KeyDown
        ' Enter moves focus to the next control, which fires LostFocus and commits the typed
        ' value.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtDatos_3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_3.KeyPress
        ' Allows decimal numbers, since the threshold is a Single.
        e = funGene.limitaTeclas(sender, e, funGene.RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub
    Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus
        If (sValor3 <> Me.txtDatos_3.Text) Then
            Dim nVal As Single

            nVal = CType(Me.txtDatos_3.Text.ToNumber, Single)
            ' Typed thresholds are clamped like the constructor's, e.g. 2500 becomes 1000.
            nVal = funMates.fMax(0.0F, funMates.fMin(nVal, 1000.0F))

            Me.nP0 = nVal

            Me.txtDatos_3.Text = nVal
            Me.txtDatos_4.Text = Math.Round(calculaNumCurva(Me.nP0)).ToString
        End If
    End Sub

    Private Sub txtDatos_4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_4.GotFocus
        sValor4 = Me.txtDatos_4.Text
    End Sub
    Private Sub txtDatos_4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_4.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtDatos_4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_4.KeyPress
        ' Allows whole numbers only, since the curve number is an Integer.
        e = funGene.limitaTeclas(sender, e, funGene.RestriccionTeclas.Solo_numeros, "")
    End Sub
    Private Sub txtDatos_4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_4.LostFocus
        If (sValor4 <> Me.txtDatos_4.Text) Then
            Dim nVal As Integer

            nVal = CInt(Me.txtDatos_4.Text.ToNumber)
            ' Curve numbers are clamped to 0..100, e.g. 150 becomes 100, before the threshold is
            ' derived from them.
            nVal = funMates.fMax(0, funMates.fMin(nVal, 100))

            Me.txtDatos_4.Text = nVal.ToString
            Me.nP0 = calculaUmbralESC(nVal)

            ' The threshold box shows the derived value rounded, while nP0 keeps it exact.
            Me.txtDatos_3.Text = Math.Round(Me.nP0).ToString
        End If
    End Sub

End Class
