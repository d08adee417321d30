' A dialog that gathers inputs for a Blaney-Criddle style calculation: a date period, one of four
' methods, a latitude, one or two temperature series, a KT value, four crop stage lengths and
' three coefficients. Load fills defaults and the two series combos, and selecting a combo entry
' replaces the working series with a clone and derives the latitude and period from it. Every edit
' ends in DaButi, which enables or disables Accept. BAceptar_Click averages or trims the working
' series to the period, copies the text boxes into the fields behind the read-only properties, and
' hides the form so the caller can read them. A help PDF taken from the assembly resources can be
' opened in an external viewer, which is shut down and its temporary file deleted when the dialog
' ends.
Option Strict On
Option Explicit On

Imports funGene

Partial Public Class frmCalcuETP
    Inherits braraZo.ctlFormRelleno

    ''' <summary>
    ''' Sets control captions from shared global strings and from this form's resource file. sIdioma
    ''' must already hold a culture name, as Load ensures. Any exception, such as an unknown culture
    ''' name, goes to idiomaError, which can leave some captions unset.
    ''' </summary>
    Private Sub Establecer_Idioma()
        '--------------------------
        Try
            '
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
            lblFecha_2.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst

            Label3.Text = APLI_TRASERO_LATITUD

            Dim miRecursos As New System.Resources.ResourceManager(GetType(frmCalcuETP))
            ' The ResourceManager resolves GetString through the thread's CurrentUICulture, so the
            ' culture must be set before the lookups below. This changes the whole UI thread, not
            ' just this form.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            Text = miRecursos.GetString("titulo")

            GroupBox1.Text = miRecursos.GetString("periodo")
            GroupBox2.Text = miRecursos.GetString("metodo")

            chkDatos_0.Text = miRecursos.GetString("pregunta")

            optMetodo_3.Text = "Blaney-Criddle: " & miRecursos.GetString("metodo3") & " (ETo)"
            optMetodo_4.Text = "Blaney-Criddle: " & miRecursos.GetString("metodo4") & " (ETc)"

            ' Kept in fields rather than written to a label, because Label2 switches between them
            ' by method and Observaciones reuses them.
            sRotu0 = miRecursos.GetString("serieT0")
            sRotu1 = miRecursos.GetString("serieT1")

            Label4.Text = miRecursos.GetString("serieT2")
            Label5.Text = miRecursos.GetString("rotu1")
            Label6.Text = miRecursos.GetString("nota1")

            CheckBox1.Text = miRecursos.GetString("rotu2")
            Label7.Text = miRecursos.GetString("nota2")

            ' The method 3 and method 4 groups show the same option, so CheckBox2 and Label8 reuse
            ' the keys of CheckBox1 and Label7.
            CheckBox2.Text = miRecursos.GetString("rotu2")
            Label8.Text = miRecursos.GetString("nota2")

            Label9.Text = miRecursos.GetString("rotu3")

            lblEtapa_1.Text = miRecursos.GetString("l_ini")
            lblEtapa_2.Text = miRecursos.GetString("l_desa")
            lblEtapa_3.Text = miRecursos.GetString("l_media")
            lblEtapa_4.Text = miRecursos.GetString("l_fin")

            Label10.Text = miRecursos.GetString("rotu4")

            lblCoef_1.Text = miRecursos.GetString("l_ini")
            lblCoef_2.Text = miRecursos.GetString("l_medio")
            lblCoef_3.Text = miRecursos.GetString("l_fin")

            Label19.Text = miRecursos.GetString("rotu5")

        Catch
            idiomaError(sIdioma)
        End Try
    End Sub

    '------------------------------------------------------------------------
    '------------------------------------------------------------------------

    '-----------

    '-----------

    Public ReadOnly Property Coeficientes() As Single()
        '----------------------------------------------
        Get
            ' Returns the array object itself, so the caller shares it with this form.
            ' BAceptar_Click fills indices 1 to 3 only when Accept succeeds.
            Coeficientes = aCoefi
        End Get
    End Property

    Public ReadOnly Property Etapas() As Integer()
        '------------------------------------------
        Get
            ' Indices 1 to 4 hold the stage lengths in days from txtEtapa_1..4, written only on a
            ' successful Accept.
            Etapas = aEtapas
        End Get
    End Property

    Public ReadOnly Property FechaSiembra() As Date
        '--------------------------------------------
        Get
            ' Reads the picker live rather than a value captured on Accept, so it reflects the
            ' picker even after Cancel. The picker shows only day and month, and its year comes
            ' from the Now set in Load.
            FechaSiembra = DateTimePicker1.Value
        End Get
    End Property

    Public ReadOnly Property KT() As Single
        '--------------------------------
        Get
            ' Updated only on Accept, from txtDatos_2, whatever the method.
            Kt = nKT
        End Get
    End Property

    Public ReadOnly Property Latitud() As Single
        '-----------------------------------------
        Get
            ' Set on Accept from degrees, minutes and seconds, e.g. 37, 30, 36 gives 37 + 30/60 +
            ' 36/3600 = 37.51.
            Latitud = nLati
        End Get
    End Property

    Public ReadOnly Property Metodo() As Integer
        '-----------------------------------------
        Get
            ' Method number 1 to 4, taken from the index suffix of the checked radio button's
            ' name.
            Metodo = nMetodo
        End Get
    End Property

    ''' <summary>
    ''' Builds a short text summary of the chosen settings. For method 2 it gives "Method: option.",
    ''' a latitude line, then both series names and KT. For methods 3 and 4 it gives T1's name plus
    ''' the Phelan checkbox as yes or no. Latitude uses the current culture's number format.
    ''' </summary>
    Public ReadOnly Property Observaciones() As String
        '-----------------------------------------------
        Get
            Dim sCadAux1 As String

            sCadAux1 = GroupBox2.Text
            sCadAux1 &= ": "
            Select Case nMetodo
                Case 1
                    sCadAux1 &= optMetodo_1.Text
                Case 2
                    sCadAux1 &= optMetodo_2.Text
                Case 3
                    sCadAux1 &= optMetodo_3.Text
                Case 4
                    sCadAux1 &= optMetodo_4.Text
            End Select
            sCadAux1 &= "." & vbCrLf

            sCadAux1 &= Label3.Text & ": " & Latitud.ToString & "." & vbCrLf

            If nMetodo = 2 Then
                ' Relies on _miSerieT2 having been set by a ComboBox_3 selection, which Load
                ' triggers when the series list is non-empty.
                sCadAux1 &= sRotu1 & ": " & _miSerieT1.Nombre & ". "
                sCadAux1 &= Label4.Text & ": " & _miSerieT2.Nombre & ". "
                sCadAux1 &= Label5.Text & ": " & KT.ToString
            Else
                sCadAux1 &= sRotu0 & ": " & _miSerieT1.Nombre
            End If

            sCadAux1 &= "."

            If nMetodo > 2 Then
                ' Method 4 reports CheckBox2 and method 3 reports CheckBox1, matching the group
                ' that Phelan reads.
                sCadAux1 &= vbCrLf & If(nMetodo = 4, CheckBox2.Text, CheckBox1.Text) & ": " & If(Phelan, APLI_GENE_ITEM_SI, APLI_GENE_ITEM_NO) & "."
            End If

            Observaciones = sCadAux1.Trim
        End Get
    End Property

    Public ReadOnly Property SerieTmin() As clsSerieDatosTempo
        '-------------------------------------------------------
        Get
            SerieTmin = _miSerieT1
        End Get
    End Property

    Public ReadOnly Property SerieTmax() As clsSerieDatosTempo
        '--------------------------------------------------------
        Get
            SerieTmax = _miSerieT2
        End Get
    End Property

    Public ReadOnly Property Phelan() As Boolean
        '-----------------------------------------
        Get
            ' For methods 1 and 2 neither branch runs, and the property returns its default False.
            If nMetodo = 3 Then
                Phelan = CheckBox1.Checked
            ElseIf nMetodo = 4 Then
                Phelan = CheckBox2.Checked
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stores the project, which supplies the picker range and the date-rounding mode, the
    ''' candidate series list and the initially selected series. Load depends on these values.
    ''' bPeriodoFijo disables the period group so the user cannot change the dates.
    ''' </summary>
    Public Sub New( _
        ByVal eseProyecto As clsProyectoTrasero, _
        ByVal seriesT As ArrayList, _
        ByVal miSerieT1 As clsSerieDatosTempo, bPeriodoFijo As Boolean _
        )
        '-----------------------------------------------------------------
        Call MyBase.New()

        'Llamada necesaria para el Diseñador
        InitializeComponent()

        _miProyecto = eseProyecto
        _misSeriesT = seriesT
        _miSerieT1 = miSerieT1
        GroupBox1.Enabled = Not bPeriodoFijo

    End Sub

    ''' <summary>
    ''' Recomputes whether the inputs can be accepted, enables BAceptar_1 to match, and returns the
    ''' flag. The start date must come before the end date and the series list must be non-empty.
    ''' Method 2 also needs KT between 0.1 and 0.25, and method 4 needs the four stage lengths to
    ''' sum to between 1 and 365. VB Case blocks do not fall through, so the empty Case 1 and Case 3
    ''' add no checks and the stage sum applies only to method 4.
    ''' </summary>
    Public Function DaButi() As Boolean
        '-------------------------------
        Dim i As Single

        DaButi = True

        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then DaButi = False

        If _misSeriesT Is Nothing OrElse _misSeriesT.Count <= 0 Then
            DaButi = False
        End If

        If DaButi Then
            Select Case nMetodo
                Case 1
                Case 2
                    i = CSng(ToNumber(txtDatos_2.Text))
                    ' These are the same bounds that txtDatos_2_LostFocus clamps to, so a value
                    ' fixed on focus loss passes here.
                    DaButi = InterCerrado(0.1, i, 0.25)
                Case 3
                Case 4

                    ' Cleared first so no stale total stays visible when the sum falls outside the
                    ' range.
                    txtEtapa_5.Text = ""
                    i = 0
                    i += CSng(ToNumber(txtEtapa_1.Text))
                    i += CSng(ToNumber(txtEtapa_2.Text))
                    i += CSng(ToNumber(txtEtapa_3.Text))
                    i += CSng(ToNumber(txtEtapa_4.Text))

                    ' Example: 30 + 40 + 50 + 20 = 140 is accepted and txtEtapa_5 shows 140. All
                    ' zeros gives 0 and is rejected.
                    DaButi = InterCerrado(1.0!, i, 365.0!)

                    If DaButi Then
                        txtEtapa_5.Text = i.ToString
                    End If

            End Select
        End If

        '-----------
        BAceptar_1.Enabled = DaButi

    End Function

    ''' <summary>
    ''' Splits a decimal latitude into the degree, minute and second boxes using GradoMinutoSegundo.
    ''' sCar is a prefix that routine returns, and it is placed before the degrees. Seconds are
    ''' rounded to a whole number because the seconds box accepts integers only.
    ''' </summary>
    Private Sub escribeLati(ByVal nValor As Single)
        '---------------------------------------------
        Dim g, m As Integer
        Dim sg As Single
        Dim sCar As String = ""

        GradoMinutoSegundo(nValor, sCar, g, m, sg, 0)

        txtLat_1.Text = sCar & g.ToString
        txtLat_2.Text = m.ToString
        txtLat_3.Text = CInt(Math.Round(sg)).ToString

    End Sub

    ''' <summary>
    ''' Shared by Cancel (index 0) and Accept (index 1), which are told apart by getIndex on the
    ''' button name. Accept validates the period, then prepares T1, and T2 too for method 2: it
    ''' either replaces the series data with monthly means, or requires no bad data and trims the
    ''' series to the period. After that it copies the inputs into the fields and sets DialogResult
    ''' OK. Any failure shows a message and returns with the form still open. Both buttons then shut
    ''' down the help viewer and hide the form.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim Lista As Button = CType(sender, Button)
        Dim n As Integer = getIndex(Lista.Name)

        Dim buenas As Boolean = True
        '--------------------------
        Dim fecha1 As Date = DateTimePicker_1.Value
        Dim fecha2 As Date = DateTimePicker_2.Value

        Dim nnumeDatos_3 As Integer

        Dim vDatosAux() As Single


        Dim dSerieAux As clsSerieDatosTempo
        '----------------------------------

        If n = 1 Then
            '--------
            buenas = Me.DaButi

            ' DaButi gives no message, so the date order is checked again here to tell the user
            ' why Accept failed.
            If fecha1 >= fecha2 Then
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                buenas = False
            End If

            ' The dates are rounded to the project's temporal treatment, with True for the start
            ' and False for the end. The rounded dates are then used for the length check and the
            ' series work below.
            fecha1 = redondeaFecha(fecha1, _miProyecto.TratamientoTemporal, True)
            fecha2 = redondeaFecha(fecha2, _miProyecto.TratamientoTemporal, False)

            If buenas Then
                ' Requires at least 365 days between the dates. For example, 1 Jan to 31 Dec of a
                ' non-leap year counts 364 and is rejected, while 1 Jan to 1 Jan of the next year
                ' counts 365 and passes.
                If DateDiff(DateInterval.Day, fecha1, fecha2) < 365 Then
                    MsgBox(APLI_TRASERO_AVISO4, MsgBoxStyle.Exclamation)
                    buenas = False
                End If
            End If

            If buenas Then
                '------------------
                If chkDatos_0.Checked Then
                    '----------------------
                    vDatosAux = mediasMesEntreFechas(_miSerieT1, fecha1, fecha2)

                    ' An array with upper bound 0 is treated as no usable monthly means.
                    If UBound(vDatosAux) = 0 Then
                        MsgBox(APLI_TRASERO_AVISO5_2 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                        buenas = False
                    Else
                        '-----------------------------------------------------------------
                        _miSerieT1.FechaInicio = fecha1
                        ' Overwrites the working series, which after a combo selection is the
                        ' object returned by clonaClase rather than the entry in _misSeriesT.
                        _miSerieT1.insertarDatosVector(vDatosAux)
                    End If

                Else
                    '-------------
                    nnumeDatos_3 = _miSerieT1.obtenerNumeroDatosMalos(fecha1, fecha2)
                    If nnumeDatos_3 > 0 Then
                        MsgBox(APLI_TRASERO_AVISO5_2 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                        buenas = False
                    Else
                        ' Trimming happens only when the series bounds differ from the period. A
                        ' clone serves as the source while copiaRestringida refills _miSerieT1
                        ' between the two dates.
                        If _miSerieT1.FechaInicio <> fecha1 Or _miSerieT1.FechaFinal <> fecha2 Then
                            '-------------------------------------------------------------------
                            dSerieAux = CType(_miSerieT1.clonaClase, clsSerieDatosTempo)
                            _miSerieT1.copiaRestringida(dSerieAux, fecha1, fecha2, 1.0!)

                            ' If the trimmed series does not reach fecha2, the series does not
                            ' cover the whole period.
                            If _miSerieT1.FechaFinal <> fecha2 Then
                                MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                                buenas = False
                            End If

                        End If
                    End If

                End If
            End If

            '--------
            If buenas And nMetodo = 2 Then
                If chkDatos_0.Checked Then
                    '----------------------
                    vDatosAux = mediasMesEntreFechas(_miSerieT2, fecha1, fecha2)

                    If UBound(vDatosAux) = 0 Then
                        MsgBox(APLI_TRASERO_AVISO5_2 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                        buenas = False
                    Else
                        '-----------------------------------------------------------------
                        _miSerieT2.FechaInicio = fecha1
                        _miSerieT2.insertarDatosVector(vDatosAux)
                    End If

                Else
                    '-------------
                    nnumeDatos_3 = _miSerieT2.obtenerNumeroDatosMalos(fecha1, fecha2)
                    If nnumeDatos_3 > 0 Then
                        MsgBox(APLI_TRASERO_AVISO5_2 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                        buenas = False
                    Else
                        If _miSerieT2.FechaInicio <> fecha1 Or _miSerieT2.FechaFinal <> fecha2 Then
                            '-------------------------------------------------------------------
                            dSerieAux = CType(_miSerieT2.clonaClase, clsSerieDatosTempo)
                            _miSerieT2.copiaRestringida(dSerieAux, fecha1, fecha2, 1.0!)

                            If _miSerieT2.FechaFinal <> fecha2 Then
                                MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                                buenas = False
                            End If
                        End If
                    End If
                End If

            End If

            '-----------
            If Not buenas Then Exit Sub

            '-----------
            nLati = CSng(ToNumber(txtLat_1.Text)) + CSng(ToNumber(txtLat_2.Text)) / 60 + CSng(ToNumber(txtLat_3.Text)) / 3600
            '-----------

            nKT = CSng(ToNumber(txtDatos_2.Text))

            ' Arrays are filled from index 1, so aEtapas needs an upper bound of at least 4 and
            ' aCoefi at least 3.
            aEtapas(1) = CInt(ToNumber(txtEtapa_1.Text))
            aEtapas(2) = CInt(ToNumber(txtEtapa_2.Text))
            aEtapas(3) = CInt(ToNumber(txtEtapa_3.Text))
            aEtapas(4) = CInt(ToNumber(txtEtapa_4.Text))

            aCoefi(1) = CSng(ToNumber(txtCoef_1.Text))
            aCoefi(2) = CSng(ToNumber(txtCoef_2.Text))
            aCoefi(3) = CSng(ToNumber(txtCoef_3.Text))
            '-----------
            DialogResult = System.Windows.Forms.DialogResult.OK

        Else
            DialogResult = System.Windows.Forms.DialogResult.Cancel

        End If

        ' Tells FormClosing that the dialog has already been ended, so it does not run the Cancel
        ' path again.
        bCerrarForm = True

        ' A non-empty FileName means a help viewer was started and has not been reported as
        ' exited. The window is asked to close, the handle is released, and the code waits a
        ' second before deleting the temporary PDF so the viewer can let go of the file.
        If miProceso.StartInfo.FileName <> "" Then
            Try
                miProceso.CloseMainWindow()
            Catch ex As Exception
            End Try
            miProceso.Close()

            miProceso = Nothing
            '-----------------
            WaitSeconds(1)
            borradoSeguroDeArchivo(unArchi.NombreCompleto)
        End If

        ' Hidden rather than disposed, so the caller can still read the properties afterwards.
        Me.Hide()
    End Sub

    Private Sub chkDatos_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_0.CheckedChanged
        '------------------------------------------------------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Opens the embedded help PDF, but only when no viewer is running, meaning FileName is empty
    ''' or the process has exited. The whole resource is read into memory. It is written to a
    ''' time-stamped file in the TEMP folder only if unArchi does not already point to an existing
    ''' file, so repeated clicks reuse the same file. Every exception is swallowed.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp_1.Click
        '--------------------------------------------------------------------------------------------------------
        Try

            If miProceso.StartInfo.FileName = "" OrElse miProceso.HasExited Then

                Dim miAssembly As System.Reflection.Assembly
                miAssembly = System.Reflection.Assembly.GetExecutingAssembly

                '*** VOY A SACAR EL PDF CON UN STREAM *******************
                Dim stream As System.IO.Stream = miAssembly.GetManifestResourceStream("funTrasero.COEF_CULTIVO.pdf")

                Dim nLong As Integer = CInt(stream.Length)
                ' VB array bounds are inclusive, so the buffer has one spare byte that is never
                ' written to the file.
                Dim aBuffer(nLong) As Byte
                stream.Read(aBuffer, 0, nLong)

                If buscaDir(unArchi.NombreCompleto, FileAttribute.Normal) = "" Then
                    unArchi = New clsArchivo(Environment.GetEnvironmentVariable("TEMP") & _
                                            "\Temporal_" & Format(Now, "yyyyMMdd_HHmmss") & ".pdf", "", "", "")
                    '-----------
                    Dim escribeStream As System.IO.Stream = System.IO.File.OpenWrite(unArchi.NombreCompleto)
                    escribeStream.Write(aBuffer, 0, nLong)

                    '------------------
                    escribeStream.Close()
                    escribeStream.Dispose()
                End If

                stream.Close()
                stream.Dispose()
                '--------------------------------------------------------------------------

                '------------------------------------------------
                miProceso.StartInfo.FileName = unArchi.NombreCompleto

                miProceso.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                miProceso.Start()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Makes the selected series the working T1 as a clone, then derives a latitude from it. If the
    ''' stored UTM coordinates fall in the 6-digit X and 7-digit Y ranges, they are converted with
    ''' zone 30 North. Otherwise the series' own Latitud is used. The period pickers are then set to
    ''' the series dates and the monthly-mean option is re-evaluated.
    ''' </summary>
    Private Sub ComboBox_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_2.SelectedIndexChanged
        '-------------------------------------------------------------------------------------------------------------------------------
        Dim viAuxSerie As funGene.funDeclara.vTipoDuploObjeto = CType(ComboBox_2.SelectedItem, funGene.funDeclara.vTipoDuploObjeto)
        Dim Xutm, Yutm As Integer
        Dim miCoordena As clsCoordena

        _miSerieT1 = CType(CType(viAuxSerie.oDato, clsSerieDatosTempo).clonaClase, clsSerieDatosTempo)

        ' This local shadows the nLati field, so choosing a series only changes the latitude
        ' boxes. The stored latitude changes only on Accept.
        Dim nLati As Double
        Dim nLongi As Double

        If InterCerrado(100000, CType(_miSerieT1.X_UTM, Integer), 999999) AndAlso _
           InterCerrado(1000000, CType(_miSerieT1.Y_UTM, Integer), 9999999) Then
            '------------------------------------------------------------------------------------------
            Xutm = CInt(_miSerieT1.X_UTM)
            Xutm = fMax(100000, fMin(Xutm, 999999))
            Yutm = CInt(_miSerieT1.Y_UTM)
            Yutm = fMax(1000000, fMin(Yutm, 9999999))

            miCoordena = New clsCoordena(9)
            ' Utm2Grados returns longitude and latitude through its last two arguments.
            Call miCoordena.Utm2Grados(CDbl(Xutm), CDbl(Yutm), 30, "N", nLongi, nLati)
        Else
            nLati = _miSerieT1.Latitud
        End If

        ' Clamping keeps the values inside the picker's MinDate and MaxDate, since the series
        ' dates may fall outside the project range. Each assignment fires ValueChanged and so
        ' DaButi.
        DateTimePicker_1.Value = fMax(DateTimePicker_1.MinDate, fMin(_miSerieT1.FechaInicio, DateTimePicker_1.MaxDate))
        DateTimePicker_2.Value = fMax(DateTimePicker_2.MinDate, fMin(_miSerieT1.FechaFinal, DateTimePicker_2.MaxDate))

        ' A zero latitude becomes 37 and the result is limited to between 10 and 80, e.g. 85 gives
        ' 80. These are the same limits txtLat_1_LostFocus applies.
        If nLati = 0 Then nLati = 37.0#
        nLati = fMax(10.0#, fMin(nLati, 80.0#))

        escribeLati(CSng(nLati))

        activaChkTmedia()
    End Sub

    ''' <summary>
    ''' Makes the selected series the working T2 as a clone. Only method 2 uses it.
    ''' </summary>
    Private Sub ComboBox_3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_3.SelectedIndexChanged
        '-------------------------------------------------------------------------------------------------------------------------------
        Dim viAuxSerie As funGene.funDeclara.vTipoDuploObjeto = CType(ComboBox_3.SelectedItem, funGene.funDeclara.vTipoDuploObjeto)
        '-------------------
        _miSerieT2 = CType(CType(viAuxSerie.oDato, clsSerieDatosTempo).clonaClase, clsSerieDatosTempo)

        activaChkTmedia()

    End Sub

    ''' <summary>
    ''' The monthly-mean option is available only when T1 is a temperature series with daily or
    ''' monthly treatment, and for method 2 T2 must be one too.
    ''' </summary>
    Private Sub activaChkTmedia()
        '------------------------
        chkDatos_0.Enabled = (Not _miSerieT1 Is Nothing AndAlso _
                              _miSerieT1.TipoSerieTemporal = Tipo_Serie_Temporal.Temperatura AndAlso _
                            (_miSerieT1.TratamientoTemporal = Tratamiento_Temporal.diario Or _
                             _miSerieT1.TratamientoTemporal = Tratamiento_Temporal.mensual))

        If nMetodo = 2 And chkDatos_0.Enabled Then
            chkDatos_0.Enabled = (Not _miSerieT2 Is Nothing AndAlso _
                                  _miSerieT2.TipoSerieTemporal = Tipo_Serie_Temporal.Temperatura AndAlso _
                                (_miSerieT2.TratamientoTemporal = Tratamiento_Temporal.diario Or _
                                 _miSerieT2.TratamientoTemporal = Tratamiento_Temporal.mensual))
        End If

        ' Unchecks the option whenever it is disabled, so Accept never averages a series that does
        ' not qualify.
        chkDatos_0.Checked = chkDatos_0.Checked And chkDatos_0.Enabled

    End Sub

    ''' <summary>
    ''' Rounds the picked date to the project's temporal treatment, with start or end rounding
    ''' chosen by the picker index. n = 1 is the start picker.
    ''' </summary>
    Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus
        '------------------------------------------------------------------------------------------------------------------------------------------------
        Dim Lista As DateTimePicker = CType(sender, DateTimePicker)
        Dim n As Integer = getIndex(Lista.Name)
        '--------------------------
        Dim aFecha As Date = Lista.Value
        '--------------------------

        Lista.Value = redondeaFecha(aFecha, _miProyecto.TratamientoTemporal, n = 1)

        DaButi()

    End Sub

    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_2.ValueChanged, DateTimePicker_1.ValueChanged
        '-------------------------------------------------------------------------------------------------------------------------------------------------------
        DaButi()

    End Sub

    ''' <summary>
    ''' Closing the window any other way runs the Cancel path, so DialogResult becomes Cancel and
    ''' the help viewer is cleaned up.
    ''' </summary>
    Private Sub frmCalcuETP_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '---------------------------------------------------------------------------------------------------------------------------------------------
        If Not bCerrarForm Then BAceptar_Click(BAceptar_0, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Applies the language, centres a 400x450 form on the primary screen and limits both pickers
    ''' to the project period. It then sets defaults: method 1, latitude 37 and KT 0.19. It fills
    ''' both combos from the same series list, and selecting an entry fires the combo handlers,
    ''' which create the working clones.
    ''' </summary>
    Private Sub frmCalcuETP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-------------------------------------------------------------------------------------------------------
        Dim PrimerDato As Boolean = False
        '------------------------------------
        Dim i, n As Integer
        '-----------

        sIdioma = IdiomaDeLaLibreria

        Call Establecer_Idioma()

        Me.Size = New System.Drawing.Size(400, 450)
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                 0, 0, System.Windows.Forms.BoundsSpecified.Location)

        '------------------
        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        ' MinDate and MaxDate are set before Value so that the value assignments below fall inside
        ' the range.
        DateTimePicker_1.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_1.MinDate = _miProyecto.FechaInicio
        DateTimePicker_1.MaxDate = _miProyecto.FechaFinal

        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_2.MinDate = _miProyecto.FechaInicio
        DateTimePicker_2.MaxDate = _miProyecto.FechaFinal

        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM"

        DateTimePicker_1.Value = _miProyecto.FechaInicio
        DateTimePicker_2.Value = _miProyecto.FechaFinal

        '-----------
        nMetodo = 1
        optMetodo_1.Checked = True
        '-----------
        Label2.Text = sRotu0

        GroupBox3.Visible = False
        GroupBox4.Visible = False
        GroupBox5.Visible = False

        ' The three method groups share one position, since optMetodo_CheckedChanged shows at most
        ' one of them.
        GroupBox4.Location = GroupBox3.Location
        GroupBox5.Location = GroupBox3.Location

        '-----------
        chkDatos_0.Checked = False

        escribeLati(37.0!)
        txtDatos_2.Text = CStr(0.19)

        CheckBox1.Checked = False
        CheckBox2.Checked = False

        DateTimePicker1.Value = Now

        If Not _misSeriesT Is Nothing AndAlso _misSeriesT.Count > 0 Then

            ComboBox_2.Items.Clear()
            ComboBox_3.Items.Clear()

            n = 0
            i = 0
            '------------------------------------
            For Each seri As clsSerieDatosTempo In _misSeriesT
                '------------------------------------------------------------------------------------
                ComboBox_2.Items.Add(New funGene.funDeclara.vTipoDuploObjeto(seri, seri.Nombre))
                ComboBox_3.Items.Add(New funGene.funDeclara.vTipoDuploObjeto(seri, seri.Nombre))

                ' The match is by object identity. If the constructor's series is not in the list,
                ' index 0 is selected.
                If Not _miSerieT1 Is Nothing AndAlso (_miSerieT1 Is seri) Then
                    i = n
                End If
                '--------------
                n += 1

            Next

            If ComboBox_2.Items.Count > 0 Then
                ' Both combos start on the same entry, so T2 initially matches T1.
                ComboBox_2.SelectedIndex = i
            End If

            If ComboBox_3.Items.Count > 0 Then
                ComboBox_3.SelectedIndex = i
            End If
            '--------------------------------------------------------------------------

            PrimerDato = True

        End If

        '----------------------
        miProceso.StartInfo.FileName = ""

        ' Run last so the Accept button reflects all the defaults set above.
        DaButi()
    End Sub

    ''' <summary>
    ''' Clearing FileName lets cmdHelp start a new viewer and makes BAceptar_Click skip the viewer
    ''' cleanup.
    ''' </summary>
    Private Sub miProceso_Exited(ByVal sender As Object, ByVal e As System.EventArgs) Handles miProceso.Exited
        '----------------------------------------------------------------------------------------------------
        miProceso.StartInfo.FileName = ""
    End Sub

    ''' <summary>
    ''' Sets the method from the radio button's index, shows only that method's group, and swaps
    ''' Label2 between the single-series and two-series captions. It then re-checks the monthly-mean
    ''' option and the Accept state.
    ''' </summary>
    Private Sub optMetodo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMetodo_2.CheckedChanged, optMetodo_1.CheckedChanged, optMetodo_3.CheckedChanged, optMetodo_4.CheckedChanged
        '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Dim Lista As RadioButton = CType(sender, RadioButton)
        Dim n As Integer = getIndex(Lista.Name)
        Dim m As Integer
        '--------------------------
        nMetodo = n

        ' Method 4 needs a taller form (545) for its stage and coefficient group, and the other
        ' methods use 450. The Accept panel is moved to 62 pixels above the new height.
        m = If(nMetodo = 4, 545, 450)

        Label2.Text = If(nMetodo = 2, sRotu1, sRotu0)

        GroupBox3.Visible = (nMetodo = 2)
        GroupBox4.Visible = (nMetodo = 3)
        GroupBox5.Visible = (nMetodo = 4)

        If Me.Height <> m Then
            Me.Height = m
            picAceptar.Top = m - 62
        End If

        activaChkTmedia()

        '-----------
        DaButi()

    End Sub

    ''' <summary>
    ''' Restricts KT typing to numeric keys through limitaTeclas.
    ''' </summary>
    Private Sub txtDatos_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_2.KeyPress
        '-----------------------------------------------------------------------------------------------------------------------------------------
        e = limitaTeclas(sender, e, RestriccionTeclas.soloNumeros, "")

    End Sub

    Private Sub txtDatos_2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_2.LostFocus
        '---------------------------------------------------------------------------------------------------------------------
        Dim n As Single
        '-------------

        n = CSng(ToNumber(txtDatos_2.Text))
        ' Clamps KT to between 0.1 and 0.25, e.g. 0.3 becomes 0.25.
        n = fMax(0.1!, fMin(n, 0.25!))
        txtDatos_2.Text = CStr(n)

        '-----------
        DaButi()

    End Sub

    Private Sub txtCoef_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCoef_1.KeyPress, txtCoef_2.KeyPress, txtCoef_3.KeyPress
        '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        e = limitaTeclas(sender, e, RestriccionTeclas.soloNumeros, "")

    End Sub

    ''' <summary>
    ''' Each crop coefficient is clamped to between 0 and 2, e.g. 2.4 becomes 2.
    ''' </summary>
    Private Sub txtCoef_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCoef_1.LostFocus, txtCoef_2.LostFocus, txtCoef_3.LostFocus
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        Dim Lista As TextBox = CType(sender, TextBox)
        Dim n As Integer = getIndex(Lista.Name)
        '--------------------------
        Dim aDato As Single = CSng(ToNumber(Lista.Text))
        '--------------------------
        aDato = fMax(0.0!, fMin(aDato, 2.0!))
        Lista.Text = CStr(aDato)

        '-----------
        DaButi()

    End Sub

    ''' <summary>
    ''' Stage lengths are whole days, so only integer keys are accepted.
    ''' </summary>
    Private Sub txtEtapa_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEtapa_3.KeyPress, txtEtapa_2.KeyPress, txtEtapa_1.KeyPress, txtEtapa_4.KeyPress
        '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        e = limitaTeclas(sender, e, RestriccionTeclas.soloEnteros, "")
    End Sub

    ''' <summary>
    ''' Each stage is clamped to between 0 and 365 days. The 1 to 365 limit on their sum is checked
    ''' in DaButi for method 4.
    ''' </summary>
    Private Sub txtEtapa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEtapa_3.LostFocus, txtEtapa_2.LostFocus, txtEtapa_1.LostFocus, txtEtapa_4.LostFocus
        '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Dim Lista As TextBox = CType(sender, TextBox)
        Dim n As Integer = getIndex(Lista.Name)
        '--------------------------
        Dim aDato As Single = CSng(ToNumber(Lista.Text))
        '--------------------------
        aDato = fMax(0.0!, fMin(aDato, 365.0!))
        Lista.Text = CStr(aDato)

        '-----------
        DaButi()

    End Sub

    ''' <summary>
    ''' The degree, minute and second boxes accept integer keys only.
    ''' </summary>
    Private Sub txtLat_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLat_1.KeyPress, txtLat_2.KeyPress, txtLat_3.KeyPress
        '-------------------------------------------------------------------------------------------------------------------------------------------------------------------
        e = limitaTeclas(sender, e, RestriccionTeclas.soloEnteros, "")
    End Sub

    ''' <summary>
    ''' Degrees are clamped to between 10 and 80, the same limits applied when a series is selected.
    ''' The Accept state is not re-evaluated here.
    ''' </summary>
    Private Sub txtLat_1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLat_1.LostFocus
        '-------------------------------------------------------------------------------------------------------------------
        Dim aDato As Integer = CInt(ToNumber(txtLat_1.Text))
        '--------------------------
        aDato = fMax(10, fMin(aDato, 80))
        txtLat_1.Text = CStr(aDato)

    End Sub

    ''' <summary>
    ''' Minutes and seconds are clamped to between 0 and 59, e.g. 75 becomes 59.
    ''' </summary>
    Private Sub txtLat_2y3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLat_2.LostFocus, txtLat_3.LostFocus
        '--------------------------------------------------------------------------------------------------------------------------------------
        Dim Lista As TextBox = CType((sender), TextBox)
        Dim aDato As Integer
        '-------------------

        aDato = CInt(ToNumber(Lista.Text))
        aDato = fMax(0, fMin(aDato, 59))
        Lista.Text = CStr(aDato)

    End Sub

End Class
