' Runs a single-instance window that takes a selected polygon and a date range and turns two daily
' series from calcuCuencaAporta into results: an area, two yearly averages and their percentage
' ratio. It can also export one value per calendar year to a semicolon-separated text file.
' Instance creates or reuses the form, and Load copies the stored dates into the two pickers.
' Calcula later reads the pickers back and reloads climate data through activaBDA_Clima when the
' range differs from funPresas. The basin code in txtDatos_11 is what Calcula passes on, and
' CheckBox3 must be checked for any calculation to run.
Imports funGene
Imports funGene.funCadenas
Imports funGene.clsArchivo
Imports funGene.funGene
Imports funGDI.clsFuentes
Imports funGDI.clsColor

Imports brimeTec
Imports brimeTec.funCapas
Imports brimeTec.funVistas
Imports brimeTec.funHerramientas

Public Class frmPrecipita
    Private Shared ChildInstance As frmPrecipita = Nothing        'Instancia única del formulario (para evitar instancias múltiples)
    Private _miFormularioVista As clsVista
    Private _miCapaActiva As clsCapa
    Private _miElemento As clsShape

    Private fIni_Presas As Date
    Private fFin_Presas As Date
    ''' <summary>
    ''' Basin code mirrored into txtDatos_11; Calcula reads the text box, not this field.
    ''' </summary>
    Private sCodigo As String = ""

#Region "Eventos"
    Public Event TengoUnSapo(ByVal esaCapa As clsCapa)
    Public Event BotonPulsado(ByVal numBoton As Integer)
#End Region

    Public Property Codigo() As String
        Get
            Return sCodigo
        End Get
        Set(ByVal value As String)
            sCodigo = value
            ' Load clears txtDatos_11, so a code set through this property before the form first
            ' loads is wiped.
            txtDatos_11.Text = sCodigo

        End Set
    End Property
    Public Property miCapa() As clsCapa
        Get
            Return _miCapaActiva
        End Get
        Set(ByVal Value As clsCapa)
            _miCapaActiva = Value
        End Set
    End Property
    Public Property ElementoSelec() As clsShape
        Get
            Return _miElemento
        End Get
        Set(ByVal value As clsShape)
            _miElemento = value
        End Set
    End Property
    Public Property miVista() As clsVista
        Get
            Return _miFormularioVista
        End Get
        Set(ByVal Value As clsVista)
            _miFormularioVista = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the arguments before InitializeComponent; the dates reach the pickers only when Load
    ''' runs.
    ''' </summary>
    Public Sub New(ByVal oVista As clsVista, ByVal oCapa As clsCapa, ByVal _fIni As Date, ByVal _fFin As Date)
        'Inicializa el formulario y guarda las variables necesarias
        _miFormularioVista = oVista
        _miCapaActiva = oCapa
        Me.fIni_Presas = _fIni
        Me.fFin_Presas = _fFin

        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Returns the existing form while it is alive and not disposed; in that case the arguments are
    ''' ignored and the earlier view, layer and dates stay in use.
    ''' </summary>
    Public Shared Function Instance(ByVal oVista As clsVista, ByVal oCapa As clsCapa, ByVal _fIni As Date, ByVal _fFin As Date) As frmPrecipita
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmPrecipita(oVista, oCapa, _fIni, _fFin)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
    ''' <summary>
    ''' Returns True only after the results are shown, and after the file is written if one was
    ''' asked for. It returns False when the element is missing or not a polygon, CheckBox3 is off,
    ''' the start date is not before the end date, or calcuCuencaAporta fails. Any exception is
    ''' reported to the user in a message box and also gives False.
    ''' </summary>
    Public Function Calcula(ByVal eseEle As clsShape) As Boolean
        ' Static keeps the last export folder between calls on this form instance; it starts
        ' empty, so the first export opens in dirTrabajoPresas.
        Static sDirGuardado As String
        Dim lCals(), lCals2() As Double
        Dim j As Integer
        Dim iSup As Double, iAport As Double
        Dim sCoefe As Single, iAportAnye As Double
        Dim oArchi As New clsArchivo
        Dim lError As Boolean = False

        Try
            iniciaControles()

            If eseEle IsNot Nothing AndAlso eseEle.Tipo = funCapas.TipoFormas.Poligonos Then
                If CheckBox3.Checked Then
                    '1.-guarda el elemento que se ha seleccionado
                    _miElemento = eseEle

                    ' The start must be strictly earlier; equal dates skip the calculation and
                    ' leave the result False.
                    If DateTimePicker1.Value < DateTimePicker2.Value Then
                        Me.fIni_Presas = DateTimePicker1.Value
                        Me.fFin_Presas = DateTimePicker2.Value
                        ' Climate data are reloaded only when either picker date differs by at
                        ' least one day from the range held in funPresas.
                        If Math.Abs(DateDiff(DateInterval.Day, fIni_Presas, funPresas.fIni_Presas)) > 0 OrElse Math.Abs(DateDiff(DateInterval.Day, fFin_Presas, funPresas.fFin_Presas)) > 0 Then activaBDA_Clima(fIni_Presas, fFin_Presas)

                        Dim sCodigoCuenca As String = txtDatos_11.Text.Trim
                        ReDim lCals(0)
                        ReDim lCals2(0)
                        If calcuCuencaAporta(sCodigoCuenca, eseEle, lCals, lCals2) = True Then
                            iAportAnye = 0
                            iAport = 0
                            ' The loop runs over the length of lCals2 and also reads lCals, so
                            ' lCals needs at least as many entries.
                            For j = 0 To lCals2.Length - 1
                                iAportAnye = iAportAnye + lCals(j)
                                iAport = iAport + lCals2(j)
                            Next
                            ' Both totals are scaled by nPaso squared over 1000; e.g. sums of 200
                            ' and 800 with nPaso 100 become 2,000 and 8,000.
                            iAport = iAport * (nPaso ^ 2) / 1000
                            iAportAnye = iAportAnye * (nPaso ^ 2) / 1000

                            'Calculo la superficie del poligono
                            iSup = Math.Round(CType(eseEle, clsShapePoligono).Area() / 1000 ^ 2, 2)

                            'Aportación (hm3)
                            iAportAnye = Math.Round((iAportAnye / (lCals.Length - 1)) * 365)

                            'Media anual (m³/año) (Calculo con los hectómetros cúbicos para no perder precisión)
                            iAport = Math.Round((iAport / (lCals2.Length - 1)) * 365)

                            'Coeficiente medio de escorrentía
                            sCoefe = Math.Round(iAport / iAportAnye * 100, 2)

                            ' Above, the area is Area() divided by 1,000,000 and rounded to two
                            ' decimals. Each total is divided by Length - 1 days and multiplied by
                            ' 365, so 8,000 over 366 entries stays 8,000. The coefficient is 2,000
                            ' / 8,000 * 100 = 25.00.
                            txtDatos_15.Text = Format(iSup, "#,###,###,##0.00")
                            txtDatos_16.Text = Format(iAport, "#,###,###,##0")
                            txtDatos_21.Text = Format(iAportAnye, "#,###,###,##0")
                            txtDatos_22.Text = Format(sCoefe, "##0.00")
                            ' Shows the range actually used, taken from the pickers.
                            lblFecha.Text = "De " & Format(fIni_Presas, "dd/MM/yyyy") & " a " & Format(fFin_Presas, "dd/MM/yyyy")

                            If chkMDT_1.Checked = True Then
                                If sDirGuardado = "" Then sDirGuardado = dirTrabajoPresas
                                ' Only the first entry of the array returned by buscaArchivo is
                                ' used; an empty NombreCompleto means no file was chosen and
                                ' nothing is written.
                                oArchi = buscaArchivo(False, "Guardar datos de precipitación en...", sDirGuardado, "", "txt", "Archivo de texto (*.txt)|*.txt", 1, False)(0)

                                'Comprueba si se ha especificado un archivo para guardar
                                If oArchi.NombreCompleto <> "" Then
                                    ' Append is False, so an existing file is overwritten.
                                    Dim sr As New IO.StreamWriter(oArchi.NombreCompleto, False, System.Text.Encoding.Default)
                                    Dim sPa As String
                                    Dim iFechaIni As Date = fIni_Presas
                                    Dim iFecha2 As Date = iFechaIni
                                    Dim i As Integer
                                    Dim iAportAux As Double
                                    ' lCals is walked one entry per day from fIni_Presas, so index
                                    ' i is the day offset; the running value starts at the first
                                    ' day's entry.
                                    i = 0 : iAportAux = lCals(i)

                                    sr.WriteLine("Subcuenca" & ";" & "Año" & ";" & "P")
                                    Do
                                        iFecha2 = DateAdd(DateInterval.Day, 1, iFechaIni)
                                        ' A row is written when the next day starts a new year or
                                        ' passes the end date, so the last row may cover a partial
                                        ' year ending at fFin_Presas.
                                        If iFechaIni.Year <> iFecha2.Year Or iFecha2 > fFin_Presas Then
                                            ' Example: a yearly value of 5 with nPaso 100 gives 5
                                            ' * 10000 / 1000 = 50; divided by an area of 2.5 and
                                            ' then by 1000, it is written as 0.02.
                                            iAportAux = (iAportAux * nPaso ^ 2) / 1000
                                            'hm3 =  hm2 * m * 10 m2/ 1000 m2 (10 = 1000 / 100 (mm -> m))
                                            iAportAux = Math.Round((iAportAux / iSup) / 1000, 2)
                                            sPa = sCodigoCuenca & ";"
                                            sPa = sPa & iFechaIni.Year.ToString & ";" & CambiaComita2(iAportAux.ToString)
                                            sr.WriteLine(sPa)
                                            ' Reset for the next year; the next day's entry
                                            ' replaces it only if it is above zero.
                                            iAportAux = 0
                                            If iFecha2 > fFin_Presas Then Exit Do
                                        End If
                                        i = i + 1
                                        ' Keeps the largest daily entry of the year rather than a
                                        ' sum. If lCals has fewer entries than days in the range,
                                        ' the index error goes to the Catch and Calcula returns
                                        ' False.
                                        If lCals(i) > iAportAux Then
                                            iAportAux = lCals(i)
                                        End If
                                        iFechaIni = iFecha2
                                    Loop

                                    ' The file is closed only after the row for the final year.
                                    sr.Close()

                                End If
                            End If
                            ' Assigning the function name sets the result; any path that does not
                            ' reach here leaves the Boolean default, False.
                            Calcula = True
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Clears the four result boxes and the date label so a skipped or failed calculation shows no
    ''' earlier numbers.
    ''' </summary>
    Private Sub iniciaControles()
        txtDatos_15.Text = ""
        txtDatos_16.Text = ""
        txtDatos_21.Text = ""
        txtDatos_22.Text = ""
        lblFecha.Text = ""
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the caption and colour change here; Calcula reads Checked itself, so unchecking turns
    ''' calculation off.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked Then
            CheckBox3.Text = "Desactivar"
            CheckBox3.ForeColor = System.Drawing.Color.Red
        Else
            CheckBox3.Text = "Activar"
            CheckBox3.ForeColor = System.Drawing.Color.Green
        End If

    End Sub
    Private Sub frmPrecipita_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Puts the constructor's dates into the pickers with a day/month/year display, then empties
    ''' the code box and limits it to 10 characters.
    ''' </summary>
    Private Sub frmPrecipita_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        iniciaControles()

        Me.DateTimePicker1.Format = DateTimePickerFormat.Custom
        Me.DateTimePicker1.CustomFormat = "dd/MM/yyyy"

        Me.DateTimePicker2.Format = DateTimePickerFormat.Custom
        Me.DateTimePicker2.CustomFormat = "dd/MM/yyyy"

        Me.DateTimePicker1.Value = fIni_Presas
        Me.DateTimePicker2.Value = fFin_Presas

        txtDatos_11.Text = ""
        txtDatos_11.MaxLength = 10
    End Sub
End Class
