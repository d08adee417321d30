Imports funGene
Imports funGene.funMates

Partial Public Class frmTransfer
    Inherits braraZo.ctlFormRelleno

#Region "Declaracion Variables"

    Private bMeMeto As Boolean = False
    Private bCerrarForm As Boolean = False

    Private bConCalculos As Boolean = False
    Private bCalculosOK As Boolean = False

    Private nOpc As Byte = 30

    Private _miProyecto As clsProyectoTrasero
    Private _listaSerie As ArrayList

    Private _miSerieInd As clsSerieDatosTempo
    Private _miSerieDep As clsSerieDatosTempo
    Private _miSerieP As clsSerieDatosTempo
    Private _miSerieETP As clsSerieDatosTempo
    Private _miSerieETR As clsSerieDatosTempo
    Private _miSerieLLU As clsSerieDatosTempo = Nothing
    Private _miSerieRU As clsSerieDatosTempo = Nothing
    Private _miSerieINF As clsSerieDatosTempo = Nothing
    Private _miSerieESC As clsSerieDatosTempo
    Private _miSerieBom As clsSerieDatosTempo = Nothing

    Private aValores(10) As Single

    Private nFrac As Integer
    Private nPara As Integer
    Private nSuperRec As Single
    Private nSuperAcu As Single
    Private nAgota As Single

    Private nValIn As Single

    Private nValMax As Single
    Private nValMin As Single
    Private nTopeMax As Single
    Private nTopeMin As Single

    Private LANDA() As Single

    Private sValor7 As String
    Private sValor8 As String

    Private sRotu1 As String
    Private sRotu2 As String
    Private sTitulo As String

    Private sCalcu As String = "Cálculo infiltración"
    Private miConexionBD As clsConexBD = Nothing
    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"

#End Region

#Region "Idioma"

    Private Sub Establecer_Idioma()
        'Estandar
        Try
            BAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_DESDE)
            lblFecha_2.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_HASTA)

            Dim RM As New System.Resources.ResourceManager(GetType(frmTransfer))
            ' ResourceManager.GetString reads CurrentUICulture, so the culture must be set before
            ' the lookups below. This changes the UI culture of the whole thread, not only this
            ' form.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            GroupBox1.Text = RM.GetString("periodo")

            'Personal
            If nOpc = 30 Then
                Me.Text = APLI_TRASERO_HERRA_61 & " (" & RM.GetString("label12").ToLower & ")"
            Else
                Me.Text = APLI_TRASERO_HERRA_61 & " (" & RM.GetString("label11").ToLower & ")"
            End If
            sTitulo = RM.GetString("label13")
            Label3.Text = RM.GetString("label14")

            sCalcu = RM.GetString("calculos")
            chkMostrar.Text = sCalcu & " >>"

            Label1.Text = RM.GetString("label1a")
            Label12.Text = RM.GetString("label1b")
            Label2.Text = RM.GetString("label2")
            Label5.Text = RM.GetString("label3")
            lblRotulo_1.Text = RM.GetString("label6")
            lblUnis_1.Text = "1/" & APLI_TRASERO_UNIS_DIAS
            lblRotulo_2.Text = APLI_TRASERO_HERRA_65
            lblRotulo_3.Text = RM.GetString("label7")
            Label4.Text = RM.GetString("label5")

            Label6.Text = RM.GetString("serieT")
            Label8.Text = RM.GetString("serieI")
            Label9.Text = RM.GetString("serieP")

            Label10.Text = RM.GetString("limiteSup")
            Label11.Text = RM.GetString("limiteInf")

            lblRotulo_4.Text = RM.GetString("numero")
            lblRotulo_5.Text = RM.GetString("umbral")

            GroupBox4.Text = RM.GetString("grupo4")
            Label15.Text = RM.GetString("label15")
            Label16.Text = RM.GetString("label16")
            lblRotulo_11.Text = RM.GetString("label17")

            Label25.Text = RM.GetString("label25")
            optTipoDat_1.Text = RM.GetString("opt1")
            optTipoDat_2.Text = RM.GetString("opt2")

            sRotu1 = RM.GetString("label6")
            sRotu2 = RM.GetString("rotu2")

        Catch
            ' On any failure, labels set before the failing lookup keep their new text.
            idiomaError(sIdioma)
        End Try
    End Sub

#End Region

#Region "Propiedades"

    Public ReadOnly Property Agota() As Single
        Get
            Agota = nAgota
        End Get
    End Property

    Public ReadOnly Property ConBombeo() As Boolean
        Get
            ConBombeo = optTipoDat_2.Checked
        End Get
    End Property

    ''' <summary>
    ''' True only when calculation mode is on and the last run succeeded.
    ''' </summary>
    Public ReadOnly Property ConCalculos() As Boolean
        Get
            ConCalculos = bConCalculos And bCalculosOK
        End Get
    End Property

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

    Public ReadOnly Property SerieBombeo() As clsSerieDatosTempo
        Get
            SerieBombeo = _miSerieBom
        End Get
    End Property

    ''' <summary>
    ''' SerieP returns the input series chosen in ComboBox_1, not _miSerieP. SerieT returns the
    ''' output series from ComboBox_2.
    ''' </summary>
    Public ReadOnly Property SerieP() As clsSerieDatosTempo
        Get
            SerieP = _miSerieInd
        End Get
    End Property

    Public ReadOnly Property SerieT() As clsSerieDatosTempo
        Get
            SerieT = _miSerieDep
        End Get
    End Property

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

    Public ReadOnly Property SerieINF() As clsSerieDatosTempo
        Get
            SerieINF = _miSerieINF
        End Get
    End Property

    Public ReadOnly Property SuperficieAcuifero() As Single
        Get
            SuperficieAcuifero = nSuperAcu
        End Get
    End Property

    Public ReadOnly Property SuperficieRecarga() As Single
        Get
            SuperficieRecarga = nSuperRec
        End Get
    End Property

    Public ReadOnly Property ValorIni() As Single
        Get
            ValorIni = nValIn
        End Get
    End Property

    ''' <summary>
    ''' Clamped to [nValMin, nValMax]: with nValMax = 1, a text of 5 yields 1.
    ''' </summary>
    Public ReadOnly Property Rango_ValorMax As Single
        Get
            Dim nVal As Single

            nVal = ToNumber(txtDatos_10.Text)
            nVal = fMax(nValMin, fMin(nVal, nValMax))

            Return nVal
        End Get
    End Property

    Public ReadOnly Property Rango_ValorMin As Single
        Get
            Dim nVal As Single

            nVal = ToNumber(txtDatos_9.Text)
            nVal = fMax(nValMin, fMin(nVal, nValMax))

            Return nVal
        End Get
    End Property

    Public Property ConexionBD() As clsConexBD
        Get
            Return miConexionBD
        End Get
        Set(value As clsConexBD)
            miConexionBD = value
            DaButi()
        End Set
    End Property

    ''' <summary>
    ''' Requires the input and output series to be set, and the pumping series as well when option 2
    ''' is checked. Mode 30 reports the range from txtDatos_9 and txtDatos_10; other modes report
    ''' txtDatos_1.
    ''' </summary>
    Public ReadOnly Property Observaciones() As String
        Get
            Dim sCad As String = ""
            sCad &= Label1.Text & ": " & _miSerieInd.Nombre & "." & vbCrLf
            sCad &= Label2.Text & ": " & _miSerieDep.Nombre & "." & vbCrLf
            If optTipoDat_2.Checked Then
                sCad &= Label16.Text & ": " & _miSerieBom.Nombre & "." & vbCrLf
            End If
            sCad &= Label3.Text & ": " & nPara.ToString & "." & vbCrLf
            sCad &= lblRotulo_3.Text & ": " & nValIn.ToString & "." & vbCrLf
            If optTipoDat_1.Checked Then
                sCad &= sRotu1
            Else
                sCad &= sRotu2
            End If
            If nOpc = 30 Then
                sCad &= ": [ " & txtDatos_9.Text & " - " & txtDatos_10.Text & " ]"
            Else
                sCad &= ": " & txtDatos_1.Text
            End If
            sCad &= " " & lblUnis_1.Text & "." & vbCrLf

            sCad &= lblRotulo_2.Text & ": " & nSuperRec.ToString
            If optTipoDat_2.Checked Then
                sCad &= vbCrLf
                sCad &= lblRotulo_11.Text & ": " & nSuperAcu.ToString
            End If

            Observaciones = sCad.Trim
        End Get
    End Property

#End Region

    Public Sub New(Opcion As Byte, eseProyecto As clsProyectoTrasero, Valores() As Single, ListaParam() As Single,
                   SuperficieRec As Single, SuperficieAcu As Single, ValorIni As Single, Agotamiento As Single, ValorMax As Single,
                   ValorMin As Single)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        nOpc = Opcion
        _miProyecto = eseProyecto
        _listaSerie = _miProyecto.EnumeraSeries
        ' The caller's array is kept by reference, so writes to aValores(7) and aValores(10) here
        ' are visible to the caller. Indices used: 1 and 2 preselect series by IDE, 3 to 5 are the
        ' default, minimum and maximum parameter count, 6 the fraction, 8 and 9 the lower and
        ' upper limits, 10 the threshold.
        aValores = Valores
        LANDA = ListaParam

        nSuperRec = SuperficieRec
        nSuperAcu = SuperficieAcu

        nAgota = Agotamiento
        nValIn = ValorIni
        nValMin = ValorMin
        nValMax = ValorMax

        ' These limits bound the initial value both in the text box and in DaButi.
        nTopeMin = -1000000.0!
        nTopeMax = 1000000.0!
    End Sub

#Region "Controles"
    ''' <summary>
    ''' Raised with LLU and then INF after a calculation, so the host can take the new series.
    ''' </summary>
    Public Event AhiVaEsaSerie(ByVal esaSerie As clsSerieDatosTempo)

    ''' <summary>
    ''' DaButi recomputes which buttons are enabled and returns whether accept is allowed. It
    ''' requires all of the following: recharge area in [1E-6, 1E6], nAgota in [1E-7, 5], nValIn
    ''' within ±1E6, start before end, and a non-empty series list. With pumping it also needs an
    ''' aquifer area in range and a selected pumping series. In calculation mode it also needs LLU
    ''' and INF already produced.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bSigo As Boolean = True
        Dim bVale As Boolean

        If InterCerrado(0.000001, nSuperRec, 1000000.0) AndAlso InterCerrado(0.0000001, nAgota, 5.0) AndAlso InterCerrado(nTopeMin, nValIn, nTopeMax) Then
            bVale = True
        Else
            bVale = False
        End If

        bSigo = bVale

        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then
            bSigo = False
        End If
        ' This reads as "_listaSerie is Nothing OrElse empty". OrElse keeps Count from being read
        ' on Nothing.
        If ((_listaSerie Is Nothing = False) = False OrElse _listaSerie.Count <= 0) Then
            bSigo = False
        End If

        If bSigo = True And optTipoDat_2.Checked = True Then
            bVale = InterCerrado(0.000001, nSuperAcu, 1000000.0) AndAlso ComboBox_0.Items.Count > 0 AndAlso ComboBox_0.SelectedIndex >= 0
            bSigo = bVale
        End If

        If bConCalculos And (Not bCalculosOK Or _miSerieLLU Is Nothing Or _miSerieINF Is Nothing) Then
            bSigo = False
        End If

        ' Run needs both a precipitation and an evapotranspiration series selected.
        btnRun_0.Enabled = bConCalculos AndAlso (ComboBox_3.Items.Count > 0 And ComboBox_3.SelectedIndex >= 0) AndAlso (ComboBox_4.Items.Count > 0 And ComboBox_4.SelectedIndex >= 0)

        cmdTabla_3.Enabled = Not miConexionBD Is Nothing AndAlso miConexionBD.HayConexion
        BAceptar_1.Enabled = bSigo

        DaButi = bSigo
    End Function

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim Boton As Button
        Dim nOrden As Integer
        Dim bOK As Boolean
        Dim dFiniCom As Date
        Dim dFfinCom As Date

        Boton = CType(sender, Button)
        nOrden = getIndex(Boton.Name)

        bOK = True

        dFiniCom = DateTimePicker_1.Value
        dFfinCom = DateTimePicker_2.Value
        If nOrden = 1 Then
            bOK = DaButi()

            If dFiniCom >= dFfinCom Then
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                bOK = False
            End If

            ' Start is rounded with True and end with False per the project's time treatment. The
            ' bad-data and coverage checks below use these rounded bounds, not the raw picker
            ' values.
            dFiniCom = redondeaFecha(dFiniCom, _miProyecto.TratamientoTemporal, True)
            dFfinCom = redondeaFecha(dFfinCom, _miProyecto.TratamientoTemporal, False)


            If bOK Then
                If _miSerieInd.obtenerNumeroDatosMalos(dFiniCom, dFfinCom) > 0 Then
                    MsgBox(APLI_TRASERO_AVISO5_3 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)
                    bOK = False
                End If
                If bOK Then
                    If dFiniCom < _miSerieInd.FechaInicio Or _miSerieInd.FechaFinal < dFfinCom Then
                        MsgBox(APLI_TRASERO_AVISO13 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)
                        bOK = False
                    End If
                End If

                ' The output series is checked only in mode 30, because ComboBox_2 is hidden in
                ' mode 31.
                If (bOK) And (nOpc = 30) Then
                    If dFiniCom < _miSerieDep.FechaInicio Or _miSerieDep.FechaFinal < dFfinCom Then
                        MsgBox(APLI_TRASERO_AVISO15 & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)
                        bOK = False
                    End If
                End If

                If bOK And optTipoDat_2.Checked Then
                    If _miSerieBom.obtenerNumeroDatosMalos(dFiniCom, dFfinCom) > 0 Then
                        MsgBox(APLI_TRASERO_AVISO5 & ": " & _miSerieBom.Nombre & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)
                        bOK = False
                    End If
                End If
                If (bOK) And optTipoDat_2.Checked Then
                    If dFiniCom < _miSerieBom.FechaInicio Or _miSerieBom.FechaFinal < dFfinCom Then
                        MsgBox(APLI_TRASERO_AVISO13_1 & ": " & _miSerieBom.Nombre & "." & vbCrLf & APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)

                        bOK = False
                    End If
                End If

                ' A failed coverage check returns here without setting DialogResult or hiding, so
                ' the dialog stays open for correction. A failure in DaButi or the date order goes
                ' to the Else branch and closes the dialog as cancelled.
                If bOK = False Then
                    Exit Sub
                End If

                ' Values are read only after every check passes, so a rejected accept leaves the
                ' public properties unchanged.
                nFrac = NumericUpDown_1.Value
                nPara = NumericUpDown_2.Value

                ' txtDatos_1 is read in both modes. In mode 30 it is hidden and still holds the
                ' nAgota loaded at start.
                nAgota = ToNumber(txtDatos_1.Text)

                nSuperRec = ToNumber(txtDatos_2.Text)
                nSuperAcu = ToNumber(txtDatos_11.Text)

                nValIn = ToNumber(txtDatos_3.Text)

                bCerrarForm = True 'para que entre por el if correcto cuando pulse la equis
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                bCerrarForm = True
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            End If

        Else
            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

        Me.Hide()

    End Sub

    ''' <summary>
    ''' Derives ETR, LLU and RU from precipitation and ETP over the rounded period, then INF and ESC
    ''' from LLU. bCalculosOK is cleared first, so any failed run leaves accept disabled until a run
    ''' succeeds.
    ''' </summary>
    Private Sub btnRun_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun_0.Click
        Dim bOK As Boolean = True
        Dim dFiniCom As Date
        Dim dFfinCom As Date
        Dim oProyCalculo As ITratamientoTempo = Nothing

        Dim OQT As clsSerieDatosTempo


        bCalculosOK = False

        If bConCalculos Then
            dFiniCom = DateTimePicker_1.Value
            dFfinCom = DateTimePicker_2.Value

            If dFiniCom >= dFfinCom Then
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                bOK = False
            End If

            dFiniCom = redondeaFecha(dFiniCom, _miProyecto.TratamientoTemporal, True)
            dFfinCom = redondeaFecha(dFfinCom, _miProyecto.TratamientoTemporal, False)

            ' At least a year of data is required: a span of 364 days is refused and 365 passes.
            If (bOK) And DateDiff(DateInterval.Day, dFiniCom, dFfinCom) < 365 Then
                MsgBox(APLI_TRASERO_AVISO4, MsgBoxStyle.Exclamation)
                bOK = False
            End If

            ' _miSerieP is a clone made when it was selected, so trimming it to the period never
            ' touches the project's series. If its end still differs after the restricted copy,
            ' the series does not reach the chosen end date and the run is refused.
            If bOK And _miSerieP.obtenerNumeroDatosMalos(dFiniCom, dFfinCom) > 0 Then
                MsgBox(APLI_TRASERO_AVISO5_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                bOK = False
            ElseIf bOK Then
                If _miSerieP.FechaInicio <> dFiniCom Or _miSerieP.FechaFinal <> dFfinCom Then
                    OQT = _miSerieP.clonaClase()
                    _miSerieP.copiaRestringida(OQT, dFiniCom, dFfinCom, 1)
                    If _miSerieP.FechaFinal <> dFfinCom Then
                        MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)

                        bOK = False
                    End If
                End If

            End If
            If bOK Then
                If _miSerieETP.obtenerNumeroDatosMalos(dFiniCom, dFfinCom) > 0 Then
                    MsgBox(APLI_TRASERO_AVISO5_4 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                    bOK = False
                Else
                    If _miSerieETP.FechaInicio <> dFiniCom Or _miSerieETP.FechaFinal <> dFfinCom Then
                        OQT = _miSerieETP.clonaClase()
                        _miSerieETP.copiaRestringida(OQT, dFiniCom, dFfinCom, 1)
                        If _miSerieETP.FechaFinal <> dFfinCom Then
                            MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)

                            bOK = False
                        End If
                    End If
                End If
            End If
            ' Item 7 is always passed as 0. Item 8 is the lower limit and item 9 the upper; equal
            ' values are allowed.
            aValores(7) = 0
            aValores(8) = ToNumber(txtDatos_5.Text)
            aValores(9) = ToNumber(txtDatos_6.Text)
            If aValores(8) > aValores(9) Then
                MsgBox(APLI_TRASERO_AVISO8, MsgBoxStyle.Exclamation)
                bOK = False
            End If

            If bOK Then
                ' A separate project object carries the time settings and the computation period,
                ' so _miProyecto keeps its own dates.
                oProyCalculo = New clsProyectoTrasero(_miProyecto.EnsambladoProyecto)
                oProyCalculo.TratamientoTemporal = _miProyecto.TratamientoTemporal
                oProyCalculo.Intervalo = _miProyecto.Intervalo
                oProyCalculo.FormatoFecha = _miProyecto.FormatoFecha
                oProyCalculo.FechaInicio = dFiniCom
                oProyCalculo.FechaFinal = dFfinCom


                ' The new series span _miSerieP's dates, which equal the period once it has been
                ' trimmed above.
                _miSerieETR = New clsSerieDatosTempo(_miSerieP.Nombre & " ETR", _miSerieP.FechaInicio, _miSerieP.FechaFinal, _miProyecto.TratamientoTemporal, _miProyecto.Intervalo) With {.TipoSerieTemporal = Tipo_Serie_Temporal.Evapotranspiración, .Latitud = _miSerieETP.Latitud, .HayCambios = True, .Unidades = _miSerieP.Unidades}
                _miSerieLLU = New clsSerieDatosTempo(_miSerieP.Nombre & " LLU", _miSerieP.FechaInicio, _miSerieP.FechaFinal, _miProyecto.TratamientoTemporal, _miProyecto.Intervalo) With {.TipoSerieTemporal = Tipo_Serie_Temporal.Precipitación, .Latitud = _miSerieETP.Latitud, .HayCambios = True, .Unidades = _miSerieP.Unidades}
                _miSerieRU = New clsSerieDatosTempo(_miSerieP.Nombre & " RU", _miSerieP.FechaInicio, _miSerieP.FechaFinal, _miProyecto.TratamientoTemporal, _miProyecto.Intervalo) With {.TipoSerieTemporal = Tipo_Serie_Temporal.Precipitación, .Latitud = _miSerieETP.Latitud, .HayCambios = True, .Unidades = _miSerieP.Unidades}

                If calculaETR_LLU(_miSerieP, _miSerieETP, oProyCalculo, aValores(7), aValores(8), aValores(9), _miSerieETR, _miSerieLLU, _miSerieRU) Then
                    Dim sCad As String = ""

                    sCad &= Label12.Text & ": " & _miSerieP.Nombre & ". "
                    sCad &= Label6.Text & ": " & _miSerieETP.Nombre & ". "
                    sCad &= Label11.Text & ": " & aValores(8).ToString & ". "
                    sCad &= Label10.Text & ": " & aValores(9).ToString & ". "

                    _miSerieETR.Observaciones = "ETR ->" & vbCrLf & sCad
                    _miSerieLLU.Observaciones = "LLU ->" & vbCrLf & sCad
                    _miSerieRU.Observaciones = "RU ->" & vbCrLf & sCad

                    ' LLU is handed to listeners before INF is computed. If calculaINF_ESC fails,
                    ' LLU has already gone out, but bCalculosOK stays False and accept remains
                    ' disabled.
                    RaiseEvent AhiVaEsaSerie(_miSerieLLU)
                    txtCombo_1.Text = _miSerieLLU.Nombre

                    _miSerieINF = New clsSerieDatosTempo(_miSerieP.Nombre & " INF", _miSerieP.FechaInicio, _miSerieP.FechaFinal, _miProyecto.TratamientoTemporal, _miProyecto.Intervalo) With {.TipoSerieTemporal = Tipo_Serie_Temporal.Escorrentía, .Latitud = _miSerieP.Latitud, .HayCambios = True, .Unidades = _miSerieP.Unidades}
                    _miSerieESC = New clsSerieDatosTempo(_miSerieP.Nombre & " ESC", _miSerieP.FechaInicio, _miSerieP.FechaFinal, _miProyecto.TratamientoTemporal, _miProyecto.Intervalo) With {.TipoSerieTemporal = Tipo_Serie_Temporal.Escorrentía, .Latitud = _miSerieP.Latitud, .HayCambios = True, .Unidades = _miSerieP.Unidades}

                    If calculaINF_ESC(_miSerieLLU, oProyCalculo, aValores(10), _miSerieINF, _miSerieESC) Then
                        sCad = ""

                        sCad &= Label9.Text & ": " & _miSerieLLU.Nombre & ". "
                        sCad &= lblRotulo_5.Text & ": " & aValores(10).ToString & ". "

                        _miSerieINF.Observaciones = "INF ->" & vbCrLf & sCad
                        _miSerieESC.Observaciones = "ESC ->" & vbCrLf & sCad

                        RaiseEvent AhiVaEsaSerie(_miSerieINF)
                        txtCombo_2.Text = _miSerieINF.Nombre

                        ' The new INF series is added to ComboBox_1 and selected, which makes it
                        ' the input series. Its handler clones it and resets both date pickers to
                        ' its span.
                        ComboBox_1.Items.Add(New vTipoDuploObjeto(_miSerieINF, _miSerieINF.Nombre))
                        ComboBox_1.SelectedIndex = ComboBox_1.Items.Count - 1

                        bCalculosOK = True
                    End If
                End If
            End If

        End If
        DaButi()
    End Sub

    ''' <summary>
    ''' Toggling clears bCalculosOK, so the calculation must be run again before accept. Panel2 sits
    ''' at 90 with Panel1 below it; for example, a Panel2 height of 200 gives a form height of 90 +
    ''' 200 + 285 = 575.
    ''' </summary>
    Private Sub chkMostrar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMostrar.CheckedChanged
        bCalculosOK = False
        If chkMostrar.Checked Then
            bConCalculos = True

            chkMostrar.Text = "<< " & sCalcu
            Panel2.Visible = True
            Panel2.Top = 90
            Panel1.Top = Panel2.Top + Panel2.Height
            Me.Height = Panel2.Top + Panel2.Height + 250 + 35
        Else
            bConCalculos = False
            chkMostrar.Text = sCalcu & " >>"
            Panel2.Visible = False
            Panel1.Top = 90

            Me.Height = 375
        End If

        DaButi()
    End Sub

    ''' <summary>
    ''' Both tables keep txtDatos_7 (threshold) and txtDatos_8 (curve number) in step, with
    ''' aValores(10) always holding the threshold. Button 2 returns a curve number that is turned
    ''' into a threshold. Button 1 returns the threshold directly.
    ''' </summary>
    Private Sub cmdTabla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTabla_1.Click, cmdTabla_2.Click
        Dim cmdTabla As Button
        Dim Indi As Integer
        Dim bMuestraRU As Boolean
        Dim Param As Integer

        cmdTabla = CType(sender, Button)
        Indi = getIndex(cmdTabla.Name)
        bMuestraRU = (Indi = 2)

        With New frmNumCurva(bMuestraRU)
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Param = .Parametro
                If bMuestraRU Then
                    txtDatos_8.Text = Param.ToString
                    aValores(10) = calculaUmbralESC(Param)
                    txtDatos_7.Text = Math.Round(aValores(10)).ToString
                Else
                    aValores(10) = Param
                    txtDatos_7.Text = Param.ToString
                    txtDatos_8.Text = Math.Round(calculaNumCurva(Param)).ToString
                End If
            End If
            .Close()
            .Dispose()
        End With

    End Sub

    Private Sub cmdTabla_3_Click(sender As System.Object, e As System.EventArgs) Handles cmdTabla_3.Click
        Try
            Dim sSQL As String = "SELECT C_ACU AS [" & ToUpperFirst(APLI_GENE_ITEM_CODIGO) & "], NOM_ACU AS [" & ToUpperFirst(APLI_GENE_ITEM_NOMBRE) & "], SUPERFI AS [" & ToUpperFirst(APLI_GENE_ITEM_SUPERFICIE) & " (km2)]" &
                                 "FROM ACU ORDER BY NOM_ACU;"
            Dim Filas As List(Of DataGridViewRow)

            Dim nSup As Single

            Dim frmTabla As New braraZo.frmFilaDesdeTabla(miConexionBD, sSQL)
            If frmTabla.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Filas = frmTabla.FilasSel
                If Filas.Count > 0 Then
                    ' The last selected row is used. Cells(2) is the SUPERFI column, the third in
                    ' the query.
                    txtDatos_2.Text = Filas.Item(Filas.Count - 1).Cells(2).Value.ToString
                    nSup = ToNumber(txtDatos_2.Text)
                    ' Clamped to the same [1E-6, 1E6] range that DaButi demands for the recharge
                    ' area.
                    nSup = fMax(0.000001, fMin(nSup, 1000000.0F))
                    txtDatos_2.Text = nSup

                    nSuperRec = nSup
                End If
            End If
            frmTabla.Close()
            frmTabla.Dispose()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub ComboBox_0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_0.SelectedIndexChanged
        Dim OV As vTipoDuploObjeto = CType(ComboBox_0.SelectedItem, vTipoDuploObjeto)

        _miSerieBom = CType(OV.oDato, clsSerieDatosTempo).clonaClase

        elToolTip.SetToolTip(ComboBox_0, _miSerieBom.Nombre & " (" & _miSerieBom.FechaInicio & " - " & _miSerieBom.FechaFinal & ")")

        DaButi()
    End Sub

    Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
        Dim OV As vTipoDuploObjeto = CType(ComboBox_1.SelectedItem, vTipoDuploObjeto)

        _miSerieInd = CType(OV.oDato, clsSerieDatosTempo).clonaClase

        elToolTip.SetToolTip(ComboBox_1, _miSerieInd.Nombre & " (" & _miSerieInd.FechaInicio & " - " & _miSerieInd.FechaFinal & ")")

        ' DateTimePicker.Value throws ArgumentOutOfRangeException outside MinDate..MaxDate, so the
        ' series dates are clamped to the project range first.
        DateTimePicker_1.Value = fMax(DateTimePicker_1.MinDate, fMin(_miSerieInd.FechaInicio, DateTimePicker_1.MaxDate))
        DateTimePicker_2.Value = fMax(DateTimePicker_2.MinDate, fMin(_miSerieInd.FechaFinal, DateTimePicker_2.MaxDate))

        DaButi()

    End Sub

    Private Sub ComboBox_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_2.SelectedIndexChanged
        Dim OV As vTipoDuploObjeto = CType(ComboBox_2.SelectedItem, vTipoDuploObjeto)
        Dim nValor As Single

        _miSerieDep = CType(OV.oDato, clsSerieDatosTempo).clonaClase

        elToolTip.SetToolTip(ComboBox_2, _miSerieDep.Nombre & " (" & _miSerieDep.FechaInicio & " - " & _miSerieDep.FechaFinal & ")")

        ' The initial value comes from the first non-null value of the output series, clamped to
        ' ±1E6 as DaButi requires.
        nValor = buscaPrimerNoNulo(_miSerieDep, _miProyecto)
        nValor = fMax(nTopeMin, fMin(nValor, nTopeMax))
        txtDatos_3.Text = nValor
        nValIn = nValor

        DaButi()
    End Sub

    Private Sub ComboBox_3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_3.SelectedIndexChanged
        Dim OV As vTipoDuploObjeto = CType(ComboBox_3.SelectedItem, vTipoDuploObjeto)

        _miSerieP = CType(OV.oDato, clsSerieDatosTempo).clonaClase

        elToolTip.SetToolTip(ComboBox_3, _miSerieP.Nombre & " (" & _miSerieP.FechaInicio & " - " & _miSerieP.FechaFinal & ")")

        ' bMeMeto is False while Load fills the combos. Auto-selecting the first precipitation
        ' series then does not replace the project's date range set just before.
        If bMeMeto Then
            DateTimePicker_1.Value = fMax(DateTimePicker_1.MinDate, fMin(_miSerieP.FechaInicio, DateTimePicker_1.MaxDate))
            DateTimePicker_2.Value = fMax(DateTimePicker_2.MinDate, fMin(_miSerieP.FechaFinal, DateTimePicker_2.MaxDate))
        End If

        DaButi()
    End Sub

    Private Sub ComboBox_4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_4.SelectedIndexChanged
        Dim OV As vTipoDuploObjeto = CType(ComboBox_4.SelectedItem, vTipoDuploObjeto)

        _miSerieETP = CType(OV.oDato, clsSerieDatosTempo).clonaClase

        elToolTip.SetToolTip(ComboBox_4, _miSerieETP.Nombre & " (" & _miSerieETP.FechaInicio & " - " & _miSerieETP.FechaFinal & ")")

        DaButi()
    End Sub

    ''' <summary>
    ''' Rounding on focus loss snaps a typed date to the project's time step: start with True, end
    ''' with False.
    ''' </summary>
    Private Sub DateTimePicker_LostFocus(sender As Object, e As EventArgs) Handles DateTimePicker_2.LostFocus, DateTimePicker_1.LostFocus
        Dim DTP As DateTimePicker
        Dim nOrden As Integer
        Dim dFecha As Date

        DTP = CType(sender, DateTimePicker)
        nOrden = getIndex(DTP.Name)

        dFecha = DTP.Value
        DTP.Value = redondeaFecha(dFecha, _miProyecto.TratamientoTemporal, (nOrden = 1))

        DaButi()
    End Sub

    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_2.ValueChanged, DateTimePicker_1.ValueChanged


        DaButi()
    End Sub

    ''' <summary>
    ''' Setting DialogResult in BAceptar_Click also closes the modal form and passes through here.
    ''' bCerrarForm is set there first, so that close does not run BAceptar_Click again as cancel
    ''' and overwrite an OK result. Only a close by other means, such as the title-bar X, is treated
    ''' as cancel.
    ''' </summary>
    Private Sub frmTransfer_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If
    End Sub

    Private Sub frmTransfer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Dim oDato As clsSerieDatosTempo

        sIdioma = IdiomaDeLaLibreria

        Establecer_Idioma()


        Me.Height = 375
        If nOpc = 31 Then
            lblRotulo_1.Top = 19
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

            GroupBox5.Left = chkMostrar.Left + 40

            ListBox1.Items.Clear()

            ' LANDA is listed from index 1, each entry shown with the number i - 1.
            For i = 1 To UBound(LANDA)
                ListBox1.Items.Add(CStr(i - 1) & Chr(9) & CambiaComita2(LANDA(i)))
            Next
        Else
            lblRotulo_1.Top = 9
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

            ' In mode 30, GroupBox5 moves into Panel1 and takes the place of the hidden Label5.
            GroupBox5.Parent = Panel1
            GroupBox5.Left = Label5.Left - 10
            GroupBox5.Top = Label5.Top
        End If

        txtDatos_1.Location = New System.Drawing.Point(70, 41)


        ' Centres the buttons horizontally in the form.
        picAceptar.Left = (Me.Width - picAceptar.Width) \ 2

        ' Width and height of 0 are ignored because only X and Y are specified. The form is
        ' centred on the primary screen and raised 50 pixels.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2,
                         ((Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2) - 50,
                         0, 0, BoundsSpecified.X Or BoundsSpecified.Y)

        Panel2.Visible = False

        ' Adding the ToolTip object
        elToolTip = New ToolTip()
        elToolTip.ShowAlways = True
        elToolTip.UseAnimation = True
        elToolTip.UseFading = True
        elToolTip.AutoPopDelay = 5000
        elToolTip.InitialDelay = 500
        elToolTip.ReshowDelay = 500


        ' CInt rounds the stored limits for display.
        txtDatos_5.Text = CInt(aValores(8)).ToString
        txtDatos_6.Text = CInt(aValores(9)).ToString

        sValor7 = aValores(10).ToString
        txtDatos_7.Text = sValor7
        sValor8 = Math.Round(calculaNumCurva(aValores(10))).ToString
        txtDatos_8.Text = sValor8

        ' Checking option 1 fires optTipoDat_CheckedChanged, which in mode 30 sets nValMin and
        ' nValMax and fills txtDatos_9 and txtDatos_10. The other modes fill those boxes from the
        ' constructor values just below.
        optTipoDat_1.Checked = True

        If nOpc <> 30 Then
            txtDatos_9.Text = nValMin.ToString
            txtDatos_10.Text = nValMax.ToString
        End If

        'fechas comienzo
        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        ' MinDate and MaxDate are set before Value, so the project dates are inside the allowed
        ' range when assigned.
        DateTimePicker_1.MinDate = _miProyecto.FechaInicio
        DateTimePicker_1.MaxDate = _miProyecto.FechaFinal

        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_2.MinDate = _miProyecto.FechaInicio
        DateTimePicker_2.MaxDate = _miProyecto.FechaFinal

        DateTimePicker_1.Value = _miProyecto.FechaInicio
        DateTimePicker_2.Value = _miProyecto.FechaFinal


        txtDatos_1.Text = nAgota.ToString
        txtDatos_2.Text = nSuperRec.ToString
        txtDatos_11.Text = nSuperAcu.ToString

        txtDatos_3.Text = nValIn.ToString

        NumericUpDown_1.Minimum = 1
        NumericUpDown_1.Maximum = 1000
        ' aValores(6) is clamped into [1, 1000], so 0 gives 1 and 5000 gives 1000.
        i = fMax(NumericUpDown_1.Minimum, fMin(aValores(6), NumericUpDown_1.Maximum))
        NumericUpDown_1.Value = i
        NumericUpDown_1.Increment = 1

        NumericUpDown_2.Minimum = aValores(4)
        NumericUpDown_2.Maximum = aValores(5)
        i = fMax(NumericUpDown_2.Minimum, fMin(aValores(3), NumericUpDown_2.Maximum))
        NumericUpDown_2.Value = i
        NumericUpDown_2.Increment = 1

        If (_listaSerie Is Nothing = False) AndAlso (_listaSerie.Count > 0) Then
            Dim nSerieP, nSerieI, nPP As Integer

            ComboBox_1.Items.Clear()
            nSerieI = 0
            ComboBox_2.Items.Clear()
            nSerieP = 0
            ComboBox_3.Items.Clear()
            ComboBox_4.Items.Clear()
            ComboBox_0.Items.Clear()

            nPP = 0

            For Each oDato In _listaSerie
                ComboBox_1.Items.Add(New vTipoDuploObjeto(oDato, oDato.Nombre))
                ComboBox_2.Items.Add(New vTipoDuploObjeto(oDato, oDato.Nombre))

                If oDato.TipoSerieTemporal = Tipo_Serie_Temporal.Precipitación Then
                    ComboBox_3.Items.Add(New vTipoDuploObjeto(oDato, oDato.Nombre))
                ElseIf oDato.TipoSerieTemporal = Tipo_Serie_Temporal.Evapotranspiración Then
                    ComboBox_4.Items.Add(New vTipoDuploObjeto(oDato, oDato.Nombre))
                ElseIf oDato.TipoSerieTemporal = Tipo_Serie_Temporal.Extracciones Then
                    ComboBox_0.Items.Add(New vTipoDuploObjeto(oDato, oDato.Nombre))
                End If

                ' aValores(1) picks the input series (ComboBox_1) and aValores(2) the output
                ' series (ComboBox_2). nPP counts every series, matching those two lists, which
                ' hold all series.
                If oDato.IDE = aValores(1) Then
                    nSerieP = nPP
                End If

                If oDato.IDE = aValores(2) Then
                    nSerieI = nPP
                End If

                nPP += 1
            Next

            ' Selecting here fires the handlers, which use elToolTip and _miProyecto, so the
            ' tooltip must be created first. If no IDE matches, index 0 is used. If an IDE
            ' repeats, the last match wins.
            ComboBox_1.SelectedIndex = nSerieP
            ComboBox_2.SelectedIndex = nSerieI

            If ComboBox_3.Items.Count > 0 Then ComboBox_3.SelectedIndex = 0
            If ComboBox_4.Items.Count > 0 Then ComboBox_4.SelectedIndex = 0
            If ComboBox_0.Items.Count > 0 Then ComboBox_0.SelectedIndex = 0
        End If

        ' From here on, picking a precipitation series moves the date pickers to its span.
        bMeMeto = True
        DaButi()
    End Sub

    ''' <summary>
    ''' Option 1 allows [1E-7, 10] in 1/days and option 2 allows [1E-7, 1] without units. Pumping
    ''' controls are enabled only under option 2. An empty range box takes the nearer bound.
    ''' </summary>
    Private Sub optTipoDat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTipoDat_1.CheckedChanged, optTipoDat_2.CheckedChanged
        Dim Boton As RadioButton
        Dim Indi As Integer
        Dim nVal As Single

        Boton = CType(sender, RadioButton)
        Indi = getIndex(Boton.Name)

        If Boton.Checked Then
            If Indi = 1 Then
                lblRotulo_1.Text = sRotu1
                Label13.Text = "[1E-7 , 10]"
                lblUnis_1.Text = "1/días"
                lblUnis_1.Visible = True
            Else
                lblRotulo_1.Text = sRotu2
                Label13.Text = "[1E-7, 1]"
                lblUnis_1.Text = ""
                lblUnis_1.Visible = False
            End If

            Label16.Enabled = Indi = 2
            ComboBox_0.Enabled = Indi = 2
            lblRotulo_11.Enabled = Indi = 2
            txtDatos_11.Enabled = Indi = 2
            lblUnis_11.Enabled = Indi = 2

            If nOpc = 30 Then
                If Indi = 1 Then
                    nValMin = 0.0000001
                    nValMax = 10
                Else
                    nValMin = 0.0000001
                    nValMax = 1
                End If

                If Not txtDatos_9.Text = "" Then
                    nVal = ToNumber(txtDatos_9.Text)
                Else
                    nVal = nValMin
                End If
                txtDatos_9.Text = (fMax(nValMin, fMin(nVal, nValMax))).ToString

                If Not txtDatos_10.Text = "" Then
                    nVal = ToNumber(txtDatos_10.Text)
                Else
                    nVal = nValMax
                End If
                txtDatos_10.Text = (fMax(nValMin, fMin(nVal, nValMax))).ToString

            End If
        End If
    End Sub

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_3.KeyPress, txtDatos_5.KeyPress, txtDatos_6.KeyPress, txtDatos_11.KeyPress, txtDatos_2.KeyPress, txtDatos_1.KeyPress
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub

    Private Sub txtDatos_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus
        Dim Tex As TextBox
        Dim Valor As Single

        Tex = CType(sender, TextBox)

        Valor = ToNumber(Tex.Text)
        ' Clamped to the same [1E-7, 5] range that DaButi checks.
        Valor = fMax(0.0000001, fMin(Valor, 5))
        Tex.Text = Valor

        nAgota = Valor
        DaButi()
    End Sub

    Private Sub txtDatos_2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_2.LostFocus, txtDatos_11.LostFocus
        Dim Tex As TextBox
        Dim Indi As Integer
        Dim Valor As Single

        Tex = CType(sender, TextBox)
        Indi = getIndex(Tex.Name)

        Valor = ToNumber(Tex.Text)
        ' Clamped to the same [1E-6, 1E6] range that DaButi checks for both areas.
        Valor = fMax(0.000001, fMin(Valor, 1000000.0F))
        Tex.Text = Valor

        If Indi = 2 Then
            nSuperRec = Valor
        Else
            nSuperAcu = Valor
        End If

        DaButi()
    End Sub

    Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus
        Dim Tex As TextBox
        Dim Valor As Single

        Tex = CType(sender, TextBox)

        Valor = ToNumber(Tex.Text)
        Valor = fMax(nTopeMin, fMin(Valor, nTopeMax))
        Tex.Text = Valor

        nValIn = Valor
        DaButi()
    End Sub

    Private Sub txtDatos_5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_5.LostFocus, txtDatos_6.LostFocus
        Dim Tex As TextBox
        Dim Indi As Integer
        Dim Valor As Single

        Tex = CType(sender, TextBox)
        Indi = getIndex(Tex.Name)

        Valor = ToNumber(Tex.Text)
        ' Limits are only clamped here. aValores(8) and aValores(9) are read from the text when
        ' the calculation runs.
        Valor = fMax(0, fMin(Valor, 1000))
        Tex.Text = Valor

        DaButi()
    End Sub

    ''' <summary>
    ''' The text is saved on entry so that LostFocus recomputes only after a real edit. txtDatos_7
    ''' and txtDatos_8 are each derived from the other and rounded. Without this check, tabbing
    ''' through txtDatos_8 would replace aValores(10) with the threshold of the rounded curve number
    ''' and shift the value.
    ''' </summary>
    Private Sub txtDatos_7_GotFocus(sender As Object, e As EventArgs) Handles txtDatos_7.GotFocus
        sValor7 = txtDatos_7.Text
    End Sub

    Private Sub txtDatos_7_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDatos_7.KeyDown
        ' Enter moves focus on, so LostFocus applies the edit.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDatos_7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_7.KeyPress, txtDatos_9.KeyPress, txtDatos_10.KeyPress
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub

    Private Sub txtDatos_7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_7.LostFocus
        Dim Valor As Single

        If Not sValor7 = txtDatos_7.Text Then
            Valor = ToNumber(txtDatos_7.Text)
            Valor = fMax(0, fMin(Valor, 1000))

            aValores(10) = Valor
            txtDatos_7.Text = Valor

            txtDatos_8.Text = Math.Round(calculaNumCurva(aValores(10))).ToString
        End If

        DaButi()
    End Sub

    ''' <summary>
    ''' Same reason as txtDatos_7: without the saved text, leaving the box untouched would recompute
    ''' the threshold from the rounded curve number.
    ''' </summary>
    Private Sub txtDatos_8_GotFocus(sender As Object, e As EventArgs) Handles txtDatos_8.GotFocus
        sValor8 = txtDatos_8.Text
    End Sub

    Private Sub txtDatos_8_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDatos_8.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDatos_8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_8.KeyPress
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
    End Sub

    Private Sub txtDatos_8_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_8.LostFocus
        Dim Valor As Integer

        If Not sValor8 = txtDatos_8.Text Then
            Valor = ToNumber(txtDatos_8.Text)
            Valor = fMax(0, fMin(Valor, 100))
            txtDatos_8.Text = Valor.ToString

            aValores(10) = calculaUmbralESC(Valor)
            txtDatos_7.Text = Math.Round(aValores(10)).ToString

        End If

        DaButi()
    End Sub

    ''' <summary>
    ''' Keeps minimum ≤ maximum: the minimum is capped at the current maximum and the maximum
    ''' floored at the current minimum. With txtDatos_10 at 2, typing 5 into txtDatos_9 gives 2.
    ''' </summary>
    Private Sub txtDatos_9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_9.LostFocus, txtDatos_10.LostFocus
        Dim Tex As TextBox
        Dim nOrden As Integer
        Dim Valor As Single

        Tex = CType(sender, TextBox)
        nOrden = getIndex(Tex.Name)
        Valor = ToNumber(Tex.Text)

        If nOrden = 9 Then
            Valor = fMax(nValMin, fMin(Valor, Rango_ValorMax))
        Else
            Valor = fMax(Rango_ValorMin, fMin(Valor, nValMax))
        End If

        Tex.Text = Valor.ToString
    End Sub

#End Region

End Class
