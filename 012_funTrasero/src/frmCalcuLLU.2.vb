' A dialog collects two time series chosen from lists handed to the constructor, plus a start and
' end date inside the project's period. It also collects either a single value or a lower and
' upper bound, and exposes all of these afterwards through read-only properties. Load localises
' the texts, limits the date pickers to the project period, fills both combo boxes and selects the
' series passed in; each selection then stores a clone of the chosen series. DaButi runs on every
' date change to keep the accept button in step with the inputs. The accept button runs a chain of
' checks and sets DialogResult.OK only when all of them pass; closing any other way goes through
' the cancel branch.
Imports funGene.funExtensiones
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funMisce

Imports funSuiteCH
Imports funTrasero.funTrasero

Public Class frmCalcuLLU
    Private _miProyecto As clsProyectoTrasero
    Private _misSeriesP As ArrayList
    Private _misSeriesETP As ArrayList
    Private _miSerieP As clsSerieDatosTempo
    Private _miSerieETP As clsSerieDatosTempo

    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set just before hiding so FormClosing knows a button already chose the DialogResult; while
    ''' it is False, a close from the window frame is treated as Cancel.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    'El valor temporal seleccionado por el usuario
    Private nRmin As Single
    ''' <summary>
    ''' In the classic method both bounds hold the same number; only the modified method reads a
    ''' separate upper bound from txtDatos_3, and acceptance requires it to be greater than the
    ''' lower one.
    ''' </summary>
    Private nRmax As Single
    ''' <summary>
    ''' Captions kept after localisation so optTipoDat_CheckedChanged and Observaciones can switch
    ''' the first value's label without reloading resources.
    ''' </summary>
    Private sRotu1 As String
    Private sRotu3 As String
    Private sIdioma As String = "es-ES"
    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_DESDE)
            lblFecha_2.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_HASTA)

            Dim oResSp As New Resources.ResourceManager(GetType(frmCalcuLLU))
            ' The UI culture is set before the GetString calls so the ResourceManager returns the
            ' strings for sIdioma; any failure, such as an unknown culture name, ends in
            ' idiomaError and leaves the remaining captions unchanged.
            Threading.Thread.CurrentThread.CurrentUICulture = _
                           New Globalization.CultureInfo(sIdioma)

            Me.Text = oResSp.GetString("titulo")
            Me.GroupBox1.Text = oResSp.GetString("periodo")
            Me.GroupBox2.Text = oResSp.GetString("metodo")
            Me.Label1.Text = oResSp.GetString("serieP")
            Me.Label2.Text = oResSp.GetString("serieT")
            Me.optTipoDat_1.Text = oResSp.GetString("clasico")
            Me.optTipoDat_2.Text = oResSp.GetString("modificado")
            sRotu1 = oResSp.GetString("capacidad")
            sRotu3 = oResSp.GetString("limiteInf")
            ' Label4's caption follows the option currently checked, the same choice
            ' optTipoDat_CheckedChanged makes later.
            If optTipoDat_1.Checked Then
                Me.Label4.Text = sRotu1
            Else
                Me.Label4.Text = sRotu3
            End If
            Me.Label5.Text = oResSp.GetString("limiteSup")
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub
#Region "Propiedades"
    ''' <summary>
    ''' Summary naming both selected series and the method; the classic method reports one value,
    ''' the modified one both bounds. It dereferences _miSerieP and _miSerieETP, so both must be set
    ''' when it is read.
    ''' </summary>
    Public ReadOnly Property Observaciones As String
        Get
            Dim sRes As String = ""
            sRes = Label1.Text & ": " & _miSerieP.Nombre & "." & vbCrLf
            sRes = sRes & Label2.Text & ": " & _miSerieETP.Nombre & "." & vbCrLf
            If optTipoDat_1.Checked Then
                sRes = sRes & optTipoDat_1.Text & ". "
                sRes = sRes & sRotu1 & ": " & nRmin.ToString & "."
            Else
                sRes = sRes & optTipoDat_2.Text & ". "
                sRes = sRes & sRotu3 & ": " & nRmin.ToString & ". "
                sRes = sRes & Label5.Text & ": " & nRmax.ToString & "."
            End If

            Return sRes.Trim
        End Get
    End Property
    Public ReadOnly Property RMAX As Single
        Get
            Return nRmax
        End Get
    End Property
    Public ReadOnly Property RMIN As Single
        Get
            Return nRmin
        End Get
    End Property
    Public ReadOnly Property SerieP As clsSerieDatosTempo
        Get
            Return _miSerieP
        End Get
    End Property
    Public ReadOnly Property SerieETP As clsSerieDatosTempo
        Get
            Return _miSerieETP
        End Get
    End Property


#End Region
    ''' <summary>
    ''' Only stores the arguments; the combos, pickers and initial selection are set up in Load,
    ''' where the passed series are matched by reference.
    ''' </summary>
    Public Sub New(ByVal eseProyecto As clsProyectoTrasero, _
                ByVal seriesP As ArrayList, ByVal miSerieP As clsSerieDatosTempo, _
                ByVal seriesETP As ArrayList, ByVal miSerieETP As clsSerieDatosTempo)
        ' Llamada necesaria al diseñador
        InitializeComponent()
        _miProyecto = eseProyecto
        _misSeriesP = seriesP
        _misSeriesETP = seriesETP
        _miSerieP = miSerieP
        _miSerieETP = miSerieETP
    End Sub

    ''' <summary>
    ''' Enables BAceptar_1 only when the start date is strictly before the end date and both series
    ''' lists exist and hold at least one item, and returns the same flag so the accept handler can
    ''' reuse it.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bHabilita As Boolean = True

        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then
            bHabilita = False
        End If

        If Not (_misSeriesP Is Nothing) And Not (_misSeriesETP Is Nothing) Then
            If (_misSeriesP.Count > 0) And (_misSeriesETP.Count > 0) Then
            Else
                bHabilita = False
            End If
        Else
            bHabilita = False
        End If


        BAceptar_1.Enabled = bHabilita

        Return bHabilita
    End Function
    Private Sub BAceptar_Click(sender As System.Object, e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim oB As System.Windows.Forms.Button
        oB = DirectCast(sender, System.Windows.Forms.Button)

        ' Both buttons share this handler; an index of 1 from the button name means accept,
        ' anything else means cancel.
        Dim nIndice As Integer = getIndex(oB.Name)
        Dim bSal As Boolean = True

        Dim dF1 As Date = DateTimePicker_1.Value
        Dim dF2 As Date = DateTimePicker_2.Value

        If nIndice = 1 Then

            bSal = DaButi()

            ' Repeats the date-order test so the user gets a message, which DaButi alone does not
            ' show.
            If dF1 >= dF2 Then
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                bSal = False
            End If

            ' Dates are rounded to the project's temporal step, the start with True and the end
            ' with False, the same flags DateTimePicker_LostFocus uses, before the length and data
            ' checks.
            dF1 = redondeaFecha(dF1, _miProyecto.TratamientoTemporal, True)
            dF2 = redondeaFecha(dF2, _miProyecto.TratamientoTemporal, False)

            If bSal Then
                ' Counts days between the rounded dates: 1 January to 31 December of a 365-day
                ' year gives 364 and is rejected, while 1 January to 1 January of the next year
                ' gives 365 and passes.
                If DateDiff(DateInterval.Day, dF1, dF2) < 365 Then
                    'El periodo debe ser mayor de un año natural
                    MsgBox(APLI_TRASERO_AVISO4, MsgBoxStyle.Exclamation)
                    bSal = False
                End If
            End If

            ' Any bad data in the first series inside the period stops acceptance; otherwise, if
            ' the series' own start or end differs from the period, a restricted copy is made and
            ' the end date is checked again.
            If bSal AndAlso _miSerieP.obtenerNumeroDatosMalos(dF1, dF2) > 0 Then
                MsgBox(APLI_TRASERO_AVISO5_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                bSal = False
            ElseIf bSal AndAlso ((_miSerieP.FechaInicio <> dF1) Or (_miSerieP.FechaFinal <> dF2)) Then
                Dim miNuevaSerie As clsSerieDatosTempo = _miSerieP.clonaClase
                _miSerieP.copiaRestringida(miNuevaSerie, dF1, dF2, 1.0F)
                If Not (_miSerieP.FechaFinal = dF2) Then
                    MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                    bSal = False
                End If
            End If

            If bSal Then
                ' The second series goes through the same bad-data and restriction checks before
                ' the numeric inputs are read with ToNumber.
                Dim nDatosMalosEnPeriodoP As Integer = _miSerieETP.obtenerNumeroDatosMalos(dF1, dF2)
                If nDatosMalosEnPeriodoP > 0 Then
                    MsgBox(APLI_TRASERO_AVISO5_4 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                    bSal = False
                Else
                    If (_miSerieETP.FechaInicio <> dF1) Or (_miSerieETP.FechaFinal <> dF2) Then
                        Dim miNuevaSerie As clsSerieDatosTempo = _miSerieETP.clonaClase
                        _miSerieETP.copiaRestringida(miNuevaSerie, dF1, dF2, 1.0F)
                        If Not (_miSerieETP.FechaFinal = dF2) Then
                            MsgBox(APLI_TRASERO_AVISO13_1 & "." & vbCrLf & APLI_TRASERO_AVISO6 & ".", MsgBoxStyle.Exclamation)
                            bSal = False
                        End If
                    End If
                End If

                If optTipoDat_1.Checked Then
                    nRmin = ToNumber(txtDatos_2.Text)
                    nRmax = nRmin
                Else
                    nRmin = ToNumber(txtDatos_2.Text)
                    nRmax = ToNumber(txtDatos_3.Text)

                    ' Equal bounds also fail, e.g. the default 25 and 25 under the modified
                    ' method.
                    If nRmin >= nRmax Then
                        'El intervalo seleccionado no es válido
                        MsgBox(APLI_TRASERO_AVISO8, MsgBoxStyle.Exclamation)
                        bSal = False
                    End If

                End If
            End If

            ' On any failed check the form stays open with its DialogResult untouched so the user
            ' can correct the inputs.
            If Not bSal Then
                Exit Sub
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        ' The form is hidden, not closed, so its fields and properties remain readable by the
        ' owner afterwards.
        bCerrarForm = True
        Me.Hide()
    End Sub
    Private Sub chkDatos_0_CheckedChanged(sender As System.Object, e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Stores a clone of the chosen item rather than the list object itself, then moves both
    ''' pickers to that series' start and end.
    ''' </summary>
    Private Sub ComboBox_1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
        Dim oVec As funGene.funDeclara.vTipoDuploObjeto = _
                CType(ComboBox_1.SelectedItem, funGene.funDeclara.vTipoDuploObjeto)
        _miSerieP = CType(CType(oVec.oDato, clsSerieDatosTempo).clonaClase(), clsSerieDatosTempo)
        ' fmin with MaxDate and fmax with MinDate keep the series date inside the picker's allowed
        ' range, since DateTimePicker throws when given a value outside MinDate..MaxDate.
        DateTimePicker_1.Value = fmax(DateTimePicker_1.MinDate, _
                                                      fmin(_miSerieP.FechaInicio, DateTimePicker_1.MaxDate))
        DateTimePicker_2.Value = fmax(DateTimePicker_2.MinDate, _
                                                      fmin(_miSerieP.FechaFinal, DateTimePicker_2.MaxDate))
    End Sub
    Private Sub ComboBox_2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox_2.SelectedIndexChanged
        Dim oVec As funGene.funDeclara.vTipoDuploObjeto = _
                CType(ComboBox_2.SelectedItem, funGene.funDeclara.vTipoDuploObjeto)
        ' Unlike the first combo, this choice does not move the date pickers.
        _miSerieETP = CType(CType(oVec.oDato, clsSerieDatosTempo).clonaClase(), clsSerieDatosTempo)
    End Sub
    ''' <summary>
    ''' On leaving a picker, its date is rounded to the project's temporal step, as the start bound
    ''' for picker 1 and as the end bound otherwise. The reassignment raises ValueChanged, and the
    ''' button state is refreshed.
    ''' </summary>
    Private Sub DateTimePicker_LostFocus(sender As System.Object, e As System.EventArgs) Handles DateTimePicker_2.LostFocus, DateTimePicker_1.LostFocus
        Dim oTPick As System.Windows.Forms.DateTimePicker
        oTPick = DirectCast(sender, System.Windows.Forms.DateTimePicker)
        Dim nIndice As Integer = getIndex(oTPick.Name)

        Dim dFeTemp As Date = oTPick.Value
        oTPick.Value = redondeaFecha(dFeTemp, _miProyecto.TratamientoTemporal, (nIndice = 1))
        DaButi()
    End Sub
    Private Sub DateTimePicker_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker_2.ValueChanged, DateTimePicker_1.ValueChanged
        DaButi()
    End Sub
    Private Sub frmCalcuLLU_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A close not started by a button, such as the window's close box, runs through the cancel
        ' path so DialogResult becomes Cancel.
        If bCerrarForm = False Then
            BAceptar_Click(BAceptar_0, New EventArgs())
        End If
    End Sub
    Private Sub frmCalcuLLU_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim bResult As Boolean = False

        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

        ' Centres the form on the primary screen; BoundsSpecified.Location makes the zero width
        ' and height be ignored.
        Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                     (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                     0, 0, System.Windows.Forms.BoundsSpecified.Location)

        ' Both pickers use the date format of the project's temporal step and cannot leave the
        ' project period; they start at its full extent.
        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_1.MinDate = _miProyecto.FechaInicio
        DateTimePicker_1.MaxDate = _miProyecto.FechaFinal

        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_2.MinDate = _miProyecto.FechaInicio
        DateTimePicker_2.MaxDate = _miProyecto.FechaFinal

        DateTimePicker_1.Value = _miProyecto.FechaInicio
        DateTimePicker_2.Value = _miProyecto.FechaFinal

        ' Defaults: classic method, with 25 in both value boxes.
        optTipoDat_1.Checked = True

        txtDatos_2.Text = "25"
        txtDatos_3.Text = "25"
        If Not (_misSeriesP Is Nothing) And Not (_misSeriesETP Is Nothing) Then
            If (_misSeriesP.Count > 0) And (_misSeriesETP.Count > 0) Then
                ComboBox_1.Items.Clear()
                Dim i As Integer = 0, nSelec As Integer = 0
                Dim miSerieP As clsSerieDatosTempo
                ' Each series is wrapped with its name for display; the one passed to the
                ' constructor is found by reference, and if none matches, the first item is
                ' selected.
                For Each miSerieP In _misSeriesP
                    ComboBox_1.Items.Add(New funGene.funDeclara.vTipoDuploObjeto(miSerieP, miSerieP.Nombre))
                    If Not (_miSerieP Is Nothing) Then
                        If _miSerieP Is miSerieP Then nSelec = i
                    End If
                    i += 1
                Next
                If ComboBox_1.Items.Count > 0 Then
                    ' Setting SelectedIndex on the cleared combo raises SelectedIndexChanged,
                    ' which replaces _miSerieP with a clone and resets the pickers to that series'
                    ' dates, overriding the project dates set above.
                    ComboBox_1.SelectedIndex = nSelec
                End If

                ComboBox_2.Items.Clear()
                i = 0 : nSelec = 0
                Dim miSerieETP As clsSerieDatosTempo
                For Each miSerieETP In _misSeriesETP
                    ComboBox_2.Items.Add(New funGene.funDeclara.vTipoDuploObjeto(miSerieETP, miSerieETP.Nombre))
                    If Not (_miSerieETP Is Nothing) Then
                        If _miSerieETP Is miSerieETP Then nSelec = i
                    End If
                    i += 1
                Next
                If ComboBox_2.Items.Count > 0 Then
                    ComboBox_2.SelectedIndex = nSelec
                End If


                bResult = True
            End If
        End If

        ' Final refresh of the accept button; with a null or empty list it stays disabled.
        DaButi()
    End Sub
    Private Sub optTipoDat_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optTipoDat_1.CheckedChanged, optTipoDat_2.CheckedChanged
        Dim oB As System.Windows.Forms.RadioButton
        oB = DirectCast(sender, System.Windows.Forms.RadioButton)
        Dim nIndice As Integer = getIndex(oB.Name)

        ' The classic method shows one value with the capacity caption; the modified one switches
        ' to the lower-bound caption and reveals the upper-bound box.
        If nIndice = 1 Then
            Me.Label4.Text = sRotu1
            Me.Label5.Visible = False
            Me.txtDatos_3.Visible = False
        Else
            Me.Label4.Text = sRotu3
            Me.Label5.Visible = True
            Me.txtDatos_3.Visible = True
        End If

    End Sub
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_2.KeyPress, txtDatos_3.KeyPress 'limita las teclas que se pueden pulsar
        ' Keystrokes are filtered by limitaTeclas with the Soloreales restriction.
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Soloreales, "")
    End Sub
    Private Sub TextBox_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtDatos_3.LostFocus, txtDatos_2.LostFocus
        Dim oTxtB As System.Windows.Forms.TextBox
        oTxtB = DirectCast(sender, System.Windows.Forms.TextBox)
        Dim nIndice As Integer = getIndex(oTxtB.Name)

        ' Clamps the typed value and writes it back: 1500 becomes fMin(1500, 1000) = 1000, then
        ' fMax(0, 1000) keeps 1000.
        Dim nRes As Single = ToNumber(oTxtB.Text)
        nRes = fMax(0.0F, fMin(nRes, 1000.0F))
        oTxtB.Text = nRes
    End Sub
End Class
