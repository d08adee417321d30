' Implements the event handling and interface members of the chart window that displays the series
' collection held in miGrafico. Load configures menus, status-bar panels and layout, and raises
' bMeMeto and bSiDibujo only at the end, so the resize, activation and layer-checkbox handlers do
' nothing during setup. Toolbar buttons mostly forward to the menu handlers. Back and forward view
' buttons walk aMapex, a 1-based history of axis zoom and scale states indexed by numExt, which
' Vista2Mapex appends to and Mapex2Vista reads from. Dragging the legend title and the splitter
' works through shared flags (bMuevePanta, moviendo) set on mouse down and cleared on mouse up.
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.clsSetupImpresion
Imports funSuiteCH.funDeclara
Imports funGene.funMisce
Imports funGDI.funRelleno
Imports funGDI.funGDI
Imports funGDI.funGDI.PanelEx
Imports funGraficos.funDeclaG
Imports funGraficos
Imports braraZo

Partial Public Class frmGrafico
    Inherits System.Windows.Forms.Form

    Implements funGene.funDeclara.IConNombre
    Implements funDeclara.IConGrafico

#Region "Implementaciones de interfície"

    ''' <summary>
    ''' Draws the floating map legend into an off-screen bitmap, one 40-pixel row per series below a
    ''' 30-pixel top margin. It does nothing while the form is resizing (bRedim) or the legend is
    ''' being dragged (bMuevePanta). The picture box height is reset here on every paint, which
    ''' overrides the fixed height set by the title-drag handlers.
    ''' </summary>
    Public Sub pintaLeyendaMapa()

        Dim miNombre As String

        Dim G As Graphics

        Dim mibmp As Bitmap

        Dim miPincel As SolidBrush
        Dim miLapiz As Pen

        Dim miRepreSerie As clsRepresentaSerie

        Dim i As Integer

        Dim x As Integer
        Dim y As Integer

        Dim nAnchoTxt As Single

        If picLeyendaMapa.Visible = True And bRedim = False And bMuevePanta = False Then

            y = 30

            ' Worked example: 3 series give 30 + 40 * 3 = 150 pixels, with rows at y = 30, 70 and
            ' 110.
            picLeyendaMapa.Height = y + 40 * miGrafico.Count

            mibmp = New Bitmap(picLeyendaMapa.Width, picLeyendaMapa.Height)
            G = preparaLienzo(mibmp, False)

            G.Clear(picLeyendaMapa.BackColor)

            ' Walks the collection from last to first, so the last series sits in the top row and
            ' the first series in the bottom row.
            For i = miGrafico.Count To 1 Step -1

                miRepreSerie = miGrafico.Item(i - 1)

                miLapiz = New Pen(miRepreSerie.miColor)
                miPincel = New SolidBrush(miRepreSerie.miColor)

                ' Each row has a 15-pixel indent, a 15-pixel-wide symbol matching how the series
                ' is drawn, then the name 20 pixels further right, at x = 35.
                x = 15

                Select Case miRepreSerie.TipoRepresentacion
                    Case Tipo_Representacion.Lineas
                        miLapiz.Width = miRepreSerie.Grosor
                        ' A small zigzag through four points 5 pixels apart, drawn with the series
                        ' line width.
                        G.DrawLines(miLapiz, {New PointF(x, y + 10), New PointF(x + 5, y), New PointF(x + 10, y + 10), New PointF(x + 15, y)})
                    Case Tipo_Representacion.Barras
                        G.FillRectangle(miPincel, x + 1, y, 13, 10)
                        G.DrawRectangle(miLapiz, x + 1, y, 13, 10)
                    Case Tipo_Representacion.Puntos
                        ' Dot and circle symbols use Grosor as their diameter, with the top-left
                        ' corner at (x + 7, y + 5).
                        G.FillEllipse(miPincel, x + 7, y + 5, miRepreSerie.Grosor, miRepreSerie.Grosor)
                        G.DrawEllipse(miLapiz, x + 7, y + 5, miRepreSerie.Grosor, miRepreSerie.Grosor)
                    Case Tipo_Representacion.Circunferencias
                        G.DrawEllipse(miLapiz, x + 7, y + 5, miRepreSerie.Grosor, miRepreSerie.Grosor)
                End Select

                x = x + 20

                miNombre = Trim(miRepreSerie.SerieDatos.Nombre)

                ' The name is limited to the width left after the symbol, picLeyendaMapa.Width -
                ' 35.
                funGDI.funGDI.textoEnPicPic(G, picLeyendaMapa.Font, Color.Black, x, y, miNombre, picLeyendaMapa.Width - x, 2, nAnchoTxt)

                y = y + 40

                ' The pen and brush are created fresh for each row, so they are disposed at the
                ' end of each row.
                miLapiz.Dispose()
                miPincel.Dispose()

            Next

            cierraLienzo(picLeyendaMapa, mibmp, True)

        End If

    End Sub


    ''' <summary>
    ''' Opens the representation dialog on a working copy for the active series. Only on OK are the
    ''' edited settings copied back into the active series, the map rebuilt and the chart marked as
    ''' changed. Cancel leaves the series untouched.
    ''' </summary>
    Public Function propiedadesSerie() As Boolean Implements funDeclara.IConGrafico.propiedadesSerie

        Dim NuevaSerieCorreçao As clsRepresentaSerie
        Dim nRes As DialogResult
        Dim mifrmConfiSerieCorrecao As frmProRepreSerie
        Dim MiSerie As clsRepresentaSerie

        Dim auxA As clsSerieDatos
        Dim auxB As clsSerieDatos
        Dim nCorrigeContrario As Integer

        MiSerie = miGrafico.serieActiva

        mifrmConfiSerieCorrecao = New frmProRepreSerie(miGrafico, MiSerie)

        If mifrmConfiSerieCorrecao.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then


            MiSerie.copiaClase(mifrmConfiSerieCorrecao.MiSerie)

            actualizaMapa()
            miGrafico.HayCambios = True

        End If

        ' The dialog is closed and disposed whatever the user chose.
        mifrmConfiSerieCorrecao.Close()
        mifrmConfiSerieCorrecao.Dispose()

    End Function

    ''' <summary>
    ''' Redraws every status-bar panel. Any exception, such as a panel slot that has not been built
    ''' yet, ends the loop silently, so later panels are not redrawn in that pass.
    ''' </summary>
    Public Sub RefresBarEstado()

        Dim i As Integer

        Debug.Print("$$$$$ frmGraf: refrescaBarraEstado")

        Try

            For i = 0 To apicPanel.Length - 1
                apicPanel(i).dibujaMe()
            Next i

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sets a status panel's text and, only when an alignment code is given, its alignment in upper
    ''' case. An empty _alin keeps the current alignment. All panels are then redrawn, not just the
    ''' one that changed.
    ''' </summary>
    Public Sub RefrescaPanel(ByVal nPanel As Integer, ByVal sValor As String, Optional ByVal _alin As String = "")

        apicPanel(nPanel).miTexto = sValor

        If _alin <> "" Then
            apicPanel(nPanel).miAlineacion = _alin.ToUpper
        End If

        RefresBarEstado()

    End Sub

    ''' <summary>
    ''' Moves through the view history by nnn steps (-1 back, +1 forward) and applies the stored
    ''' zoom limits, log-scale, fixed-scale and zoom-stop flags to both axes. Slot 0 of aMapex is
    ''' never used. With an upper bound of 0 nothing happens.
    ''' </summary>
    Public Sub Mapex2Vista(ByVal nnn As Integer) Implements funDeclara.IConGrafico.Mapex2Vista

        Dim k As Integer

        k = UBound(aMapex)

        If k > 0 Then

            ' The index is clamped to 1..k. Example: k = 3, numExt = 3, nnn = -1 gives 2; nnn = +5
            ' would still give 3.
            numExt = fMax(1, fMin(numExt + nnn, k))

            ' The back button is checked against 2..k and the forward button against 1..k - 1. At
            ' numExt = 2 with k = 3 both stay enabled; at numExt = 1 only forward does.
            cmdBoton_12.Enabled = InterCerrado(2, numExt, k)
            cmdBoton_13.Enabled = InterCerrado(1, numExt, k - 1)

            With aMapex(numExt)

                miGrafico.EjeX.ZoomMin = .tZoomMin
                miGrafico.EjeX.ZoomMax = .tZoomMax
                miGrafico.EjeY.ZoomMin = .dZoomMin
                miGrafico.EjeY.ZoomMax = .dZoomMax

                miGrafico.EjeY.EscalaLogaritmica = .bEscaLogV
                miGrafico.EjeX.EscalaLogaritmica = .bEscaLogH

                miGrafico.EjeY.EscalaFija = .bFijaEscV
                miGrafico.EjeX.EscalaFija = .bFijaEscH

                miGrafico.EjeX.TopeZoom = .bTopeZoomX
                miGrafico.EjeY.TopeZoom = .bTopeZoomY

            End With

        End If

    End Sub

    ''' <summary>
    ''' Saves the current axis state as a new history entry after numExt, unless bCompruebo is set
    ''' and the entry at numExt already holds exactly the same values. With numExt at 0 no
    ''' comparison is made, so an entry is always added.
    ''' </summary>
    Public Sub Vista2Mapex(Optional ByVal bCompruebo As Boolean = True) Implements funDeclara.IConGrafico.Vista2Mapex

        Dim bIguales As Boolean

        bIguales = False

        If numExt > 0 And bCompruebo = True Then

            With aMapex(numExt)
                ' All ten values must match, including both zoom limits of each axis, for the view
                ' to count as already recorded.
                If .tZoomMin = miGrafico.EjeX.ZoomMin AndAlso .tZoomMax = miGrafico.EjeX.ZoomMax AndAlso _
                    .dZoomMin = miGrafico.EjeY.ZoomMin AndAlso .dZoomMax = miGrafico.EjeY.ZoomMax AndAlso _
                    .bEscaLogV = miGrafico.EjeY.EscalaLogaritmica AndAlso .bEscaLogH = miGrafico.EjeX.EscalaLogaritmica AndAlso _
                    .bFijaEscV = miGrafico.EjeY.EscalaFija AndAlso .bFijaEscH = miGrafico.EjeX.EscalaFija AndAlso _
                    .bTopeZoomX = miGrafico.EjeX.TopeZoom AndAlso .bTopeZoomY = miGrafico.EjeY.TopeZoom Then

                    bIguales = True

                End If

            End With

        End If

        If bIguales = False Then

            numExt = numExt + 1

            ' ReDim Preserve to the new index also discards any forward entries. Example: upper
            ' bound 5 and numExt 3 gives numExt 4 and an upper bound of 4, dropping entry 5.
            ReDim Preserve aMapex(numExt)

            ' A freshly added entry is always the newest one, so back is possible and forward is
            ' not.
            cmdBoton_12.Enabled = True
            cmdBoton_13.Enabled = False

            With aMapex(numExt)

                .tZoomMin = miGrafico.EjeX.ZoomMin
                .tZoomMax = miGrafico.EjeX.ZoomMax
                .dZoomMin = miGrafico.EjeY.ZoomMin
                .dZoomMax = miGrafico.EjeY.ZoomMax

                .bEscaLogV = miGrafico.EjeY.EscalaLogaritmica
                .bEscaLogH = miGrafico.EjeX.EscalaLogaritmica

                .bFijaEscV = miGrafico.EjeY.EscalaFija
                .bFijaEscH = miGrafico.EjeX.EscalaFija

                .bTopeZoomX = miGrafico.EjeX.TopeZoom
                .bTopeZoomY = miGrafico.EjeY.TopeZoom

            End With

        End If


    End Sub


#End Region

#Region "Eventos del formulario"

    ''' <summary>
    ''' The title close button hides the floating legend and keeps the View menu check in step with
    ''' it.
    ''' </summary>
    Private Sub btnTitulo_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTitulo_1.Click

        Debug.Print(" clic en boton titulo 1")

        mnuVerGra.Checked = False

        picLeyendaMapa.Visible = mnuVerGra.Checked

    End Sub

    ''' <summary>
    ''' Toggles the visibility of one series from its layer checkbox. Tag holds the series' 1-based
    ''' position. colCheks is looked up in reverse order, so with 4 series a Tag of 1 reads colCheks
    ''' item 3 and sets series item 0. Clicks are ignored until Load has set bMeMeto.
    ''' </summary>
    Private Sub chkCapasClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim miCheck As CheckBox
        Dim index As Integer
        Dim oCtrlPlus As vControlPlus

        If bMeMeto = False Then Exit Sub

        miCheck = CType(sender, CheckBox)

        index = CInt(miCheck.Tag)

        oCtrlPlus = colCheks.Item(miGrafico.Count - index)
        oCtrlPlus.oCheque = miCheck

        ' The visibility comes from the control wrapper's state after the checkbox has been
        ' attached to it, not directly from the sender.
        miGrafico.Item(index - 1).Visible = oCtrlPlus.ToyChequeao
        refrescar(True, True)

        miGrafico.HayCambios = True

    End Sub

    ''' <summary>
    ''' Shared toolbar handler. The button index is taken from the button's name and mostly forwards
    ''' to the equivalent menu handler. Index 4 is not wired to any button here, and unknown indexes
    ''' do nothing.
    ''' </summary>
    Public Sub cmdBoton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBoton_0.Click, cmdBoton_1.Click, cmdBoton_3.Click, cmdBoton_5.Click, cmdBoton_6.Click, _
        cmdBoton_2.Click, cmdBoton_11.Click, cmdBoton_12.Click, cmdBoton_13.Click

        Dim Index As Integer

        Dim miBoton As ToolStripButton

        miBoton = CType(sender, ToolStripButton)

        'cmdBoton_0+        
        '"Cerrar"
        '"Exportar como..."
        '"Actualizar"
        '"Imprimir"
        '"Propiedades"
        '"Ayuda acerca"
        '"Manual ayuda"
        'cmdBoton_11+       
        'cmdBoton_12        
        'cmdBoton_13        

        Index = getIndex(miBoton.Name)

        Select Case Index

            Case 0

                mnuArcFin_Click(sender, e)

            Case 1

                mnuArcExp_Click(sender, e)

            Case 2

                refrescar(True, True)

            Case 3

                mnuGraPropis_Click(sender, e)

            Case 5

                mnuAyuAce_Click(sender, e)

            Case 6

                mnuAyuMan_Click(sender, e)

            Case 11

                ' Zoom stop is turned on only for axes that do not have a fixed scale, and the
                ' chart is redrawn only if at least one axis got it.
                miGrafico.EjeX.TopeZoom = Not miGrafico.EjeX.EscalaFija
                miGrafico.EjeY.TopeZoom = Not miGrafico.EjeY.EscalaFija
                If miGrafico.EjeX.TopeZoom Or miGrafico.EjeY.TopeZoom Then refrescar(True, True)

            Case 12

                ' Before stepping back from the newest entry, the current view is saved, so
                ' forward can return to it. Example: upper bound 3, numExt 3 with an unsaved zoom
                ' adds entry 4, then moves back to 3.
                If numExt = UBound(aMapex) Then
                    Vista2Mapex()
                End If

                Mapex2Vista(-1)
                refrescar(True, True)

            Case 13
                Mapex2Vista(+1)
                refrescar(True, True)
            Case Else

        End Select


    End Sub

    ''' <summary>
    ''' When the notes window closes, its last rectangle is stored in the chart with Visible set to
    ''' False, and the View menu item is unchecked. Load reads this value to decide whether to
    ''' reopen the notes.
    ''' </summary>
    Private Sub fNotas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles fNotas.FormClosing

        Dim ven As funGDI.funDeclara.Ventana

        mnuVerNotas.Checked = False

        ven.R = fNotas.Ventana
        ven.Visible = False

        miGrafico.SituacionNotas = ven

    End Sub


    ''' <summary>
    ''' Shows the active series' name in status panel 0. When NumeroSerieActiva is 0 (no active
    ''' series), the label ends with an empty name.
    ''' </summary>
    Private Sub frmGrafico_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Dim cadWP As String = ""

        If DesignMode Or bMeMeto = False Then Exit Sub

        Debug.Print("$$$$$$$$ frmGrafico : Activate")

        If miGrafico.NumeroSerieActiva > 0 Then

            cadWP = miGrafico.serieActiva.SerieDatos.Nombre

        End If

        RefrescaPanel(0, "Elemento Activo: " & cadWP)

    End Sub

    ''' <summary>
    ''' Runs the Exit menu logic unless bCerrarForm is already set. mnuArcFin_Click sets that flag
    ''' before calling Close, so the nested FormClosing it triggers returns at once instead of
    ''' recursing.
    ''' </summary>
    Private Sub frmGrafico_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If bCerrarForm Then Exit Sub

        mnuArcFin_Click(mnuArcFin, New System.EventArgs())

        ' In hide-only or import mode the window is only hidden, so it stays available to reshow.
        If (bImportarSeries Or bSoloOcultar) And e.CloseReason = CloseReason.UserClosing Then
            ' The flag is cleared again so the next user close of the reshown window goes through
            ' the Exit logic once more.
            bCerrarForm = False
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Prepares the form in a fixed order. Drawing is suppressed (bSiDibujo) and event handlers are
    ''' gated (bMeMeto) until the controls, panels and legend are built, then both are enabled just
    ''' before sizing and centring.
    ''' </summary>
    Private Sub frmGrafico_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim MiSerieDatos As clsSerieDatos

        If DesignMode Then Exit Sub

        bSiDibujo = False

        MinimumSize = New Size(260, 190)

        mnuArcConfigPag.Enabled = False

        mnuEdi.Visible = False
        mnuHer.Visible = False
        mnuVen.Visible = False

        optBoton_3.Visible = False
        optBoton_4.Visible = False

        ' Adding and removing series from the menu is offered at load only for time series. The
        ' Series menu's opening handler recomputes this later.
        If miGrafico.TipoDeSeries = Tipo_Serie.Temporal Then
            mnuSerNue.Enabled = True
            mnuSerEli.Enabled = True
        Else
            mnuSerNue.Enabled = False
            mnuSerEli.Enabled = False
        End If

        cmdBoton_12.Enabled = False
        cmdBoton_13.Enabled = False

        Establecer_Idioma()

        If Not EstoyIniciada Then
            cargaVariables()
        End If

        imgSplitter.Left = 150

        Text = miGrafico.Nombre

        If miGrafico.TipoDeSeries = Tipo_Serie.Temporal Then
            ' Choose is 1-based, hence the +1. Treatment value 0 gives an empty unit, 1 gives
            ' days, 2 gives months, and 3 and 4 both give years.
            Text = Me.Text & " - " & APLI_TRASERO_ITEM_TRATAMIENTO & " : " & EnumToString(miGrafico.TratamientoTemporal) & " (x " & miGrafico.Intervalo.ToString & " " & _
                Choose(miGrafico.TratamientoTemporal + 1, "", APLI_TRASERO_UNIS_DIAS, _
                                                                APLI_TRASERO_UNIS_MESES, _
                                                                APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString & " )"
        End If

        ' The list offered when adding series holds only project series of the same type as the
        ' chart.
        esaListaSeries.Clear()

        If ElProyecto IsNot Nothing Then

            For Each MiSerieDatos In miProyecto.EnumeraSeries

                If miGrafico.TipoDeSeries = MiSerieDatos.TipoSerie Then
                    esaListaSeries.Add(MiSerieDatos)
                End If

            Next MiSerieDatos

        End If

        ' Panels 0 to 3 are text panels with the "CC" alignment code. Their order matters, since
        ' RefrescaPanel(0, ...) writes the active-series label.
        apicPanel(0) = New PanelEx(picPanel_0, "", "CC", True, True)
        apicPanel(1) = New PanelEx(picPanel_1, "", "CC", True, True)
        apicPanel(2) = New PanelEx(picPanel_2, "", "CC", True, True)
        apicPanel(3) = New PanelEx(picPanel_3, "", "CC", True, True)

        picPanel_4.BackColor = ColorTranslator.FromOle(wMeColB)
        picPanel_4.ForeColor = ColorTranslator.FromOle(wMeColF)

        Try

            ' If the custom font family cannot be loaded, panel 4 keeps its current font.
            picPanel_4.Font = New Font(MisFuentes.Families(0), 25, FontStyle.Bold)

        Catch ex As Exception

        End Try

        apicPanel(4) = New PanelEx(picPanel_4, Chr(wMecena), "4L", True, True)

        activaControles()

        mnuVerLey.Checked = True

        picLeyendaMapa.Visible = False
        ' Alpha 192 makes the legend's white background partly transparent over the map.
        picLeyendaMapa.BackColor = Color.FromArgb(192, 255, 255, 255)
        picLeyendaMapa.BackgroundImageLayout = ImageLayout.None

        picLeyenda.Height = nAltoLeyendaMapa

        picResalte.BackColor = Color.Transparent
        picResalte.ForeColor = Color.LightYellow
        picResalte.Visible = False

        objIzq = picFondo_0
        objDer = picMapa

        ' An empty chart is forced to have no active series, since other handlers treat 0 as
        ' "none".
        If miGrafico.Count <= 0 Then
            miGrafico.NumeroSerieActiva = 0
        End If

        bMeMeto = True
        bSiDibujo = True

        Size = New Size(910, 600)
        ' Centres the 910 x 600 window on the primary screen using integer division. Example: on
        ' 1920 x 1080 the location is (505, 240).
        SetBounds((Screen.PrimaryScreen.Bounds.Width - Width) \ 2, _
                  (Screen.PrimaryScreen.Bounds.Height - Height) \ 2, 0, 0, BoundsSpecified.Location)

        picEstado.Height = 30

        cmdBoton_12.Enabled = False

        ' History starts at slot 1, leaving slot 0 unused, as Mapex2Vista expects.
        numExt = 1

        actualizaMenu()

        ' Reopens the notes window if it was visible when last closed.
        If miGrafico.SituacionNotas.Visible Then
            muestraNotas()
        End If

        Me.RefresBarEstado()

    End Sub

    Private Sub frmGrafico_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move

        llamaRecuadroEleLeye()

    End Sub

    Private Sub frmGrafico_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        llamaRecuadroEleLeye()
        ' Every repaint of the form also refreshes the chart elements with argument 2.
        refresEleGraf(2, True)

    End Sub

    Private Sub frmGrafico_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Layout is skipped until Load has finished, and while minimised, when the client size is
        ' not meaningful.
        If bMeMeto = False Then Exit Sub

        If WindowState = FormWindowState.Minimized Then Exit Sub

        SizeControls(imgSplitter.Left)


    End Sub


    Private Sub lblTitulo_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitulo_1.Click

    End Sub

    ''' <summary>
    ''' Starting a left-button drag of the legend collapses it to its title bar and hides its
    ''' buttons and resize grip. It records the press point and sets bMuevePanta, which also blocks
    ''' pintaLeyendaMapa until the drag ends.
    ''' </summary>
    Private Sub lblTitulo_1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_1.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then

            picLeyendaMapa.Height = picTitulo_1.Height + 2

            btnTitulo_1.Visible = False
            btnTitulo_2.Visible = False
            picResize_1.Visible = False

            bMuevePanta = True
            nRatonX = e.X
            nRatonY = e.Y

        End If

    End Sub

    Private Sub lblTitulo_1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_1.MouseMove

        If bMuevePanta Then

            ' The label moves with the legend, so e.X - nRatonX is the offset since the last move.
            ' Example: Left 100, pressed at X 10, mouse at X 25 gives 115. X is kept between the
            ' map's left edge and Width minus the legend width.
            nFormuX = fMax(Me.picMapa.Left, fMin(picLeyendaMapa.Left - nRatonX + e.X, Width - picLeyendaMapa.Width))
            ' Y is kept between the map's top and a bottom limit that leaves room for the full
            ' legend height and the status bar.
            nFormuY = fMax(Me.picMapa.Top, fMin(picLeyendaMapa.Top - nRatonY + e.Y, Height - (nAltoLeyendaMapa + Me.picEstado.Height)))

            picLeyendaMapa.Location = New Point(nFormuX, nFormuY)

        End If

    End Sub

    ''' <summary>
    ''' Ending the drag restores the legend's height and controls and repaints it. pintaLeyendaMapa
    ''' then resizes it again to fit the number of series.
    ''' </summary>
    Private Sub lblTitulo_1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_1.MouseUp

        picLeyendaMapa.Height = nAltoLeyendaMapa

        btnTitulo_1.Visible = True
        btnTitulo_2.Visible = False
        picResize_1.Visible = True

        bMuevePanta = False

        pintaLeyendaMapa()

    End Sub

    ''' <summary>
    ''' Pressing the splitter, or either of its two side images, shows a 2-pixel-wide marker at the
    ''' splitter. Only the marker moves while dragging; the real layout changes on mouse up.
    ''' </summary>
    Private Sub imgSplitter_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgSplitter.MouseDown, imgSp_D.MouseDown, imgSp_I.MouseDown

        With imgSplitter
            picSplitter.SetBounds(.Left + 1, .Top, 2, .Height)
        End With
        picSplitter.Visible = True
        picSplitter.BringToFront()
        moviendo = True

    End Sub

    Private Sub imgSplitter_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgSplitter.MouseMove, imgSp_D.MouseMove, imgSp_I.MouseMove

        If Me.moviendo Then

            Dim tNuevoLeft As Integer

            ' e.X is relative to the control under the mouse, and imgSplitter itself stays still
            ' during the drag, so adding its Left gives the form position.
            tNuevoLeft = e.X + imgSplitter.Left

            ' The marker is kept at least tMinWidth from both edges of the form.
            If tNuevoLeft < tMinWidth Then
                picSplitter.Left = tMinWidth
            ElseIf tNuevoLeft > Me.Width - tMinWidth Then
                picSplitter.Left = Me.Width - tMinWidth
            Else
                picSplitter.Left = tNuevoLeft
            End If


        End If

    End Sub

    Private Sub imgSplitter_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgSplitter.MouseUp, imgSp_D.MouseUp, imgSp_I.MouseUp

        ' The panes are laid out at the marker's final position before the marker is hidden and
        ' the drag flag is cleared.
        SizeControls(picSplitter.Left)
        picSplitter.Visible = False
        moviendo = False

    End Sub

    ''' <summary>
    ''' Repaints the splitter with a vertical grey gradient each time it changes size, disposing the
    ''' brush and graphics afterwards.
    ''' </summary>
    Private Sub imgSplitter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgSplitter.Resize

        Dim G As Graphics

        G = getGraphicsObject(imgSplitter)
        G.Clear(imgSplitter.BackColor)

        Dim br As Brush = devuelveBrocha(imgSplitter.ClientRectangle, tipoGradiente.Vertical, Color.FromArgb(192, 192, 192), _
                            Color.FromArgb(64, 64, 64), False, 20)

        G.FillRectangle(br, imgSplitter.ClientRectangle)

        br.Dispose()

        G.Dispose()

    End Sub

#End Region

#Region "respuesta a eventos de clase"

    Private Sub miGrafico_actualizaLienzo(ByVal miRect As funGene.clsGeoRectangulo) Handles miGrafico.actualizaLienzo

    End Sub

    Private Sub miGrafico_DibujaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miGrafico.dibujaLienzo

        ' The chart's request to draw uses the form's own bVerResto flag; the second event
        ' argument is not used.
        dibujar(bRedibujaVista, bVerResto, False, True)

    End Sub

    Private Sub miGrafico_dibujaSeriePersonal(ByVal G As System.Drawing.Graphics, ByVal miAreaDibu As System.Drawing.RectangleF, ByVal miSerie As clsRepresentaSerie, ByVal nMax As Single, ByVal nMin As Single, ByVal bEscaLog As Boolean) Handles miGrafico.dibujaSeriePersonal

        ' Passes custom series drawing on to this form's own event, so the form's consumers can
        ' draw series themselves with the chart's graphics, area and scale.
        RaiseEvent dibujaSeriePersonal(G, miAreaDibu, miSerie, nMax, nMin, bEscaLog)

    End Sub

    Private Sub miGrafico_refrescaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miGrafico.refrescaLienzo

        refrescar(bRedibujaVista, bRedibujaEleGr)

    End Sub

#End Region

#Region "respuesta a menu"

    Private Sub mnuArc_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArc.DropDownOpening

    End Sub

    Private Sub mnuArcConfigPag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcConfigPag.Click

    End Sub

    Private Sub mnuArcConfigImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcConfigImp.Click
        PrinterSetup(Nothing)
    End Sub

    ''' <summary>
    ''' Prints through a preview dialog built on a new PrintDocument that uses the shared printer
    ''' settings. Pages are drawn by Print_PrintPage. The page settings chosen in the preview are
    ''' kept only when the preview returns OK.
    ''' </summary>
    Private Sub mnuArcPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcPrint.Click

        Dim pd As Drawing.Printing.PrintDocument

        pd = New Drawing.Printing.PrintDocument()
        pd.DocumentName = "Gráfico Trasero"
        pd.PrinterSettings = funGene.clsSetupImpresion.PrinterSettings

        AddHandler pd.PrintPage, AddressOf Print_PrintPage

        Dim miVistaPrevia As New braraZo.ctlVistaPrevia(PageSettingsImagen, False)
        miVistaPrevia.Document = pd
        Dim myres As DialogResult = miVistaPrevia.ShowDialog(Me)

        If myres = DialogResult.OK Then
            PageSettingsImagen = miVistaPrevia.miPageSettings
        End If

        miVistaPrevia.Dispose()
        pd.Dispose()


    End Sub

    Private Sub mnuArcExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcExp.Click


        miGrafico.graficoExportar()

    End Sub

    ''' <summary>
    ''' Common exit path for the menu, the toolbar and FormClosing. The owner is activated first,
    ''' and bCerrarForm is set before Close so the resulting FormClosing returns early. In import or
    ''' hide-only mode the window is only hidden. meCierro is raised in both cases.
    ''' </summary>
    Public Overridable Sub mnuArcFin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcFin.Click

        Owner.Activate()

        bCerrarForm = True

        If bImportarSeries = True Or bSoloOcultar = True Then
            Me.Hide()
        Else
            Me.Close()
        End If

        RaiseEvent meCierro()

    End Sub

    Private Sub mnuVer_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVer.DropDownOpening

        ' The Notes item is shown only when the chart has note text, and the map legend item is
        ' enabled only when there is at least one series.
        mnuVerNotas.Visible = (miGrafico.TextoEnNotas <> "")

        mnuVerGra.Enabled = miGrafico.Count > 0

    End Sub

    Private Sub mnuVerNotas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVerNotas.Click


        mnuVerNotas.Checked = Not mnuVerNotas.Checked
        If mnuVerNotas.Checked = True Then
            muestraNotas()
        Else
            ' Unchecking closes and disposes the notes window. Its FormClosing handler stores its
            ' position as hidden.
            fNotas.Close()
            fNotas.Dispose()
        End If


    End Sub

    Private Sub mnuVerLey_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVerLey.Click

        mnuVerLey.Checked = Not mnuVerLey.Checked

        ' bMeMeto is forced on so the layout pass below is not blocked by the handlers' gate.
        bVerLeyenda = mnuVerLey.Checked

        bMeMeto = True
        SizeControls(imgSplitter.Left)


    End Sub

    Private Sub mnuVerGra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVerGra.Click


        mnuVerGra.Checked = Not mnuVerGra.Checked

        ' The legend is repainted right after it is shown. When it is hidden, pintaLeyendaMapa
        ' returns without drawing.
        picLeyendaMapa.Visible = mnuVerGra.Checked

        pintaLeyendaMapa()

    End Sub

    Private Sub mnuSer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSer.Click

    End Sub

    Private Sub mnuSer_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSer.DropDownOpening

        Dim bHayAlguna As Boolean
        Dim bHayYActiva As Boolean
        Dim bHayDos As Boolean

        ' In import mode adding series is always offered, even with an empty project. Removal and
        ' properties need at least one chart series, the first two view items also need a time
        ' chart, and the move items need at least two series.
        bHayAlguna = Not miProyecto Is Nothing AndAlso miProyecto.CuentaSeries > 0
        bHayYActiva = Not miGrafico Is Nothing AndAlso miGrafico.Count > 0
        bHayDos = Not miGrafico Is Nothing AndAlso miGrafico.Count > 1

        mnuSerNue.Enabled = bHayAlguna Or Me.bImportarSeries
        mnuSerEli.Enabled = bHayYActiva

        mnuSerPropis.Enabled = bHayYActiva

        mnuSerVer_1.Enabled = bHayYActiva And miGrafico.TipoDeSeries = Tipo_Serie.Temporal
        mnuSerVer_2.Enabled = bHayYActiva And miGrafico.TipoDeSeries = Tipo_Serie.Temporal
        mnuSerVer_3.Enabled = bHayYActiva

        mnuSerMov_1.Enabled = bHayDos
        mnuSerMov_2.Enabled = bHayDos
        mnuSerMov_3.Enabled = bHayDos
        mnuSerMov_4.Enabled = bHayDos

    End Sub

    ''' <summary>
    ''' In import mode the host receives ImportarSeries and does the adding. Otherwise the user
    ''' picks series from the filtered list, and each picked series is configured in its own dialog.
    ''' Series whose dialog is cancelled are skipped. The map is rebuilt whenever the list dialog
    ''' returns OK.
    ''' </summary>
    Private Sub mnuSerNue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSerNue.Click

        Dim nRes As DialogResult
        Dim mifrmSeries As frmListaSeries
        Dim mifrmConfiSerieCorrecao As frmProRepreSerie
        Dim MiSerieDatos As clsSerieDatos
        Dim MiSerie As clsRepresentaSerie
        Dim ii As Integer = 1
        Dim MiClonSerie As clsRepresentaSerie
        Dim MiClonSerieDatos As clsSerieDatos

        If bImportarSeries Then

            RaiseEvent ImportarSeries(Me)

            Exit Sub

        Else


            mifrmSeries = New frmListaSeries(funDeclara.APLI_TRASERO_AVISO111, Me.esaListaSeries)

            If mifrmSeries.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                For Each MiSerieDatos In mifrmSeries.LaLista

                    MiSerie = New clsRepresentaSerie(MiSerieDatos)
                    mifrmConfiSerieCorrecao = New frmProRepreSerie(miGrafico, MiSerie)

                    If mifrmConfiSerieCorrecao.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                        MiSerie = mifrmConfiSerieCorrecao.MiSerie

                        ' Only when at least three series are picked, and only right after the
                        ' first one is configured (ii = 1), is the user asked whether to reuse
                        ' that configuration for all of them.
                        If mifrmSeries.LaLista.Count > 2 And ii = 1 Then

                            nRes = System.Windows.Forms.MessageBox.Show(funDeclara.APLI_TRASERO_AVISO35, funGene.funDeclara.APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel)

                            If nRes = Windows.Forms.DialogResult.Yes Then

                                ' Yes clones the configuration for every picked series, including
                                ' the first. ii is still 1 for the first clone, so it keeps the
                                ' chosen colour and the others get random colours.
                                For Each MiClonSerieDatos In mifrmSeries.LaLista

                                    MiClonSerie = MiSerie.clonaClase()
                                    MiClonSerie.SerieDatos = MiClonSerieDatos

                                    If ii > 1 Then
                                        MiClonSerie.miColor = funGDI.funGDI.colorAleatorio(False)
                                    End If

                                    miGrafico.AddSerie(MiClonSerie)

                                    MiClonSerie = Nothing

                                    ii = ii + 1

                                Next MiClonSerieDatos

                                mifrmConfiSerieCorrecao.Close()
                                mifrmConfiSerieCorrecao.Dispose()

                                ' Exit For skips the single AddSerie below, so the first series is
                                ' not added twice. It also skips the second Close and Dispose,
                                ' since the dialog was already closed here.
                                Exit For

                            ElseIf nRes = Windows.Forms.DialogResult.Cancel Then

                                ' Cancel stops the whole loop without adding the first series. No
                                ' falls through and carries on one series at a time.
                                mifrmConfiSerieCorrecao.Close()
                                mifrmConfiSerieCorrecao.Dispose()

                                Exit For

                            End If
                        End If

                        miGrafico.AddSerie(MiSerie)

                    End If

                    mifrmConfiSerieCorrecao.Close()
                    mifrmConfiSerieCorrecao.Dispose()

                    MiSerie = Nothing

                    ' ii also increases for series whose dialog was cancelled, so the bulk prompt
                    ' can only appear for the first picked series.
                    ii = ii + 1

                Next MiSerieDatos


                actualizaMapa()

            End If

            mifrmSeries.Close()
            mifrmSeries.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Removes the active series and keeps the active number within 0..Count. Example: removing
    ''' series 3 of 3 leaves number 2 active; removing the only series leaves 0, meaning none.
    ''' </summary>
    Private Sub mnuSerEli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSerEli.Click

        Dim miSerieRepre As clsRepresentaSerie

        Dim nSerieActuInMap As Integer

        miSerieRepre = miGrafico.serieActiva
        nSerieActuInMap = miGrafico.NumeroSerieActiva

        miGrafico.Remove(miSerieRepre)

        nSerieActuInMap = fMax(0, fMin(nSerieActuInMap, miGrafico.Count))
        miGrafico.NumeroSerieActiva = nSerieActuInMap

        actualizaMapa()


    End Sub

#End Region

End Class
