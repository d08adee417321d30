' Draws the chart window's floating map legend, drives its status-bar panels, and handles the menu
' and toolbar events that add, remove, hide and edit series and print or export the chart. A
' history of axis zoom and scale states, held in aMapex with numExt as the current position, backs
' the back and forward buttons: Vista2Mapex pushes states and Mapex2Vista restores them. Series
' edits go through miGrafico and are then shown with actualizaMapa or refrescar. Load must finish
' first, because setting bMeMeto there is what unlocks the resize, activate and checkbox handlers.
' bMuevePanta blocks legend repainting while the legend is being dragged.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports funGene
Imports funGDI
Imports funGDI.funGDI
Imports funGene.funDeclara
Imports funGene.funMisce
Imports funGene.funMates
Imports braraZo
Imports funSuiteCH
Imports funTrasero.funDeclara
Imports funTrasero.funGraficos

Partial Public Class frmGrafico
    Inherits System.Windows.Forms.Form
    Implements IConNombre, IConGrafico

    ''' <summary>
    ''' Renders the legend into an off-screen bitmap and then passes it to cierraLienzo for
    ''' picLeyendaMapa. It does nothing while the legend is hidden, the window is being resized
    ''' (bRedim) or the legend is being dragged (bMuevePanta). Each series gets a 40 px row below a
    ''' 30 px header, so three series give a height of 30 + 3*40 = 150.
    ''' </summary>
    Public Sub pintaLeyendaMapa()
        Dim nnn15 As Single
        Dim serie As clsRepresentaSerie
        Dim txt As String
        Dim gr As Graphics
        Dim bmp As Bitmap
        Dim pincel As SolidBrush
        Dim lapicero As Pen
        Dim indice As Integer
        Dim yyy As Integer
        Dim xxx As Integer
        If picLeyendaMapa.Visible And (Not bRedim) And (Not bMuevePanta) Then
            yyy = 30
            picLeyendaMapa.Height = yyy + 40 * miGrafico.Count
            bmp = New Bitmap(picLeyendaMapa.Width, picLeyendaMapa.Height)
            gr = preparaLienzo(bmp, False)
            gr.Clear(picLeyendaMapa.BackColor)
            ' Walks from the last series to the first, so the most recently added one sits at the
            ' top. The collection is zero-based, hence indice - 1.
            For indice = miGrafico.Count To 1 Step -1
                serie = miGrafico.Item(indice - 1)
                lapicero = New Pen(serie.miColor)
                pincel = New SolidBrush(serie.miColor)
                xxx = 15
                Select Case serie.TipoRepresentacion
                    Case Tipo_Representacion.Lineas
                        lapicero.Width = serie.Grosor
                        ' The line sample is a four-point zigzag, 15 px wide and 10 px tall, drawn
                        ' with the series' own thickness.
                        gr.DrawLines(lapicero, New PointF() {New PointF(xxx, yyy + 10), New PointF(xxx + 5, yyy), New PointF(xxx + 10, yyy + 10), New PointF(xxx + 15, yyy)})
                    Case Tipo_Representacion.Barras
                        gr.FillRectangle(pincel, xxx + 1, yyy, 13, 10)
                        gr.DrawRectangle(lapicero, xxx + 1, yyy, 13, 10)
                    Case Tipo_Representacion.Puntos
                        ' The series thickness is used as the marker diameter, with the marker's
                        ' top-left corner at (22, yyy+5).
                        gr.FillEllipse(pincel, xxx + 7, yyy + 5, serie.Grosor, serie.Grosor)
                        gr.DrawEllipse(lapicero, xxx + 7, yyy + 5, serie.Grosor, serie.Grosor)
                    Case Tipo_Representacion.Circunferencias
                        gr.DrawEllipse(lapicero, xxx + 7, yyy + 5, serie.Grosor, serie.Grosor)
                End Select
                ' The name starts 20 px right of the sample, at x = 35, and may use the remaining
                ' picture width.
                xxx = xxx + 20
                txt = Trim(serie.SerieDatos.Nombre)
                textoEnPicPic(gr, picLeyendaMapa.Font, Color.Black, xxx, yyy, txt, _
                     picLeyendaMapa.Width - xxx, 2, nnn15)
                yyy = yyy + 40
                ' A new pen and brush are created for every row, so both are released on every
                ' pass.
                lapicero.Dispose()
                pincel.Dispose()
            Next indice
            cierraLienzo(picLeyendaMapa, bmp, True)
        End If
    End Sub

    ''' <summary>
    ''' Edits the active series in the properties dialog. On OK the dialog's values are copied into
    ''' the existing object, so other references to it see the change; the map is then redrawn and
    ''' the chart marked as modified.
    ''' </summary>
    Public Function propiedadesSerie() As Boolean
        Dim ret As Boolean
        Dim oSerie As clsRepresentaSerie
        Dim f As frmProRepreSerie

        oSerie = miGrafico.serieActiva
        f = New frmProRepreSerie(miGrafico, oSerie)
        If f.ShowDialog(Me) = DialogResult.OK Then
            oSerie.copiaClase(f.MiSerie)
            actualizaMapa()
            miGrafico.HayCambios = True
        End If
        f.Close()
        f.Dispose()

        Return ret
    End Function

    ''' <summary>
    ''' Repaints every panel of the status bar; apicPanel is filled in Load, so this needs Load to
    ''' have run.
    ''' </summary>
    Public Sub RefresBarEstado()
        Dim indice As Integer
        For indice = 0 To apicPanel.Length - 1
            apicPanel(indice).dibujaMe()
        Next indice
    End Sub

    ''' <summary>
    ''' Sets one panel's text and, if given, its alignment in upper case (for example "cc" becomes
    ''' "CC"). An empty alignment keeps the current one. All panels are then repainted, not just the
    ''' one changed.
    ''' </summary>
    Public Sub RefrescaPanel(ByVal nPanel As Integer, ByVal sValor As String, _
                             Optional ByVal _alin As String = "")
        apicPanel(nPanel).miTexto = sValor
        If _alin <> "" Then
            apicPanel(nPanel).miAlineacion = _alin.ToUpper()
        End If
        RefresBarEstado()
    End Sub

    ''' <summary>
    ''' Moves the history position by nnn and applies that stored axis state. The position is
    ''' clamped to 1..UBound(aMapex): with tope 4, numExt 4 and nnn -1 it becomes 3, and with nnn +5
    ''' from 3 it stays at 4. Nothing happens when the history has no entries above index 0.
    ''' </summary>
    Public Sub Mapex2Vista(ByVal nnn As Integer)
        Dim tope As Integer
        tope = UBound(aMapex)
        If tope > 0 Then
            numExt = fMax(1, fMin(numExt + nnn, tope))
            ' Back is enabled only when an older entry exists (numExt of 2 or more) and forward
            ' only when a newer one exists (numExt up to tope - 1).
            Me.cmdBoton_12.Enabled = InterCerrado(2, numExt, tope)
            Me.cmdBoton_13.Enabled = InterCerrado(1, numExt, tope - 1)
            With aMapex(numExt)
                miGrafico.ejeX.ZoomMin = .tZoomMin
                miGrafico.ejeX.ZoomMax = .tZoomMax
                miGrafico.ejeY.ZoomMin = .dZoomMin
                miGrafico.ejeY.ZoomMax = .dZoomMax
                miGrafico.ejeY.EscalaLogaritmica = .bEscaLogV
                miGrafico.ejeX.EscalaLogaritmica = .bEscaLogH
                miGrafico.ejeY.EscalaFija = .bFijaEscV
                miGrafico.ejeX.EscalaFija = .bFijaEscH
                miGrafico.ejeX.topeZoom = .bTopeZoomX
                miGrafico.ejeY.topeZoom = .bTopeZoomY
            End With
        End If
    End Sub

    ''' <summary>
    ''' Appends the current axis state as a new history entry right after numExt. When bCompruebo is
    ''' True and the current entry already holds the same ten values, nothing is appended, which
    ''' avoids duplicate steps.
    ''' </summary>
    Public Sub Vista2Mapex(Optional ByVal bCompruebo As Boolean = True)
        Dim daLoMism As Boolean
        daLoMism = False
        If numExt > 0 And bCompruebo Then
            With aMapex(numExt)
                If (.tZoomMin = miGrafico.ejeX.ZoomMin) _
                    AndAlso (.tZoomMax = miGrafico.ejeX.ZoomMax) _
                    AndAlso (.dZoomMin = miGrafico.ejeY.ZoomMin) _
                    AndAlso (.dZoomMax = miGrafico.ejeY.ZoomMax) _
                    AndAlso (.bEscaLogV = miGrafico.ejeY.EscalaLogaritmica) _
                    AndAlso (.bEscaLogH = miGrafico.ejeX.EscalaLogaritmica) _
                    AndAlso (.bFijaEscV = miGrafico.ejeY.EscalaFija) _
                    AndAlso (.bFijaEscH = miGrafico.ejeX.EscalaFija) _
                    AndAlso (.bTopeZoomX = miGrafico.ejeX.topeZoom) _
                    AndAlso (.bTopeZoomY = miGrafico.ejeY.topeZoom) Then daLoMism = True
            End With
        End If
        If Not daLoMism Then
            numExt = numExt + 1
            ' ReDim Preserve to numExt discards any forward entries beyond the new one, so moving
            ' back and then zooming starts a new branch.
            ReDim Preserve aMapex(numExt)
            cmdBoton_12.Enabled = True
            ' The new entry is always the last one, so forward is impossible and back becomes
            ' possible.
            cmdBoton_13.Enabled = False
            With aMapex(numExt)
                .tZoomMin = miGrafico.ejeX.ZoomMin
                .tZoomMax = miGrafico.ejeX.ZoomMax
                .dZoomMin = miGrafico.ejeY.ZoomMin
                .dZoomMax = miGrafico.ejeY.ZoomMax
                .bEscaLogV = miGrafico.ejeY.EscalaLogaritmica
                .bEscaLogH = miGrafico.ejeX.EscalaLogaritmica
                .bFijaEscV = miGrafico.ejeY.EscalaFija
                .bFijaEscH = miGrafico.ejeX.EscalaFija
                .bTopeZoomX = miGrafico.ejeX.topeZoom
                .bTopeZoomY = miGrafico.ejeY.topeZoom
            End With
        End If
    End Sub

    ''' <summary>
    ''' The legend's close button hides the legend and keeps the menu check in sync.
    ''' </summary>
    Private Sub btnTitulo_1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTitulo_1.Click
        mnuVerGra.Checked = False
        picLeyendaMapa.Visible = mnuVerGra.Checked
    End Sub

    ''' <summary>
    ''' Shared handler for the per-series layer checkboxes. The checkbox Tag holds the 1-based
    ''' series number, while colCheks is ordered in reverse: with 3 series, Tag 1 maps to
    ''' colCheks(2). The series' visibility follows the check state, then the chart is redrawn and
    ''' marked as modified.
    ''' </summary>
    Private Sub chkCapasClick(ByVal sender As Object, ByVal e As EventArgs)
        If Not bMeMeto Then Exit Sub
        Dim oCheck As CheckBox
        Dim indice As Integer
        Dim chk As vControlPlus

        oCheck = sender
        indice = oCheck.Tag
        chk = colCheks(miGrafico.Count - indice)
        chk.oCheque = oCheck
        miGrafico.Item(indice - 1).Visible = chk.ToyChequeao
        refrescar(True, True)
        miGrafico.HayCambios = True
    End Sub

    Public Sub cmdBoton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBoton_0.Click, cmdBoton_1.Click, cmdBoton_11.Click, cmdBoton_12.Click, cmdBoton_13.Click, cmdBoton_6.Click, cmdBoton_5.Click, cmdBoton_2.Click, cmdBoton_3.Click
        Dim boton As ToolStripButton
        Dim indice As Integer

        boton = sender
        ' Each button's index comes from its name through getIndex, and that index selects the
        ' action.
        indice = getIndex(boton.Name)
        Select Case indice
            Case 0 'Fin
                mnuArcFin_Click(sender, e)
            Case 1 'Exportar
                mnuArcExp_Click(sender, e)
            Case 2 'Actualizar
                refrescar(True, True)
            Case 3 'Propiedades
                mnuGraPropis_Click(sender, e)
            Case 5 'Ayuda Acceso
                mnuAyuAce_Click(sender, e)
            Case 6 'Ayuda Manual
                mnuAyuMan_Click(sender, e)
            Case 11
                ' Limits zooming to the data range only on axes without a fixed scale, and redraws
                ' only if at least one axis is affected.
                miGrafico.ejeX.topeZoom = Not miGrafico.ejeX.EscalaFija
                miGrafico.ejeY.topeZoom = Not miGrafico.ejeY.EscalaFija
                If miGrafico.ejeX.topeZoom Or miGrafico.ejeY.topeZoom Then refrescar(True, True)
            Case 12 ' Uno atras
                ' When the current view is the newest entry, it is saved first so that forward can
                ' return to it. With UBound 3 and numExt 3 and an unsaved view, the save makes it
                ' 4 and the step back returns to 3.
                If numExt = UBound(aMapex) Then
                    Vista2Mapex()
                End If
                Mapex2Vista(-1)
                refrescar(True, True)
            Case 13 'Uno palante
                Mapex2Vista(+1)
                refrescar(True, True)
        End Select
    End Sub

    ''' <summary>
    ''' Stores the notes window's rectangle with Visible False in the chart, so Load will not reopen
    ''' the notes next time.
    ''' </summary>
    Private Sub fNotas_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles fNotas.FormClosing
        Dim ssi As Ventana
        mnuVerNotas.Checked = False
        ssi.R = fNotas.Ventana
        ssi.Visible = False
        miGrafico.SituacionNotas = ssi
    End Sub

    Private Sub frmGrafico_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        Dim lbl As String
        If DesignMode Then Exit Sub
        If Not bMeMeto Then Exit Sub
        lbl = ""
        ' An active series number of 0 means no series is selected, and the label is then left
        ' empty.
        If miGrafico.NumeroSerieActiva > 0 Then
            lbl = miGrafico.serieActiva.SerieDatos.Nombre
        End If
        RefrescaPanel(0, "Elemento Activo: " & lbl)
    End Sub

    Private Sub frmGrafico_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            Case CloseReason.ApplicationExitCall
            Case CloseReason.FormOwnerClosing
            Case CloseReason.MdiFormClosing
            Case CloseReason.None
            Case CloseReason.TaskManagerClosing
        End Select
    End Sub

    ''' <summary>
    ''' Setup order matters: drawing stays off (bSiDibujo) and the bMeMeto-gated handlers stay inert
    ''' until the panels, controls and sizes are ready.
    ''' </summary>
    Private Sub frmGrafico_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If DesignMode Then Exit Sub
        bSiDibujo = False
        MinimumSize = New Size(260, 190)
        Me.mnuArcConfigPag.Enabled = False
        Me.mnuEdi.Visible = False
        Me.mnuHer.Visible = False
        Me.mnuVen.Visible = False
        Me.optBoton_3.Visible = False
        Me.optBoton_4.Visible = False
        Me.mnuSerNue.Enabled = miGrafico.TipoDeSeries = Tipo_Serie.Temporal
        Me.mnuSerEli.Enabled = miGrafico.TipoDeSeries = Tipo_Serie.Temporal
        Me.cmdBoton_12.Enabled = False
        Me.cmdBoton_13.Enabled = False
        Establecer_Idioma()
        If Not EstoyIniciada Then cargaVariables()
        imgSplitter.Left = 150
        Text = miGrafico.Nombre
        If miGrafico.TipoDeSeries = Tipo_Serie.Temporal Then
            ' For temporal charts the title adds the treatment and interval. Choose is 1-based, so
            ' treatment 0 shows no unit, 1 days, 2 months, and 3 or 4 years.
            Text = Me.Text & " - " & APLI_TRASERO_ITEM_TRATAMIENTO & " : " & EnumToString(miGrafico.TratamientoTemporal) & " (x " & miGrafico.Intervalo.ToString & " " & _
                Choose(miGrafico.TratamientoTemporal + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString & " )"
        End If
        Dim oSD As clsSerieDatos
        ' Collects the project series of the same type as this chart; this is the list offered
        ' when adding series.
        esaListaSeries.Clear()
        If ElProyecto IsNot Nothing Then
            For Each oSD In miProyecto.EnumeraSeries
                If miGrafico.TipoDeSeries = oSD.TipoSerie Then
                    esaListaSeries.Add(oSD)
                End If
            Next
        End If

        apicPanel(0) = New PanelEx(picPanel_0, "", "CC", True, True)
        apicPanel(1) = New PanelEx(picPanel_1, "", "CC", True, True)
        apicPanel(2) = New PanelEx(picPanel_2, "", "CC", True, True)
        apicPanel(3) = New PanelEx(picPanel_3, "", "CC", True, True)


        picPanel_4.BackColor = ColorTranslator.FromOle(funSuiteCH.funDeclara.wMeColB)
        picPanel_4.ForeColor = ColorTranslator.FromOle(funSuiteCH.funDeclara.wMeColF)
        Try
            ' If the custom font can't be created, the error is swallowed and panel 4 keeps its
            ' default font.
            Me.picPanel_4.Font = New Font(funSuiteCH.funDeclara.MisFuentes().Families(0), 25.0F, FontStyle.Bold)
        Catch ex As Exception

        End Try
        apicPanel(4) = New PanelEx(picPanel_4, Chr(funSuiteCH.funDeclara.wMecena), "4L", True, True)

        activaControles()
        mnuVerLey.Checked = True
        picLeyendaMapa.Visible = False
        picLeyendaMapa.BackColor = Color.FromArgb(192, 255, 255, 255)
        picLeyendaMapa.BackgroundImageLayout = ImageLayout.None
        picLeyenda.Height = nAltoLeyendaMapa

        picResalte.BackColor = Color.Transparent
        picResalte.ForeColor = Color.LightYellow
        picResalte.Visible = False

        objIzq = picFondo_0
        objDer = picMapa
        ' An empty chart has active series 0, meaning none.
        If miGrafico.Count <= 0 Then
            miGrafico.NumeroSerieActiva = 0
        End If

        bMeMeto = True
        bSiDibujo = True
        Me.Size = New Size(910, 600)
        ' Centres the 910x600 window on the primary screen: on a 1920x1080 screen it is placed at
        ' (505, 240).
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Height) \ 2, 0, 0, BoundsSpecified.Location)
        picEstado.Height = 30
        cmdBoton_12.Enabled = False
        ' The zoom history starts at position 1, and back stays disabled until a state is pushed.
        numExt = 1
        actualizaMenu()
        If miGrafico.SituacionNotas.Visible Then
            muestraNotas()
        End If

        RefresBarEstado()
    End Sub

    Private Sub frmGrafico_Move(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Move
        llamaRecuadroEleLeye()
    End Sub

    Private Sub frmGrafico_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        llamaRecuadroEleLeye()
        refresEleGraf(2, True)
    End Sub

    ''' <summary>
    ''' Re-lays out the window around the current splitter position; this is skipped before Load
    ''' completes and while minimized.
    ''' </summary>
    Private Sub frmGrafico_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If Not bMeMeto Then Exit Sub
        If WindowState = FormWindowState.Minimized Then Exit Sub
        picFondo_0.Height = ClientSize.Height
        SizeControls(imgSplitter.Left)
    End Sub

    ''' <summary>
    ''' Starts a splitter drag by showing a 2 px guide line over the splitter; the layout changes
    ''' only on mouse-up.
    ''' </summary>
    Private Sub imgSplitter_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles imgSplitter.MouseDown, imgSp_D.MouseDown, imgSp_I.MouseDown
        With imgSplitter
            picSplitter.SetBounds(.Left + 1, .Top, 2, .Height)
        End With
        picSplitter.Visible = True
        picSplitter.BringToFront()
        moviendo = True
    End Sub

    Private Sub imgSplitter_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles imgSplitter.MouseMove, imgSp_D.MouseMove, imgSp_I.MouseMove
        Dim preX As Integer
        If moviendo Then
            ' e.X is relative to the splitter, so its Left is added to get form coordinates, which
            ' are then clamped to [tMinWidth, Width - tMinWidth].
            preX = e.X + imgSplitter.Left
            If preX < tMinWidth Then
                picSplitter.Left = tMinWidth
            ElseIf preX > Me.Width - tMinWidth Then
                picSplitter.Left = Me.Width - tMinWidth
            Else
                picSplitter.Left = preX
            End If
        End If
    End Sub

    Private Sub imgSplitter_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles imgSplitter.MouseUp, imgSp_D.MouseUp, imgSp_I.MouseUp
        SizeControls(picSplitter.Left)
        picSplitter.Visible = False
        moviendo = False
    End Sub

    ''' <summary>
    ''' Repaints the splitter with a horizontal grey gradient whenever its size changes.
    ''' </summary>
    Private Sub imgSplitter_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles imgSplitter.Resize
        Dim elObjGR As Graphics
        Dim elPincel As Brush
        elObjGR = getGraphicsObject(imgSplitter)
        elObjGR.Clear(imgSplitter.BackColor)
        elPincel = devuelveBrocha(imgSplitter.ClientRectangle, tipoGradiente.Horizontal, Color.FromArgb(192, 192, 192), Color.FromArgb(64, 64, 64), False, 20)
        elObjGR.FillRectangle(elPincel, imgSplitter.ClientRectangle)
        elPincel.Dispose()
        elObjGR.Dispose()
    End Sub

    Private Sub lblTitulo_1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblTitulo_1.Click
    End Sub

    ''' <summary>
    ''' A left-button press on the legend title starts a drag. The legend shrinks to its title bar
    ''' and the grab point is recorded.
    ''' </summary>
    Private Sub lblTitulo_1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblTitulo_1.MouseDown
        If e.Button = MouseButtons.Left Then
            picLeyendaMapa.Height = picTitulo_1.Height + 2
            btnTitulo_1.Visible = False
            btnTitulo_2.Visible = False
            picResize_1.Visible = False

            bMuevePanta = True
            nRatonX = e.X
            nRatonY = e.Y
        End If
    End Sub

    Private Sub lblTitulo_1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblTitulo_1.MouseMove
        If bMuevePanta Then
            ' The new position is the current one plus the mouse movement since the press. It is
            ' clamped so the legend stays right of and below the map's origin and within the form,
            ' leaving room for the full legend height plus the status bar.
            nFormuX = fMax(picMapa.Left, fMin(picLeyendaMapa.Left - nRatonX + e.X, Me.Width - picLeyendaMapa.Width))
            nFormuY = fMax(picMapa.Top, fMin(picLeyendaMapa.Top - nRatonY + e.Y, Me.Height - (nAltoLeyendaMapa + picEstado.Height)))
            picLeyendaMapa.Location = New Point(nFormuX, nFormuY)
        End If
    End Sub

    Private Sub lblTitulo_1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblTitulo_1.MouseUp
        ' Restores the full legend and clears bMuevePanta before repainting, since
        ' pintaLeyendaMapa does nothing while it is set.
        picLeyendaMapa.Height = nAltoLeyendaMapa
        btnTitulo_1.Visible = True
        btnTitulo_2.Visible = False
        picResize_1.Visible = True
        bMuevePanta = False
        pintaLeyendaMapa()
    End Sub

    ''' <summary>
    ''' Chart-requested redraws always use bVerResto for the second argument to dibujar; the event's
    ''' element flag is not used.
    ''' </summary>
    Private Sub miGrafico_DibujaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miGrafico.dibujaLienzo
        dibujar(bRedibujaVista, bVerResto, False, True)
    End Sub

    Private Sub miGrafico_refrescaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miGrafico.refrescaLienzo
        refrescar(bRedibujaVista, bRedibujaEleGr)
    End Sub

    Private Sub mnuArc_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnuArc.DropDownOpening
        ' NO hace falta aqui

    End Sub

    Private Sub mnuArcConfigPag_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuArcConfigPag.Click

    End Sub

    Private Sub mnuArcConfigImp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuArcConfigImp.Click
        Dim elPs As PrinterSettings
        elPs = Nothing
        clsSetupImpresion.PrinterSetup(elPs)
    End Sub

    ''' <summary>
    ''' Shows a print preview whose pages come from Print_PrintPage. On OK the chosen page settings
    ''' are kept for later previews.
    ''' </summary>
    Private Sub mnuArcPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuArcPrint.Click
        Dim elDoc As PrintDocument
        Dim resulto As DialogResult
        Dim vp As ctlVistaPrevia
        elDoc = New PrintDocument
        elDoc.DocumentName = "Gráfico Trasero"
        elDoc.PrinterSettings = clsSetupImpresion.PrinterSettings
        AddHandler elDoc.PrintPage, AddressOf Print_PrintPage
        vp = New ctlVistaPrevia(PageSettingsImagen, False)
        DirectCast(vp, PrintPreviewDialog).Document = elDoc
        resulto = vp.ShowDialog(Me)
        If resulto = DialogResult.OK Then PageSettingsImagen = vp.miPageSettings
        vp.Dispose()
        elDoc.Dispose()
    End Sub


    Private Sub mnuArcExp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuArcExp.Click
        miGrafico.graficoExportar()
    End Sub

    Public Overridable Sub mnuArcFin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuArcFin.Click
        ' Assumes the form was shown with an owner; the owner is activated before closing so focus
        ' returns to it.
        Me.Owner.Activate()
        Me.Close()
    End Sub

    Private Sub mnuVer_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnuVer.DropDownOpening
        ' The notes item appears only when the chart has notes text, and the legend item is
        ' enabled only when there are series.
        mnuVerNotas.Visible = miGrafico.TextoEnNotas <> ""
        mnuVerGra.Enabled = miGrafico.Count > 0
    End Sub

    Private Sub mnuVerNotas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuVerNotas.Click
        mnuVerNotas.Checked = Not mnuVerNotas.Checked
        If mnuVerNotas.Checked Then
            muestraNotas()
        Else
            fNotas.Close()
            fNotas.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the series legend and rebuilds the layout so the panel is shown or hidden.
    ''' </summary>
    Private Sub mnuVerLey_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuVerLey.Click
        mnuVerLey.Checked = Not mnuVerLey.Checked
        bVerLeyenda = mnuVerLey.Checked
        bMeMeto = True
        SizeControls(imgSplitter.Left)

    End Sub

    Private Sub mnuVerGra_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuVerGra.Click
        mnuVerGra.Checked = Not mnuVerGra.Checked
        picLeyendaMapa.Visible = mnuVerGra.Checked
        pintaLeyendaMapa()
    End Sub

    ''' <summary>
    ''' Enabling rules: adding needs project series, deleting and properties need at least one chart
    ''' series, viewing data also needs a temporal chart, and reordering needs at least two series.
    ''' </summary>
    Private Sub mnuSer_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSer.DropDownOpening
        Dim bOk As Boolean
        bOk = Not (miProyecto Is Nothing OrElse miProyecto.CuentaSeries <= 0)
        Me.mnuSerNue.Enabled = bOk
        bOk = Not (miGrafico Is Nothing OrElse miGrafico.Count <= 0)
        Me.mnuSerEli.Enabled = bOk
        Me.mnuSerPropis.Enabled = bOk
        Me.mnuSerVer.Enabled = bOk And miGrafico.TipoDeSeries = Tipo_Serie.Temporal
        bOk = Not (miGrafico Is Nothing OrElse miGrafico.Count <= 1)
        Me.mnuSerMov_1.Enabled = bOk
        Me.mnuSerMov_2.Enabled = bOk
        Me.mnuSerMov_3.Enabled = bOk
        Me.mnuSerMov_4.Enabled = bOk
    End Sub

    ''' <summary>
    ''' For each series picked from the list, a properties dialog runs, and confirmed series are
    ''' added. When three or more series are picked, the first confirmation asks whether to reuse
    ''' its settings. Yes clones them for every picked series, giving random colours to all but the
    ''' first, and stops. Cancel stops without adding. No adds just this one and goes on series by
    ''' series.
    ''' </summary>
    Private Sub mnuSerNue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSerNue.Click
        Dim serieNew As clsRepresentaSerie
        Dim oSerie As clsSerieDatos
        Dim nnn As Integer
        Dim genera As DialogResult
        Dim f As frmListaSeries
        Dim fRep As frmProRepreSerie
        nnn = 1

        f = New frmListaSeries(APLI_TRASERO_AVISO111, esaListaSeries)

        If f.ShowDialog(Me) = DialogResult.OK Then
            For Each oSerie In f.LaLista
                serieNew = New clsRepresentaSerie(oSerie)
                fRep = New frmProRepreSerie(miGrafico, serieNew)
                If fRep.ShowDialog(Me) = DialogResult.OK Then
                    serieNew = fRep.MiSerie
                    ' nnn also counts series whose dialog was cancelled, so the question is asked
                    ' at most once and only for the first picked series.
                    If f.LaLista.Count > 2 And nnn = 1 Then
                        genera = MessageBox.Show(APLI_TRASERO_AVISO35, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel)
                        If genera = Windows.Forms.DialogResult.Yes Then
                            For Each oSerieOtra As clsSerieDatos In f.LaLista
                                Dim elCln As clsRepresentaSerie
                                elCln = serieNew.clonaClase
                                elCln.SerieDatos = oSerieOtra
                                If nnn > 1 Then
                                    elCln.miColor = colorAleatorio(False)
                                End If
                                miGrafico.AddSerie(elCln)
                                elCln = Nothing
                                nnn = nnn + 1
                            Next
                            fRep.Close()
                            fRep.Dispose()
                            Exit For
                        ElseIf genera = Windows.Forms.DialogResult.Cancel Then
                            fRep.Close()
                            fRep.Dispose()
                            Exit For
                        End If
                    End If
                    miGrafico.AddSerie(serieNew)
                End If
                fRep.Close()
                fRep.Dispose()
                serieNew = Nothing
                nnn = nnn + 1
            Next
            actualizaMapa()
        End If

        f.Close()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Removes the active series and keeps the active number within the new count. Removing number
    ''' 3 of 3 leaves 2 active; removing the only series leaves 0, meaning none.
    ''' </summary>
    Private Sub mnuSerEli_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSerEli.Click
        Dim oSerie As clsRepresentaSerie
        Dim posi As Integer
        oSerie = miGrafico.serieActiva
        posi = miGrafico.NumeroSerieActiva
        miGrafico.Remove(oSerie)
        posi = fMax(0, fMin(posi, miGrafico.Count))
        miGrafico.NumeroSerieActiva = posi
        actualizaMapa()
    End Sub

    ''' <summary>
    ''' Unlike propiedadesSerie, this replaces the collection item with the object the dialog
    ''' returns. The active number is 1-based, so 1 is subtracted to index the list.
    ''' </summary>
    Private Sub mnuSerPropis_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSerPropis.Click
        Dim oSerie As clsRepresentaSerie
        Dim f As frmProRepreSerie
        oSerie = miGrafico.serieActiva
        f = New frmProRepreSerie(miGrafico, oSerie)
        If f.ShowDialog(Me) = DialogResult.OK Then
            oSerie = f.MiSerie
            miGrafico.Enumera.Item(miGrafico.NumeroSerieActiva - 1) = oSerie
            actualizaMapa()
        End If
        f.Close()
        f.Dispose()
    End Sub

    Private Sub mnuSerVer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSerVer.Click

    End Sub

    Private Sub mnuSerVer_1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSerVer_1.Click
        Dim oSerie As clsSerieDatosTempo
        Dim f As frmProSerie

        ' Under Option Strict Off this assignment converts at run time, so the active series' data
        ' must be a clsSerieDatosTempo. The menu is enabled only for temporal charts.
        oSerie = miGrafico.serieActiva.SerieDatos
        f = New frmProSerie(oSerie, Nothing, False, Nothing, False, False, Nothing, True)

        If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

        End If
        f.Close()
        f.Dispose()
        oSerie = Nothing
    End Sub

End Class
