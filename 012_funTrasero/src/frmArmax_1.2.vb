' A modal dialog that collects an independent series, a dependent series, a date range, three
' small integer parameters, an initial value and two flags, and exposes them through read-only
' properties. The constructor clamps the incoming parameters and takes the series list from the
' project. Load then sets up the pickers and spinners and fills both combo boxes, which fires the
' selection handlers. Every control change calls DaButi, which enables Accept only when the inputs
' are consistent. Accept runs further checks, copies the control values into the fields, sets
' DialogResult and hides the form; closing the window any other way goes through the Cancel path.
Imports VB = Microsoft.VisualBasic
Imports funGene
Public Class frmArmax_1
  ''' <summary>
  ''' Set only in BAceptar_Click; FormClosing reads it to tell a button-driven hide from a close by
  ''' any other means.
  ''' </summary>
  Private bCerrarForm As Boolean = False
  Private _miProyecto As clsProyectoTrasero
  Private _listaSerie As ArrayList
  ''' <summary>
  ''' Series IDE values used only in Load to preselect the two combos; if no series matches, index 0
  ''' is selected.
  ''' </summary>
  Private nImpulso As Integer = 0
  Private nRespues As Integer = 0
  Private _miSerieInd As clsSerieDatosTempo
  Private _miSerieDep As clsSerieDatosTempo
  Private nParAuto As Byte
  Private nParExte As Byte
  Private nParMovi As Byte
  Private nValIn As Single
  ''' <summary>
  ''' Each min/max pair bounds one parameter twice: when the constructor clamps it and as the
  ''' matching NumericUpDown's Minimum and Maximum.
  ''' </summary>
  Private nTope1Max As Integer
  Private nTope1Min As Integer
  Private nTope2Max As Integer
  Private nTope2Min As Integer
  Private nTope3Max As Integer
  Private nTope3Min As Integer
  ''' <summary>
  ''' Closed bounds of ±1,000,000 for the initial value, applied on dependent-series selection, on
  ''' leaving the text box and in DaButi.
  ''' </summary>
  Private nTopeMax As Single
  Private nTopeMin As Single
  Private sIdioma As String = "es-ES"

#Region "IDIOMAS"
  Private Sub Establecer_Idioma()
    Try
      BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
      BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
      lblFecha_1.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_DESDE)
      lblFecha_2.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_HASTA)

    Dim res As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmArmax_1))
      ' Sets the UI culture of the whole current thread, not just this form, before the resource
      ' lookups; any failure in this block is reported through idiomaError.
      System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
      Me.Text = res.GetString("titulo")
      Me.GroupBox_1.Text = res.GetString("periodo")
      Me.lblCombo_1.Text = res.GetString("combo_1")
      Me.lblCombo_2.Text = res.GetString("combo_2")
      Me.chkInfo_1.Text = res.GetString("chkInfo_1")
      Me.chkInfo_2.Text = res.GetString("chkInfo_2")
      Me.lblRotulo_3.Text = res.GetString("label7")
      Me.GroupBox_2.Text = res.GetString("parametros")
      Me.lblPara_1.Text = res.GetString("label1")
      Me.lblPara_2.Text = res.GetString("label2")
      Me.lblPara_3.Text = res.GetString("label3")
    Catch ex As Exception
      idiomaError(sIdioma)
    End Try
  End Sub
#End Region
#Region "PROPIEDADES"
  ''' <summary>
  ''' Reads the picker live, so the caller gets the unrounded date, not the rounded one that Accept
  ''' validated.
  ''' </summary>
  Public ReadOnly Property FechaIni() As Date
    Get
      Return Me.DateTimePicker_1.Value
    End Get
  End Property
  Public ReadOnly Property FechaFin() As Date
    Get
      Return Me.DateTimePicker_2.Value
    End Get
  End Property
  Public ReadOnly Property SerieIndependiente() As clsSerieDatosTempo
    Get
      Return Me._miSerieInd
    End Get
  End Property
  Public ReadOnly Property SerieDependiente() As clsSerieDatosTempo
    Get
      Return Me._miSerieDep
    End Get
  End Property
  Public ReadOnly Property SoloPositivos() As Boolean
    Get
      Return Me.chkInfo_1.Checked
    End Get
  End Property
  Public ReadOnly Property Tipificacion() As Boolean
    Get
      Return Me.chkInfo_2.Checked
    End Get
  End Property
  ''' <summary>
  ''' nValIn is overwritten when a dependent series is chosen and again from the text box on Accept.
  ''' </summary>
  Public ReadOnly Property ValorIni() As Single
    Get
      Return Me.nValIn
    End Get
  End Property
  Public ReadOnly Property ParamAutorregresivos() As Byte
    Get
      Return Me.nParAuto
    End Get
  End Property
  Public ReadOnly Property ParamExterno() As Byte
    Get
      Return Me.nParExte
    End Get
  End Property
  Public ReadOnly Property ParamMedMovil() As Byte
    Get
      Return Me.nParMovi
    End Get
  End Property

#End Region


  Public Sub New(ByVal eseProyecto As clsProyectoTrasero, ByVal Impulso As Integer, ByVal Respuesta As Integer, ByVal ParAuto As Byte, ByVal ParExte As Byte, ByVal ParMovi As Byte, ByVal ValorIni As Single, ByVal SoloPosi As Boolean, ByVal Tipifi As Boolean, ByVal Topes() As Byte)
    MyBase.New()
    Me.InitializeComponent()
    Me._miProyecto = eseProyecto
    ' May be Nothing or empty; Load and DaButi both check for this.
    Me._listaSerie = Me._miProyecto.EnumeraSeries
    Me.nImpulso = Impulso
    Me.nRespues = Respuesta
    Me._miSerieInd = Nothing
    Me._miSerieDep = Nothing

    Me.nTope1Min = 1
    Me.nTope1Max = 3
    ' Clamps the value into the range: ParAuto 5 gives fMin(5,3)=3 and then fMax(1,3)=3, while
    ' ParAuto 0 gives 1.
    Me.nParAuto = CByte(fMax(Of Integer)(Me.nTope1Min, fMin(Of Integer)(ParAuto, Me.nTope1Max)))

    Me.nTope2Min = 0
    Me.nTope2Max = 10
    Me.nParExte = CByte(fMax(Of Integer)(Me.nTope2Min, fMin(Of Integer)(ParExte, Me.nTope2Max)))

    Me.nTope3Min = 0
    Me.nTope3Max = 6
    Me.nParMovi = CByte(fMax(Of Integer)(Me.nTope3Min, fMin(Of Integer)(ParMovi, Me.nTope3Max)))

    Me.nValIn = ValorIni

    Me.nTopeMin = -1000000.0F
    Me.nTopeMax = 1000000.0F

    Me.chkInfo_1.Checked = SoloPosi
    Me.chkInfo_2.Checked = Tipifi

  End Sub
  Public Function DaButi() As Boolean
    ' The result is True only if nValIn lies within ±1e6, one of the first two spinners is above
    ' zero, the start date is before the end date, the list is non-empty and both series are
    ' chosen. As a side effect it sets the Accept button's Enabled state, which is why every event
    ' handler calls it.
    DaButi = InterCerrado(Me.nTopeMin, Me.nValIn, Me.nTopeMax) And (Me.NumericUpDown_1.Value > 0 Or Me.NumericUpDown_2.Value > 0)
    If Me.DateTimePicker_1.Value >= Me.DateTimePicker_2.Value Then DaButi = False
    If Me._listaSerie Is Nothing OrElse Me._listaSerie.Count <= 0 Then DaButi = False
    If Me._miSerieInd Is Nothing Or Me._miSerieDep Is Nothing Then DaButi = False

    Me.BAceptar_1.Enabled = DaButi
  End Function
  Private Sub chkInfo_1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInfo_1.CheckedChanged
    Me.DaButi()
  End Sub
  Private Sub chkInfo_2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInfo_2.CheckedChanged
    Me.DaButi()
  End Sub
  Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
  Dim valDup As vTipoDuploObjeto = Me.ComboBox_1.SelectedItem
    Me._miSerieInd = valDup.oDato.clonaClase
    ' Dates are clamped into the picker's MinDate..MaxDate so the assignment stays in range. This
    ' only works because Load sets those limits before filling the combos.
    Me.DateTimePicker_1.Value = fMax(Me.DateTimePicker_1.MinDate, fMin(Me._miSerieInd.FechaInicio, Me.DateTimePicker_1.MaxDate))
    Me.DateTimePicker_2.Value = fMax(Me.DateTimePicker_2.MinDate, fMin(Me._miSerieInd.FechaFinal, Me.DateTimePicker_2.MaxDate))
    Me.DaButi()
  End Sub
  Private Sub ComboBox_2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_2.SelectedIndexChanged
  Dim valDup As vTipoDuploObjeto = Me.ComboBox_2.SelectedItem
  Dim sigPrimerReal As Single
    Me._miSerieDep = CType(valDup.oDato, clsSerieDatosTempo).clonaClase
    ' The first non-null value of the dependent series becomes the initial value after clamping.
    ' Choosing a dependent series therefore replaces any value typed earlier.
    sigPrimerReal = buscaPrimerNoNulo(Me._miSerieDep, Me._miProyecto)
    sigPrimerReal = fMax(Me.nTopeMin, fMin(sigPrimerReal, Me.nTopeMax))
    Me.txtDatos_3.Text = sigPrimerReal

    Me.nValIn = sigPrimerReal
    Me.DaButi()
  End Sub
  Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
  Dim obBoton As System.Windows.Forms.Button = sender
  Dim indice As Integer = getIndex(obBoton.Name)
  Dim bSeguir As Boolean = True
  Dim fFechaIni As Date = Me.DateTimePicker_1.Value
  Dim fFechaFin As Date = Me.DateTimePicker_2.Value

    ' Index 1 is the accept path; any other index falls to Cancel.
    Select Case indice
      Case 1
        ' DaButi gives no message, so a False here ends the dialog action silently unless the date
        ' check below shows its own warning.
        bSeguir = Me.DaButi()

        If fFechaIni >= fFechaFin Then
          MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
          bSeguir = False
        End If

        ' Start and end are rounded by the project's time treatment, with True for the start and
        ' False for the end, before they are compared with the series bounds.
        fFechaIni = redondeaFecha(fFechaIni, Me._miProyecto.TratamientoTemporal, True)
        fFechaFin = redondeaFecha(fFechaFin, Me._miProyecto.TratamientoTemporal, False)

        ' Each check runs only while bSeguir is True, so at most one warning appears. The
        ' short-circuit also keeps a missing series from being dereferenced.
        If bSeguir AndAlso Me._miSerieInd.obtenerNumeroDatosMalos(fFechaIni, fFechaFin) > 0 Then
          MsgBox(APLI_TRASERO_AVISO5_3 & "." & VB.vbCrLf & APLI_TRASERO_AVISO6_1 & " " & APLI_TRASERO_HERRA_60 & ".", MsgBoxStyle.Exclamation)
          bSeguir = False
        End If
        If bSeguir AndAlso (fFechaIni < Me._miSerieInd.FechaInicio Or Me._miSerieInd.FechaFinal < fFechaFin) Then
          MsgBox(APLI_TRASERO_AVISO13 & "." & VB.vbCrLf & APLI_TRASERO_AVISO6_1 & " " & APLI_TRASERO_HERRA_60 & ".", MsgBoxStyle.Exclamation)
          bSeguir = False
        End If
        If bSeguir AndAlso (fFechaIni < Me._miSerieDep.FechaInicio Or Me._miSerieDep.FechaFinal < fFechaFin) Then
          MsgBox(APLI_TRASERO_AVISO15 & "." & VB.vbCrLf & APLI_TRASERO_AVISO6_1 & " " & APLI_TRASERO_HERRA_60 & ".", MsgBoxStyle.Exclamation)
          bSeguir = False
        End If

        ' On failure the form stays open and DialogResult is left unchanged.
        If bSeguir = False Then Exit Sub

        Me.nParAuto = System.Convert.ToByte(Me.NumericUpDown_1.Value)
        Me.nParExte = System.Convert.ToByte(Me.NumericUpDown_2.Value)
        Me.nParMovi = System.Convert.ToByte(Me.NumericUpDown_3.Value)
        ' Re-parses the text box, because leaving it does not update nValIn.
        Me.nValIn = ToNumber(Me.txtDatos_3.Text)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
      Case Else
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Select

    Me.bCerrarForm = True
    ' Hides instead of closing, so the caller can still read the properties.
    Me.Hide()
  End Sub
  Private Sub frmArmax_1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    If Me.bCerrarForm = False Then
      ' A close from the title bar is routed through the Cancel branch, so DialogResult becomes
      ' Cancel.
      Me.BAceptar_Click(Me.BAceptar_0, New System.EventArgs)
    End If
  End Sub
  Private Sub frmArmax_1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.sIdioma = IdiomaDeLaLibreria
    Me.Establecer_Idioma()
    ' Centers the form on the primary screen: with a screen width of 1920 and a form width of 400,
    ' x is 760.
    Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

    ' Disabled, so Tipificacion only ever returns the value passed to the constructor.
    Me.chkInfo_2.Enabled = False

    Me.DateTimePicker_1.Format = DateTimePickerFormat.Custom
    Me.DateTimePicker_1.CustomFormat = formatoFecha(Me._miProyecto.TratamientoTemporal)
    Me.DateTimePicker_1.MinDate = Me._miProyecto.FechaInicio
    Me.DateTimePicker_1.MaxDate = Me._miProyecto.FechaFinal

    Me.DateTimePicker_2.Format = DateTimePickerFormat.Custom
    Me.DateTimePicker_2.CustomFormat = formatoFecha(Me._miProyecto.TratamientoTemporal)
    Me.DateTimePicker_2.MinDate = Me._miProyecto.FechaInicio
    Me.DateTimePicker_2.MaxDate = Me._miProyecto.FechaFinal

    ' Values are assigned after MinDate and MaxDate, so they fit the picker range.
    Me.DateTimePicker_1.Value = Me._miProyecto.FechaInicio
    Me.DateTimePicker_2.Value = Me._miProyecto.FechaFinal

    Me.NumericUpDown_1.Minimum = Me.nTope1Min
    Me.NumericUpDown_1.Maximum = Me.nTope1Max
    Me.NumericUpDown_1.Increment = 1
    ' The constructor has already clamped the parameters to these same limits, so the assignment
    ' cannot fall outside Minimum..Maximum.
    Me.NumericUpDown_1.Value = Me.nParAuto
    Me.NumericUpDown_1.Enabled = True

    Me.NumericUpDown_2.Minimum = Me.nTope2Min
    Me.NumericUpDown_2.Maximum = Me.nTope2Max
    Me.NumericUpDown_2.Increment = 1
    Me.NumericUpDown_2.Value = Me.nParExte
    Me.NumericUpDown_2.Enabled = True

    Me.NumericUpDown_3.Minimum = Me.nTope3Min
    Me.NumericUpDown_3.Maximum = Me.nTope3Max
    Me.NumericUpDown_3.Increment = 1
    Me.NumericUpDown_3.Value = Me.nParMovi
    Me.NumericUpDown_3.Enabled = True
    ' Both combos receive one wrapper per series in list order. Index tracks the position, so a
    ' duplicate IDE makes the last match win.
    If Not (Me._listaSerie Is Nothing OrElse Me._listaSerie.Count <= 0) Then
      Me.ComboBox_1.Items.Clear()
    Dim itemInd As Integer = 0
      Me.ComboBox_2.Items.Clear()
    Dim itemDep As Integer = 0

    Dim Index As Integer = 0
      For Each objSerieD As clsSerieDatosTempo In Me._listaSerie
        Me.ComboBox_1.Items.Add(New vTipoDuploObjeto(objSerieD, objSerieD.Nombre))
        Me.ComboBox_2.Items.Add(New vTipoDuploObjeto(objSerieD, objSerieD.Nombre))
        If objSerieD.IDE = Me.nImpulso Then itemInd = Index
        If objSerieD.IDE = Me.nRespues Then itemDep = Index
        Index += 1
      Next

      ' SelectedIndex starts at -1, so this assignment fires the selection handler, which loads
      ' the series, its dates and, for the dependent combo, the initial value.
      If Me.ComboBox_1.Items.Count > 0 Then Me.ComboBox_1.SelectedIndex = itemInd
      If Me.ComboBox_2.Items.Count > 0 Then Me.ComboBox_2.SelectedIndex = itemDep
    End If
    ' By now nValIn holds the dependent series' first non-null value if a series was selected,
    ' otherwise the constructor value.
    Me.txtDatos_3.Text = Me.nValIn.ToString
    Me.DaButi()
  End Sub
  Private Sub NumericUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_1.ValueChanged, NumericUpDown_2.ValueChanged, NumericUpDown_3.ValueChanged
    Me.DaButi()
  End Sub
  Private Sub txtDatos_3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_3.KeyPress
    ' Keystrokes are filtered by limitaTeclas under the NumerosConComaNegativos restriction.
    e = limitaTeclas(sender, e, RestriccionTeclas.NumerosConComaNegativos, "")
  End Sub
  Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus
  Dim obCtrl As System.Windows.Forms.TextBox = sender
  ' The value is parsed, clamped and written back; typing 2500000 becomes 1000000. nValIn is not
  ' updated here, so DaButi still checks the previous value until Accept re-reads the text.
  Dim sigPrimerReal As Single = ToNumber(obCtrl.Text)
    sigPrimerReal = fMax(Me.nTopeMin, fMin(sigPrimerReal, Me.nTopeMax))
    obCtrl.Text = sigPrimerReal
    Me.DaButi()
  End Sub
End Class
