Option Strict Off
Option Explicit On

Imports funGene

Imports funSuiteCH
Imports funSuiteCH.funSeries

'''****************************************************************************************
'''<summary>
'''Formulario para calcular o no el ETR, LLU, RU, INF y ESC
'''
'''Casos de uso posibles:
''' a) nOpc = 30 --> Se calcula INF, RU, LLU y ETR.
''' b) nOpc = 31 --> Se calcula INF, RU y ETR. Antes se calculó LLU.
'''</summary>
'''****************************************************************************************
Public Class frmTransfer
    Inherits braraZo.ctlFormRelleno
    '
    Private bMeMeto As Boolean = False
    ''' <summary>
    ''' Set to True by BAceptar_Click just before Hide, so FormClosing can tell that a button
    ''' already decided the DialogResult and does not run the Cancel path a second time.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Follows chkMostrar: while True, btnRun_0 can be enabled and DaButi also demands LLU and INF
    ''' series from a successful run before allowing Accept.
    ''' </summary>
    Private bConCalculos As Boolean = False
    ''' <summary>
    ''' Cleared at the start of every run and on every toggle of chkMostrar, and set to True only
    ''' after calculaINF_ESC has succeeded, so a changed setting forces a new run.
    ''' </summary>
    Private bCalculosOK As Boolean = False
    '
    Private nOpc As Byte = 30
    ''' <summary>
    ''' Project whose series list, temporal treatment, interval and date bounds drive the combos,
    ''' the date pickers and the date rounding.
    ''' </summary>
    Private _miProyecto As clsProyectoTrasero
    '
    Private _listaSerie As ArrayList
    ''' <summary>
    ''' Each of these holds what clonaClase returned for the item chosen in its combo, not the list
    ''' entry itself; ComboBox_1 feeds _miSerieInd and ComboBox_2 feeds _miSerieDep.
    ''' </summary>
    Private _miSerieInd As clsSerieDatosTempo
    Private _miSerieDep As clsSerieDatosTempo
    ''' <summary>
    ''' Rainfall (ComboBox_3) and evapotranspiration (ComboBox_4) inputs; only btnRun_0_Click reads
    ''' them, so they matter only while the calculation panel is used.
    ''' </summary>
    Private _miSerieP As clsSerieDatosTempo
    Private _miSerieETP As clsSerieDatosTempo
    ''' <summary>
    ''' Filled by calculaETR_LLU together with LLU and RU; it is rebuilt on every run that passes
    ''' the input checks.
    ''' </summary>
    Private _miSerieETR As clsSerieDatosTempo
    ''' <summary>
    ''' Start as Nothing, which DaButi treats as "no calculation yet" while the calculation panel is
    ''' open.
    ''' </summary>
    Private _miSerieLLU As clsSerieDatosTempo = Nothing
    Private _miSerieRU As clsSerieDatosTempo = Nothing
    ''' <summary>
    ''' Built by btnRun_0_Click from the LLU series and then added to ComboBox_1 as a selectable
    ''' input series.
    ''' </summary>
    Private _miSerieINF As clsSerieDatosTempo = Nothing
    ''' <summary>
    ''' Filled by calculaINF_ESC in the same call that fills INF.
    ''' </summary>
    Private _miSerieESC As clsSerieDatosTempo
    ''' <summary>
    ''' Read only when the second data type (optTipoDat_2) is checked; Accept then checks its bad
    ''' data and date coverage.
    ''' </summary>
    Private _miSerieBom As clsSerieDatosTempo = Nothing
    '
    Private aValores(10) As Single
    ''' <summary>
    ''' Copied from NumericUpDown_1 only on a successful Accept; before that it keeps its default of
    ''' zero.
    ''' </summary>
    Private nFrac As Integer
    ''' <summary>
    ''' Copied from NumericUpDown_2 on Accept; that control's bounds come from aValores(4) and
    ''' aValores(5).
    ''' </summary>
    Private nPara As Integer
    ''' <summary>
    ''' Kept in step with txtDatos_2 by its LostFocus handler and by cmdTabla_3, and read again from
    ''' the text on Accept.
    ''' </summary>
    Private nSuperRec As Single
    Private nSuperAcu As Single
    ''' <summary>
    ''' Must stay in [1E-7, 5]; txtDatos_1_LostFocus clamps to that range and DaButi refuses Accept
    ''' outside it.
    ''' </summary>
    Private nAgota As Single
    Private nValIn As Single
    ''' <summary>
    ''' Bounds for the minimum and maximum fields txtDatos_9 and txtDatos_10. The constructor sets
    ''' them, and when nOpc is 30 optTipoDat_CheckedChanged replaces them on each data-type change.
    ''' </summary>
    Private nValMax As Single
    Private nValMin As Single
    ''' <summary>
    ''' Bounds of plus and minus one million used to clamp the initial value nValIn in txtDatos_3,
    ''' in ComboBox_2 and in DaButi.
    ''' </summary>
    Private nTopeMax As Single
    Private nTopeMin As Single
    ''' <summary>
    ''' Parameter values listed in ListBox1 when nOpc is 31; they are only read here.
    ''' </summary>
    Private LANDA() As Single
    ''' <summary>
    ''' Text of txtDatos_7 and txtDatos_8 captured on GotFocus. LostFocus recomputes only when the
    ''' text changed, so tabbing through the rounded threshold display does not replace the
    ''' unrounded aValores(10) with its rounded value.
    ''' </summary>
    Private sValor7 As String
    Private sValor8 As String
    Private sRotu1 As String
    Private sRotu2 As String
    Private sTitulo As String
    ''' <summary>
    ''' Default caption for the calculation toggle; Establecer_Idioma replaces it with the
    ''' "calculos" resource.
    ''' </summary>
    Private sCalcu As String = "Cálculo infiltración"
    ''' <summary>
    ''' Assigned through ConexionBD; when it has a connection, cmdTabla_3 is enabled to pick an area
    ''' from the ACU table.
    ''' </summary>
    Private miConexionBD As clsConexBD = Nothing
    '
    Private elToolTip As ToolTip
    '
    Private sIdioma As String = "es-ES"

#Region "Establecer_Idioma"
    '''****************************************************************************************
    '''<summary>
    ''' Poner el formulario en el idioma  establecido.
    '''</summary>
    '''****************************************************************************************
    Private Sub Establecer_Idioma()

        ' Any exception from here on, for example from the culture name or a resource lookup, goes
        ' to idiomaError; controls set before the failure keep their new texts.
        Try

            ' The leading "&" makes the next character the button's keyboard access key in Windows
            ' Forms.
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            '
            lblFecha_1.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
            lblFecha_2.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst
            '
            ' Cargando ...
            Dim resources As New System.Resources.ResourceManager(GetType(frmTransfer))
            ' The UI culture is set before the GetString calls so the resource strings come in
            ' that language. It stays set on this thread afterwards.
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)
            '
            GroupBox1.Text = resources.GetString("periodo")
            ' The title label depends on nOpc: label12 for 30, label11 for 31.
            If nOpc = 30 Then
                Me.Text = APLI_TRASERO_HERRA_61 & " (" & resources.GetString("label12").ToLower & ")"
            Else
                Me.Text = APLI_TRASERO_HERRA_61 & " (" & resources.GetString("label11").ToLower & ")"
            End If
            ' Kept for the warning messages that Accept shows when a series check fails.
            sTitulo = resources.GetString("label13")
            Label3.Text = resources.GetString("label14")
            '
            sCalcu = resources.GetString("calculos")
            ' The " >>" suffix marks the collapsed state; chkMostrar_CheckedChanged swaps it for a
            ' "<< " prefix when the panel opens.
            chkMostrar.Text = sCalcu & " >>"
            Label1.Text = resources.GetString("label1a")
            Label12.Text = resources.GetString("label1b")
            Label2.Text = resources.GetString("label2")
            Label5.Text = resources.GetString("label3")
            lblRotulo_1.Text = resources.GetString("label6")
            ' optTipoDat_CheckedChanged overwrites this unit label when a data type is checked.
            lblUnis_1.Text = "1/" & APLI_TRASERO_UNIS_DIAS
            lblRotulo_2.Text = APLI_TRASERO_HERRA_65
            lblRotulo_3.Text = resources.GetString("label7")
            Label4.Text = resources.GetString("label5")
            Label6.Text = resources.GetString("serieT")
            Label8.Text = resources.GetString("serieI")
            Label9.Text = resources.GetString("serieP")
            Label10.Text = resources.GetString("limiteSup")
            Label11.Text = resources.GetString("limiteInf")
            lblRotulo_4.Text = resources.GetString("numero")
            lblRotulo_5.Text = resources.GetString("umbral")
            GroupBox4.Text = resources.GetString("grupo4")
            Label15.Text = resources.GetString("label15")
            Label16.Text = resources.GetString("label16")
            lblRotulo_11.Text = resources.GetString("label17")
            Label25.Text = resources.GetString("label25")
            optTipoDat_1.Text = resources.GetString("opt1")
            optTipoDat_2.Text = resources.GetString("opt2")
            ' sRotu1 and sRotu2 are the two captions for lblRotulo_1, one per data type, and
            ' Observaciones also writes them.
            sRotu1 = resources.GetString("label6")
            sRotu2 = resources.GetString("rotu2")
            '
        Catch ex As Exception
            '
            idiomaError(sIdioma)
            '
        End Try
        '
    End Sub
#End Region

    ''' <summary>
    ''' Constructor value, then updated by txtDatos_1_LostFocus and finally re-read from txtDatos_1
    ''' on a successful Accept.
    ''' </summary>
    Public ReadOnly Property Agota() As Single
        Get
            Agota = nAgota
        End Get
    End Property
    ''' <summary>
    ''' Read live from the radio button, so it reflects the dialog's current state, not a value
    ''' saved on Accept.
    ''' </summary>
    Public ReadOnly Property ConBombeo() As Boolean
        Get
            ConBombeo = optTipoDat_2.Checked
        End Get
    End Property
    Public ReadOnly Property ConCalculos() As Boolean
        Get
            ' True only while the calculation panel is open and its last run succeeded.
            ConCalculos = bConCalculos And bCalculosOK
        End Get
    End Property
    ''' <summary>
    ''' Returns the picker value as the user or LostFocus left it; the rounding done inside Accept
    ''' and the run affects only local copies.
    ''' </summary>
    Public ReadOnly Property FechaIni() As Date
        Get
            FechaIni = DateTimePicker_1.Value
        End Get
    End Property
    Public ReadOnly Property FechaFin() As Date
        Get
            FechaFin = DateTimePicker_2.Value
        End Get
    End Property
    ''' <summary>
    ''' Zero until Accept succeeds, because nFrac is written only there.
    ''' </summary>
    Public ReadOnly Property Fraccion() As Integer
        Get
            Fraccion = nFrac
        End Get
    End Property
    Public ReadOnly Property NumParametros() As Integer
        Get
            NumParametros = nPara
        End Get
    End Property
    ''' <summary>
    ''' Nothing until ComboBox_0 has had a selection, which happens in Load only when an extraction
    ''' series exists.
    ''' </summary>
    Public ReadOnly Property SerieBombeo() As clsSerieDatosTempo
        Get
            SerieBombeo = _miSerieBom
        End Get
    End Property
    Public ReadOnly Property SerieP() As clsSerieDatosTempo
        Get
            ' Returns the input series chosen in ComboBox_1, not the rainfall series _miSerieP.
            SerieP = _miSerieInd
        End Get
    End Property
    Public ReadOnly Property SerieT() As clsSerieDatosTempo
        Get
            ' Returns the dependent series chosen in ComboBox_2.
            SerieT = _miSerieDep
        End Get
    End Property
    ''' <summary>
    ''' Nothing before the first run; each run that passes the input checks replaces it with a new
    ''' series before calculaETR_LLU is called.
    ''' </summary>
    Public ReadOnly Property SerieLLU() As clsSerieDatosTempo
        Get
            SerieLLU = _miSerieLLU
        End Get
    End Property
    Public ReadOnly Property SerieRU() As clsSerieDatosTempo
        Get
            SerieRU = _miSerieRU
        End Get
    End Property
    ''' <summary>
    ''' Nothing until the INF step of a run has been reached.
    ''' </summary>
    Public ReadOnly Property SerieINF() As clsSerieDatosTempo
        Get
            SerieINF = _miSerieINF
        End Get
    End Property
    ''' <summary>
    ''' Aquifer area from txtDatos_11, kept by its LostFocus handler and re-read on Accept.
    ''' </summary>
    Public ReadOnly Property SuperficieAcuifero() As Single
        Get
            SuperficieAcuifero = nSuperAcu
        End Get
    End Property
    ''' <summary>
    ''' Recharge area from txtDatos_2, cmdTabla_3 or the constructor, re-read on Accept.
    ''' </summary>
    Public ReadOnly Property SuperficieRecarga() As Single
        Get
            SuperficieRecarga = nSuperRec
        End Get
    End Property
    ''' <summary>
    ''' Comes from the constructor, from the first non-null value of the dependent series, or from
    ''' txtDatos_3.
    ''' </summary>
    Public ReadOnly Property ValorIni() As Single
        Get
            ValorIni = nValIn
        End Get
    End Property
    Public ReadOnly Property Rango_ValorMax() As Single
        Get
            Dim nVal As Single = ToNumber(txtDatos_10.Text)
            ' Returns the typed maximum clamped to [nValMin, nValMax]. Example: with [1E-7, 5],
            ' typing 7 gives 5.
            Rango_ValorMax = fMax(nValMin, fMin(nVal, nValMax))
        End Get
    End Property
    ''' <summary>
    ''' Clamps the typed minimum to [nValMin, nValMax] in the same way as Rango_ValorMax; an
    ''' out-of-range entry is pulled to the nearer bound.
    ''' </summary>
    Public ReadOnly Property Rango_ValorMin() As Single
        Get
            Dim nVal As Single = ToNumber(txtDatos_9.Text)
            Rango_ValorMin = fMax(nValMin, fMin(nVal, nValMax))
        End Get
    End Property

#Region "Conexion BD"
    ''' <summary>
    ''' Setting the connection re-runs DaButi, so cmdTabla_3 is enabled or disabled at once.
    ''' </summary>
    Public Property ConexionBD() As clsConexBD
        Get
            ConexionBD = miConexionBD
        End Get
        Set(ByVal value As clsConexBD)
            miConexionBD = value
            ' Refreshes the buttons so cmdTabla_3 follows the state of the new connection.
            DaButi()
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Builds a line-per-item summary from the current labels and values; the data-type label and
    ''' range come from whichever option is checked.
    ''' </summary>
    Public ReadOnly Property Observaciones() As String
        Get
            '
            Observaciones = ""
            ' Reads names from _miSerieInd, _miSerieDep and, with the second data type,
            ' _miSerieBom, so those series must already be selected.
            Observaciones &= Label1.Text & ": " & _miSerieInd.Nombre & "." & vbCrLf
            Observaciones &= Label2.Text & ": " & _miSerieDep.Nombre & "." & vbCrLf
            If optTipoDat_2.Checked Then Observaciones &= Label16.Text & ": " & _miSerieBom.Nombre & "." & vbCrLf
            ' The parameter count and initial value come from the committed fields, so the summary
            ' shows values from the last successful Accept or earlier.
            Observaciones &= Label3.Text & ": " & nPara.ToString & "." & vbCrLf
            Observaciones &= lblRotulo_3.Text & ": " & nValIn.ToString & "." & vbCrLf
            If optTipoDat_1.Checked Then
                Observaciones &= sRotu1
            Else
                Observaciones &= sRotu2
            End If
            ' When nOpc is 30 the text shows the min-max range; when it is 31 it shows the single
            ' value from txtDatos_1.
            If nOpc = 30 Then
                ' Writes the typed texts as they are, without the clamping of Rango_ValorMin and
                ' Rango_ValorMax.
                Observaciones &= ": [ " & txtDatos_9.Text & " - " & txtDatos_10.Text & " ]"
            Else
                Observaciones &= ": " & txtDatos_1.Text
            End If
            Observaciones &= " " & lblUnis_1.Text & "." & vbCrLf
            ' The aquifer area is added only for the second data type, mirroring the extraction
            ' series line above.
            Observaciones &= lblRotulo_2.Text & ": " & nSuperRec.ToString
            If optTipoDat_2.Checked Then
                Observaciones &= vbCrLf
                Observaciones &= lblRotulo_11.Text & ": " & nSuperAcu.ToString
            End If
            '
            Observaciones = Observaciones.Trim
            '
        End Get
    End Property
    '
    ''' <summary>
    ''' Constructor base del formulario.
    ''' </summary>
    ''' <param name="Opcion">Byte:::Tiene dos valores: 30 ó 31. Se utiliza para controlar si se calcula o no infiltración, escorrentía y ETR, o no.</param>
    ''' <param name="eseProyecto">Proyecto_Trasero::: Proyecto base donde se trabaja. </param>
    ''' <param name="Valores">Single(): Lista con los valores base necesarios para otros cálculos.</param>
    ''' <param name="ListaParam">Single():::Lista con los valores de los parámetros del trasero.</param>
    ''' <param name="SuperficieRec"> Single: Parámetro 65. Valor inicial por defecto que se muestra para determinadas herramientas.</param>
    ''' <param name="SuperficieAcu">Single: Superficie del acuífero usada para la conversión de la serie de bombeo en nivel.</param>
    ''' <param name="ValorIni">Single:::Parámetro a trabajar (VL, PORO, ALFA, STOR); valor inicial el parámetro.</param>
    ''' <param name="Agotamiento">Single:::Parámetro a trabajar (PROF); valor inicial del agotamiento lineal.</param>
    Public Sub New(ByVal Opcion As Byte, ByVal eseProyecto As clsProyectoTrasero, _
                    ByVal Valores() As Single, ByVal ListaParam() As Single, _
                    ByVal SuperficieRec As Single, ByVal SuperficieAcu As Single, _
                    ByVal ValorIni As Single, ByVal Agotamiento As Single, _
                    ByVal ValorMax As Single, ByVal ValorMin As Single)
        '
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        '
        nOpc = Opcion
        ' EnumeraSeries is called on the next line, so the project passed in must not be Nothing.
        _miProyecto = eseProyecto
        ' List read once here; Load fills every combo from it, and DaButi blocks Accept when it is
        ' Nothing or empty.
        _listaSerie = _miProyecto.EnumeraSeries
        ' The caller's array is kept by reference, so writes to aValores(7) to aValores(10) are
        ' visible to the caller. Indexes 1 to 10 are read, so it must have at least 11 elements.
        aValores = Valores
        ' Kept by reference like aValores; this form only reads it, to fill ListBox1.
        LANDA = ListaParam
        nSuperRec = SuperficieRec
        nSuperAcu = SuperficieAcu
        nAgota = Agotamiento
        nValIn = ValorIni
        ' For nOpc 31 these bounds stay as given; for nOpc 30 Load's option check replaces them
        ' with the data-type range.
        nValMin = ValorMin
        nValMax = ValorMax
        '
        nTopeMin = -1000000
        nTopeMax = 1000000
        '
    End Sub
#Region "AhiVaEsaSerieEvent"
    ''' <summary>
    ''' Para informar de una serie que debo ir grabando en el proyecto
    ''' </summary>
    ''' <param name="esaSerie"></param>
    ''' <remarks></remarks>
    Public Event AhiVaEsaSerie(ByVal esaSerie As clsSerieDatosTempo)
#End Region
#Region "DaButi"
    ''' <summary>
    ''' Recomputes which buttons are enabled from the current fields and returns whether Accept is
    ''' allowed. Every handler that changes a value calls it at the end.
    ''' </summary>
    Public Function DaButi() As Boolean
        '
        DaButi = True
        '
        If (Not InterCerrado(0.000001, nSuperRec, 1000000)) OrElse _
            (Not InterCerrado(0.0000001, nAgota, 5)) OrElse _
            (Not InterCerrado(nTopeMin, nValIn, nTopeMax)) Then DaButi = False
        '
        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then DaButi = False
        ' DaButi starts as True and each failed rule only clears it, so no later rule can enable
        ' Accept again. Whatever the result, the run button and cmdTabla_3 are set from their own
        ' conditions and BAceptar_1 takes the final value.
        If _listaSerie Is Nothing Then
            DaButi = False
        ElseIf _listaSerie.Count <= 0 Then
            ' A list with zero series blocks Accept in the same way as a missing list.
            DaButi = False
        End If
        '
        If DaButi And optTipoDat_2.Checked Then
            ' With extraction data, Accept also needs an aquifer area in [1E-6, 1E6] and a
            ' selected item in ComboBox_0. This block runs only when the earlier rules have
            ' passed.
            If (Not InterCerrado(0.000001, nSuperAcu, 1000000)) OrElse _
                (ComboBox_0.Items.Count <= 0) OrElse _
                (ComboBox_0.SelectedIndex < 0) Then DaButi = False
        End If
        '
        If bConCalculos And (Not bCalculosOK Or _miSerieLLU Is Nothing Or _miSerieINF Is Nothing) Then DaButi = False
        '
        btnRun_0.Enabled = bConCalculos AndAlso _
                            (ComboBox_3.Items.Count > 0 And ComboBox_3.SelectedIndex >= 0) AndAlso _
                            (ComboBox_4.Items.Count > 0 And ComboBox_4.SelectedIndex >= 0)
        '
        cmdTabla_3.Enabled = miConexionBD IsNot Nothing AndAlso miConexionBD.HayConexion
        '
        BAceptar_1.Enabled = DaButi
        '
    End Function
#End Region

#Region "BAceptar_Click"
    ''' <summary>
    ''' Handles both buttons, and FormClosing calls it with BAceptar_0 to cancel. Accept runs every
    ''' check in order and commits the fields only when all pass.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        '
        Dim bPasa As Boolean
        ' The sender must be a Button; FormClosing passes BAceptar_0 itself, so the cast holds
        ' there too.
        Dim eButton As Button = CType(sender, System.Windows.Forms.Button)
        Dim nBoton As Integer
        Dim nFechaIni As Date
        Dim nFechaFin As Date
        Dim i As Integer
        '
        nBoton = getIndex(eButton.Name)
        '
        bPasa = True
        ' Working copies of the dates; they are rounded below without writing back to the pickers.
        nFechaIni = DateTimePicker_1.Value
        nFechaFin = DateTimePicker_2.Value
        ' getIndex on the button name gives 1 for Accept. Any other value is treated as Cancel.
        If nBoton = 1 Then
            '
            bPasa = DaButi()
            '
            If nFechaIni >= nFechaFin Then
                ' DaButi already rejects this order silently; this check also tells the user why
                ' Accept did nothing.
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                bPasa = False
            End If
            '
            nFechaIni = redondeaFecha(nFechaIni, _miProyecto.TratamientoTemporal, True)
            ' The start is rounded with True and the end with False, the same flags as
            ' DateTimePicker_LostFocus, and the checks below use these rounded dates.
            nFechaFin = redondeaFecha(nFechaFin, _miProyecto.TratamientoTemporal, False)
            '
            '
            If bPasa Then
                ' Any bad data in the input series over the rounded period stops Accept. An
                ' earlier failure skips this check, so only one message is shown.
                i = _miSerieInd.obtenerNumeroDatosMalos(nFechaIni, nFechaFin)
                If i > 0 Then
                    MsgBox(APLI_TRASERO_AVISO5_3 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)
                    bPasa = False
                End If
            End If
            '
            If bPasa Then
                ' The input series must cover the whole rounded period at both ends.
                If nFechaIni < _miSerieInd.FechaInicio Or _miSerieInd.FechaFinal < nFechaFin Then
                    MsgBox(APLI_TRASERO_AVISO13 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)
                    bPasa = False
                End If
            End If
            '
            If bPasa And nOpc = 30 Then
                ' The dependent series is checked only for nOpc 30; with 31 its combo is hidden.
                If nFechaIni < _miSerieDep.FechaInicio Or _miSerieDep.FechaFinal < nFechaFin Then
                    MsgBox(APLI_TRASERO_AVISO15 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)
                    bPasa = False
                End If
            End If
            '
            If bPasa And optTipoDat_2.Checked Then
                ' With extraction data, the extraction series gets the same bad-data and coverage
                ' checks as the input series.
                i = _miSerieBom.obtenerNumeroDatosMalos(nFechaIni, nFechaFin)
                If i > 0 Then
                    MsgBox(APLI_TRASERO_AVISO5 & ": " & _miSerieBom.Nombre & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)
                    bPasa = False
                End If
            End If
            '
            If bPasa And optTipoDat_2.Checked Then
                If nFechaIni < _miSerieBom.FechaInicio Or _miSerieBom.FechaFinal < nFechaFin Then
                    MsgBox(APLI_TRASERO_AVISO13_1 & ": " & _miSerieBom.Nombre & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)
                    bPasa = False
                End If
            End If
            '
            If bPasa Then
                ' Field values are committed only on a successful Accept. A failed check leaves
                ' them as they were and keeps the dialog open.
                nFrac = NumericUpDown_1.Value
                ' The parameter count is taken even when NumericUpDown_2 is disabled for nOpc 31,
                ' in which case it keeps the default set in Load.
                nPara = NumericUpDown_2.Value
                ' Read for both modes, although txtDatos_1 is visible only when nOpc is 31; for 30
                ' it still holds the value Load wrote.
                nAgota = ToNumber(txtDatos_1.Text)
                nSuperRec = ToNumber(txtDatos_2.Text)
                ' The aquifer area is committed even when extraction data is not selected.
                nSuperAcu = ToNumber(txtDatos_11.Text)
                nValIn = ToNumber(txtDatos_3.Text)
                '
                DialogResult = System.Windows.Forms.DialogResult.OK
                '
            Else
                ' Leaves without hiding or setting DialogResult, so the user can correct the
                ' input.
                Exit Sub
            End If
            '
        Else
            '
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            '
        End If
        '
        bCerrarForm = True
        ' The form is hidden, not closed, so the caller can still read the properties afterwards.
        Hide()
        '
    End Sub
#End Region

#Region "btnRun_0_Click"
    '
    Private Sub btnRun_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRun_0.Click
        '
        Dim bPasa As Boolean = True
        ' These dates and the rounding below are independent of Accept; the run re-reads the
        ' pickers on every click.
        Dim nFechaIni As Date = DateTimePicker_1.Value
        Dim nFechaFin As Date = DateTimePicker_2.Value
        Dim eSerie As clsSerieDatosTempo
        ' Declared through the ITratamientoTempo interface, so the settings copied below go
        ' through that interface.
        Dim eProyecto_copia As ITratamientoTempo = Nothing
        Dim sM As String
        '
        '
        bCalculosOK = False
        ' bCalculosOK is already False, so even a click with the panel closed invalidates earlier
        ' results, and the final DaButi re-evaluates.
        If bConCalculos Then
            '
            If nFechaIni >= nFechaFin Then
                ' Failing the order check skips every later step, because each step tests bPasa.
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                bPasa = False
            End If
            '
            nFechaIni = redondeaFecha(nFechaIni, _miProyecto.TratamientoTemporal, True)
            ' Rounding happens before the 365-day check, so that check uses the rounded period.
            nFechaFin = redondeaFecha(nFechaFin, _miProyecto.TratamientoTemporal, False)
            '
            If bPasa Then
                ' The calculation needs at least 365 days between the rounded start and end dates.
                If DateDiff(DateInterval.Day, nFechaIni, nFechaFin) < 365 Then
                    ' Example: from 1 January to 31 December of a non-leap year DateDiff gives 364
                    ' days, so this period is rejected.
                    MsgBox(APLI_TRASERO_AVISO4, MsgBoxStyle.Exclamation)
                    bPasa = False
                End If
            End If
            '
            If bPasa Then
                ' Rainfall must have no bad data in the period. Otherwise, if its bounds differ
                ' from the rounded dates, the restriction below runs.
                If _miSerieP.obtenerNumeroDatosMalos(nFechaIni, nFechaFin) > 0 Then
                    MsgBox(APLI_TRASERO_AVISO5_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                    bPasa = False
                ElseIf _miSerieP.FechaInicio <> nFechaIni Or _miSerieP.FechaFinal <> nFechaFin Then
                    ' The value returned by clonaClase goes to copiaRestringida with the period
                    ' and 1, and the run goes on only if _miSerieP then ends exactly at nFechaFin.
                    eSerie = _miSerieP.clonaClase
                    _miSerieP.copiaRestringida(eSerie, nFechaIni, nFechaFin, 1)
                    If _miSerieP.FechaFinal <> nFechaFin Then
                        MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                        bPasa = False
                    End If
                End If
            End If
            '
            If bPasa Then
                ' The evapotranspiration series gets the same bad-data check and restriction as
                ' rainfall.
                If _miSerieETP.obtenerNumeroDatosMalos(nFechaIni, nFechaFin) > 0 Then
                    MsgBox(APLI_TRASERO_AVISO5_4 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                    bPasa = False
                ElseIf _miSerieETP.FechaInicio <> nFechaIni Or _miSerieETP.FechaFinal <> nFechaFin Then
                    eSerie = _miSerieETP.clonaClase
                    _miSerieETP.copiaRestringida(eSerie, nFechaIni, nFechaFin, 1)
                    ' An end date that still differs after the restriction stops the run with the
                    ' coverage message.
                    If _miSerieETP.FechaFinal <> nFechaFin Then
                        MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                        bPasa = False
                    End If
                End If
            End If
            '
            If bPasa Then
                ' These slots belong to the caller's array, so the limits typed here reach the
                ' caller even if the calculation later fails.
                aValores(7) = 0 ' No se usa aquí
                aValores(8) = ToNumber(txtDatos_5.Text)    'Límite inferior
                aValores(9) = ToNumber(txtDatos_6.Text)    'Límite superior
                '
                If aValores(8) > aValores(9) Then
                    ' Only a lower limit strictly above the upper one is rejected; equal limits
                    ' pass.
                    MsgBox(APLI_TRASERO_AVISO8, MsgBoxStyle.Exclamation)
                    bPasa = False
                End If
            End If
            '
            If bPasa Then ' Hay que calcular la evapotranspiración real.
                If bPasa Then
                    ' A separate project limited to the chosen period is passed to the
                    ' calculations, so the dates of _miProyecto are never changed here.
                    eProyecto_copia = New clsProyectoTrasero(_miProyecto.EnsambladoProyecto)
                    ' The copy takes the temporal treatment, interval and date format from the
                    ' project and differs only in its start and end dates.
                    eProyecto_copia.TratamientoTemporal = _miProyecto.TratamientoTemporal
                    eProyecto_copia.Intervalo = _miProyecto.Intervalo
                    eProyecto_copia.FormatoFecha = _miProyecto.FormatoFecha
                    eProyecto_copia.FechaInicio = nFechaIni
                    eProyecto_copia.FechaFinal = nFechaFin
                    '
                    _miSerieETR = New clsSerieDatosTempo(_miSerieP.Nombre & " ETR", _
                                                            _miSerieP.FechaInicio, _miSerieP.FechaFinal, _
                                                            _miProyecto.TratamientoTemporal, _miProyecto.Intervalo)
                    ' ETR spans the dates of the rainfall series with the project's treatment and
                    ' interval; latitude comes from the evapotranspiration series and units from
                    ' rainfall.
                    _miSerieETR.TipoSerieTemporal = Tipo_Serie_Temporal.Evapotranspiración
                    _miSerieETR.Latitud = _miSerieETP.Latitud
                    _miSerieETR.HayCambios = True
                    _miSerieETR.Unidades = _miSerieP.Unidades
                    '
                    _miSerieLLU = New clsSerieDatosTempo(_miSerieP.Nombre & " LLU", _
                                                            _miSerieP.FechaInicio, _miSerieP.FechaFinal, _
                                                            _miProyecto.TratamientoTemporal, _miProyecto.Intervalo)
                    ' LLU is typed as precipitation, with the same dates, latitude and units as
                    ' ETR.
                    _miSerieLLU.TipoSerieTemporal = Tipo_Serie_Temporal.Precipitación
                    _miSerieLLU.Latitud = _miSerieETP.Latitud
                    _miSerieLLU.HayCambios = True
                    _miSerieLLU.Unidades = _miSerieP.Unidades
                    '
                    _miSerieRU = New clsSerieDatosTempo(_miSerieP.Nombre & " RU", _
                                                            _miSerieP.FechaInicio, _miSerieP.FechaFinal, _
                                                            _miProyecto.TratamientoTemporal, _miProyecto.Intervalo)
                    ' RU is also typed as precipitation and set up like LLU.
                    _miSerieRU.TipoSerieTemporal = Tipo_Serie_Temporal.Precipitación
                    _miSerieRU.Latitud = _miSerieETP.Latitud
                    _miSerieRU.HayCambios = True
                    _miSerieRU.Unidades = _miSerieP.Unidades
                    '
                    If calculaETR_LLU(_miSerieP, _miSerieETP, _
                                            eProyecto_copia, _
                                            aValores(7), _
                                            aValores(8), _
                                            aValores(9), _
                                            _miSerieETR, _
                                            _miSerieLLU, _
                                            _miSerieRU) Then
                        '
                        Dim sObserv As String
                        ' Each output series gets the same description of inputs and limits,
                        ' headed by its own tag.
                        sObserv = ""
                        '
                        sM = ""
                        ' sM lists the rainfall and evapotranspiration names and the two limits,
                        ' using the localized labels.
                        sM &= Label12.Text & ": " & _miSerieP.Nombre & ". "
                        sM &= Label6.Text & ": " & _miSerieETP.Nombre & ". "
                        sM &= Label11.Text & ": " & aValores(8).ToString & ". "
                        sM &= Label10.Text & ": " & aValores(9).ToString & ". "
                        '
                        sObserv = "ETR ->" & vbCrLf & sM
                        _miSerieETR.Observaciones = sObserv
                        sObserv = "LLU ->" & vbCrLf & sM
                        _miSerieLLU.Observaciones = sObserv
                        sObserv = "RU ->" & vbCrLf & sM
                        _miSerieRU.Observaciones = sObserv
                        '
                        RaiseEvent AhiVaEsaSerie(_miSerieLLU)
                        ' The event has just handed LLU to the form's listeners; its name is now
                        ' shown in txtCombo_1.
                        txtCombo_1.Text = _miSerieLLU.Nombre
                        '
                    Else
                        ' When calculaETR_LLU fails, the INF step is skipped and bCalculosOK stays
                        ' False, so Accept stays disabled while the panel is open.
                        bPasa = False
                    End If
                    '
                End If
            End If
            '
            If bPasa Then
                '
                If bPasa Then
                    '
                    _miSerieINF = New clsSerieDatosTempo(_miSerieP.Nombre & " INF", _
                                                            _miSerieP.FechaInicio, _
                                                            _miSerieP.FechaFinal, _
                                                            _miProyecto.TratamientoTemporal, _
                                                            _miProyecto.Intervalo)
                    ' INF is typed as runoff; unlike ETR, LLU and RU, its latitude comes from the
                    ' rainfall series.
                    _miSerieINF.TipoSerieTemporal = Tipo_Serie_Temporal.Escorrentía
                    _miSerieINF.Latitud = _miSerieP.Latitud
                    _miSerieINF.HayCambios = True
                    _miSerieINF.Unidades = _miSerieP.Unidades
                    '
                    _miSerieESC = New clsSerieDatosTempo(_miSerieP.Nombre & " ESC", _
                                                            _miSerieP.FechaInicio, _
                                                            _miSerieP.FechaFinal, _
                                                            _miProyecto.TratamientoTemporal, _
                                                            _miProyecto.Intervalo)
                    ' ESC is built the same way as INF and filled in the same calculaINF_ESC call.
                    _miSerieESC.TipoSerieTemporal = Tipo_Serie_Temporal.Escorrentía
                    _miSerieESC.Latitud = _miSerieP.Latitud
                    _miSerieESC.HayCambios = True
                    _miSerieESC.Unidades = _miSerieP.Unidades
                    '
                    If calculaINF_ESC(_miSerieLLU, eProyecto_copia, aValores(10), _miSerieINF, _miSerieESC) Then
                        '
                        '
                        Dim sObserv As String
                        ' The INF and ESC notes record the LLU series used and the threshold
                        ' aValores(10).
                        sObserv = ""
                        '
                        sM = ""
                        ' aValores(10) is the threshold last set through txtDatos_7, txtDatos_8 or
                        ' the curve-number dialog.
                        sM &= Label9.Text & ": " & _miSerieLLU.Nombre & ". "
                        sM &= lblRotulo_5.Text & ": " & aValores(10).ToString & ". "
                        '
                        sObserv = "INF ->" & vbCrLf & sM
                        _miSerieINF.Observaciones = sObserv
                        sObserv = "ESC ->" & vbCrLf & sM
                        _miSerieESC.Observaciones = sObserv
                        '
                        RaiseEvent AhiVaEsaSerie(_miSerieINF)
                        ' After INF has gone to the listeners, its name is shown in txtCombo_2.
                        txtCombo_2.Text = _miSerieINF.Nombre
                        '
                        ComboBox_1.Items.Add(New vTipoDuploObjeto(_miSerieINF, _miSerieINF.Nombre))
                        ' Selecting the new item runs ComboBox_1_SelectedIndexChanged, which
                        ' stores INF as the input series and moves both pickers to its dates.
                        ComboBox_1.SelectedIndex = ComboBox_1.Items.Count - 1
                        '
                        bCalculosOK = True
                        '
                    End If
                    '
                End If
                '
            End If
        End If
        '
        DaButi()
        '
    End Sub
#End Region

    ''' <summary>
    ''' Toggling the panel always clears bCalculosOK, so results from before the toggle cannot allow
    ''' Accept.
    ''' </summary>
    Private Sub chkMostrar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMostrar.CheckedChanged
        '
        bCalculosOK = False
        '
        If chkMostrar.Checked Then
            '
            bConCalculos = True
            ' Panel2 goes at the top and Panel1 below it. The form height is the bottom of Panel2
            ' plus 285.
            chkMostrar.Text = "<< " & sCalcu
            ' Panel2 is shown only while calculations are on.
            Panel2.Visible = bConCalculos
            Panel2.Top = 90
            ' Panel1 moves down to sit right under Panel2.
            Panel1.Top = Panel2.Top + Panel2.Height
            ' Example: with Panel2 200 pixels high, the form becomes 90 + 200 + 285 = 575 pixels
            ' high.
            Me.Height = Panel2.Top + Panel2.Height + 250 + 35
            '
        Else
            '
            bConCalculos = False
            chkMostrar.Text = sCalcu & " >>"
            ' Collapsing hides Panel2 and moves Panel1 back to the top offset of 90.
            Panel2.Visible = bConCalculos
            ' The collapsed layout puts Panel1 where Panel2 started when open.
            Panel1.Top = 90
            ' 375 is the collapsed height, the same one set in Load.
            Me.Height = 375
            '
        End If
        '
        DaButi()
        '
    End Sub
    '
    Private Sub cmdTabla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTabla_1.Click, cmdTabla_2.Click
        '
        Dim eButton As Button = CType(sender, System.Windows.Forms.Button)
        ' getIndex on the button name gives 1 for cmdTabla_1 and 2 for cmdTabla_2.
        Dim nIndex As Integer = getIndex(eButton.Name)
        Dim bOpc As Boolean
        Dim numCurva As Integer
        Dim frmNumCurva1 As frmNumCurva
        '
        bOpc = (nIndex = 2)
        ' bOpc is True only for cmdTabla_2 and decides how frmNumCurva is opened and how its
        ' result is used.
        frmNumCurva1 = New frmNumCurva(bOpc)
        ' Values change only when the dialog returns OK; any other result leaves both fields and
        ' aValores(10) as they were.
        If frmNumCurva1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Parametro is taken as an Integer.
            numCurva = frmNumCurva1.Parametro
            If bOpc Then
                ' For cmdTabla_2 the result is a curve number. The threshold is derived from it
                ' with calculaUmbralESC and stored unrounded, and only its display is rounded.
                txtDatos_8.Text = numCurva.ToString
                aValores(10) = calculaUmbralESC(numCurva)
                txtDatos_7.Text = Math.Round(aValores(10)).ToString
            Else
                ' For cmdTabla_1 the result is the threshold itself, and the curve number is
                ' derived from it with calculaNumCurva for display.
                aValores(10) = numCurva
                txtDatos_7.Text = numCurva.ToString
                txtDatos_8.Text = Math.Round(calculaNumCurva(numCurva)).ToString
            End If
        End If
        '
        frmNumCurva1.Close()
        ' The dialog is closed and disposed whatever its result.
        frmNumCurva1.Dispose()
        '
    End Sub

    ''' <summary>
    ''' Lets the user pick a recharge area from the ACU table through miConexionBD; any error is
    ''' shown in a message box.
    ''' </summary>
    Private Sub cmdTabla_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTabla_3.Click
        '
        Try
            '
            Dim sSQL As String = _
                "SELECT C_ACU AS [" & ToUpperFirst(APLI_GENE_ITEM_CODIGO) & "], " & _
                            "NOM_ACU AS [" & ToUpperFirst(APLI_GENE_ITEM_NOMBRE) & "], " & _
                            "SUPERFI AS [" & ToUpperFirst(APLI_GENE_ITEM_SUPERFICIE) & " (km2)]" & _
                    "FROM ACU " & _
                    "ORDER BY NOM_ACU;"
            ' The column aliases are localized texts, so the area must stay the third selected
            ' column, because Cells(2) reads it below.
            Dim frmFilaDesdeTabla As New braraZo.frmFilaDesdeTabla(miConexionBD, sSQL)
            Dim nSuperficie As Single
            '
            '
            If frmFilaDesdeTabla.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                '
                Dim colFila As Collections.ArrayList = frmFilaDesdeTabla.FilasSel
                '
                If colFila.Count > 0 Then
                    ' Takes the third column (area in km2) of the last selected row.
                    txtDatos_2.Text = CType(colFila.Item(colFila.Count - 1), DataGridViewRow).Cells(2).Value.ToString
                    ' The chosen cell is written as text and read back through ToNumber before
                    ' clamping.
                    nSuperficie = ToNumber(txtDatos_2.Text)
                    ' Clamped to the same [1E-6, 1E6] range that DaButi requires for the recharge
                    ' area.
                    nSuperficie = fMax(0.000001, fMin(nSuperficie, 1000000))
                    ' With Option Strict Off, the Single is converted to text implicitly.
                    txtDatos_2.Text = nSuperficie
                    '
                    nSuperRec = nSuperficie
                    '
                End If
            End If
            '
            frmFilaDesdeTabla.Close()
            ' The table dialog is disposed after use, whether or not a row was chosen.
            frmFilaDesdeTabla.Dispose()
            '
        Catch ex As Exception
            '
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        '
    End Sub

#Region "ComboBox_0_SelectedIndexChanged"
    ''' <summary>
    ''' Stores the clonaClase result of the chosen extraction series and shows its name and date
    ''' range as a tooltip.
    ''' </summary>
    Private Sub ComboBox_0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_0.SelectedIndexChanged
        '
        Dim eDato As vTipoDuploObjeto = ComboBox_0.SelectedItem
        '
        _miSerieBom = CType(eDato.oDato, clsSerieDatosTempo).clonaClase
        '
        elToolTip.SetToolTip(ComboBox_0, _miSerieBom.Nombre & " (" & _miSerieBom.FechaInicio & " - " & _miSerieBom.FechaFinal & ")")
        '
        DaButi()
        '
    End Sub
#End Region

#Region "ComboBox_1_SelectedIndexChanged"
    ''' <summary>
    ''' Stores the input series and moves both pickers to its start and end, clamped to the pickers'
    ''' project range. Example: a series that starts before the project start sets picker 1 to the
    ''' project start.
    ''' </summary>
    Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
        '
        Dim eDato As vTipoDuploObjeto = ComboBox_1.SelectedItem
        '
        _miSerieInd = CType(eDato.oDato, clsSerieDatosTempo).clonaClase
        '
        elToolTip.SetToolTip(ComboBox_1, _miSerieInd.Nombre & " (" & _miSerieInd.FechaInicio & " - " & _miSerieInd.FechaFinal & ")")
        '
        DateTimePicker_1.Value = fMax(DateTimePicker_1.MinDate, fMin(_miSerieInd.FechaInicio, DateTimePicker_1.MaxDate))
        ' Setting Value raises ValueChanged, which runs DaButi again.
        DateTimePicker_2.Value = fMax(DateTimePicker_2.MinDate, fMin(_miSerieInd.FechaFinal, DateTimePicker_2.MaxDate))
        '
        DaButi()
        '
    End Sub
#End Region

#Region "ComboBox_2_SelectedIndexChanged"
    ''' <summary>
    ''' Choosing the dependent series also resets the initial value to its first non-null value.
    ''' </summary>
    Private Sub ComboBox_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_2.SelectedIndexChanged
        '
        Dim eDato As vTipoDuploObjeto = ComboBox_2.SelectedItem
        Dim nValor As Single
        '
        _miSerieDep = CType(eDato.oDato, clsSerieDatosTempo).clonaClase
        '
        elToolTip.SetToolTip(ComboBox_2, _miSerieDep.Nombre & " (" & _miSerieDep.FechaInicio & " - " & _miSerieDep.FechaFinal & ")")
        '
        nValor = buscaPrimerNoNulo(_miSerieDep, _miProyecto)
        ' The value from buscaPrimerNoNulo is clamped to plus or minus one million, the same
        ' bounds that DaButi checks.
        nValor = fMax(nTopeMin, fMin(nValor, nTopeMax))
        ' Shows the clamped value and commits it to nValIn at once, without waiting for Accept.
        txtDatos_3.Text = nValor
        nValIn = nValor
        '
        DaButi()
        '
    End Sub
#End Region

#Region "ComboBox_3_SelectedIndexChanged"
    ''' <summary>
    ''' bMeMeto is False while Load runs, so Load's own selection here leaves the pickers at the
    ''' input series' dates; later rainfall choices move them.
    ''' </summary>
    Private Sub ComboBox_3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_3.SelectedIndexChanged
        '
        Dim eDato As vTipoDuploObjeto = ComboBox_3.SelectedItem
        '
        _miSerieP = CType(eDato.oDato, clsSerieDatosTempo).clonaClase
        '
        elToolTip.SetToolTip(ComboBox_3, _miSerieP.Nombre & " (" & _miSerieP.FechaInicio & " - " & _miSerieP.FechaFinal & ")")
        '
        If bMeMeto Then
            ' Same clamping to the picker range as ComboBox_1.
            DateTimePicker_1.Value = fMax(DateTimePicker_1.MinDate, fMin(_miSerieP.FechaInicio, DateTimePicker_1.MaxDate))
            DateTimePicker_2.Value = fMax(DateTimePicker_2.MinDate, fMin(_miSerieP.FechaFinal, DateTimePicker_2.MaxDate))
        End If
        '
        DaButi()
        '
    End Sub
#End Region

#Region "ComboBox_4_SelectedIndexChanged"
    ''' <summary>
    ''' Only stores the evapotranspiration series and its tooltip; the dates stay where they are.
    ''' </summary>
    Private Sub ComboBox_4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_4.SelectedIndexChanged
        '
        Dim eDato As vTipoDuploObjeto = ComboBox_4.SelectedItem
        '
        _miSerieETP = CType(eDato.oDato, clsSerieDatosTempo).clonaClase
        '
        elToolTip.SetToolTip(ComboBox_4, _miSerieETP.Nombre & " (" & _miSerieETP.FechaInicio & " - " & _miSerieETP.FechaFinal & ")")
        '
        DaButi()
        '
    End Sub

#End Region

    ''' <summary>
    ''' On leaving a picker, its value is rounded to the project's temporal treatment and written
    ''' back.
    ''' </summary>
    Private Sub DateTimePicker_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus
        '
        Dim eObjeto As DateTimePicker = CType(sender, System.Windows.Forms.DateTimePicker)
        ' This local nOpc shadows the form field. Here it is the picker index: 1 rounds as a start
        ' date, 2 as an end date.
        Dim nOpc As Integer = getIndex(eObjeto.Name)
        ' Writing the rounded value back raises ValueChanged as well.
        Dim nFecha As Date = eObjeto.Value
        '
        eObjeto.Value = redondeaFecha(nFecha, _miProyecto.TratamientoTemporal, nOpc = 1)
        '
        DaButi()
        '
    End Sub

    ''' <summary>
    ''' Runs DaButi on every change, including changes made by code.
    ''' </summary>
    Private Sub DateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.ValueChanged, DateTimePicker_2.ValueChanged
        DaButi()
    End Sub

    ''' <summary>
    ''' Any close that no button started, such as the window's close box, goes through the Cancel
    ''' branch of BAceptar_Click.
    ''' </summary>
    Private Sub frmTransfer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '
        If Not bCerrarForm Then
            ' Closing the window any other way goes through the cancel path, so DialogResult
            ' becomes Cancel.
            BAceptar_Click(BAceptar_0, New EventArgs)
        End If
        '
    End Sub


#Region "frmTransfer_Load"
    ''' <summary>
    ''' The order matters: texts first, then the layout for nOpc, the tooltip, field values, picker
    ''' ranges and numeric bounds, and the combos last, because their handlers need all of these.
    ''' </summary>
    Private Sub frmTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        sIdioma = IdiomaDeLaLibreria
        ' sIdioma is taken from IdiomaDeLaLibreria before the texts are loaded.
        Call Establecer_Idioma()
        ' Starts collapsed; chkMostrar_CheckedChanged sets this height again when the panel
        ' closes.
        Me.Height = 375
        '
        If nOpc = 31 Then
            '
            lblRotulo_1.Top = 19
            ' For nOpc 31 the calculation toggle and the dependent series are hidden, txtDatos_1
            ' and the parameter list are shown, and the parameter count is fixed.
            lblUnis_1.Left = 175
            chkMostrar.Visible = False
            PanelRaya_1.Visible = False
            PanelRaya_2.Visible = False
            Panel4.Visible = False
            txtDatos_1.Visible = True
            Label5.Visible = True
            ListBox1.Visible = True
            Label2.Visible = False
            ComboBox_2.Visible = False
            Label3.Enabled = False
            NumericUpDown_2.Enabled = False
            ' GroupBox5 is placed relative to chkMostrar even though the checkbox is hidden in
            ' this mode.
            GroupBox5.Left = chkMostrar.Left + 40
            '
            ListBox1.Items.Clear()
            Dim i As Integer
            ' LANDA(0) is not listed. Each entry is shown with index i - 1, so LANDA(1) appears as
            ' 0.
            For i = 1 To UBound(LANDA)
                ' A tab character separates the index from the value that CambiaComita2 returns
                ' for it.
                ListBox1.Items.Add(CStr(i - 1) & Chr(9) & CambiaComita2(LANDA(i)))
            Next
            '
        Else
            '
            lblRotulo_1.Top = 9
            ' For nOpc 30 the same controls get the opposite visibility and enablement.
            lblUnis_1.Left = 190
            chkMostrar.Visible = True
            PanelRaya_1.Visible = True
            PanelRaya_2.Visible = True
            Panel4.Visible = True
            txtDatos_1.Visible = False
            Label5.Visible = False
            ListBox1.Visible = False
            Label2.Visible = True
            ComboBox_2.Visible = True
            Label3.Enabled = True
            NumericUpDown_2.Enabled = True
            '
            GroupBox5.Parent = Panel1
            ' Its position follows Label5, which is hidden in this mode, in Panel1's coordinates.
            GroupBox5.Left = Label5.Left - 10
            GroupBox5.Top = Label5.Top
            '
        End If
        '
        txtDatos_1.Location = New System.Drawing.Point(70, 41)
        ' Centers picAceptar horizontally, using integer division.
        picAceptar.Left = (Me.Width - picAceptar.Width) \ 2
        '
        SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2 - 50, 0, 0, BoundsSpecified.Location)
        '
        Panel2.Visible = False
        '
        elToolTip = New ToolTip
        ' The tooltip must exist before the combos are filled below, because their
        ' SelectedIndexChanged handlers call SetToolTip.
        elToolTip.ShowAlways = True
        elToolTip.UseAnimation = True
        elToolTip.UseFading = True
        ' The delays are in milliseconds: shown for 5 seconds, after half a second.
        elToolTip.AutoPopDelay = 5000
        elToolTip.InitialDelay = 500
        elToolTip.ReshowDelay = 500
        '
        txtDatos_5.Text = CInt(aValores(8)).ToString
        txtDatos_6.Text = CInt(aValores(9)).ToString
        ' sValor7 and sValor8 start equal to the displayed texts, so the first LostFocus without
        ' an edit does not recompute aValores(10).
        sValor7 = aValores(10).ToString
        txtDatos_7.Text = sValor7
        ' The displayed curve number is rounded, while aValores(10) keeps its value.
        sValor8 = Math.Round(calculaNumCurva(aValores(10))).ToString
        txtDatos_8.Text = sValor8
        ' When this changes the check state, optTipoDat_CheckedChanged sets the first data type's
        ' captions and disables the extraction controls.
        optTipoDat_1.Checked = True
        ' When nOpc is 30, these fields were already filled and clamped by
        ' optTipoDat_CheckedChanged when the first option was checked just above.
        If nOpc <> 30 Then
            ' For nOpc 31 the range fields show the constructor bounds as they are.
            txtDatos_9.Text = nValMin.ToString
            txtDatos_10.Text = nValMax.ToString
        End If
        '
        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        ' The display format follows the project's temporal treatment.
        DateTimePicker_1.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        ' MinDate and MaxDate are set before Value, because a DateTimePicker throws when Value
        ' falls outside its range.
        DateTimePicker_1.MinDate = _miProyecto.FechaInicio
        DateTimePicker_1.MaxDate = _miProyecto.FechaFinal
        '
        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        ' The second picker gets the same format and the same project range.
        DateTimePicker_2.MinDate = _miProyecto.FechaInicio
        DateTimePicker_2.MaxDate = _miProyecto.FechaFinal
        '
        DateTimePicker_1.Value = _miProyecto.FechaInicio
        ' Both pickers start at the project bounds; selecting ComboBox_1 below moves them to the
        ' input series.
        DateTimePicker_2.Value = _miProyecto.FechaFinal
        '
        txtDatos_1.Text = nAgota.ToString
        txtDatos_2.Text = nSuperRec.ToString
        txtDatos_11.Text = nSuperAcu.ToString
        txtDatos_3.Text = nValIn.ToString
        '
        NumericUpDown_1.Minimum = 1
        NumericUpDown_1.Maximum = 1000
        ' NumericUpDown throws if Value is outside Minimum..Maximum, so the default is clamped
        ' first. Example: aValores(6) = 0 gives 1, and 5000 gives 1000.
        Dim k As Integer = fMax(CSng(NumericUpDown_1.Minimum), fMin(aValores(6), CSng(NumericUpDown_1.Maximum)))
        ' The clamped Single is converted to Integer before it is assigned.
        NumericUpDown_1.Value = k
        NumericUpDown_1.Increment = 1
        '
        NumericUpDown_2.Minimum = aValores(4)
        NumericUpDown_2.Maximum = aValores(5)
        ' Its default, aValores(3), is clamped into that range before it is assigned.
        k = fMax(CSng(NumericUpDown_2.Minimum), fMin(aValores(3), CSng(NumericUpDown_2.Maximum)))
        NumericUpDown_2.Value = k
        NumericUpDown_2.Increment = 1
        '
        If Not _listaSerie Is Nothing Then
            ' With no series, the combos stay empty and DaButi keeps Accept disabled.
            If _listaSerie.Count > 0 Then
                ' ComboBox_1 and ComboBox_2 get every series in list order, so their indexes match
                ' the counter c.
                ComboBox_1.Items.Clear()
                Dim nPos1 As Integer = 0
                ComboBox_2.Items.Clear()
                Dim nPos2 As Integer = 0
                ComboBox_3.Items.Clear()
                ComboBox_4.Items.Clear()
                ComboBox_0.Items.Clear()
                ' c counts every series, not only those of one type.
                Dim c As Integer = 0
                '
                Dim eSerie As clsSerieDatosTempo
                For Each eSerie In _listaSerie
                    ' Each entry pairs the series object with its name through vTipoDuploObjeto.
                    ComboBox_1.Items.Add(New vTipoDuploObjeto(eSerie, eSerie.Nombre))
                    ComboBox_2.Items.Add(New vTipoDuploObjeto(eSerie, eSerie.Nombre))
                    ' ComboBox_3, ComboBox_4 and ComboBox_0 hold only rainfall, evapotranspiration
                    ' and extraction series, so their indexes do not follow c.
                    If eSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Precipitación Then
                        ComboBox_3.Items.Add(New vTipoDuploObjeto(eSerie, eSerie.Nombre))
                    ElseIf eSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Evapotranspiración Then
                        ComboBox_4.Items.Add(New vTipoDuploObjeto(eSerie, eSerie.Nombre))
                    ElseIf eSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Extracciones Then
                        ComboBox_0.Items.Add(New vTipoDuploObjeto(eSerie, eSerie.Nombre))
                    End If
                    '
                    If eSerie.IDE = aValores(1) Then
                        ' Series IDE values are compared with the Single values in aValores(1) and
                        ' aValores(2). If several match, the last one wins; if none match, the
                        ' first series is selected.
                        nPos1 = c
                    End If
                    If eSerie.IDE = aValores(2) Then
                        nPos2 = c
                    End If
                    '
                    c += 1
                Next
                '
                ComboBox_1.SelectedIndex = nPos1
                ' Setting these indexes runs the ComboBox_1 and ComboBox_2 handlers, which store
                ' the series, move the pickers and set nValIn.
                ComboBox_2.SelectedIndex = nPos2
                ' Without a rainfall series, _miSerieP stays unset and DaButi keeps btnRun_0
                ' disabled.
                If ComboBox_3.Items.Count > 0 Then
                    ComboBox_3.SelectedIndex = 0
                End If
                If ComboBox_4.Items.Count > 0 Then
                    ComboBox_4.SelectedIndex = 0
                End If
                ' An extraction series is preselected only when one exists; otherwise the second
                ' data type cannot pass DaButi.
                If ComboBox_0.Items.Count > 0 Then
                    ComboBox_0.SelectedIndex = 0
                End If
                '
            End If
        End If    'si _listaSerie no es nothing
        '
        bMeMeto = True
        ' bMeMeto has just been set, so from now on choosing a rainfall series also moves the
        ' pickers.
        DaButi()
        '
    End Sub
#End Region

    ''' <summary>
    ''' CheckedChanged fires for both radio buttons on a switch, once for the one that is cleared,
    ''' so only the newly checked one is handled.
    ''' </summary>
    Private Sub optTipoDat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTipoDat_1.CheckedChanged, optTipoDat_2.CheckedChanged
        '
        Dim eObj As RadioButton = CType(sender, RadioButton)
        ' Index 1 is the per-day data type and 2 is the percent type with extraction data.
        Dim nIndex As Integer = getIndex(eObj.Name)
        Dim nValor As Single
        '
        If eObj.Checked Then
            '
            If nIndex = 1 Then
                ' The caption, range text and unit switch together with the data type.
                lblRotulo_1.Text = sRotu1
                Label13.Text = "[1E-7 , 5]"
                lblUnis_1.Text = "1/días"
            Else
                lblRotulo_1.Text = sRotu2
                Label13.Text = "[1E-7,100]"
                lblUnis_1.Text = "%"
            End If
            '
            Label16.Enabled = nIndex = 2
            ' The extraction series and aquifer-area controls are usable only with the second data
            ' type.
            ComboBox_0.Enabled = nIndex = 2
            lblRotulo_11.Enabled = nIndex = 2
            txtDatos_11.Enabled = nIndex = 2
            lblUnis_11.Enabled = nIndex = 2
            '
            If nOpc = 30 Then
                ' Changing the data type switches the allowed range: [1E-7, 5] per day, or [1E-7,
                ' 100] percent. The current min and max texts are clamped into the new range, and
                ' an empty field takes the matching bound.
                If nIndex = 1 Then
                    nValMin = 0.0000001
                    nValMax = 5
                Else
                    nValMin = 0.0000001
                    nValMax = 100
                End If
                ' Example: switching from percent to per-day with a maximum text of 50 clamps it
                ' to 5; an empty minimum becomes 1E-7.
                If txtDatos_9.Text <> "" Then
                    nValor = ToNumber(txtDatos_9.Text)
                Else
                    nValor = nValMin
                End If
                ' The minimum is clamped into the new range.
                txtDatos_9.Text = fMax(nValMin, fMin(nValor, nValMax)).ToString
                If txtDatos_10.Text <> "" Then
                    nValor = ToNumber(txtDatos_10.Text)
                Else
                    nValor = nValMax
                End If
                ' The maximum is clamped the same way; the two fields are not checked against each
                ' other here.
                txtDatos_10.Text = fMax(nValMin, fMin(nValor, nValMax)).ToString
            End If
            '
        End If
        '
    End Sub

    ''' <summary>
    ''' Keys in these fields are passed through limitaTeclas with NumerosYComas.
    ''' </summary>
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress, txtDatos_2.KeyPress, txtDatos_3.KeyPress, txtDatos_5.KeyPress, txtDatos_6.KeyPress, txtDatos_11.KeyPress
        '
        e = limitaTeclas(sender, e, RestriccionTeclas.NumerosYComas, "")
        '
    End Sub

    ''' <summary>
    ''' Clamps the depletion value to [1E-7, 5]. Example: 0 becomes 1E-7 and 8 becomes 5. The result
    ''' is committed to nAgota.
    ''' </summary>
    Private Sub txtDatos_1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus
        '
        Dim eTexto As TextBox = CType(sender, System.Windows.Forms.TextBox)
        Dim nValor As Single = ToNumber(eTexto.Text)
        '
        nValor = fMax(0.0000001, fMin(nValor, 5))
        ' The Single is written back as text through an implicit conversion.
        eTexto.Text = nValor
        nAgota = nValor
        '
        DaButi()
        '
    End Sub

    ''' <summary>
    ''' Shared by the recharge and aquifer area fields, both clamped to [1E-6, 1E6], the range
    ''' DaButi checks.
    ''' </summary>
    Private Sub txtDatos_2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_2.LostFocus, txtDatos_11.LostFocus
        '
        Dim eTexto As TextBox = CType(sender, System.Windows.Forms.TextBox)
        ' getIndex tells the two fields apart by name.
        Dim nIndex As Integer = getIndex(eTexto.Name)
        Dim nValor As Single = ToNumber(eTexto.Text)
        '
        nValor = fMax(0.000001, fMin(nValor, 1000000))
        ' The clamped value replaces what was typed, so the text always shows what is stored.
        eTexto.Text = nValor
        ' getIndex gives 2 for the recharge area field. Anything else is txtDatos_11, the aquifer
        ' area.
        If nIndex = 2 Then
            ' The recharge area goes to nSuperRec and the aquifer area to nSuperAcu.
            nSuperRec = nValor
        Else
            nSuperAcu = nValor
        End If
        '
        DaButi()
        '
    End Sub

    ''' <summary>
    ''' Clamps the initial value to plus or minus one million and commits it to nValIn.
    ''' </summary>
    Private Sub txtDatos_3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus
        '
        Dim eTexto As TextBox = CType(sender, System.Windows.Forms.TextBox)
        Dim nValor As Single = ToNumber(eTexto.Text)
        '
        nValor = fMax(nTopeMin, fMin(nValor, nTopeMax))
        ' The text is corrected before the field is set.
        eTexto.Text = nValor
        nValIn = nValor
        '
        DaButi()
        '
    End Sub

    ''' <summary>
    ''' The ETR limits are clamped to [0, 1000] in the text only; btnRun_0_Click reads them into
    ''' aValores(8) and aValores(9).
    ''' </summary>
    Private Sub txtDatos_5_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_5.LostFocus, txtDatos_6.LostFocus
        '
        Dim eTexto As TextBox = CType(sender, System.Windows.Forms.TextBox)
        Dim nIndex As Integer = getIndex(eTexto.Name)
        Dim nValor As Single = ToNumber(eTexto.Text)
        '
        nValor = fMax(0, fMin(nValor, 1000))
        ' Only the text is changed here; aValores is updated by btnRun_0_Click.
        eTexto.Text = nValor
        '
        DaButi()
        '
    End Sub

#Region "txtDatos_7"
    ''' <summary>
    ''' Remembers the text on entry for the change test in LostFocus.
    ''' </summary>
    Private Sub txtDatos_7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_7.GotFocus
        sValor7 = txtDatos_7.Text
    End Sub
    '
    Private Sub txtDatos_7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_7.KeyDown
        ' Only Enter is turned into a Tab; other keys are left to KeyPress.
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus on, so LostFocus runs and commits the value.
            SendKeys.Send("{TAB}")
        End If
    End Sub
    '
    Private Sub txtDatos_7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_7.KeyPress, txtDatos_9.KeyPress, txtDatos_10.KeyPress
        '
        e = limitaTeclas(sender, e, RestriccionTeclas.NumerosYComas, "")
        '
    End Sub
    '
    Private Sub txtDatos_7_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_7.LostFocus
        '
        If sValor7 <> txtDatos_7.Text Then
            '
            Dim nValor As Single = ToNumber(txtDatos_7.Text)
            ' The threshold is clamped to [0, 1000] and stored unrounded in aValores(10).
            nValor = fMax(0, fMin(nValor, 1000))
            ' This updates the caller's array directly.
            aValores(10) = nValor
            txtDatos_7.Text = nValor
            ' The curve-number display is derived from the new threshold.
            txtDatos_8.Text = Math.Round(calculaNumCurva(aValores(10))).ToString
            '
        End If
        ' DaButi runs even when nothing changed.
        DaButi()
        '
    End Sub
#End Region

#Region "txtDatos_8"
    Private Sub txtDatos_8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_8.GotFocus
        ' Remembers the curve number text on entry for the change test in LostFocus.
        sValor8 = txtDatos_8.Text
    End Sub

    Private Sub txtDatos_8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_8.KeyDown
        ' Enter moves focus on, so LostFocus commits the curve number.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Only digits are allowed, because the curve number is a whole number.
    ''' </summary>
    Private Sub txtDatos_8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_8.KeyPress
        '
        e = limitaTeclas(sender, e, RestriccionTeclas.SoloNumeros, "")
        '
    End Sub

    Private Sub txtDatos_8_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_8.LostFocus
        '
        If sValor8 <> txtDatos_8.Text Then
            '
            Dim nValor As Integer = ToNumber(txtDatos_8.Text)
            ' The curve number is an integer in [0, 100]. The threshold derived from it is stored
            ' unrounded in aValores(10), and only the display is rounded.
            nValor = fMax(0, fMin(nValor, 100))
            ' The clamped curve number replaces the typed text.
            txtDatos_8.Text = nValor.ToString
            ' This overwrites the threshold in the caller's array.
            aValores(10) = calculaUmbralESC(nValor)
            ' The threshold display is rounded; aValores(10) is not.
            txtDatos_7.Text = Math.Round(aValores(10)).ToString
            '
        End If
        ' Runs whether or not the curve number changed.
        DaButi()
        '
    End Sub
#End Region

    '
    Private Sub txtDatos_9_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_9.LostFocus, txtDatos_10.LostFocus
        '
        Dim eTexto As TextBox = CType(sender, System.Windows.Forms.TextBox)
        ' getIndex gives 9 for the minimum field and 10 for the maximum.
        Dim nIndex As Integer = getIndex(eTexto.Name)
        ' The typed text is parsed before it is clamped against the other field.
        Dim nValor As Single = ToNumber(eTexto.Text)
        '
        If nIndex = 9 Then
            ' The minimum is clamped to [nValMin, current maximum] and the maximum to [current
            ' minimum, nValMax], which keeps min ≤ max. Example: with max 2, typing 3 as the
            ' minimum gives 2.
            nValor = fMax(nValMin, fMin(nValor, Rango_ValorMax))
        Else
            ' Rango_ValorMin reads txtDatos_9 and clamps it. Example: with a minimum of 2, typing
            ' 1 as the maximum gives 2.
            nValor = fMax(Rango_ValorMin, fMin(nValor, nValMax))
        End If
        ' The result stays in the text only; Rango_ValorMin and Rango_ValorMax read it when they
        ' are asked.
        eTexto.Text = nValor.ToString
        '
    End Sub

End Class
