' Dialog that lets the user pick one series from each of two lists (P and ETP), a period within
' the project's dates, and a method with either one value or a lower and upper limit, then checks
' them before handing them back. Load fills both combo boxes, whose handlers replace the working
' series with clonaClase results and move the date pickers to the chosen P series. Pickers and
' value boxes are snapped or clamped on losing focus, and DaButi keeps the accept button in step.
' Accept validates, trims both series to the period and sets DialogResult OK; cancel, or closing
' any other way, sets Cancel. The caller then reads SerieP, SerieETP, RMIN, RMAX and
' Observaciones.
Imports funGene

Public Class frmCalcuLLU
  Inherits braraZo.ctlFormRelleno

 
  ''' <summary>
  ''' Its temporal treatment drives date rounding and picker format, and its start and end dates
  ''' bound both pickers.
  ''' </summary>
  Dim _miProyecto As clsProyectoTrasero
  ''' <summary>
  ''' Candidates for the two combo boxes; both must exist and be non-empty for accept to be enabled.
  ''' </summary>
  Dim _misSeriesP As ArrayList
  Dim _misSeriesETP As ArrayList




  ''' <summary>
  ''' Working selections, replaced on each combo change and trimmed to the period by a successful
  ''' accept.
  ''' </summary>
  Dim _miSerieP As clsSerieDatosTempo
  Dim _miSerieETP As clsSerieDatosTempo

  Private bMeMeto As Boolean
  ''' <summary>
  ''' True once a button path has settled DialogResult; while False, FormClosing routes through the
  ''' cancel branch.
  ''' </summary>
  Private bCerrarForm As Boolean = False

  ''' <summary>
  ''' In the first method both hold the same number, so RMAX equals RMIN.
  ''' </summary>
  Dim nRmin As Single
  Dim nRmax As Single

  ''' <summary>
  ''' Kept so the method options and Observaciones can swap Label4's caption.
  ''' </summary>
  Dim sRotu1 As String
  Dim sRotu3 As String


  Dim sIdioma As String = "es-ES"

  Private Sub Establecer_Idioma()
    Try
      BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
      BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

      lblFecha_1.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
      lblFecha_2.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst

      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCalcuLLU))
      ' The thread UI culture is switched before any GetString so resources resolve for sIdioma;
      ' it stays switched afterwards, and an invalid culture name ends in idiomaError.
      System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

      Me.Text = resources.GetString("titulo")
      GroupBox1.Text = resources.GetString("periodo")
      GroupBox2.Text = resources.GetString("metodo")

      Label1.Text = resources.GetString("serieP")
      Label2.Text = resources.GetString("serieT")
      optTipoDat_1.Text = resources.GetString("clasico")
      optTipoDat_2.Text = resources.GetString("modificado")

      sRotu1 = resources.GetString("capacidad")
      sRotu3 = resources.GetString("limiteInf")
      ' Label4 must match whichever method option is already checked when captions are applied.
      If optTipoDat_1.Checked Then
        Label4.Text = sRotu1
      Else
        Label4.Text = sRotu3
      End If

      Label5.Text = resources.GetString("limiteSup")
    Catch ex As Exception
      idiomaError(sIdioma)
    End Try
  End Sub

  ''' <summary>
  ''' Needs both working series set, as it reads their Nombre; the second method adds the upper
  ''' limit.
  ''' </summary>
  Public ReadOnly Property Observaciones() As String
    Get
      Dim sReturn As String = ""
      sReturn &= Me.Label1.Text & ": " & _miSerieP.Nombre & "." & vbCrLf
      sReturn &= Me.Label2.Text & ": " & _miSerieETP.Nombre & "." & vbCrLf

      If Me.optTipoDat_1.Checked Then
        sReturn &= Me.optTipoDat_1.Text & ". " & sRotu1 & ": " & nRmin.ToString & "."
      Else
        sReturn &= Me.optTipoDat_2.Text & ". " & sRotu3 & ": " & nRmin.ToString & ". " & Me.Label5.Text & ": " & nRmax.ToString & "."
      End If
      Return sReturn.Trim
    End Get
  End Property

  Public ReadOnly Property RMAX() As Single
    Get
      Return nRmax
    End Get
  End Property

  Public ReadOnly Property RMIN() As Single
    Get
      Return nRmin
    End Get
  End Property

  Public ReadOnly Property SerieP() As clsSerieDatosTempo
    Get
      Return _miSerieP
    End Get
  End Property

  Public ReadOnly Property SerieETP() As clsSerieDatosTempo
    Get
      Return _miSerieETP
    End Get
  End Property



    ''' <summary>
    ''' Only stores the arguments; controls are filled in Load.
    ''' </summary>
    Public Sub New(ByVal eseProyecto As clsProyectoTrasero, ByVal seriesP As ArrayList, ByVal miSerieP As clsSerieDatosTempo, ByVal seriesETP As ArrayList, ByVal miSerieETP As clsSerieDatosTempo)

    ' Llamada necesaria para el Diseñador.
    InitializeComponent()

    _miProyecto = eseProyecto

    _misSeriesP = seriesP
    _misSeriesETP = seriesETP

    _miSerieP = miSerieP
    _miSerieETP = miSerieETP
    End Sub

  ''' <summary>
  ''' True only when the start date is strictly before the end date and both lists hold at least one
  ''' item.
  ''' </summary>
  Public Function DaButi() As Boolean
    Dim bReturn As Boolean = True
    If DateTimePicker_1.Value >= DateTimePicker_2.Value Then
      bReturn = False
    End If
    If Not _misSeriesP Is Nothing And Not _misSeriesETP Is Nothing Then
      If _misSeriesP.Count <= 0 OrElse _misSeriesETP.Count <= 0 Then
        bReturn = False
      End If
    Else
      bReturn = False
    End If
    BAceptar_1.Enabled = bReturn
    Return bReturn
  End Function

  Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
    Dim oBoton As System.Windows.Forms.Button
    Dim iTipo As Integer
    oBoton = CType(sender, System.Windows.Forms.Button)
    iTipo = getIndex(oBoton.Name)
    Dim bReturn As Boolean = True
    Dim dFechaDesde As Date = DateTimePicker_1.Value
    Dim dFechaHasta As Date = DateTimePicker_2.Value


    Dim oSerieFiltrada As clsSerieDatosTempo
    If iTipo = 1 Then
      ' The checks below trim each series in place once it passes; these copies put them back if a
      ' later check fails, so that a corrected period starts from whole series.
      Dim laCopiaP As clsSerieDatosTempo = _miSerieP.clonaClase
      Dim laCopiaETP As clsSerieDatosTempo = _miSerieETP.clonaClase
      ' DaButi covers the order and list conditions; the order test below repeats so the user gets
      ' a message.
      bReturn = DaButi()

      If dFechaDesde >= dFechaHasta Then
        MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
        bReturn = False
      End If

      ' Rounding happens after the order check, so the 365-day test and the trimming use rounded
      ' dates: rounded dates 364 days apart are rejected, 365 pass.
      dFechaDesde = redondeaFecha(dFechaDesde, _miProyecto.TratamientoTemporal, True)
      dFechaHasta = redondeaFecha(dFechaHasta, _miProyecto.TratamientoTemporal, False)

      If bReturn Then
        If DateDiff(DateInterval.Day, dFechaDesde, dFechaHasta) < 365 Then
          MsgBox(APLI_TRASERO_AVISO4, MsgBoxStyle.Exclamation)
          bReturn = False
        End If
      End If

      ' Any bad P value inside the period rejects; otherwise, if P does not span exactly the
      ' period, it is restricted using its clone as source, and an end date still differing from
      ' dFechaHasta rejects.
      If bReturn AndAlso _miSerieP.obtenerNumeroDatosMalos(dFechaDesde, dFechaHasta) > 0 Then
        MsgBox(APLI_TRASERO_AVISO5_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
        bReturn = False
      ElseIf bReturn AndAlso (_miSerieP.FechaInicio <> dFechaDesde Or _miSerieP.FechaFinal <> dFechaHasta) Then
        oSerieFiltrada = _miSerieP.clonaClase
        _miSerieP.copiaRestringida(oSerieFiltrada, dFechaDesde, dFechaHasta, 1.0!)
        If _miSerieP.FechaFinal <> dFechaHasta Then
          MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
          bReturn = False
        End If
      End If

      If bReturn Then
        ' The same checks for ETP, reached only if P passed.
        If _miSerieETP.obtenerNumeroDatosMalos(dFechaDesde, dFechaHasta) > 0 Then
          MsgBox(APLI_TRASERO_AVISO5_4 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
          bReturn = False
        Else
          If _miSerieETP.FechaInicio <> dFechaDesde Or _miSerieETP.FechaFinal <> dFechaHasta Then
            oSerieFiltrada = _miSerieETP.clonaClase
            _miSerieETP.copiaRestringida(oSerieFiltrada, dFechaDesde, dFechaHasta, 1.0!)
            If _miSerieETP.FechaFinal <> dFechaHasta Then
              MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
              bReturn = False
            End If
          End If
        End If

        ' Values are read even if an ETP check just failed; bReturn alone decides. In the second
        ' method the lower limit must be strictly below the upper, so the default 25 and 25 is
        ' rejected.
        If Me.optTipoDat_1.Checked Then
          nRmin = ToNumber(Me.txtDatos_2.Text)
          nRmax = nRmin
        Else
          nRmin = ToNumber(Me.txtDatos_2.Text)
          nRmax = ToNumber(Me.txtDatos_3.Text)
          If nRmin >= nRmax Then
            MsgBox(APLI_TRASERO_AVISO8, MsgBoxStyle.Exclamation)
            bReturn = False
          End If
        End If

      End If

      If bReturn Then
        ' Set before DialogResult so a later FormClosing does not run the cancel path a second time.
        bCerrarForm = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
      Else
        ' On any failed check the dialog stays open, DialogResult is not set, bCerrarForm stays
        ' False and the series are as they were before this click.
        _miSerieP = laCopiaP
        _miSerieETP = laCopiaETP
        Exit Sub
      End If
    Else
      'Accion cancelar
      bCerrarForm = True
      ' Cancel neither trims nor restores the working series.
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End If


    ' Hiding keeps the form alive so the caller can still read its properties.
    Me.Hide()
  End Sub

  Private Sub chkDatos_0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

  End Sub

  Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
    Dim miDuplo As vTipoDuploObjeto = ComboBox_1.SelectedItem
    ' Picking a P series moves both pickers to that series' start and end, clamped to the project
    ' range held in MinDate and MaxDate.
    _miSerieP = CType(miDuplo.oDato, clsSerieDatosTempo).clonaClase
    DateTimePicker_1.Value = fMax(DateTimePicker_1.MinDate, fMin(_miSerieP.FechaInicio, DateTimePicker_1.MaxDate))
    DateTimePicker_2.Value = fMax(DateTimePicker_2.MinDate, fMin(_miSerieP.FechaFinal, DateTimePicker_2.MaxDate))
  End Sub

  Private Sub ComboBox_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_2.SelectedIndexChanged
    Dim miDuplo As vTipoDuploObjeto = ComboBox_2.SelectedItem
    ' Unlike the P combo, picking an ETP series leaves the period unchanged.
    _miSerieETP = CType(miDuplo.oDato, clsSerieDatosTempo).clonaClase
  End Sub

  Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_2.LostFocus, DateTimePicker_1.LostFocus
    Dim oDTP As System.Windows.Forms.DateTimePicker = CType(sender, System.Windows.Forms.DateTimePicker)
    Dim nTipo As Integer = getIndex(oDTP.Name)
    Dim dFecha As Date = oDTP.Value
    ' The first picker rounds as a period start, the second as a period end, clamped to the picker range.
    oDTP.Value = fMax(oDTP.MinDate, fMin(redondeaFecha(dFecha, _miProyecto.TratamientoTemporal, nTipo = 1), oDTP.MaxDate))
    Me.DaButi()
  End Sub

  Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.ValueChanged, DateTimePicker_2.ValueChanged
    DaButi()
  End Sub

  Private Sub frmCalcuLLU_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Closing before a button has settled the result is treated as cancel.
    If Not bCerrarForm Then
      BAceptar_Click(BAceptar_0, New System.EventArgs)
    End If
  End Sub

  Private Sub frmCalcuLLU_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim bHuboSeries As Boolean = False

    sIdioma = IdiomaDeLaLibreria
    Establecer_Idioma()

    Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.Location)

    Me.DateTimePicker_1.Format = DateTimePickerFormat.Custom
    Me.DateTimePicker_1.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
    Me.DateTimePicker_1.MinDate = _miProyecto.FechaInicio
    Me.DateTimePicker_1.MaxDate = _miProyecto.FechaFinal

    Me.DateTimePicker_2.Format = DateTimePickerFormat.Custom
    Me.DateTimePicker_2.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
    Me.DateTimePicker_2.MinDate = _miProyecto.FechaInicio
    Me.DateTimePicker_2.MaxDate = _miProyecto.FechaFinal

    ' Pickers start at the full project range; selecting the P combo item below narrows them to
    ' that series.
    Me.DateTimePicker_1.Value = _miProyecto.FechaInicio
    Me.DateTimePicker_2.Value = _miProyecto.FechaFinal

    Me.optTipoDat_1.Checked = True

    Me.txtDatos_2.Text = "25"
    Me.txtDatos_3.Text = "25"

    If Not _misSeriesP Is Nothing And Not _misSeriesETP Is Nothing Then
      If _misSeriesP.Count > 0 AndAlso _misSeriesETP.Count > 0 Then
        With Me.ComboBox_1
          .Items.Clear()
          Dim ioSerie As Integer = 0
          Dim iSerieSelec As Integer = 0
          Dim miSerie As clsSerieDatosTempo
          Dim miDuplo As vTipoDuploObjeto
          For Each miSerie In _misSeriesP
            miDuplo = New vTipoDuploObjeto(miSerie, miSerie.Nombre)
            .Items.Add(miDuplo)
            ' Preselection compares references, so a series not found as a list object, or
            ' Nothing, leaves the first item selected.
            If Not _miSerieP Is Nothing Then
              If _miSerieP Is miSerie Then
                iSerieSelec = ioSerie
              End If
            End If
            ioSerie += 1
          Next

          ' Setting SelectedIndex on the cleared combo raises SelectedIndexChanged, which replaces
          ' _miSerieP.
          If .Items.Count > 0 Then .SelectedIndex = iSerieSelec
        End With

        With Me.ComboBox_2
          .Items.Clear()
          Dim ioSerie As Integer = 0
          Dim iSerieSelec As Integer = 0
          Dim miSerie As clsSerieDatosTempo
          Dim miDuplo As vTipoDuploObjeto
          For Each miSerie In _misSeriesETP
            miDuplo = New vTipoDuploObjeto(miSerie, miSerie.Nombre)
            .Items.Add(miDuplo)
            If Not _miSerieETP Is Nothing Then
              If _miSerieETP Is miSerie Then
                iSerieSelec = ioSerie
              End If
            End If
            ioSerie += 1
          Next

          If .Items.Count > 0 Then .SelectedIndex = iSerieSelec
        End With

        bHuboSeries = True
      End If

    End If

    ' Runs even when no series were loaded, leaving accept disabled then.
    DaButi()

  End Sub

  Private Sub optTipoDat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoDat_1.CheckedChanged, optTipoDat_2.CheckedChanged
    Dim oOpcionManual As System.Windows.Forms.RadioButton = CType(sender, System.Windows.Forms.RadioButton)
    Dim iTipoDat As Integer = getIndex(oOpcionManual.Name)
    ' The first method needs one value, so the upper-limit label and box are hidden.
    If iTipoDat = 1 Then
      Me.Label4.Text = sRotu1
      Me.Label5.Visible = False
      Me.txtDatos_3.Visible = False
    Else
      Me.Label4.Text = sRotu3
      Me.Label5.Visible = True
      Me.txtDatos_3.Visible = True
    End If
  End Sub

  Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_3.KeyPress, txtDatos_2.KeyPress
    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
  End Sub

  Private Sub TextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_2.LostFocus, txtDatos_3.LostFocus
    Dim oControl As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
    Dim iCampoDato As Integer = getIndex(oControl.Name)
    Dim nValor As Single
    nValor = ToNumber(oControl.Text)
    ' Clamped to 0..1000 on leaving the box: 1500 becomes 1000, a negative value becomes 0.
    nValor = fMax(0.0!, fMin(nValor, 1000.0!))
    oControl.Text = nValor
  End Sub


End Class
