' Shows a dialog for choosing a set of checked series, one series picked from a combo box, and a
' start and end date within the project's date bounds. The constructor stores the project, the
' initially checked series and the IDE of the series to preselect. Load fills both pickers and
' both lists. DaButi runs after every change of dates or checks and enables the accept button.
' BAceptar_Click validates the choice, sets DialogResult and hides the form. The caller then reads
' the dates, the combo series, the checked series and the Observaciones text through the read-only
' properties.
Imports funGeneGrafica.funGrafica
Imports funGene
Imports funGeneGrafica
Imports funGDI
Imports System.Math
Imports funGene.funExtensiones
Imports funGene.funMates
Imports System.Globalization
Imports funSuiteCH.FuncionesCH

Public Class frmRegMult
	Inherits braraZo.ctlFormRelleno
  Private bMeMeto As Boolean
  ''' <summary>
  ''' Set just before DialogResult is assigned, so FormClosing knows a button has already handled
  ''' the close.
  ''' </summary>
  Private bCerrarForm As Boolean = False

  Private _miProyecto As clsProyectoTrasero
  ''' <summary>
  ''' Taken from the project once, in the constructor; the list box and the combo are both filled
  ''' from it in the same order.
  ''' </summary>
  Private _listaSerie As ArrayList
  ''' <summary>
  ''' Series that start checked; Load matches them by reference (Is), not by IDE.
  ''' </summary>
  Private _misSeriesI As ArrayList
  Private _miSerieDep As clsSerieDatosTempo
  ''' <summary>
  ''' IDE of the series to preselect in the combo; if none matches, index 0 is selected.
  ''' </summary>
  Private nVar2 As Integer
  ''' <summary>
  ''' Default only; Load replaces it with the library language before the texts are set.
  ''' </summary>
  Private sIdioma As String = "es-ES"

  Private Sub Establecer_Idioma()
    Try
      'CAMBIO EL IDIOMA DE LOS ELEMENTOS
      BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
      BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
      btnSel_1.Text = APLI_GENE_ITEM_SELEC_TODO
      btnSel_0.Text = APLI_GENE_ITEM_SELEC_NADA

      lblFecha_1.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_DESDE)
      lblFecha_2.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_HASTA)

      Dim myResourceManager = New Resources.ResourceManager(GetType(frmRegMult))
      ' The culture is set on the UI thread before the GetString calls, so the resources resolve
      ' in that language; it stays set for the whole thread.
      System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)

      Me.Text = myResourceManager.GetString("titulo")
      GroupBox1.Text = myResourceManager.GetString("periodo")
      Label1.Text = myResourceManager.GetString("label1")
      Label2.Text = myResourceManager.GetString("label2")

    Catch ex As Exception
      ' Any failure here, including an invalid culture name, is passed to idiomaError instead of
      ' being raised.
      idiomaError(sIdioma)
    End Try
  End Sub

  Public ReadOnly Property FechaIni As DateTime
    Get
      Return DateTimePicker_1.Value
    End Get
  End Property

  Public ReadOnly Property FechaFin As DateTime
    Get
      Return DateTimePicker_2.Value
    End Get
  End Property

  Public ReadOnly Property SerieDepen As clsSerieDatosTempo
    Get
      Return _miSerieDep
    End Get
  End Property

  ''' <summary>
  ''' Returns the underlying series objects of the checked rows, in list order.
  ''' </summary>
  Public ReadOnly Property LaLista() As ArrayList
    Get
      Dim elDato As vTipoDuploObjeto
      Dim miArray As New ArrayList
      For Each numero As Integer In ListBox1.CheckedIndices
        elDato = ListBox1.Items.Item(numero)
        miArray.Add(elDato.oDato)
      Next
      Return miArray
    End Get
  End Property

  Public ReadOnly Property Observaciones() As String
    Get
      Dim elDato As vTipoDuploObjeto
      Dim miSerie As clsSerieDatosTempo
      Dim n As Integer
      Dim sOb As String = ""
      ' With combo series Y and checked A and B the text is "<Label2>: Y.", a line break, then
      ' "<Label1>: A, B." The trailing ", " is cut before the final period.
      sOb = sOb & Label2.Text & ": " & _miSerieDep.Nombre & "." & vbCrLf
      sOb = sOb & Label1.Text & ": "

      For Each n In ListBox1.CheckedIndices
        elDato = ListBox1.Items.Item(n)
        miSerie = elDato.oDato
        sOb = sOb & miSerie.Nombre & ", "
      Next
      n = sOb.Length
      ' With nothing checked this cuts the ": " after Label1 instead. DaButi keeps the accept
      ' button disabled in that case.
      sOb = sOb.Substring(0, n - 2)
      sOb = sOb & "."

      Return sOb.Trim
    End Get
  End Property

  Public Sub New(ByVal eseProyecto As clsProyectoTrasero, _
                 ByVal laSerieD As Integer, _
                 ByVal lasSeriesI As ArrayList)

    ' Llamada necesaria para el diseñador.
    InitializeComponent()

    ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    _miProyecto = eseProyecto
    _listaSerie = _miProyecto.EnumeraSeries
    _misSeriesI = lasSeriesI
    nVar2 = laSerieD

  End Sub

  ''' <summary>
  ''' Returns True only when at least one series is checked, the start is strictly before the end,
  ''' and the project has series. The button state always mirrors the result.
  ''' </summary>
  Public Function DaButi() As Boolean
    Dim bS As Boolean

    bS = True
    bS = (ListBox1.CheckedIndices.Count > 0)

    If DateTimePicker_1.Value >= DateTimePicker_2.Value Then
      bS = False
    End If

    If Not _listaSerie Is Nothing AndAlso _listaSerie.Count > 0 Then
    Else
      bS = False
    End If

    BAceptar_1.Enabled = bS

    DaButi = bS
  End Function

  Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles BAceptar_0.Click, BAceptar_1.Click

    Dim nIdx As Integer
    Dim elDato As vTipoDuploObjeto
    Dim buena As Boolean
    Dim bS = sender
    Dim fIni, fFin As Date

    ' Index 1 is the accept path; any other index cancels.
    nIdx = getIndex(bS.name)
    buena = True
    fIni = DateTimePicker_1.Value
    fFin = DateTimePicker_2.Value

    If nIdx = 1 Then
      buena = DaButi()

      If fIni >= fFin Then
        MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
        buena = False
      End If

      ' The start is rounded with True and the end with False, using the project's temporal
      ' treatment, before coverage is checked.
      fIni = redondeaFecha(fIni, _miProyecto.TratamientoTemporal, True)
      fFin = redondeaFecha(fFin, _miProyecto.TratamientoTemporal, False)

      ' The combo series must cover the whole rounded range.
      If buena AndAlso (fIni < _miSerieDep.FechaInicio OrElse _miSerieDep.FechaFinal < fFin) Then
        MsgBox(APLI_TRASERO_AVISO15 & "." & vbCrLf & APLI_TRASERO_AVISO66 & ".", MsgBoxStyle.Exclamation)
        buena = False
      End If

      If buena Then
        Dim miSerie As clsSerieDatosTempo
        Dim n As Integer
        ' Every checked series must also cover the range; the first that fails is named in the
        ' message and the loop stops.
        For Each n In ListBox1.CheckedIndices
          elDato = ListBox1.Items.Item(n)
          miSerie = elDato.oDato
          If (fIni < miSerie.FechaInicio) Or (miSerie.FechaFinal < fFin) Then
            MsgBox(APLI_TRASERO_AVISO27_1 & " " & miSerie.Nombre & " " & _
                   APLI_TRASERO_AVISO67_2 & "." & vbCrLf & APLI_TRASERO_AVISO66 & ".", _
                   MsgBoxStyle.Exclamation)
            buena = False
            Exit For
          End If
        Next
      End If

      If buena Then
        ' Set before DialogResult so FormClosing does not run the cancel path again.
        bCerrarForm = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
      Else
        ' The form stays open so the user can correct the choice.
        Exit Sub
      End If
    Else
      bCerrarForm = True
      Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End If


    ' Hidden, not disposed, so the caller can still read the properties.
    Me.Hide()
  End Sub

  Private Sub btnSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
              Handles btnSel_0.Click, btnSel_1.Click
    Dim nIdx As Integer
    Dim val As CheckState
    Dim bS As Button = sender

    nIdx = getIndex(bS.Name)
    ' Index 1 checks every row; any other index unchecks every row.
    If nIdx = 1 Then
      val = CheckState.Checked
    Else
      val = CheckState.Unchecked
    End If
    For n = 0 To ListBox1.Items.Count - 1
      ListBox1.SetItemCheckState(n, val)
    Next
    DaButi()
  End Sub

  Private Sub ComboBox_2_SelectedIndexChanged(ByVal sender As System.Object, _
                         ByVal e As System.EventArgs) Handles ComboBox_2.SelectedIndexChanged

    Dim c = ComboBox_2.SelectedItem
    Dim elDato As vTipoDuploObjeto = c

    ' Stores what clonaClase returns for the selected series; SerieDepen exposes this object.
    _miSerieDep = elDato.oDato.clonaClase()
    ' Pickers reject values outside MinDate..MaxDate, so the series start is clamped. For example,
    ' a series starting before the project start gives MinDate.
    DateTimePicker_1.Value = fMax(Of DateTime)(DateTimePicker_1.MinDate, fMin(Of DateTime)(_miSerieDep.FechaInicio, DateTimePicker_1.MaxDate))
    DateTimePicker_2.Value = fMax(Of DateTime)(DateTimePicker_2.MinDate, fMin((_miSerieDep.FechaFinal), DateTimePicker_2.MaxDate))
  End Sub

  Private Sub DateTimePicker_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
              Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus

    Dim elCuadro = sender
    Dim nC As Integer
    Dim dFecha As Date

    nC = getIndex(elCuadro.Name)
    dFecha = elCuadro.Value
    ' Picker 1 is rounded as a start and picker 2 as an end, so typed dates snap to the project's
    ' time step.
    elCuadro.Value = redondeaFecha(dFecha, _miProyecto.TratamientoTemporal, nC = 1)
    DaButi()
  End Sub

  Private Sub DateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
              Handles DateTimePicker_1.ValueChanged, DateTimePicker_2.ValueChanged
    DaButi()
  End Sub

  Private Sub frmRegMult_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' A close without a button, such as the window's close box, runs the cancel branch, which sets
    ' Cancel and hides the form.
    If Not bCerrarForm Then BAceptar_Click(BAceptar_0, New System.EventArgs())
  End Sub

  Private Sub frmRegMult_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
    Establecer_Idioma()

    ' Integer division centres the form on the primary screen; the zero size is ignored because
    ' only Location is specified.
    Dim x As Integer = (Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2
    Dim y As Integer = (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2
    Me.SetBounds(x, y, 0, 0, BoundsSpecified.Location)

    DateTimePicker_1.Format = DateTimePickerFormat.Custom
    DateTimePicker_1.CustomFormat = formatoFecha((_miProyecto.TratamientoTemporal))
    ' MinDate and MaxDate are set before Value, because a Value outside the range throws.
    DateTimePicker_1.MinDate = _miProyecto.FechaInicio
    DateTimePicker_1.MaxDate = _miProyecto.FechaFinal

    DateTimePicker_2.Format = DateTimePickerFormat.Custom
    DateTimePicker_2.CustomFormat = formatoFecha((_miProyecto.TratamientoTemporal))
    DateTimePicker_2.MinDate = _miProyecto.FechaInicio
    DateTimePicker_2.MaxDate = _miProyecto.FechaFinal

    DateTimePicker_1.Value = _miProyecto.FechaInicio
    DateTimePicker_2.Value = _miProyecto.FechaFinal

    Dim buena As Boolean = False
    Dim nPos As Integer

    If Not _listaSerie Is Nothing AndAlso _listaSerie.Count > 0 Then
      Dim laSerie As clsSerieDatosTempo
      Dim lasI As clsSerieDatosTempo
      ListBox1.Items.Clear()
      ComboBox_2.Items.Clear()
      nPos = 0
      Dim cont As Integer = 0

      ' Each series goes into both controls at the same position, so cont indexes the list and the
      ' combo alike.
      For Each laSerie In _listaSerie
        buena = False
        For Each lasI In _misSeriesI
          If laSerie Is lasI Then
            buena = True
            Exit For
          End If
        Next

        ListBox1.Items.Add(New vTipoDuploObjeto(laSerie, laSerie.Nombre), buena)

        ' If several series share the IDE, the last match wins.
        If laSerie.IDE = nVar2 Then
          nPos = cont
        End If

        ComboBox_2.Items.Add(New vTipoDuploObjeto(laSerie, laSerie.Nombre))
        cont += 1
      Next
      ' Items were just cleared, so this assignment fires ComboBox_2_SelectedIndexChanged. That
      ' sets _miSerieDep and moves both pickers to that series' range, replacing the project range
      ' set above. With no series, _miSerieDep stays Nothing.
      ComboBox_2.SelectedIndex = nPos
    End If
    DaButi()
  End Sub

  ''' <summary>
  ''' Selection changes also re-evaluate the button, alongside the deferred check in ItemCheck.
  ''' </summary>
  Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
    DaButi()
  End Sub

  Private Sub ListBox1_ItemCheck(ByVal sender As System.Object, _
                            ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListBox1.ItemCheck
    ' CheckedIndices is updated only after ItemCheck returns, so the check is deferred.
    Me.BeginInvoke(New MethodInvoker(AddressOf DaButi))
  End Sub

End Class
