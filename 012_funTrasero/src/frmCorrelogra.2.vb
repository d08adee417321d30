' Collects the settings for a correlation-style analysis over two time series of a project: a
' primary series, a secondary series, a date period and an integer parameter. The caller builds
' the form with an option code, the project and an array of numeric settings, shows it, and after
' it hides reads FechaIni, FechaFin, SerieP, SerieT, NumParametros and Observaciones. Load fills
' the pickers, the up-down and both combo boxes. Picking the primary series resets the period to
' that series and recomputes the parameter's upper limit from its data count. DaButi keeps the
' accept button in step with the dates and the series list, and the accept handler runs the final
' checks before hiding with OK.
Imports funGene

Public Class frmCorrelogra
    Inherits braraZo.ctlFormRelleno

    '*****************************************************************************************************
    '******************************************* Declaraciones *******************************************
    '*****************************************************************************************************
#Region "Declaraciones"
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set once a button handler has run, so FormClosing knows whether closing still has to go
    ''' through the cancel path.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Option code given by the constructor; it picks captions in Establecer_Idioma and which
    ''' series checks the accept handler applies (23 checks bad data in the primary series and skips
    ''' the secondary one).
    ''' </summary>
    Private nOpc As Byte = 10
    '------------------------------------------------------------------------------------------------------
    Private _miProyecto As clsProyectoTrasero
    ''' <summary>
    ''' Series of the project offered in both combo boxes; an empty list or Nothing keeps the accept
    ''' button disabled.
    ''' </summary>
    Private _listaSerie As ArrayList
    '------------------------------------------------------------------------------------------------------
    Private _miSerieP As clsSerieDatosTempo
    ''' <summary>
    ''' Both hold the result of clonaClase on the item picked in ComboBox_1 and ComboBox_2, not the
    ''' listed object itself.
    ''' </summary>
    Private _miSerieT As clsSerieDatosTempo
    '------------------------------------------------------------------------------------------------------
    Private aValores(10) As Single       '11 Valores de entrada
    ''' <summary>
    ''' Parameter read from NumericUpDown_2 only on a successful accept and exposed through
    ''' NumParametros.
    ''' </summary>
    Private nPara As Integer    'Parámetro de salido
    '------------------------------------------------------------------------------------------------------
    Private sTitulo As String
    ''' <summary>
    ''' Culture name; overwritten from IdiomaDeLaLibreria in Load before the captions are built.
    ''' </summary>
    Private sIdioma As String = "es-ES"
#End Region
    '*****************************************************************************************************
    '******************************************* Rutinas de uso externo **********************************
    '*****************************************************************************************************
#Region "Funciones y subrutinas públicas"
    ''' <summary>
    ''' Sets captions from shared text constants and from the form's resources; the option code
    ''' picks the window title, sTitulo and Label3, and an option outside the listed cases leaves
    ''' those three unchanged. Any exception is passed to idiomaError with the culture name.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
            lblFecha_2.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst

            Dim RM As Resources.ResourceManager = _
                New Resources.ResourceManager(GetType(frmCorrelogra))
            ' The thread's UI culture is set before any GetString call so the resource lookups
            ' resolve for sIdioma.
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            GroupBox1.Text = RM.GetString("periodo")

            Select Case nOpc
                Case 10
                    Me.Text = RM.GetString("titulo")
                    sTitulo = RM.GetString("label8")
                    Label3.Text = APLI_TRASERO_ROTU_VENTANA
                Case 21
                    Me.Text = APLI_TRASERO_HERRA_7
                    sTitulo = RM.GetString("label9")
                    Label3.Text = RM.GetString("label10")
                Case 22
                    Me.Text = APLI_TRASERO_HERRA_11
                    sTitulo = RM.GetString("label9")
                    Label3.Text = RM.GetString("label4")
                Case 23
                    Me.Text = RM.GetString("label11")
                    sTitulo = RM.GetString("label9")
                    Label3.Text = RM.GetString("label4")
                ' Options 30 and 31 share sTitulo and Label3 and differ only in the lowercase
                ' suffix added to the title.
                Case 30, 31
                    If nOpc = 30 Then
                        Me.Text = APLI_TRASERO_HERRA_61 & " (" & RM.GetString("label12").ToLower & ")"
                    Else
                        Me.Text = APLI_TRASERO_HERRA_61 & " (" & RM.GetString("label11").ToLower & ")"
                    End If
                    sTitulo = RM.GetString("label13")
                    Label3.Text = RM.GetString("label14")
            End Select

            Label1.Text = RM.GetString("label1")
            Label2.Text = RM.GetString("label2")
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property FechaIni() As Date 'Fecha inicio del periodo que puede haber cambiado
        Get
            FechaIni = DateTimePicker_1.Value
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property FechaFin() As Date 'Fecha final del periodo que puede haber cambiado
        Get
            FechaFin = DateTimePicker_2.Value
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property NumParametros() As Integer 'Número de parámetros
        Get
            NumParametros = nPara
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property Observaciones() As String 'Observaciones
        Get
            ' Needs both series chosen; the Label1, Label2 and Label3 captions prefix the primary
            ' name, the secondary name and the parameter, one per line, and Trim drops surrounding
            ' whitespace.
            Observaciones = ""
            Observaciones &= Label1.Text & ": " & _miSerieP.Nombre & "." & vbCrLf
            Observaciones &= Label2.Text & ": " & _miSerieT.Nombre & "." & vbCrLf
            Observaciones &= Label3.Text & ": " & nPara.ToString & "."
            Return Observaciones.Trim
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property SerieP() As clsSerieDatosTempo 'Serie que puede haber cambiado
        Get
            SerieP = _miSerieP
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property SerieT() As clsSerieDatosTempo 'Serie que puede haber cambiado
        Get
            SerieT = _miSerieT
        End Get
    End Property
#End Region
    '*****************************************************************************************************
    '******************************************* Constructores *******************************************
    '*****************************************************************************************************
#Region "Constructores"
    ''' <summary>
    ''' Only stores the inputs; controls are filled in Load, so the project must already list its
    ''' series when the form is built.
    ''' </summary>
    Public Sub New(ByVal Opcion As Byte, ByVal eseProyecto As clsProyectoTrasero, ByVal Valores() As Single)

        '"InitializeComponent" es necesario en el "Diseñador de Windows Forms".
        InitializeComponent()
        '... y ahora, a lo nuestro

        nOpc = Opcion
        _miProyecto = eseProyecto
        _listaSerie = _miProyecto.EnumeraSeries
        ' Arrays are reference types, so this keeps the caller's array: the limit and parameter
        ' written back in ComboBox_1's handler are visible to the caller too.
        aValores = Valores
    End Sub
#End Region
    '*****************************************************************************************************
    '******************************************* Subrutinas  *********************************************
    '*****************************************************************************************************
#Region "Subrutinas"
    '------------------------------------------------------------------------------------------------------
    Public Function DaButi() As Boolean 'Comprueba los datos y da o quita la botinas

        ' Starts valid and turns false if the start date is not strictly before the end date or no
        ' series are listed; the accept button's Enabled follows the result, which is also
        ' returned.
        DaButi = True

        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then
            DaButi = False
        End If

        If _listaSerie Is Nothing OrElse _listaSerie.Count <= 0 Then
            DaButi = False
        End If

        '-------------------------------------------------------------------------------------------------
        BAceptar_1.Enabled = DaButi

        Return DaButi

    End Function
    '------------------------------------------------------------------------------------------------------
    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click

        ' The index taken from the button name tells accept (1) from cancel; every other index
        ' takes the cancel branch.
        Dim Boton As Button = CType(sender, Button)
        Dim nBoton As Integer = getIndex(Boton.Name)
        Dim bBien As Boolean = True
        Dim dFechaIni, dFechaFin As Date

        dFechaIni = DateTimePicker_1.Value
        dFechaFin = DateTimePicker_2.Value

        If nBoton = 1 Then
            bBien = DaButi()

            'Compruebo si la fecha inicio es menor que la fecha final
            If dFechaIni >= dFechaFin Then
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                bBien = False
            End If

            'Acoto las fechas de entrada al periodo correcto
            dFechaIni = redondeaFecha(dFechaIni, _miProyecto.TratamientoTemporal, True)
            dFechaFin = redondeaFecha(dFechaFin, _miProyecto.TratamientoTemporal, False)

            'Compruebo los datos de la serie
            If bBien And nOpc = 23 AndAlso _miSerieP.obtenerNumeroDatosMalos(dFechaIni, dFechaFin) > 0 Then
                MsgBox(APLI_TRASERO_AVISO5_3 & "." & vbCrLf & _
                       APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)
                bBien = False
            End If
            ' The primary series must cover the whole rounded period; for example, a series ending
            ' before the chosen end date is rejected.
            If bBien AndAlso (dFechaIni < _miSerieP.FechaInicio OrElse _miSerieP.FechaFinal < dFechaFin) Then
                MsgBox(APLI_TRASERO_AVISO13 & "." & vbCrLf & _
                       APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)
                bBien = False
            End If
            ' Except for option 23, the secondary series must also cover the period; option 23
            ' never checks it here.
            If bBien And nOpc <> 23 AndAlso (dFechaIni < _miSerieT.FechaInicio OrElse _miSerieT.FechaFinal < dFechaFin) Then
                MsgBox(APLI_TRASERO_AVISO15 & "." & vbCrLf & _
                       APLI_TRASERO_AVISO6_1 & " " & sTitulo & ".", MsgBoxStyle.Exclamation)
                bBien = False
            End If

            ' On failure the form stays open with nPara and DialogResult untouched, so the user
            ' can correct the inputs.
            If Not bBien Then Exit Sub
            '------------------------------------------------------------------------------------------------------------------
            nPara = CInt(NumericUpDown_2.Value)
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
        ' Hide rather than Close keeps the form and its values readable by the caller; the flag
        ' stops FormClosing from running this handler again.
        bCerrarForm = True
        Me.Hide()
    End Sub
    '------------------------------------------------------------------------------------------------------------
    Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox_1.SelectedIndexChanged

        ' Each item wraps a series with its name, as built in Load; the series stored is the
        ' clone, not the listed object.
        Dim oX As funGene.funDeclara.vTipoDuploObjeto = ComboBox_1.SelectedItem
        _miSerieP = CType(oX.oDato, clsSerieDatosTempo).clonaClase
        '-----------------------------------------------------------------------------------------
        DateTimePicker_1.Value = fMax(DateTimePicker_1.MinDate, fMin(_miSerieP.FechaInicio, DateTimePicker_1.MaxDate))
        DateTimePicker_2.Value = fMax(DateTimePicker_2.MinDate, fMin(_miSerieP.FechaFinal, DateTimePicker_2.MaxDate))
        '-----------------------------------------------------------------------------------------
        Dim N1 As Integer
        ' N1 is the number of items returned for the new period, minus one.
        N1 = _miSerieP.obtenerDatosVector(DateTimePicker_1.Value, DateTimePicker_2.Value, _
                                          _miProyecto.TratamientoTemporal, _miProyecto.Intervalo, False, False).Count - 1
        '-----------------------------------------------------------------------------------------
        aValores(5) = N1 \ aValores(6)
        NumericUpDown_2.Maximum = aValores(5)
        ' The wanted parameter is clamped into the new range before assignment, because
        ' NumericUpDown rejects a Value outside Minimum to Maximum; for example, 40 against a
        ' range ending at 29 becomes 29.
        aValores(3) = CInt(fMax(CSng(NumericUpDown_2.Minimum), fMin(aValores(3), CSng(NumericUpDown_2.Maximum))))
        NumericUpDown_2.Value = aValores(3)
        '-----------------------------------------------------------------------------------------
        Label4.Text = "[" & NumericUpDown_2.Minimum.ToString & "," & NumericUpDown_2.Maximum.ToString & "]"
        '-----------------------------------------------------------------------------------------
    End Sub
    '------------------------------------------------------------------------------------------------------------
    Private Sub ComboBox_2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox_2.SelectedIndexChanged

        Dim oX As funGene.funDeclara.vTipoDuploObjeto = ComboBox_2.SelectedItem
        _miSerieT = CType(oX.oDato, clsSerieDatosTempo).clonaClase
        '-----------------------------------------------------------------------------------------
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus
        Dim Picker As DateTimePicker = CType(sender, DateTimePicker)
        Dim nBoton As Integer = getIndex(Picker.Name)
        Dim dFecha As Date = Picker.Value
        '-----------------------------------------------------------------------------------------
        Picker.Value = redondeaFecha(dFecha, _miProyecto.TratamientoTemporal, (nBoton = 1))
        '-----------------------------------------------------------------------------------------
        DaButi()
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DateTimePicker_1.ValueChanged, DateTimePicker_2.ValueChanged
        ' Keeps the accept button in step while the user is still editing a date.
        DaButi()
    End Sub
    '------------------------------------------------------------------------------------------------------------
#End Region
    '*****************************************************************************************************
    '******************************************* Eventos *************************************************
    '*****************************************************************************************************
#Region "Eventos"
    '------------------------------------------------------------------------------------------------------------
    Private Sub frmCorrelogra_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by other means, such as the title bar, goes through the cancel path, so
        ' DialogResult ends as Cancel and the flag is set.
        If bCerrarForm = False Then BAceptar_Click(BAceptar_0, New System.EventArgs())
    End Sub
    '------------------------------------------------------------------------------------------------------------
    Private Sub frmCorrelogra_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim j As Integer
        Dim nP1, nP2 As Integer

        Dim oSerieCaudal As clsSerieDatosTempo

        '-----------------------------------------------------------------------------------------
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()
        'RESOLUCIÓN DE PANTALLA
        '----------------------
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        '-----------------------------------------------------------------------------------------  
        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        ' The range is set before Value because DateTimePicker rejects a Value outside MinDate to
        ' MaxDate; both pickers start spanning the whole project.
        DateTimePicker_1.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_1.MinDate = _miProyecto.FechaInicio
        DateTimePicker_1.MaxDate = _miProyecto.FechaFinal
        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_2.MinDate = _miProyecto.FechaInicio
        DateTimePicker_2.MaxDate = _miProyecto.FechaFinal
        DateTimePicker_1.Value = _miProyecto.FechaInicio
        DateTimePicker_2.Value = _miProyecto.FechaFinal
        '--------------------------------------------------------------------------------------
        NumericUpDown_2.Minimum = aValores(4)
        NumericUpDown_2.Maximum = aValores(5)
        nP2 = CInt(fMax(CSng(NumericUpDown_2.Minimum), fMin(aValores(3), CSng(NumericUpDown_2.Maximum))))
        NumericUpDown_2.Value = nP2
        NumericUpDown_2.Increment = 1
        '--------------------------------------------------------------------------------------
        Label4.Text = "[" & NumericUpDown_2.Minimum.ToString & "," & NumericUpDown_2.Maximum.ToString & "]"
        '--------------------------------------------------------------------------------------
        If _listaSerie IsNot Nothing AndAlso _listaSerie.Count > 0 Then
            'Selección de series donde se aplicará la correlación. Ej.: El Gato-SAICA
            ComboBox_1.Items.Clear()
            ' Both combos list every series in the same order; the series whose IDE matches index
            ' 1 or 2 of the array is preselected, with the first item as the fallback, and a later
            ' duplicate IDE wins.
            nP1 = 0
            ComboBox_2.Items.Clear()
            nP2 = 0
            j = 0
            For Each oSerieCaudal In _listaSerie
                ComboBox_1.Items.Add(New funGene.funDeclara.vTipoDuploObjeto(oSerieCaudal, oSerieCaudal.Nombre))
                ComboBox_2.Items.Add(New funGene.funDeclara.vTipoDuploObjeto(oSerieCaudal, oSerieCaudal.Nombre))
                If oSerieCaudal.IDE = aValores(1) Then
                    nP1 = j
                End If
                If oSerieCaudal.IDE = aValores(2) Then
                    nP2 = j
                End If
                j += 1
            Next
            ' Items.Clear left no selection, so setting SelectedIndex fires the combo handlers;
            ' the primary one then replaces the period and the parameter range set just above.
            ComboBox_1.SelectedIndex = nP1
            ComboBox_2.SelectedIndex = nP2
        End If
        '-----------------------------------------------------------------------------------------------------------------------
        DaButi()
        '-----------------------------------------------------------------------------------------------------------------------
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------------
#End Region
End Class
