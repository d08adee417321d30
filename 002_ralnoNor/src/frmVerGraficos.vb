' Shows one reservoir time series at a time as a line chart, taken from two parallel lists: total
' reserves and useful reserves. The combo box is filled from the total-reserve list, and its index
' selects the same position in whichever list the radio buttons choose. That index goes through
' cambiaSerie, which builds a fresh chart, sets the date pickers and zoom, and calls refrescar and
' dibujar to paint into picMapa. DaButi checks the date range and the chart before any draw, and
' the flags bMeMeto and bSiDibujo stop handlers from drawing before Load has finished or while a
' draw is running.
Imports funTrasero.funDeclara
Imports funTrasero.funTrasero
Imports funGene.funMisce
Imports funGene.funMates
Imports funGene.funExtensiones
Imports funGDI.funGDI
Imports braraZo.braraZo
Imports funTrasero.frmMapa
Imports funTrasero

Public Class frmVerGraficos

    ''' <summary>
    ''' Single shared window reused by Instance until it is disposed.
    ''' </summary>
    Private Shared ChildInstance As frmVerGraficos = Nothing
    ''' <summary>
    ''' Both lists are indexed by combo position, so the entries at a given index must belong to the
    ''' same reservoir.
    ''' </summary>
    Private _miListaRT As ArrayList
    Private _miListaRU As ArrayList


    Private WithEvents miGrafico As funTrasero.clsGrafico
    ''' <summary>
    ''' Draw guard: True allows dibujar to run, and dibujar sets it False while painting.
    ''' </summary>
    Private bSiDibujo As Boolean
    ''' <summary>
    ''' Stays False until Load has configured the form, so Resize and radio handlers do nothing
    ''' before then.
    ''' </summary>
    Private bMeMeto As Boolean
    Private elToolTip As ToolTip

    Private sIdioma As String = "es-ES"
    Private Sub Establecer_Idioma()
        Try
        Catch
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
        Return

    End Sub

    Public Sub New(ByVal esasSeriesRT As ArrayList, ByVal esasSeriesRU As ArrayList)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _miListaRT = esasSeriesRT
        _miListaRU = esasSeriesRU
     End Sub

    ''' <summary>
    ''' When a live instance already exists, the series arguments are ignored and the existing form
    ''' is only brought to the front.
    ''' </summary>
    Public Shared Function Instance(ByVal esasSeriesRT As ArrayList, ByVal esasSeriesRU As ArrayList) As frmVerGraficos
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmVerGraficos(esasSeriesRT, esasSeriesRU)
        End If
        ChildInstance.BringToFront()

        Return ChildInstance
    End Function

    Public Sub cambiaSerie(ByVal esaSerie As funTrasero.clsSerieDatosTempo)
        Dim DR As DataRow
        Dim laeColor As Color

        ' 1: ver los datos de la Serie
        DR = esaSerie.Tag

        ' WinForms throws if Value is outside MinDate..MaxDate, so each series date is bounded by
        ' both limits before it is assigned.
        DateTimePicker_1.Value = fMax(DateTimePicker_1.MinDate, fMin(esaSerie.FechaInicio, DateTimePicker_1.MaxDate))
        DateTimePicker_2.Value = fMax(DateTimePicker_2.MinDate, fMin(esaSerie.FechaFinal, DateTimePicker_2.MaxDate))

        ' 2: crear el gráfico para esa serie
        miGrafico = New funTrasero.clsGrafico
        With miGrafico
            .TipoDeSeries = Tipo_Serie.Temporal
            .Nombre = esaSerie.Nombre
            .ClaseTemporal = esaSerie
        End With

        ' 3: definir el gráfico
        miGrafico.TituloGrafico.Texto = DR("NOMBRE").ToString
        ' The axis label follows the radio button: opt_R_1 means total reserves, otherwise useful
        ' reserves.
        miGrafico.RotuloVertical = IIf(opt_R_1.Checked, "Reservas totales hm³", "Reservas útiles hm³")
        miGrafico.RotuloHorizontal = funTrasero.funDeclara.APLI_TRASERO_UNIS_MESES

        miGrafico.EjeX.TipoDatos = OleDb.OleDbType.Date
        miGrafico.EjeX.TopeZoom = False
        miGrafico.EjeX.EscalaFija = True
        ' The zoom window is the picker range converted with ToTotalDays, matching the Date type
        ' of the X axis.
        miGrafico.EjeX.ZoomMin = DateTimePicker_1.Value.ToTotalDays
        miGrafico.EjeX.ZoomMax = DateTimePicker_2.Value.ToTotalDays

        ' 3b: añadir la serie al gráfico
        laeColor = Color.Blue

        miGrafico.AddSerie(esaSerie, Tipo_Representacion.Lineas, laeColor, 1, True, 1)

        ' 4: visualizar
        If DaButi() Then
            refrescar(True, True)
            Me.Text = IIf(opt_R_1.Checked, "Reservas totales", "Reservas útiles") & " de " & DR("NOMBRE").ToString
        End If
    End Sub


    Public Sub cargaSeries(ByVal esasSeriesRT As ArrayList, ByVal esasSeriesRU As ArrayList)
        Dim esaSerie As funTrasero.clsSerieDatosTempo
        Dim DR As DataRow

        ' cargamos la lista de series
        _miListaRT = esasSeriesRT
        _miListaRU = esasSeriesRU

        ' After Clear, SelectedIndex is -1, so setting it to 0 raises SelectedIndexChanged, which
        ' loads and draws the first series.
        ComboBox_1.Items.Clear()
        For Each esaSerie In _miListaRT
            DR = esaSerie.Tag
            ComboBox_1.Items.Add(DR("NOMBRE").ToString)
        Next
        If ComboBox_1.Items.Count > 0 Then ComboBox_1.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Returns False when start is not before end (for example both pickers on the same month) or
    ''' when no chart or series exists. The result also enables or disables Button_5.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bReturn As Boolean = True

        ' si las fechas NO se desplazan
        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then bReturn = False
        If miGrafico Is Nothing OrElse miGrafico.Count = 0 Then bReturn = False

        Button_5.Enabled = bReturn

        Return bReturn
    End Function


    ''' <summary>
    ''' Draws only when bSiDibujo is True, or when bMeCuelo forces it, and only when the picture box
    ''' has an area of at least 10 pixels (a 3x3 box gives 9 and is skipped). When bRedibujaVista is
    ''' False, the new bitmap is handed to the picture box without being cleared or drawn on.
    ''' </summary>
    Public Function dibujar(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean, Optional ByVal bMeCuelo As Boolean = False, Optional bResalte As Boolean = True) As Boolean
        Dim bReturn As Boolean
        Dim miLienzo As Graphics
        Dim miBitmap As Bitmap
        Dim CursorInicial As Cursor = Me.Cursor

        ' 1: Control para el doble-llamada
        If bMeCuelo Then bSiDibujo = True

        ' 2: Comprobar tamano: si es o= muy bajo salimos!
        If picMapa.Width * picMapa.Height < 10 Then GoTo Salir

        If bSiDibujo = False Then GoTo Salir
        If miGrafico Is Nothing Then GoTo Salir
        bSiDibujo = False
        Me.Cursor = Cursors.WaitCursor

        ' 3: Creamos el buffer del gráfico y lo pasamos al picbox
        miBitmap = New Bitmap(picMapa.Width, picMapa.Height)
        miLienzo = preparaLienzo(miBitmap, False)

        If bRedibujaVista Then
            miLienzo.Clear(picMapa.BackColor)
            miGrafico.dibujarClase(miLienzo, New Rectangle(0, 0, picMapa.Width, picMapa.Height), bRedibujaVista, 0, 1)
        End If

        cierraLienzo(picMapa, miBitmap, True)
        Me.Cursor = CursorInicial
        ' Reopens the guard so that the next refresh can draw.
        bSiDibujo = True

Salir:
        Return bReturn
    End Function

    ''' <summary>
    ''' Calls dibujar without bMeCuelo, so a refresh is silently skipped while another draw is in
    ''' progress or before Load enables drawing.
    ''' </summary>
    Public Function refrescar(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean
        Dim bReturn As Boolean

        dibujar(bRedibujaVista, bRedibujaEleGr)

        refrescar = bReturn
    End Function

    Private Sub Button_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_1.Click
        Me.Owner.Activate()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies the picker range to the current chart's zoom and redraws without rebuilding the
    ''' chart.
    ''' </summary>
    Private Sub Button_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_5.Click
        miGrafico.EjeX.ZoomMin = DateTimePicker_1.Value.ToTotalDays
        miGrafico.EjeX.ZoomMax = DateTimePicker_2.Value.ToTotalDays

        refrescar(True, True)
    End Sub


    Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
        Dim laCombo As ComboBox = sender
        Dim ID As Integer
        Dim esaSerie As funTrasero.clsSerieDatosTempo

        ' The same index is used for both lists because the combo only lists names from the
        ' total-reserve list.
        ID = laCombo.SelectedIndex
        If opt_R_1.Checked Then
            esaSerie = _miListaRT(ID)
        Else
            esaSerie = _miListaRU(ID)
        End If

        cambiaSerie(esaSerie)
    End Sub


    Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus
        Dim laFECHA As Date
        Dim laCaja As DateTimePicker
        Dim ID As Integer


        laCaja = sender
        ID = getIndex(laCaja.Name)

        laFECHA = laCaja.Value
        ' Rounds the chosen date to monthly granularity, passing True only for the picker whose
        ' getIndex result is 1.
        laCaja.Value = redondeaFecha(laFECHA, Tratamiento_Temporal.mensual, ID = 1)
        DaButi()
    End Sub

    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.ValueChanged, DateTimePicker_2.ValueChanged
        DaButi()
    End Sub

    Private Sub frmVerGraficos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frmVerGraficos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        bSiDibujo = False
        ' Centres the form on the primary screen. BoundsSpecified.Location makes the zero width
        ' and height arguments ignored.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        '0: carga los idiomas
        sIdioma = brimeTec.funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()
        elToolTip = New ToolTip()

        ' ==============================================================

        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = funTrasero.funTrasero.formatoFecha(Tratamiento_Temporal.mensual)
        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = funTrasero.funTrasero.formatoFecha(Tratamiento_Temporal.mensual)

        bMeMeto = True
        ' Drawing is enabled before cargaSeries so that the selection it triggers can paint the
        ' first chart.
        bSiDibujo = True

        ' 1: carga las series en el combito de series
        cargaSeries(_miListaRT, _miListaRU)

        ' 2: habilitar el botón de redibujar
        DaButi()
    End Sub

    Private Sub frmVerGraficos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Skips redraws before Load completes and while minimized, when the picture box has no
        ' usable size.
        If Not bMeMeto Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        refrescar(True, True)
    End Sub
    Private Sub opt_R_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_R_1.CheckedChanged, opt_R_2.CheckedChanged
        Dim ID As Integer
        Dim esaSerie As funTrasero.clsSerieDatosTempo
        Dim laCaja As RadioButton

        ' ver si fui yo el que cambie el estado del radio interno
        laCaja = sender
        ' Switching radios raises CheckedChanged on both buttons. Only the newly checked one
        ' passes, so the series is rebuilt once.
        If Not (bMeMeto And laCaja.Checked) Then Exit Sub
        ID = ComboBox_1.SelectedIndex
        ' A negative index means the combo is empty or has no selection, so there is no series to
        ' load.
        If ID < 0 Then Exit Sub
        If opt_R_1.Checked Then
            esaSerie = _miListaRT(ID)
        Else
            esaSerie = _miListaRU(ID)
        End If

        cambiaSerie(esaSerie)
    End Sub

    Private Sub picMapa_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDown
        Try
            Dim cLinea As String
            Select Case e.Button
                Case System.Windows.Forms.MouseButtons.Right
                ' A left click shows, as the picture box tooltip, the text the chart gives for the
                ' clicked point.
                Case System.Windows.Forms.MouseButtons.Left
                    cLinea = miGrafico.punto2Texto(e)
                    elToolTip.SetToolTip(picMapa, cLinea)
            End Select
        Catch ex As Exception
        Finally
        End Try
    End Sub
End Class
