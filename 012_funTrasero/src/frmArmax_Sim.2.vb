' Dialog that lets the user pick one of the project's data series, a date range inside the
' project's bounds, an initial value and two options, then hands them back through read-only
' properties once it is hidden. The constructor stores the project, its series list, the ID of the
' series to preselect, the initial value and a list of items. Load sets the texts for the
' library's language, bounds the date pickers and fills the combo and list box. Choosing a series
' clones it and moves the dates to its span. DaButi recomputes whether Accept can be pressed after
' every change. The button handler validates, sets DialogResult and hides the form.
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports funGene.funExtensiones
Imports funGene.BASE_DE_DATOS

Imports funTrasero.funTrasero

Public Class frmArmax_Sim
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set once a button handler has chosen a result, so FormClosing does not run the cancel path a
    ''' second time.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private _miProyecto As clsProyectoTrasero
    Private _listaSerie As ArrayList
    ''' <summary>
    ''' IDE of the series to preselect in the combo; index 0 is used when no series matches.
    ''' </summary>
    Private nImpulso As Integer = 0
    Private _miSerieInd As clsSerieDatosTempo
    Private nValIn As Single
    ''' <summary>
    ''' Limits for the initial value, set to -1,000,000 and 1,000,000 in the constructor; DaButi
    ''' checks against them and LostFocus clamps to them.
    ''' </summary>
    Private nTopeMax, nTopeMin As Single
    Private listaItems As System.Collections.ArrayList
    Private sIdioma As String = "es-ES"


    Private Sub Establecer_Idioma()
        Try
            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            Me.lblFecha_1.Text = CType(APLI_GENE_ITEM_PREPOSI_DESDE, String).ToUpperFirst
            Me.lblFecha_2.Text = CType(APLI_GENE_ITEM_PREPOSI_HASTA, String).ToUpperFirst

            Me.lblRotulo_1.Text = CType(APLI_TRASERO_ITEM_PARAMETROS, String).ToUpper

            Dim MisRecursos As New System.Resources.ResourceManager(GetType(Global.funTrasero.frmArmax_Sim))
            ' The UI culture is switched before any GetString call so the resource lookups return
            ' strings for sIdioma; any failure is passed to idiomaError with that language.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = MisRecursos.GetString("titulo")
            Me.GroupBox_1.Text = MisRecursos.GetString("periodo")
            Me.lblCombo_1.Text = MisRecursos.GetString("combo_1")

            Me.lblRotulo_3.Text = MisRecursos.GetString("label7")

            Me.chkInfo_1.Text = MisRecursos.GetString("chkInfo_1")
            Me.chkInfo_3.Text = MisRecursos.GetString("chkInfo_3")

        Catch ex As Exception
            idiomaError(sIdioma)
        End Try

    End Sub
    Public ReadOnly Property FechaIni() As Date
        Get
            Return DateTimePicker_1.Value
        End Get

    End Property
    Public ReadOnly Property FechaFin() As Date
        Get
            Return DateTimePicker_2.Value
        End Get
    End Property
    ''' <summary>
    ''' Nothing until a combo selection is made; afterwards it is the copy made by clonaClase, not
    ''' the object in the project's list.
    ''' </summary>
    Public ReadOnly Property SerieIndependiente() As clsSerieDatosTempo
        Get
            Return _miSerieInd
        End Get
    End Property
    Public ReadOnly Property SoloPositivos() As Boolean
        Get
            Return Me.chkInfo_1.Checked
        End Get
    End Property
    Public ReadOnly Property UsarResiduos() As Boolean
        Get
            Return Me.chkInfo_3.Checked
        End Get
    End Property
    ''' <summary>
    ''' Holds the constructor value until Accept succeeds, because only the Accept path parses the
    ''' text box into nValIn.
    ''' </summary>
    Public ReadOnly Property ValorIni() As Single
        Get
            Return nValIn
        End Get

    End Property


    Public Sub New(ByVal eseProyecto As clsProyectoTrasero, ByVal Impulso As Integer, _
                   ByVal ValorIni As Single, ByVal SoloPosi As Boolean, ByVal UsarResiduos As Boolean, ByVal esosItems As System.Collections.ArrayList)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        _miProyecto = eseProyecto
        _listaSerie = _miProyecto.EnumeraSeries
        nImpulso = Impulso
        _miSerieInd = Nothing
        nValIn = ValorIni
        nTopeMin = -1000000
        nTopeMax = 1000000
        Me.chkInfo_1.Checked = SoloPosi
        Me.chkInfo_3.Checked = UsarResiduos
        listaItems = esosItems

    End Sub
    Public Function DaButi() As Boolean
        Dim bIsButi As Boolean
        ' Checks the stored nValIn, not the current text, and needs a non-empty item list. The
        ' later checks can only turn the result false, so it is true only when every condition
        ' holds.
        bIsButi = InterCerrado(Of Single)(nTopeMin, nValIn, nTopeMax) AndAlso Not listaItems Is Nothing AndAlso listaItems.Count > 0

        ' Mira el intervalo
        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then
            bIsButi = False
        End If

        If _listaSerie Is Nothing OrElse _listaSerie.Count <= 0 Then
            bIsButi = False
        End If

        If _miSerieInd Is Nothing Then
            bIsButi = False
        End If

        Me.BAceptar_1.Enabled = bIsButi

        Return bIsButi
    End Function
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles BAceptar_0.Click, BAceptar_1.Click

        Dim bIsButi As Boolean
        Dim dFechaIni, dFechafin As Date
        Dim boton As Button
        Dim nIndAcep As Integer

        ' The index taken from the button's name picks the branch: 1 is Accept, any other value is
        ' Cancel.
        boton = CType(sender, Button)
        nIndAcep = getIndex(boton.Name)

        bIsButi = True

        dFechaIni = Me.DateTimePicker_1.Value
        dFechafin = Me.DateTimePicker_2.Value

        If nIndAcep = 1 Then
            ' Re-runs the same conditions that enable the button, then adds the checks below that
            ' show a message.
            bIsButi = DaButi()

            ' Mira el intervalo
            If dFechaIni >= dFechafin Then
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                bIsButi = False
            End If

            Dim dFIni, dFFin As Date
            ' Both ends are rounded with the project's temporal treatment (True for the start,
            ' False for the end) before the series is checked over that period.
            dFIni = redondeaFecha(dFechaIni, _miProyecto.TratamientoTemporal, True)
            dFFin = redondeaFecha(dFechafin, _miProyecto.TratamientoTemporal, False)

            ' Testing bIsButi first keeps _miSerieInd from being used when it is Nothing, since
            ' DaButi returns False in that case.
            If bIsButi AndAlso _miSerieInd.obtenerNumeroDatosMalos(dFIni, dFFin) > 0 Then
                MsgBox(APLI_TRASERO_AVISO5_3 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & APLI_TRASERO_HERRA_60 & ".", MsgBoxStyle.Exclamation)
                bIsButi = False
            End If
            ' The chosen series must cover the whole rounded period, for example failing if dFIni
            ' falls before its FechaInicio.
            If bIsButi AndAlso (dFIni < _miSerieInd.FechaInicio OrElse _miSerieInd.FechaFinal < dFFin) Then
                MsgBox(APLI_TRASERO_AVISO13 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & APLI_TRASERO_HERRA_60 & ".", MsgBoxStyle.Exclamation)
                bIsButi = False
            End If

            ' Returns without hiding, so the dialog stays open for the user to correct the input.
            If Not bIsButi Then Exit Sub

            nValIn = ToNumber(txtDatos_3.Text)

            DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        ' Hide rather than Close keeps the form alive so the caller can still read the properties.
        bCerrarForm = True
        Me.Hide()
    End Sub

    Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged

        Dim nValorElegido As vTipoDuploObjeto

        ' Vamos a elegir una serie de datos:
        nValorElegido = ComboBox_1.SelectedItem

        ' Work is done on a clone, so the series object held in the project's list is not the one
        ' returned.
        _miSerieInd = CType(nValorElegido.oDato, clsSerieDatosTempo).clonaClase

        ' The series span is clamped into the picker's range, because a Value outside
        ' MinDate..MaxDate makes DateTimePicker throw. For example, a series starting before the
        ' project start becomes MinDate.
        DateTimePicker_1.Value = fMax(Of Date)(Me.DateTimePicker_1.MinDate, fMin(Of Date)(_miSerieInd.FechaInicio, Me.DateTimePicker_1.MaxDate))
        DateTimePicker_2.Value = fMax(Of Date)(Me.DateTimePicker_2.MinDate, fMin(Of Date)(_miSerieInd.FechaFinal, Me.DateTimePicker_2.MaxDate))

        DaButi()
    End Sub


    Private Sub frmArmax_Sim_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing from the title bar counts as Cancel; the handler then sets DialogResult Cancel
        ' and bCerrarForm.
        If Not bCerrarForm Then
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If
    End Sub

    Private Sub frmArmax_Sim_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()
        ' Centres the form on the primary screen; only X and Y are applied, so the size is
        ' unchanged.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                     (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, _
                     BoundsSpecified.X Or BoundsSpecified.Y)

        Me.DateTimePicker_1.Format = DateTimePickerFormat.Custom
        Me.DateTimePicker_1.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        ' The bounds are set before Value so the project dates assigned below are accepted.
        Me.DateTimePicker_1.MinDate = _miProyecto.FechaInicio
        Me.DateTimePicker_1.MaxDate = _miProyecto.FechaFinal

        Me.DateTimePicker_2.Format = DateTimePickerFormat.Custom
        Me.DateTimePicker_2.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        Me.DateTimePicker_2.MinDate = _miProyecto.FechaInicio
        Me.DateTimePicker_2.MaxDate = _miProyecto.FechaFinal

        Me.DateTimePicker_1.Value = _miProyecto.FechaInicio
        Me.DateTimePicker_2.Value = _miProyecto.FechaFinal


        If Not _listaSerie Is Nothing AndAlso _listaSerie.Count > 0 Then
            ' Rellena lo de las entradas. SOLO DEJAMOS ventanas temporales
            Me.ComboBox_1.Items.Clear()
            Dim nIdx As Integer = 0
            Dim nIdxPorDefecto As Integer = 0
            Dim unSerie As clsSerieDatosTempo
            For Each unSerie In _listaSerie
                Me.ComboBox_1.Items.Add(New vTipoDuploObjeto(unSerie, unSerie.Nombre))

                ' If several series share the IDE, the last match wins.
                If unSerie.IDE = nImpulso Then
                    nIdxPorDefecto = nIdx
                End If
                nIdx += 1
            Next

            If Me.ComboBox_1.Items.Count > 0 Then
                ' Setting SelectedIndex raises SelectedIndexChanged, which clones the series and
                ' replaces the project dates just assigned with that series' span.
                ComboBox_1.SelectedIndex = nIdxPorDefecto
            End If


        End If

        Me.txtDatos_3.Text = Me.nValIn.ToString

        Me.ListBox1.Items.Clear()
        Dim cad As String
        ' Each element of listaItems is taken as a String, so the list is expected to hold
        ' strings.
        For Each cad In Me.listaItems
            Me.ListBox1.Items.Add(cad)
        Next

        ' Sets the initial enabled state of Accept once all controls are filled.
        DaButi()
    End Sub

    Private Sub txtDatos_3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_3.KeyPress
        ' Filters keystrokes with the Reales restriction of limitaTeclas, keeping the box to
        ' real-number input.
        e = limitaTeclas(sender, e, RestriccionTeclas.Reales, "")
    End Sub

    Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus
        Dim valor As Single
        Dim cuadro_texto As TextBox
        cuadro_texto = sender
        valor = ToNumber(cuadro_texto.Text)
        ' The typed value is clamped into the limits, for example 2,500,000 becomes 1,000,000 and
        ' -3,000,000 becomes -1,000,000. The clamped value is written back to the box, while
        ' nValIn stays unchanged until Accept.
        valor = fMax(Of Single)(nTopeMin, fMin(Of Single)(valor, nTopeMax))
        cuadro_texto.Text = valor
        DaButi()
    End Sub

End Class
