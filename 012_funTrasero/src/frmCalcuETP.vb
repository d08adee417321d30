' Shows a dialog where the user picks the temperature series, the method, the period and the
' settings for an evapotranspiration calculation, then checks the picks and passes them back
' through read-only properties. Combo, option and text-box handlers keep the series fields and the
' method codes (nMetodo, nVapor, nHoras, nVelo) current. After each change they call DaButi, which
' re-checks the whole input and switches the accept button on or off. On accept, BAceptar_Click
' rounds the period and fits each chosen series to it, by monthly averages or by trimming. Only if
' all of that passes does it copy the text boxes into the fields that the properties return.
' FormClosing sends any close that is not a button click through the cancel path, so the help PDF
' process and its temporary file are still cleaned up.
Imports funGene
Imports funGene.funExtensiones
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funDeclara
Imports funGene.funGene
Imports funGene.funValidaTeclas

Partial Public Class frmCalcuETP

#Region "Declaraciones"
    ''' <summary>
    ''' Project whose FechaInicio/FechaFinal bound both period pickers and whose TratamientoTemporal
    ''' drives date formatting and rounding.
    ''' </summary>
    Private _miProyecto As clsProyectoTrasero
    ''' <summary>
    ''' Candidate series for cmb_1 and cmb_2; when this is Nothing or empty, DaButi keeps the accept
    ''' button disabled.
    ''' </summary>
    Private _misSeriesT As ArrayList
    ''' <summary>
    ''' Extra series that Load sorts by TipoSerieTemporal into the humidity, dew-point, wind-speed
    ''' and sunshine-hours lists.
    ''' </summary>
    Private _misSeriesResto As List(Of clsSerieDatosTempo)

    ''' <summary>
    ''' Set by the cmb_1/cmb_2 handlers to the result of clonaClase on the listed series, not to the
    ''' listed object itself, so fitting a series to the period on accept works on that result.
    ''' </summary>
    Private _miSerieT1 As clsSerieDatosTempo
    Private _miSerieT2 As clsSerieDatosTempo
    ''' <summary>
    ''' Optional series stay Nothing until a non-blank combo entry is picked; DaButi and Accept test
    ''' them against the chosen vapour, wind and hours options.
    ''' </summary>
    Private _miSerieH1 As clsSerieDatosTempo = Nothing
    Private _miSerieH2 As clsSerieDatosTempo = Nothing
    Private _miSerieTR As clsSerieDatosTempo = Nothing
    Private _miSerieVL As clsSerieDatosTempo = Nothing
    Private _miSerieHS As clsSerieDatosTempo = Nothing

    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set just before DialogResult on either button path; FormClosing reads it to tell a button
    ''' close from any other close.
    ''' </summary>
    Private bCerrarForm As Boolean = False

    Private nLati As Single
    Private _COTA As Single
    Private _ALBEDO As Single
    Private _AREA As Single
    ''' <summary>
    ''' Method code 1 to 7, matching the number of the checked optMetodo_N button; every layout and
    ''' validation branch in the form keys on it.
    ''' </summary>
    Private nMetodo As Integer = 1
    ''' <summary>
    ''' Vapour-pressure option 1 to 4; option 1 needs two humidity series, option 2 one, option 3 a
    ''' dew-point series and option 4 none.
    ''' </summary>
    Private nVapor As Byte = 1
    ''' <summary>
    ''' Sunshine option 1 to 3: 1 uses the typed KT value, 2 uses the formula written into
    ''' Observaciones, 3 uses a series from cmb_6.
    ''' </summary>
    Private nHoras As Byte = 1
    Private nVelo As Byte = 1
    ''' <summary>
    ''' nKT and nVeloAire are read from txtDatos_1 and txtDatos_5 only on a successful accept,
    ''' whatever options are chosen.
    ''' </summary>
    Private nKT As Single
    Private nVeloAire As Single

    ''' <summary>
    ''' Accept writes aEtapas(1) to (4) and aCoefi(1) to (3), so callers index from 1.
    ''' </summary>
    Private aEtapas(4) As Integer
    Private aCoefi(3) As Single

    ''' <summary>
    ''' Label2 shows sRotu0 for methods with one temperature series and sRotu1 for methods 2 and 5
    ''' to 7, which also need a second series.
    ''' </summary>
    Private sRotu0, sRotu1 As String

    ''' <summary>
    ''' Kept apart from the combos so that optVapor_CheckedChanged can rebuild cmb_3 from humidity
    ''' or dew-point series each time the vapour option changes.
    ''' </summary>
    Private losItemsHumedad As New List(Of vTipoDuploObjeto)
    Private losItemsRocio As New List(Of vTipoDuploObjeto)

    Private rotuloSerie_1, rotuloSerie_2, rotuloSerie_3 As String
    Private rotuloTexto_2, rotuloTexto_3 As String

    ''' <summary>
    ''' Viewer process for the help PDF; an empty StartInfo.FileName marks that none is open, and
    ''' both Accept and cmdHelp test this.
    ''' </summary>
    Private WithEvents miProceso As New Process
    ''' <summary>
    ''' Temporary file that receives the embedded PDF; Accept deletes it by NombreCompleto when the
    ''' viewer was opened.
    ''' </summary>
    Private unArchi As New clsArchivo
#End Region

#Region "Idioma"
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Sets every caption from the global strings and the form's resource file for the language in
    ''' sIdioma; Load calls it before the captions are used to build sRotu0/sRotu1 and
    ''' Observaciones.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_DESDE)
            lblFecha_2.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_HASTA)
            Label3.Text = APLI_TRASERO_LATITUD

            ' The UI culture is set before the GetString calls below, because
            ' ResourceManager.GetString looks up the current UI culture at the time of each call.
            Dim miResource As New System.Resources.ResourceManager(GetType(frmCalcuETP))
            'Class declarada en el namespace y el control donde estemos trabajando
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)
            'Establece el Idioma

            Me.Text = miResource.GetString("titulo")
            GroupBox1.Text = miResource.GetString("periodo")
            GroupBox2.Text = miResource.GetString("metodo")
            GroupBox4.Text = ""
            GroupBox5.Text = ""
            chkDatos_0.Text = miResource.GetString("pregunta")
            optMetodo_3.Text = "Blaney-Criddle: " & miResource.GetString("metodo3") & " (ETo)"
            optMetodo_4.Text = "Blaney-Criddle: " & miResource.GetString("metodo4") & " (ETc)"
            optMetodo_6.Text = miResource.GetString("metodo6") & " Pennman"
            optMetodo_7.Text = miResource.GetString("metodo6") & " Harbeck"

            ' Stored rather than shown at once, because optMetodo_CheckedChanged picks one of them
            ' for Label2 according to the method.
            sRotu0 = miResource.GetString("serieT0")
            sRotu1 = miResource.GetString("serieT1")

            Label4.Text = miResource.GetString("serieT2")
            GroupBox9.Text = miResource.GetString("GroupBox9")
            Label6.Text = miResource.GetString("nota1")
            optHoras_1.Text = miResource.GetString("optHoras_1")
            optHoras_2.Text = miResource.GetString("optHoras_2")
            optHoras_3.Text = miResource.GetString("optHoras_3")

            CheckBox1.Text = miResource.GetString("rotu2")
            Label7.Text = miResource.GetString("nota2")

            CheckBox2.Text = miResource.GetString("rotu2")
            Label8.Text = miResource.GetString("nota2")
            Label9.Text = miResource.GetString("rotu3")
            lblEtapa_1.Text = miResource.GetString("l_ini")
            lblEtapa_2.Text = miResource.GetString("l_desa")
            lblEtapa_3.Text = miResource.GetString("l_media")
            lblEtapa_4.Text = miResource.GetString("l_fin")
            Label10.Text = miResource.GetString("rotu4")
            lblCoef_1.Text = miResource.GetString("l_ini")
            lblCoef_2.Text = miResource.GetString("l_medio")
            lblCoef_3.Text = miResource.GetString("l_fin")
            Label19.Text = miResource.GetString("rotu5")

            GroupBox7.Text = miResource.GetString("GroupBox8")
            optVapor_1.Text = miResource.GetString("optVapor_1")
            optVapor_2.Text = miResource.GetString("optVapor_2")
            optVapor_3.Text = miResource.GetString("optVapor_3")
            optVapor_4.Text = miResource.GetString("optVapor_4")

            ' Labels that optVapor_CheckedChanged puts on Label1 for vapour options 1, 2 and 3.
            rotuloSerie_1 = miResource.GetString("rotuloSerie_1")
            rotuloSerie_2 = miResource.GetString("rotuloSerie_2")
            rotuloSerie_3 = miResource.GetString("rotuloSerie_3")
            Label5.Text = miResource.GetString("Label5")
            ' rotuloTexto_2 is a fixed word, not a resource; Label16 shows it for methods 5 and 6
            ' and rotuloTexto_3 for method 7.
            rotuloTexto_2 = "Albedo"
            rotuloTexto_3 = miResource.GetString("rotuloTexto_3")

            optVelo_1.Text = miResource.GetString("optVelo_1")
            optVelo_2.Text = miResource.GetString("optVelo_2")
            Exit Sub

        Catch ex As System.Exception
            'No ha encontrado el "Resource", pues no hay  definiciones "locales" para el
            'idioma actual. Habría que cargar las "globales".
            idiomaError(sIdioma)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' ALBEDO, AREA, COTA, KT, Latitud and VelocidadAire hold zero until a successful accept copies
    ''' the text boxes into them.
    ''' </summary>
    Public ReadOnly Property ALBEDO() As Single
        Get
            Return _ALBEDO
        End Get
    End Property

    Public ReadOnly Property AREA() As Single
        Get
            Return _AREA
        End Get
    End Property
    ''' <summary>
    ''' Returns the field array itself, so changes a caller makes to its elements reach this form's
    ''' aCoefi; the same holds for Etapas.
    ''' </summary>
    Public ReadOnly Property Coeficientes() As Single()
        Get
            Return aCoefi
        End Get
    End Property

    Public ReadOnly Property COTA() As Single
        Get
            Return _COTA
        End Get
    End Property

    Public ReadOnly Property Etapas() As Integer()
        Get
            Return aEtapas
        End Get
    End Property

    ''' <summary>
    ''' Read straight from the picker each time, so it shows the picker's current value even after a
    ''' cancel.
    ''' </summary>
    Public ReadOnly Property FechaSiembra() As Date
        Get
            Return Me.DateTimePicker1.Value
        End Get
    End Property

    Public ReadOnly Property KT() As Single
        Get
            Return nKT
        End Get
    End Property

    Public ReadOnly Property Latitud() As Single
        Get
            Return nLati
        End Get
    End Property

    Public ReadOnly Property Metodo() As Integer
        Get
            Return nMetodo
        End Get
    End Property

    ''' <summary>
    ''' Builds a multi-line text of the settings actually used: the method, latitude and elevation,
    ''' the series names, and then only the options that the chosen method reads.
    ''' </summary>
    Public ReadOnly Property Observaciones() As String
        Get

            'En esta propiedad se genera la cadena de observaciones de la operación que, respecto de
            'las variables devueltas, hay que añadir las series implicadas de modo que, a la postre, se genere
            'una serie respuesta.
            Dim sRespu As String

            'Método:
            sRespu = Me.GroupBox2.Text & ": "
            ' Uses the caption of the checked method button, so the text follows the language
            ' loaded in Establecer_Idioma.
            Select Case nMetodo
                Case 1
                    sRespu &= optMetodo_1.Text
                Case 2
                    sRespu &= optMetodo_2.Text
                Case 3
                    sRespu &= optMetodo_3.Text
                Case 4
                    sRespu &= optMetodo_4.Text
                Case 5
                    sRespu &= optMetodo_5.Text
                Case 6
                    sRespu &= optMetodo_6.Text
                Case 7
                    sRespu &= optMetodo_7.Text
            End Select
            sRespu &= "." & vbNewLine

            'Latitud:
            sRespu &= Me.Label3.Text & ": " & Latitud.ToString & "." & vbNewLine

            'Cota:
            sRespu &= Me.Label13.Text & ": " & _COTA.ToString & " " & Me.Label14.Text & "." & vbNewLine

            'Series:
            If nMetodo = 2 Or nMetodo >= 5 Then
                ' Methods 2 and 5 to 7 use two temperature series; the others name only the first
                ' one, under sRotu0.
                sRespu &= sRotu1 & ": " & _miSerieT1.Nombre & ". "
                sRespu &= Me.Label4.Text & ": " & _miSerieT2.Nombre & ". "
                ' The sunshine part is written only for methods 2, 5 and 6, the same methods for
                ' which DaButi checks KT and the hours series.
                If nMetodo < 7 Then
                    sRespu &= vbNewLine
                    Select Case nHoras
                        Case 1
                            sRespu &= Me.optHoras_1.Text & " (" & KT.ToString & ")"
                        Case 2
                            sRespu &= Me.optHoras_2.Text & ": KT = 0.00185 * (IncT ^ 2) - 0.0433 * IncT + 0.4023"
                        Case 3
                            sRespu &= Me.optHoras_3.Text & ": " & _miSerieHS.Nombre & ". "
                    End Select
                End If
            Else
                sRespu &= sRotu0 & ": " & _miSerieT1.Nombre
            End If
            sRespu &= "."

            ' Methods 3 and 4 add the Phelan flag, read through the Phelan property from whichever
            ' check box belongs to that method.
            If nMetodo = 3 Or nMetodo = 4 Then
                sRespu &= vbNewLine
                sRespu &= Me.CheckBox1.Text & ": " & If(Phelan, APLI_GENE_ITEM_SI, APLI_GENE_ITEM_NO) & "."
            End If

            ' Methods 5 to 7 add the albedo (or the cover area for method 7), the vapour option
            ' with its series, and the wind speed as a typed value or as a series.
            If nMetodo >= 5 Then
                sRespu &= vbNewLine
                sRespu &= Me.Label16.Text
                If nMetodo = 7 Then
                    sRespu &= ": " & txtDatos_3.Text & " " & Label15.Text
                Else
                    sRespu &= ": " & txtDatos_2.Text
                End If
                sRespu &= vbNewLine

                sRespu &= GroupBox8.Text & ": "
                Select Case nVapor
                    Case 1
                        sRespu &= optVapor_1.Text
                        sRespu &= vbNewLine
                        sRespu &= Me.Label1.Text & ": " & _miSerieH1.Nombre & ". "
                        sRespu &= Me.Label5.Text & ": " & _miSerieH2.Nombre & ". "
                    Case 2
                        sRespu &= optVapor_2.Text
                        sRespu &= vbNewLine
                        sRespu &= Me.Label1.Text & ": " & _miSerieH1.Nombre & ". "
                    Case 3
                        sRespu &= optVapor_3.Text
                        sRespu &= vbNewLine
                        sRespu &= Me.Label1.Text & ": " & _miSerieTR.Nombre & ". "
                    Case 4
                        sRespu &= optVapor_4.Text
                End Select
                sRespu &= vbNewLine
                ' Reads optVelo_1 directly rather than nVelo; both are set by the same option
                ' buttons.
                If optVelo_1.Checked Then
                    sRespu &= optVelo_1.Text & ": " & txtDatos_5.Text & " " & lblUnis_5.Text
                Else
                    sRespu &= optVelo_2.Text & ": " & _miSerieVL.Nombre & ". "
                End If
            End If


            Return sRespu

        End Get
    End Property

    Public ReadOnly Property MetodoPresionVapor() As Byte
        Get
            Return nVapor
        End Get
    End Property

    Public ReadOnly Property SerieTmin() As clsSerieDatosTempo
        Get
            Return _miSerieT1
        End Get
    End Property

    Public ReadOnly Property SerieTmax() As clsSerieDatosTempo
        Get
            Return _miSerieT2
        End Get
    End Property

    Public ReadOnly Property SerieHumedadMin() As clsSerieDatosTempo
        Get
            Return _miSerieH1
        End Get
    End Property

    Public ReadOnly Property SerieHumedadMax() As clsSerieDatosTempo
        Get
            Return _miSerieH2
        End Get
    End Property

    Public ReadOnly Property SerieTemperaturaRocio() As clsSerieDatosTempo
        Get
            Return _miSerieTR
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when the typed wind speed is chosen, even if a series is still selected in
    ''' the hidden cmb_5.
    ''' </summary>
    Public ReadOnly Property SerieVelocidad() As clsSerieDatosTempo
        Get
            If optVelo_2.Checked Then
                Return _miSerieVL
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing unless sunshine option 3 is checked, so a series left in the hidden cmb_6 is
    ''' ignored.
    ''' </summary>
    Public ReadOnly Property SerieHorasSol() As clsSerieDatosTempo
        Get
            If optHoras_3.Checked Then
                Return _miSerieHS
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Method 3 reads CheckBox1 and method 4 reads CheckBox2; for any other method the result is
    ''' False.
    ''' </summary>
    Public ReadOnly Property Phelan() As Boolean
        Get
            Return If(nMetodo = 3, CheckBox1.Checked, nMetodo = 4 AndAlso CheckBox2.Checked)
        End Get
    End Property

    Public ReadOnly Property UsarKTusuario() As Boolean
        Get
            Return optHoras_1.Checked
        End Get
    End Property

    Public ReadOnly Property VelocidadAire() As Single
        Get
            Return nVeloAire
        End Get
    End Property

    ''' <summary>
    ''' Stores the caller's project and series lists; the combos are filled later in Load. Passing
    ''' bPeriodoFijo = True disables the period group, so the pickers keep the project's full range.
    ''' </summary>
    Public Sub New(ByVal eseProyecto As clsProyectoTrasero, ByVal seriesTemperatura As ArrayList, ByVal miSerieT1 As clsSerieDatosTempo, ByVal bPeriodoFijo As Boolean, ByVal seriesRestoDe As List(Of clsSerieDatosTempo))
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier otra inicialización después de la llamada a InitializeComponent().
        _miProyecto = eseProyecto
        _misSeriesT = seriesTemperatura
        _miSerieT1 = miSerieT1
        GroupBox1.Enabled = Not bPeriodoFijo
        _misSeriesResto = seriesRestoDe
    End Sub

    ''' <summary>
    ''' Checks the current input against the chosen method and options, enables BAceptar_1 to match,
    ''' and returns the same value. Each handler calls it after a change, and Accept calls it again
    ''' before its own checks on the series.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bRespu As Boolean = True
        Dim nValor As Single

        ' A period whose start is not before its end, or an empty candidate list, fails before any
        ' check for a method.
        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then bRespu = False
        If _misSeriesT Is Nothing OrElse _misSeriesT.Count <= 0 Then
            bRespu = False
        End If

        If bRespu Then
            Select Case nMetodo
                ' Methods 1 to 3 need nothing beyond the period and the temperature series.
                Case 1, 2, 3
                ' Method 4 needs four stage lengths whose sum lies in 1..365; for example
                ' 30+40+60+30 = 160 passes and is shown in txtEtapa_5, while 0+0+0+0 fails and
                ' leaves txtEtapa_5 empty.
                Case 4
                    txtEtapa_5.Text = ""
                    'Compruebo la suma de las etapas:
                    nValor = 0
                    nValor += CSng(ToNumber(txtEtapa_1.Text))
                    nValor += CSng(ToNumber(txtEtapa_2.Text))
                    nValor += CSng(ToNumber(txtEtapa_3.Text))
                    nValor += CSng(ToNumber(txtEtapa_4.Text))
                    bRespu = InterCerrado(Of Single)(1, nValor, 365)
                    If bRespu Then
                        txtEtapa_5.Text = nValor.ToString
                    End If

                ' Methods 5 and 6 read txtDatos_2 as an albedo, which must lie in 0..1 inclusive.
                Case 5, 6
                    'Albedo:
                    nValor = CSng(ToNumber(txtDatos_2.Text))
                    bRespu = InterCerrado(Of Single)(0, nValor, 1)

                ' Method 7 reads the cover area from txtDatos_3, accepted from 0 up to 1e10.
                Case 7
                    'Área de la cubierta:
                    nValor = CSng(ToNumber(txtDatos_3.Text))
                    bRespu = InterCerrado(Of Double)(0, nValor, 10000000000.0)

            End Select
        End If

        ' The vapour option must have the series it needs: two humidity series for 1, one for 2, a
        ' dew-point series for 3 and none for 4.
        If bRespu And nMetodo >= 5 Then
            'Presión de vapor:
            bRespu = (nVapor = 1 And _miSerieH1 IsNot Nothing And _miSerieH2 IsNot Nothing) Or (nVapor = 2 And _miSerieH1 IsNot Nothing) _
                Or (nVapor = 3 And _miSerieTR IsNot Nothing) Or (nVapor = 4)

            'Velocidad del viento:
            If bRespu And optVelo_1.Checked Then
                ' A typed wind speed must lie in 0..30, the same range txtDatos_LostFocus clamps
                ' to.
                nValor = CSng(ToNumber(txtDatos_5.Text))
                bRespu = bRespu And InterCerrado(Of Single)(0, nValor, 30)
            End If
            If bRespu And optVelo_2.Checked Then
                bRespu = _miSerieVL IsNot Nothing
            End If
        End If

        ' The sunshine check applies only to methods 2, 5 and 6: a typed KT must lie in 0.1..0.25,
        ' and option 3 needs a series.
        If bRespu And (nMetodo = 2 Or nMetodo = 5 Or nMetodo = 6) Then
            If optHoras_1.Checked Then
                nValor = CSng(ToNumber(txtDatos_1.Text))
                bRespu = InterCerrado(Of Double)(0.1, nValor, 0.25)
            End If
            If bRespu And optHoras_3.Checked Then
                bRespu = _miSerieHS IsNot Nothing
            End If
        End If

        Me.BAceptar_1.Enabled = bRespu

        Return bRespu

    End Function

    ''' <summary>
    ''' Shows a decimal latitude as degrees, minutes and seconds in txtLat_1..3, putting the sign
    ''' text from GradoMinutoSegundo in front of the degrees.
    ''' </summary>
    Private Sub escribeLatitud(ByVal nValor As Single)
        'Paso el valor en sistema métrico decimal a grados, minutos y segundos:
        Dim n1, n2 As Integer
        Dim f1 As Single
        Dim s0 As String = ""
        GradoMinutoSegundo(nValor, s0, n1, n2, f1, 0)
        txtLat_1.Text = s0 & n1.ToString
        txtLat_2.Text = n2.ToString
        ' Seconds are rounded to whole numbers, so showing a value and reading it back on accept
        ' can move it by up to half a second.
        txtLat_3.Text = CInt(Math.Round(f1)).ToString
    End Sub

    ''' <summary>
    ''' Botones de aceptar y cancelar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim bIgual, bBien As Boolean
        Dim fFecha1, fFecha2 As Date
        Dim nBoton As Integer
        Dim laSerie As clsSerieDatosTempo
        Dim aRespu() As Single

        ' nBoton = 1 takes the accept path; any other value cancels.
        Dim elBoton As Button = sender
        nBoton = getIndex(elBoton.Name)

        bBien = True
        fFecha1 = Me.DateTimePicker_1.Value
        fFecha2 = Me.DateTimePicker_2.Value

        If nBoton = 1 Then
            ' The checks below trim or average each series in place once it passes; these copies put
            ' them back if a later check fails, so that a corrected period starts from whole series.
            Dim laCopiaT1 As clsSerieDatosTempo = If(_miSerieT1 Is Nothing, Nothing, _miSerieT1.clonaClase)
            Dim laCopiaT2 As clsSerieDatosTempo = If(_miSerieT2 Is Nothing, Nothing, _miSerieT2.clonaClase)
            Dim laCopiaH1 As clsSerieDatosTempo = If(_miSerieH1 Is Nothing, Nothing, _miSerieH1.clonaClase)
            Dim laCopiaH2 As clsSerieDatosTempo = If(_miSerieH2 Is Nothing, Nothing, _miSerieH2.clonaClase)
            Dim laCopiaTR As clsSerieDatosTempo = If(_miSerieTR Is Nothing, Nothing, _miSerieTR.clonaClase)
            Dim laCopiaVL As clsSerieDatosTempo = If(_miSerieVL Is Nothing, Nothing, _miSerieVL.clonaClase)
            Dim laCopiaHS As clsSerieDatosTempo = If(_miSerieHS Is Nothing, Nothing, _miSerieHS.clonaClase)

            ' DaButi is run again, because Accept can also be reached while the button state is
            ' stale, for example through FormClosing.
            bBien = DaButi()

            If fFecha1 >= fFecha2 Then
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                bBien = False
            End If
            ' Both ends are rounded to the project's time step, the start with True and the end
            ' with False, before the length and completeness checks below.
            fFecha1 = redondeaFecha(fFecha1, _miProyecto.TratamientoTemporal, True)
            fFecha2 = redondeaFecha(fFecha2, _miProyecto.TratamientoTemporal, False)
            ' The rounded period must span at least 365 days: with daily dates, 1 Jan to 31 Dec of
            ' a non-leap year is 364 days and fails, while 1 Jan to 1 Jan of the next year is 365
            ' and passes.
            If bBien AndAlso DateDiff(DateInterval.Day, fFecha1, fFecha2) < 365 Then
                MsgBox(APLI_TRASERO_AVISO4, MsgBoxStyle.Exclamation)
                bBien = False
            End If

            If bBien Then
                'Obtener las nuevas series. En el caso de que alguna no esté completa en dicho intervalo
                'de tiempo, la omitiré. Pero, primeramente, pregunto si desea usar medias o valores:
                If chkDatos_0.Checked Then
                    ' With chkDatos_0 checked, the series is replaced by its monthly averages over
                    ' the period, starting at fFecha1; an array whose UBound is 0 counts as a
                    ' failure.
                    aRespu = mediasMesEntreFechas(_miSerieT1, fFecha1, fFecha2)
                    If UBound(aRespu) = 0 Then
                        MsgBox(APLI_TRASERO_AVISO5_2 & "." & vbNewLine & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                        bBien = False
                    Else
                        _miSerieT1.FechaInicio = fFecha1
                        _miSerieT1.insertarDatosVector(aRespu)
                    End If
                Else
                    ' Without averaging, any bad value in the period rejects the series. Otherwise
                    ' it is cut to the period, and if the cut still does not end on fFecha2, the
                    ' series is too short.
                    If _miSerieT1.obtenerNumeroDatosMalos(fFecha1, fFecha2) > 0 Then
                        MsgBox(APLI_TRASERO_AVISO5_2 & "." & vbNewLine & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                        bBien = False
                    Else
                        ' No cut is made when the series already starts and ends exactly on the
                        ' rounded dates.
                        If _miSerieT1.FechaInicio <> fFecha1 Or _miSerieT1.FechaFinal <> fFecha2 Then
                            laSerie = _miSerieT1.clonaClase
                            _miSerieT1.copiaRestringida(laSerie, fFecha1, fFecha2, 1)
                            If _miSerieT1.FechaFinal <> fFecha2 Then
                                MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbNewLine & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                                bBien = False
                            End If
                        End If
                    End If
                End If

                ' The second temperature series goes through the same two paths, but only for the
                ' methods that use it.
                If bBien And (nMetodo = 2 Or nMetodo >= 5) Then
                    If chkDatos_0.Checked Then
                        aRespu = mediasMesEntreFechas(_miSerieT2, fFecha1, fFecha2)
                        If UBound(aRespu) = 0 Then
                            MsgBox(APLI_TRASERO_AVISO5_2 & "." & vbNewLine & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                            bBien = False
                        Else
                            _miSerieT2.FechaInicio = fFecha1
                            _miSerieT2.insertarDatosVector(aRespu)
                        End If
                    Else
                        If _miSerieT2.obtenerNumeroDatosMalos(fFecha1, fFecha2) > 0 Then
                            MsgBox(APLI_TRASERO_AVISO5_2 & "." & vbNewLine & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                            bBien = False
                        Else
                            If _miSerieT2.FechaInicio <> fFecha1 Or _miSerieT2.FechaFinal <> fFecha2 Then
                                laSerie = _miSerieT2.clonaClase
                                _miSerieT2.copiaRestringida(laSerie, fFecha1, fFecha2, 1)
                                If _miSerieT2.FechaFinal <> fFecha2 Then
                                    MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbNewLine & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                                    bBien = False
                                End If
                            End If
                        End If
                    End If
                End If
                ' Methods 5 to 7 also need complete vapour series for options 1 to 3 and, when a
                ' series is chosen, a complete wind series; option 4 leaves bBien unchanged.
                If bBien And nMetodo >= 5 Then
                    Select Case nVapor
                        Case 1
                            bBien = compruebaSerieCompleta(_miSerieH1, fFecha1, fFecha2) AndAlso compruebaSerieCompleta(_miSerieH2, fFecha1, fFecha2)
                        Case 2
                            bBien = compruebaSerieCompleta(_miSerieH1, fFecha1, fFecha2)
                        Case 3
                            bBien = compruebaSerieCompleta(_miSerieTR, fFecha1, fFecha2)
                    End Select
                    If bBien And optVelo_2.Checked Then
                        bBien = compruebaSerieCompleta(_miSerieVL, fFecha1, fFecha2)
                    End If
                End If
                ' The sunshine series is checked only for methods 2, 5 and 6 with option 3,
                ' mirroring DaButi.
                If bBien And (nMetodo = 2 Or nMetodo = 5 Or nMetodo = 6) And optHoras_3.Checked Then
                    bBien = compruebaSerieCompleta(_miSerieHS, fFecha1, fFecha2)
                End If

            End If

            'Si ha ido todo bien:
            If bBien Then
                ' Degrees, minutes and seconds become decimal degrees: 37, 30 and 0 give 37 +
                ' 30/60 + 0/3600 = 37.5.
                nLati = CSng(ToNumber(txtLat_1.Text)) + CSng(ToNumber(txtLat_2.Text)) / 60 + CSng(ToNumber(txtLat_3.Text)) / 3600
                nKT = CSng(ToNumber(txtDatos_1.Text))
                _ALBEDO = CSng(ToNumber(txtDatos_2.Text))
                _AREA = CSng(ToNumber(txtDatos_3.Text))
                _COTA = CSng(ToNumber(txtDatos_4.Text))
                ' All these fields are read whatever the method, so a property for a setting the
                ' method does not use still holds the hidden box's text as a number.
                nVeloAire = CSng(ToNumber(txtDatos_5.Text))

                'Etapas y coeficientes de cálculo:
                aEtapas(1) = CInt(ToNumber(txtEtapa_1.Text))
                ' Stage lengths become whole days; the coefficients stay Single.
                aEtapas(2) = CInt(ToNumber(txtEtapa_2.Text))
                aEtapas(3) = CInt(ToNumber(txtEtapa_3.Text))
                aEtapas(4) = CInt(ToNumber(txtEtapa_4.Text))
                aCoefi(1) = CSng(ToNumber(txtCoef_1.Text))
                aCoefi(2) = CSng(ToNumber(txtCoef_2.Text))
                aCoefi(3) = CSng(ToNumber(txtCoef_3.Text))

                ' Set before DialogResult, so FormClosing does not push the form through the cancel
                ' path again.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' A failed check keeps the dialog open with no DialogResult, and the series as they
                ' were before this click.
                _miSerieT1 = laCopiaT1
                _miSerieT2 = laCopiaT2
                _miSerieH1 = laCopiaH1
                _miSerieH2 = laCopiaH2
                _miSerieTR = laCopiaTR
                _miSerieVL = laCopiaVL
                _miSerieHS = laCopiaHS
                Exit Sub
            End If
        Else
            ' Cancel also marks the form as closing itself, so the FormClosing handler does not
            ' call this method a second time.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' When the help PDF was opened, its viewer is asked to close, released, and after a
        ' one-second wait the temporary file is deleted.
        If miProceso.StartInfo.FileName <> "" Then
            'Cerrar el proceso en caso de que esté abierto el manual:
            Try
                miProceso.CloseMainWindow()
            Catch ex As Exception

            End Try
            miProceso.Close()
            miProceso = Nothing
            WaitSeconds(1)
            borradoSeguroDeArchivo(unArchi.NombreCompleto)
        End If

        ' The form is hidden rather than closed, so the caller can still read the properties after
        ' the dialog returns.
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Accepts laSerie only if it has no bad values between the dates. It is cut to the period when
    ''' its ends differ, and rejected if the cut does not reach fecha2. The object passed in is
    ''' changed in place, so a failed check can leave it already cut.
    ''' </summary>
    Private Function compruebaSerieCompleta(ByRef laSerie As clsSerieDatosTempo, ByVal fecha1 As Date, ByVal fecha2 As Date) As Boolean
        Dim bRespu As Boolean = True
        Dim laCopia As clsSerieDatosTempo

        If laSerie.obtenerNumeroDatosMalos(fecha1, fecha2) > 0 Then
            MsgBox(APLI_TRASERO_AVISO5 & "." & vbNewLine & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
            bRespu = False
        Else
            If laSerie.FechaInicio <> fecha1 Or laSerie.FechaFinal <> fecha2 Then
                laCopia = laSerie.clonaClase
                laSerie.copiaRestringida(laCopia, fecha1, fecha2, 1)
                If laSerie.FechaFinal <> fecha2 Then
                    MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbNewLine & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                    bRespu = False
                End If
            End If
        End If
        Return bRespu
    End Function

    Private Sub chkDatos_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_0.CheckedChanged

    End Sub

    ''' <summary>
    ''' Button 1 extracts the embedded PDF to a temporary file and opens it, unless a viewer started
    ''' from here is still running; button 2 shows frmInfoAlbedo as a modal dialog. Any exception is
    ''' swallowed, so a failed open leaves the form as it was.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp_1.Click, cmdHelp_2.Click
        Dim nBoton As Integer
        Dim elBoton As Button = sender
        nBoton = getIndex(elBoton.Name)

        Try
            If nBoton = 1 Then
                ' A new viewer is started only when none was started before or the last one has
                ' exited, so repeated clicks do not open more copies.
                If miProceso.StartInfo.FileName = "" OrElse miProceso.HasExited Then
                    Dim objAsm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
                    Dim unStrea As System.IO.Stream
                    Dim laFoto() As Byte
                    Dim nTamano As Integer
                    Dim sNombreFoto As String

                    sNombreFoto = If(nBoton = 1, "funTrasero.COEF_CULTIVO.pdf", "funTrasero.Albedo.pdf")

                    unStrea = objAsm.GetManifestResourceStream(sNombreFoto)
                    nTamano = unStrea.Length
                    ReDim laFoto(nTamano)

                    unStrea.Read(laFoto, 0, nTamano)
                    'Pasar binario a archivo:
                    If buscaDir(unArchi.NombreCompleto, FileAttribute.Normal) = "" Then
                        ' The file name carries a timestamp down to the second in the TEMP folder;
                        ' a new file is written only when buscaDir returns an empty string for the
                        ' current name, and an existing one is reused.
                        unArchi = New clsArchivo(Environment.GetEnvironmentVariable("TEMP") & "\" & "Temporal_" & Format(Now, "yyyyMMdd_HHmmss") & ".pdf", "", "", "")
                        With IO.File.OpenWrite(unArchi.NombreCompleto)
                            .Write(laFoto, 0, nTamano)
                            .Close()
                            .Dispose()
                        End With
                    End If
                    unStrea.Close()
                    unStrea.Dispose()

                    ' miProceso_Exited clears this file name again, so the next click can restart
                    ' the viewer.
                    miProceso.StartInfo.FileName = unArchi.NombreCompleto
                    miProceso.StartInfo.WindowStyle = ProcessWindowStyle.Normal '- ¡OJO CON ESTO!
                    miProceso.Start()
                End If
            Else
                ' The dialog result is not used; the window is closed and disposed either way.
                Dim laVentana As New frmInfoAlbedo()
                Select Case laVentana.ShowDialog(Me)
                    Case Windows.Forms.DialogResult.OK
                End Select
                laVentana.Close()
                laVentana.Dispose()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Takes the selected series as the first temperature series, places the period pickers on its
    ''' dates and shows its latitude and elevation. It then updates chkDatos_0 through
    ''' activaChkTmedia.
    ''' </summary>
    Private Sub cmb_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_1.SelectedIndexChanged
        Dim losDatos As vTipoDuploObjeto
        ' This local nLati hides the field of the same name; the field is set only on accept, from
        ' the latitude text boxes.
        Dim nLati As Double
        Dim nLongi As Double
        Dim laLocal As clsCoordena
        Dim nX, nY As Integer

        losDatos = CType(cmb_1.SelectedItem, vTipoDuploObjeto)
        _miSerieT1 = CType(losDatos.oDato, clsSerieDatosTempo).clonaClase

        ' Coordinates that fall within the checked UTM ranges are converted as zone 30 north; any
        ' other series falls back to its own Latitud value.
        If InterCerrado(Of Integer)(100000, _miSerieT1.X_UTM, 999999) AndAlso InterCerrado(Of Integer)(1000000, _miSerieT1.Y_UTM, 9999999) Then
            nX = _miSerieT1.X_UTM
            nX = fMax(Of Integer)(100000, fMin(Of Integer)(nX, 999999))
            nY = _miSerieT1.Y_UTM
            nY = fMax(Of Integer)(1000000, fMin(Of Integer)(nY, 9999999))
            laLocal = New clsCoordena(9)
            laLocal.Utm2Grados(nX, nY, 30, "N", nLongi, nLati)
        Else
            nLati = _miSerieT1.Latitud
        End If

        _COTA = _miSerieT1.Cota
        txtDatos_4.Text = _COTA.ToString

        ' The series' dates are clamped into each picker's MinDate..MaxDate before being assigned,
        ' since a value outside that range cannot be set.
        Me.DateTimePicker_1.Value = fMax(Of Date)(Me.DateTimePicker_1.MinDate, fMin(Of Date)(_miSerieT1.FechaInicio, Me.DateTimePicker_1.MaxDate))
        Me.DateTimePicker_2.Value = fMax(Of Date)(Me.DateTimePicker_2.MinDate, fMin(Of Date)(_miSerieT1.FechaFinal, Me.DateTimePicker_2.MaxDate))

        'Compruebo entre 10 y 80 grados:
        If nLati = 0 Then nLati = 37
        ' A latitude of 0 becomes 37, and the result is then held within 10..80: 5 becomes 10, 85
        ' becomes 80 and 42.3 stays.
        nLati = fMax(Of Double)(10, (fMin(Of Double)(nLati, 80)))

        escribeLatitud(CSng(nLati))

        activaChkTmedia()
    End Sub

    Private Sub cmb_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_2.SelectedIndexChanged
        Dim losDatos As vTipoDuploObjeto

        losDatos = CType(cmb_2.SelectedItem, vTipoDuploObjeto)
        _miSerieT2 = CType(losDatos.oDato, clsSerieDatosTempo).clonaClase

        activaChkTmedia()

    End Sub

    ''' <summary>
    ''' Allows the monthly-average option only when each temperature series the method needs has the
    ''' Temperatura type and a daily or monthly time step.
    ''' </summary>
    Private Sub activaChkTmedia()
        chkDatos_0.Enabled = _miSerieT1 IsNot Nothing AndAlso _miSerieT1.TipoSerieTemporal = Tipo_Serie_Temporal.Temperatura _
            AndAlso (_miSerieT1.TratamientoTemporal = Tratamiento_Temporal.diario Or _
                    _miSerieT1.TratamientoTemporal = Tratamiento_Temporal.mensual)
        If (nMetodo = 2 Or nMetodo >= 5) And chkDatos_0.Enabled Then
            chkDatos_0.Enabled = _miSerieT2 IsNot Nothing AndAlso _miSerieT2.TipoSerieTemporal = Tipo_Serie_Temporal.Temperatura _
                AndAlso (_miSerieT2.TratamientoTemporal = Tratamiento_Temporal.diario Or _
                        _miSerieT2.TratamientoTemporal = Tratamiento_Temporal.mensual)
        End If
        ' When the option is disabled it is also unchecked, so Accept never averages a series that
        ' failed this test.
        chkDatos_0.Checked = chkDatos_0.Checked And chkDatos_0.Enabled
    End Sub

    ''' <summary>
    ''' The series picked in cmb_3 goes to the dew-point field under vapour option 3 and to the
    ''' first humidity field under the other options.
    ''' </summary>
    Private Sub cmb_3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_3.SelectedIndexChanged
        Dim losDatos As vTipoDuploObjeto

        ' Index 0 is the blank entry, and picking it clears both the dew-point and the first
        ' humidity series.
        If cmb_3.SelectedIndex > 0 Then
            losDatos = CType(cmb_3.SelectedItem, vTipoDuploObjeto)
            If nVapor = 3 Then
                _miSerieTR = CType(losDatos.oDato, clsSerieDatosTempo).clonaClase
            Else
                _miSerieH1 = CType(losDatos.oDato, clsSerieDatosTempo).clonaClase
            End If
        Else
            _miSerieTR = Nothing
            _miSerieH1 = Nothing
        End If

        DaButi()

    End Sub

    ''' <summary>
    ''' Index 0 of cmb_4 is the blank entry added in Load and clears the second humidity series.
    ''' </summary>
    Private Sub cmb_4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_4.SelectedIndexChanged
        Dim losDatos As vTipoDuploObjeto

        If cmb_4.SelectedIndex > 0 Then
            losDatos = CType(cmb_4.SelectedItem, vTipoDuploObjeto)
            _miSerieH2 = CType(losDatos.oDato, clsSerieDatosTempo).clonaClase
        Else
            _miSerieH2 = Nothing
        End If

        DaButi()
    End Sub

    ''' <summary>
    ''' Index 0 of cmb_5 is blank and clears the wind series, which DaButi then requires when wind
    ''' option 2 is checked.
    ''' </summary>
    Private Sub cmb_5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_5.SelectedIndexChanged
        Dim losDatos As vTipoDuploObjeto

        If cmb_5.SelectedIndex > 0 Then
            losDatos = CType(cmb_5.SelectedItem, vTipoDuploObjeto)
            _miSerieVL = CType(losDatos.oDato, clsSerieDatosTempo).clonaClase
        Else
            _miSerieVL = Nothing
        End If

        DaButi()

    End Sub

    ''' <summary>
    ''' Index 0 of cmb_6 is blank and clears the sunshine-hours series.
    ''' </summary>
    Private Sub cmb_6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_6.SelectedIndexChanged
        Dim losDatos As vTipoDuploObjeto

        If cmb_6.SelectedIndex > 0 Then
            losDatos = CType(cmb_6.SelectedItem, vTipoDuploObjeto)
            _miSerieHS = CType(losDatos.oDato, clsSerieDatosTempo).clonaClase
        Else
            _miSerieHS = Nothing
        End If

        DaButi()

    End Sub

    ''' <summary>
    ''' Snaps a typed date to the project's time step as soon as the picker loses focus, so the user
    ''' sees the date that Accept will use.
    ''' </summary>
    Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus
        Dim nBoton As Integer
        Dim fFecha1 As Date
        Dim elBoton As DateTimePicker = sender
        nBoton = getIndex(elBoton.Name)
        fFecha1 = elBoton.Value
        ' The start picker rounds with True and the end picker with False, matching the rounding
        ' Accept applies, clamped to the picker range.
        elBoton.Value = fMax(Of Date)(elBoton.MinDate, fMin(Of Date)(redondeaFecha(fFecha1, _miProyecto.TratamientoTemporal, (nBoton = 1)), elBoton.MaxDate))
        DaButi()
    End Sub

    ''' <summary>
    ''' Any date change, typed or set by code in cmb_1 or Load, re-checks the input.
    ''' </summary>
    Private Sub DateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.ValueChanged, DateTimePicker_2.ValueChanged
        DaButi()
    End Sub

    ''' <summary>
    ''' Any close that is not a button click, such as the title-bar close button, runs the cancel
    ''' path, so DialogResult becomes Cancel and the help viewer is cleaned up.
    ''' </summary>
    Private Sub frmCalcuETP_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then
            Me.BAceptar_Click(BAceptar_0, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Sets the language, layout, picker ranges and defaults, then fills the combos. Setting
    ''' SelectedIndex fires the combo handlers, which set the series fields. The vapour option comes
    ''' last, so cmb_3 is built from the filled lists, and DaButi sets the initial button state.
    ''' </summary>
    Private Sub frmCalcuETP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim bChk As Boolean = False
        Dim laSerie As clsSerieDatosTempo
        Dim nP1, nP2 As Integer

        ' The language has to be set before Establecer_Idioma, because that method reads sIdioma.
        sIdioma = IdiomaDeLaLibreria 'Determina el idioma con el que se abre el formulario.
        Establecer_Idioma()

        Me.Size = New Size(700, 670)

        ' Centers the form on the primary screen; only the location is applied, so the size set
        ' just above stays.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                        (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                        0, 0, BoundsSpecified.Location)

        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_1.MinDate = _miProyecto.FechaInicio
        DateTimePicker_1.MaxDate = _miProyecto.FechaFinal
        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_2.MinDate = _miProyecto.FechaInicio
        DateTimePicker_2.MaxDate = _miProyecto.FechaFinal
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM"

        ' Starts with the whole project period; picking in cmb_1 later moves the pickers to that
        ' series' dates.
        DateTimePicker_1.Value = Me._miProyecto.FechaInicio
        DateTimePicker_2.Value = Me._miProyecto.FechaFinal

        ' Method 1 is the default; the handler fired by checking optMetodo_1 sets nMetodo again
        ' and adjusts the layout.
        nMetodo = 1
        Me.optMetodo_1.Checked = True
        Me.Label2.Text = sRotu0

        Me.GroupBox3.Visible = True
        Me.GroupBox3.Text = Me.optMetodo_1.Text
        Me.GroupBox3.Height = 110
        Me.GroupBox4.Visible = False
        Me.GroupBox5.Visible = False
        Me.GroupBox7.Visible = False
        Me.GroupBox10.Visible = False

        ' GroupBox4 and GroupBox5 share one spot 125 pixels below GroupBox3; only the one for
        ' method 3 or 4 is shown.
        With Me.GroupBox4
            Dim nX As Integer = Me.GroupBox3.Location.X
            Dim nY As Integer = Me.GroupBox3.Location.Y + 125
            .Location = New Point(nX, nY)
        End With
        Me.GroupBox5.Location = Me.GroupBox4.Location

        Me.txtDatos_3.Visible = False
        Me.Label15.Visible = False
        Me.txtDatos_3.Location = Me.txtDatos_2.Location
        Me.chkDatos_0.Checked = False
        escribeLatitud(37)
        ' Shows the elevation of the caller's preselected series at once; selecting in cmb_1 below
        ' overwrites it with the elevation of the clone.
        If _miSerieT1 IsNot Nothing Then txtDatos_4.Text = _miSerieT1.Cota.ToString
        Me.txtDatos_1.Text = 0.19.ToString
        Me.CheckBox1.Checked = False
        Me.CheckBox2.Checked = False
        ' Sunshine option 2 is the default, so the typed KT default of 0.19 stays hidden until
        ' option 1 is chosen.
        Me.nHoras = 2
        Me.optHoras_2.Checked = True
        Me.txtDatos_1.Visible = Me.optHoras_1.Checked
        Me.Label6.Visible = Me.optHoras_1.Checked
        Me.cmb_6.Visible = False
        Me.nVelo = 1
        Me.optVelo_1.Checked = True
        Me.txtDatos_5.Visible = Me.optVelo_1.Checked
        Me.lblUnis_5.Visible = Me.optVelo_1.Checked
        Me.txtDatos_5.Text = "2.5"
        Me.DateTimePicker1.Value = Now

        ' Every combo and both lists are emptied and the optional series reset, so reloading the
        ' form does not duplicate entries or keep old picks.
        Me.cmb_1.Items.Clear()
        Me.cmb_2.Items.Clear()
        Me.cmb_3.Items.Clear()
        Me.cmb_4.Items.Clear()
        Me.cmb_5.Items.Clear()
        Me.cmb_6.Items.Clear()

        losItemsHumedad.Clear()
        losItemsRocio.Clear()

        _miSerieH1 = Nothing
        _miSerieH2 = Nothing
        _miSerieTR = Nothing
        _miSerieVL = Nothing
        _miSerieHS = Nothing

        'Rellenar los combos de las series de temperatura:
        If _misSeriesT IsNot Nothing AndAlso _misSeriesT.Count > 0 Then
            ' nP1 counts positions while nP2 records where the caller's series sits, so both
            ' temperature combos start on it; when it is not found, both start on index 0.
            nP1 = 0
            nP2 = 0
            For Each laSerie In _misSeriesT
                Me.cmb_1.Items.Add(New vTipoDuploObjeto(laSerie, laSerie.Nombre))
                Me.cmb_2.Items.Add(New vTipoDuploObjeto(laSerie, laSerie.Nombre))
                ' The match is by reference, so only the very object passed to the constructor is
                ' found, not an equal copy.
                If _miSerieT1 IsNot Nothing AndAlso _miSerieT1 Is laSerie Then nP2 = nP1
                nP1 += 1
            Next
            ' Both combos get the same index, so methods with two series start with the same
            ' series picked twice.
            If Me.cmb_1.Items.Count > 0 Then Me.cmb_1.SelectedIndex = nP2
            If Me.cmb_2.Items.Count > 0 Then Me.cmb_2.SelectedIndex = nP2
            bChk = True

        End If

        'Rellenar los combos de las series complementarias:
        cmb_4.Items.Add(New vTipoDuploObjeto(Nothing, ""))
        ' A blank entry at index 0 of cmb_4, cmb_5 and cmb_6 lets the user choose no series; the
        ' handlers treat index 0 as Nothing.
        cmb_5.Items.Add(New vTipoDuploObjeto(Nothing, ""))
        cmb_6.Items.Add(New vTipoDuploObjeto(Nothing, ""))
        ' Humidity series go both to cmb_4 and to the list later used for cmb_3. Temperature
        ' series are kept only for the dew-point list; velocity series go to cmb_5 and Otra series
        ' to cmb_6.
        If _misSeriesResto IsNot Nothing AndAlso _misSeriesResto.Count > 0 Then
            For Each laSerie In _misSeriesResto
                Select Case laSerie.TipoSerieTemporal
                    Case Tipo_Serie_Temporal.Humedad
                        losItemsHumedad.Add(New vTipoDuploObjeto(laSerie, laSerie.Nombre))
                        Me.cmb_4.Items.Add(New vTipoDuploObjeto(laSerie, laSerie.Nombre))
                    Case Tipo_Serie_Temporal.Temperatura
                        losItemsRocio.Add(New vTipoDuploObjeto(laSerie, laSerie.Nombre))
                    Case Tipo_Serie_Temporal.Velocidad
                        Me.cmb_5.Items.Add(New vTipoDuploObjeto(laSerie, laSerie.Nombre))
                    Case Tipo_Serie_Temporal.Otra
                        Me.cmb_6.Items.Add(New vTipoDuploObjeto(laSerie, laSerie.Nombre))
                End Select
            Next
            ' Starting on the blank entries leaves the optional series as Nothing.
            If Me.cmb_4.Items.Count > 0 Then Me.cmb_4.SelectedIndex = 0
            If Me.cmb_5.Items.Count > 0 Then Me.cmb_5.SelectedIndex = 0
            If Me.cmb_6.Items.Count > 0 Then Me.cmb_6.SelectedIndex = 0
        End If

        ' Vapour option 1 is checked once the humidity list is filled, so its handler lists it in cmb_3.
        nVapor = 1
        Me.optVapor_1.Checked = True

        ' An empty file name marks that no help viewer is open.
        miProceso.StartInfo.FileName = ""

        DaButi()

    End Sub

    ''' <summary>
    ''' Clears the file name once the viewer exits, so cmdHelp starts a new one on the next click.
    ''' </summary>
    Private Sub miProceso_Exited(ByVal sender As Object, ByVal e As System.EventArgs) Handles miProceso.Exited
        miProceso.StartInfo.FileName = ""
    End Sub

    ''' <summary>
    ''' Shows the KT box only for option 1 and the sunshine combo only for option 3; the value is
    ''' not re-checked here.
    ''' </summary>
    Private Sub optHoras_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHoras_1.CheckedChanged, optHoras_2.CheckedChanged, optHoras_3.CheckedChanged
        Dim nBoton As Integer
        Dim elBoton As RadioButton = sender
        nBoton = getIndex(elBoton.Name)
        nHoras = nBoton
        Me.txtDatos_1.Visible = (nHoras = 1)
        Me.Label6.Visible = (nHoras = 1)
        Me.cmb_6.Visible = (nHoras = 3)
    End Sub

    ''' <summary>
    ''' Sets nMetodo from the sender, then shows the groups that belong to it: the second
    ''' temperature series and sunshine for 2 and 5 to 7, stages for 3 or 4, vapour and wind for 5
    ''' to 7.
    ''' </summary>
    Private Sub optMetodo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMetodo_1.CheckedChanged, optMetodo_2.CheckedChanged, optMetodo_3.CheckedChanged, _
        optMetodo_4.CheckedChanged, optMetodo_5.CheckedChanged, optMetodo_6.CheckedChanged, optMetodo_7.CheckedChanged
        Dim nBoton As Integer
        Dim elBoton As RadioButton = sender
        nBoton = getIndex(elBoton.Name)
        nMetodo = nBoton
        Me.GroupBox3.Text = elBoton.Text

        ' The test nMetodo = 2 Or nMetodo >= 5 is the same one used in Observaciones, DaButi and
        ' Accept for the methods that need a second temperature series.
        Me.Label2.Text = If(nMetodo = 2 Or nMetodo >= 5, sRotu1, sRotu0)
        panTemper.Visible = nMetodo = 2 Or nMetodo >= 5
        GroupBox9.Visible = nMetodo = 2 Or nMetodo >= 5
        ' The tall layout of 375 pixels is used for methods 2 and 5 to 7.
        Me.GroupBox3.Height = If(nMetodo = 1 Or nMetodo = 3 Or nMetodo = 4, 110, 375)
        Me.GroupBox4.Visible = nMetodo = 3
        Me.GroupBox5.Visible = nMetodo = 4
        Me.GroupBox7.Visible = nMetodo >= 5
        Me.GroupBox10.Visible = nMetodo >= 5
        If nMetodo = 2 Or nMetodo >= 5 Then
            ' Method 7 disables the sunshine group, which matches DaButi and Accept skipping the
            ' sunshine checks for it.
            GroupBox9.Enabled = nMetodo <> 7
            If nMetodo >= 5 Then
                Me.Label16.Text = If(nMetodo = 7, rotuloTexto_3, rotuloTexto_2)
                Me.cmdHelp_2.Visible = Not (nMetodo = 7)
                Me.txtDatos_2.Visible = Not (nMetodo = 7)
                Me.txtDatos_3.Visible = nMetodo = 7
                ' Each switch to method 5 or 6 resets the albedo box to that method's default,
                ' 0.23 or 0.06, and drops whatever the user had typed.
                Me.txtDatos_2.Text = If(nMetodo = 5, "0.23", "0.06")
                Me.Label15.Visible = nMetodo = 7
            End If
        End If

        activaChkTmedia()
        DaButi()

    End Sub

    ''' <summary>
    ''' Sets the series label for the vapour option, shows cmb_4 only for option 1 and hides both
    ''' combos for option 4, then rebuilds cmb_3 for the new option.
    ''' </summary>
    Private Sub optVapor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVapor_1.CheckedChanged, optVapor_3.CheckedChanged, optVapor_2.CheckedChanged, optVapor_4.CheckedChanged
        Dim nBoton As Integer
        Dim elBoton As RadioButton = sender
        nBoton = getIndex(elBoton.Name)
        nVapor = nBoton
        Select Case nVapor
            Case 1
                Me.Label1.Text = rotuloSerie_1
            Case 2
                Me.Label1.Text = rotuloSerie_2
            Case 3
                Me.Label1.Text = rotuloSerie_3
        End Select
        Me.Label1.Visible = (nVapor <> 4)
        Me.cmb_3.Visible = (nVapor <> 4)
        ' Only option 1 uses the second humidity combo; the series already in _miSerieH2 stays set
        ' but is not checked for the other options.
        Me.Label5.Visible = (nVapor = 1)
        Me.cmb_4.Visible = (nVapor = 1)

        If nVapor <> 4 Then
            ' Clearing resets the selection to -1, so selecting index 0 afterwards always raises
            ' cmb_3_SelectedIndexChanged and drops the earlier pick. Options 1 and 2 list the
            ' humidity series, option 3 the dew-point ones.
            Me.cmb_3.Items.Clear()
            Me.cmb_3.Items.Add(New vTipoDuploObjeto(Nothing, ""))
            If nVapor <> 3 Then
                For Each unObjet As vTipoDuploObjeto In Me.losItemsHumedad
                    Me.cmb_3.Items.Add(unObjet)
                Next
            Else
                For Each unObjet As vTipoDuploObjeto In Me.losItemsRocio
                    Me.cmb_3.Items.Add(unObjet)
                Next
            End If
            If Me.cmb_3.Items.Count > 0 Then Me.cmb_3.SelectedIndex = 0
        End If

        DaButi()
    End Sub

    ''' <summary>
    ''' Switches between the typed wind speed and the wind series combo; nothing is re-checked until
    ''' the next call to DaButi.
    ''' </summary>
    Private Sub optVelo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVelo_1.CheckedChanged, optVelo_2.CheckedChanged
        Dim nBoton As Integer
        Dim elBoton As RadioButton = sender
        nBoton = getIndex(elBoton.Name)
        nVelo = nBoton
        Me.txtDatos_5.Visible = (nVelo = 1)
        Me.lblUnis_5.Visible = (nVelo = 1)

        Me.cmb_5.Visible = (nVelo = 2)

    End Sub

    ''' <summary>
    ''' Limits typing in the decimal boxes to numeric keys; range limits are applied on LostFocus.
    ''' </summary>
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress, txtDatos_2.KeyPress, txtDatos_3.KeyPress, txtDatos_4.KeyPress, txtDatos_5.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub

    ''' <summary>
    ''' Clamps each box to its range when it loses focus: KT 0.1..0.25, albedo 0..1, area from 0.1,
    ''' elevation 0..10000 and wind 0..30. So 0.3 typed as KT becomes 0.25.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus, txtDatos_2.LostFocus, txtDatos_3.LostFocus, txtDatos_4.LostFocus, txtDatos_5.LostFocus
        Dim elBoton As TextBox = sender
        Dim nBoton As Integer = getIndex(elBoton.Name)
        Dim nValor As Single = CSng(ToNumber(elBoton.Text))
        Select Case nBoton
            Case 1
                nValor = fMax(Of Single)(0.1, fMin(Of Single)(nValor, 0.25))
            Case 2
                nValor = fMax(Of Single)(0, fMin(Of Single)(nValor, 1))
            Case 3
                'Ningún límite superior:
                nValor = fMax(Of Single)(0.1, fMin(Of Single)(nValor, 1.0E+10F))
            Case 4
                nValor = fMax(Of Single)(0, fMin(Of Single)(nValor, 10000))
            Case 5
                nValor = fMax(Of Single)(0, fMin(Of Single)(nValor, 30))
        End Select
        elBoton.Text = nValor
        DaButi()
    End Sub

    Private Sub txtCoef_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCoef_1.KeyPress, txtCoef_2.KeyPress, txtCoef_3.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub

    ''' <summary>
    ''' Each crop coefficient is held within 0..2; for example 2.4 becomes 2.
    ''' </summary>
    Private Sub txtCoef_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCoef_1.LostFocus, txtCoef_2.LostFocus, txtCoef_3.LostFocus
        Dim elBoton As TextBox = sender
        Dim nBoton As Integer = getIndex(elBoton.Name)
        Dim nValor As Single = CSng(ToNumber(elBoton.Text))
        nValor = fMax(Of Single)(0, fMin(Of Single)(nValor, 2))
        elBoton.Text = nValor
        DaButi()
    End Sub

    Private Sub txtEtapa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEtapa_1.KeyPress, txtEtapa_2.KeyPress, txtEtapa_3.KeyPress, txtEtapa_4.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub

    ''' <summary>
    ''' Each stage is held within 0..365 on its own; DaButi then checks that the four add up to
    ''' between 1 and 365.
    ''' </summary>
    Private Sub txtEtapa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEtapa_1.LostFocus, txtEtapa_2.LostFocus, txtEtapa_3.LostFocus, txtEtapa_4.LostFocus
        Dim elBoton As TextBox = sender
        Dim nBoton As Integer = getIndex(elBoton.Name)
        Dim nValor As Single = CSng(ToNumber(elBoton.Text))
        nValor = fMax(Of Single)(0, fMin(Of Single)(nValor, 365))
        elBoton.Text = nValor
        DaButi()
    End Sub

    ''' <summary>
    ''' Latitude parts take whole numbers only; decimals are not allowed in any of the three boxes.
    ''' </summary>
    Private Sub txtLat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLat_1.KeyPress, txtLat_2.KeyPress, txtLat_3.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub

    ''' <summary>
    ''' Degrees are clamped to 10..80, the same range cmb_1 uses for a series' latitude.
    ''' </summary>
    Private Sub txtLat_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLat_1.LostFocus
        Dim nValor As Integer = CInt(ToNumber(txtLat_1.Text))
        nValor = fMax(Of Integer)(10, fMin(Of Integer)(nValor, 80))
        txtLat_1.Text = nValor
    End Sub

    ''' <summary>
    ''' Minutes and seconds are each held within 0..59, so a typed 75 becomes 59 and does not carry
    ''' into the next unit.
    ''' </summary>
    Private Sub txtLat_2y3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLat_2.LostFocus, txtLat_3.LostFocus
        Dim elBoton As TextBox = sender
        Dim nValor As Integer = CInt(ToNumber(elBoton.Text))
        nValor = fMax(Of Integer)(0, fMin(Of Integer)(nValor, 59))
        elBoton.Text = nValor
    End Sub


End Class
