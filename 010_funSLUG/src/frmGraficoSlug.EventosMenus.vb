' Handles the user events of the chart form: dragging its floating panels, moving the splitter,
' menu and toolbar commands, reordering series in the legend, and mouse tracking on the map. Drags
' by a panel's title or image share bMuevePanta with the press offset in nRatonX/nRatonY, and the
' splitter drag uses moviendo. In each case the press handler sets the state, the move handler
' repositions and the release handler clears it. Menu items either change miGrafico and call
' actualizaMapa or refrescar, or raise events such as CambioEnInterpreta, EjecutarInterpretacion
' and MuestraAyuda for the owner. The map handlers read nOpcion, set by the toolbar, to choose
' between a rubber-band rectangle, image panning or no tracking.
Imports System.Drawing.Drawing2D
Imports System.Math

Imports funGene
Imports funGDI
Imports braraZo
Imports funTrasero
Imports funPibe

Partial Public Class frmGraficoSlug
    Inherits System.Windows.Forms.Form
    Implements IConNombre
    Implements IConGrafico

#Region "apartado X. EVENTOS propios del formulario"
    ''' <summary>
    ''' While bMuevePanta is set, the new position is the panel's current position plus the mouse
    ''' movement since the press (e.X - nRatonX), because e is relative to a label that moves with
    ''' the panel. For example, Left 200, nRatonX 10 and e.X 18 give 208. fMax and fMin bound it
    ''' between picMapa's top-left and the form size, less the panel width or the legend height plus
    ''' the status bar.
    ''' </summary>
    Private Sub lblTitulo_1_MouseMove(sender As Object, e As MouseEventArgs) Handles lblTitulo_1.MouseMove
        If bMuevePanta Then
            nFormuX = fMax(picMapa.Left, fMin(picLeyendaMapa.Left - nRatonX + e.X, Me.Width - picLeyendaMapa.Width))
            nFormuY = fMax(picMapa.Top, fMin(picLeyendaMapa.Top - nRatonY + e.Y, Me.Height - (nAltoLeyendaMapa + picEstado.Height)))
            picLeyendaMapa.Location = New Point(nFormuX, nFormuY)
        End If
    End Sub

    ''' <summary>
    ''' Ending the drag restores the stored full height nAltoLeyendaMapa, swaps the title buttons
    ''' back, shows the resize grip and clears the shared drag flag.
    ''' </summary>
    Private Sub lblTitulo_1_MouseUp(sender As Object, e As MouseEventArgs) Handles lblTitulo_1.MouseUp
        picLeyendaMapa.Height = nAltoLeyendaMapa
        btnTitulo_1.Visible = True
        btnTitulo_2.Visible = False
        picResize_1.Visible = True
        bMuevePanta = False

        ' The repaint comes after the height is restored, so the legend is drawn at full size.
        pintaLeyendaMapa()
    End Sub

    Private Sub lblTitulo_2_Click(sender As System.Object, e As System.EventArgs) Handles lblTitulo_2.Click

    End Sub

    ''' <summary>
    ''' A left press on the parameters title collapses the panel to the title bar height plus 2,
    ''' hides its buttons and records the press point relative to the label, which the move handler
    ''' uses as the grab offset.
    ''' </summary>
    Private Sub lblTitulo_2_MouseDown(sender As Object, e As MouseEventArgs) Handles lblTitulo_2.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            picParametros.Height = picTitulo_2.Height + 2
            btnTitulo_11.Visible = False
            btnTitulo_12.Visible = False
            bMuevePanta = True
            nRatonX = e.X
            nRatonY = e.Y
        End If
    End Sub

    Private Sub lblTitulo_2_MouseMove(sender As Object, e As MouseEventArgs) Handles lblTitulo_2.MouseMove
        If bMuevePanta Then
            ' This uses the same offset formula as the legend-map drag, but it is bounded at 0,0
            ' instead of picMapa's corner; the vertical bound reserves nAltoLeyendaMapa plus the
            ' status bar height.
            nFormuX = fMax(0, fMin(picParametros.Left - nRatonX + e.X, Me.Width - picParametros.Width))
            nFormuY = fMax(0, fMin(picParametros.Top - nRatonY + e.Y, Me.Height - (nAltoLeyendaMapa + picEstado.Height)))
            picParametros.Location = New Point(nFormuX, nFormuY)
        End If
    End Sub

    ''' <summary>
    ''' On release, alturaPanParam runs first, then btnTitulo_11 is shown again, btnTitulo_12 is
    ''' hidden and the shared drag flag is cleared.
    ''' </summary>
    Private Sub lblTitulo_2_MouseUp(sender As Object, e As MouseEventArgs) Handles lblTitulo_2.MouseUp
        Call alturaPanParam()

        btnTitulo_11.Visible = True
        btnTitulo_12.Visible = False
        bMuevePanta = False
    End Sub
#End Region

#Region "apartado 3. desplazador de paneles"
    ''' <summary>
    ''' The three splitter images share these handlers. A press only shows a 2-pixel ghost line at
    ''' imgSplitter's left plus 1, with the same top and height, and brings it to the front so it
    ''' draws over the panels. The real layout does not change until release.
    ''' </summary>
    Private Sub imgSplitter_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles imgSplitter.MouseDown, imgSp_D.MouseDown, imgSp_I.MouseDown
        With imgSplitter
            picSplitter.SetBounds(.Left + 1, .Top, 2, .Height)
        End With
        picSplitter.Visible = True
        picSplitter.BringToFront()
        moviendo = True
    End Sub

    ''' <summary>
    ''' The pointer x is turned into form coordinates by adding imgSplitter.Left, then bounded to
    ''' tMinWidth on each side. For example, with Width 800 and tMinWidth 150, pos 700 becomes 650
    ''' and pos 90 becomes 150.
    ''' </summary>
    Private Sub imgSplitter_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles imgSplitter.MouseMove, imgSp_D.MouseMove, imgSp_I.MouseMove
        If moviendo Then
            Dim pos As Integer = e.X + imgSplitter.Left
            If pos < tMinWidth Then
                picSplitter.Left = tMinWidth
            ElseIf pos > Me.Width - tMinWidth Then
                picSplitter.Left = Me.Width - tMinWidth
            Else
                picSplitter.Left = pos
            End If
        End If
    End Sub

    ''' <summary>
    ''' Release applies the ghost line's final position to the real layout through SizeControls,
    ''' then hides the line and ends the drag.
    ''' </summary>
    Private Sub imgSplitter_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles imgSplitter.MouseUp, imgSp_D.MouseUp, imgSp_I.MouseUp
        Call SizeControls(picSplitter.Left)
        picSplitter.Visible = False
        moviendo = False
    End Sub

    ''' <summary>
    ''' On each resize the splitter image is cleared and filled with a vertical gradient from RGB
    ''' 192 gray to RGB 64 gray across its client area. The brush and the Graphics object are
    ''' disposed here because they are created per call.
    ''' </summary>
    Private Sub imgSplitter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgSplitter.Resize
        With getGraphicsObject(imgSplitter)
            .Clear(imgSplitter.BackColor)
            Dim br As Brush = devuelveBrocha(imgSplitter.ClientRectangle, tipoGradiente.Vertical, Color.FromArgb(192, 192, 192), Color.FromArgb(64, 64, 64), False, 20)
            .FillRectangle(br, imgSplitter.ClientRectangle)
            br.Dispose()
            .Dispose()
        End With
    End Sub
#End Region
#Region "apartado 4. EVENTOS de los picture box"

#Region "apartado 4.1. EVENTOS del picturebox con los botones para controlar el proceso"
    ''' <summary>
    ''' A left press on the points image starts dragging picPuntos and stores the grab offset within
    ''' the image.
    ''' </summary>
    Private Sub imgPuntos_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles imgPuntos.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then
            bMuevePanta = True

            nRatonX = e.X
            nRatonY = e.Y
        End If

    End Sub

    ''' <summary>
    ''' This uses the same offset formula as the other panel drags, bounded by picMapa's top-left
    ''' and by the form size minus the panel's own size and the status bar.
    ''' </summary>
    Private Sub imgPuntos_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles imgPuntos.MouseMove
        If bMuevePanta Then
            nFormuX = fMax(picMapa.Left, fMin(picPuntos.Left - nRatonX + e.X, Me.Width - picPuntos.Width))
            nFormuY = fMax(picMapa.Top, fMin(picPuntos.Top - nRatonY + e.Y, Me.Height - (picPuntos.Height + picEstado.Height)))
            picPuntos.Location = New Point(nFormuX, nFormuY)
        End If
    End Sub

    Private Sub imgPuntos_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles imgPuntos.MouseUp
        bMuevePanta = False
    End Sub

    Private Sub imgPuntos_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles imgPuntos.Paint
    End Sub
#End Region

#End Region

#Region "apartado 5. manejadores dummies para los eventos de la variable tipográfica miGrafico"
    ''' <summary>
    ''' The chart's redraw request goes to dibujar with the form's own bVerResto in place of the
    ''' event's bRedibujaEleGr, while the refresh request passes both flags through unchanged.
    ''' </summary>
    Private Sub miGrafico_DibujaLienzo(bRedibujaVista As Boolean, bRedibujaEleGr As Boolean) Handles miGrafico.dibujaLienzo
        Call dibujar(bRedibujaVista, bVerResto, False, True)
    End Sub

    Private Sub miGrafico_refrescaLienzo(bRedibujaVista As Boolean, bRedibujaEleGr As Boolean) Handles miGrafico.refrescaLienzo
        Call refrescar(bRedibujaVista, bRedibujaEleGr)
    End Sub
#End Region

#Region "apartado 7. EVENTOS de menú"
#Region "apartado 7.0. EVENTOS del menú de cabecera del formulario"
    Private Sub mnuArc_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArc.DropDownOpening
    End Sub

    Private Sub mnuArcConfigPag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcConfigPag.Click
    End Sub

    Private Sub mnuArcConfigImp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcConfigImp.Click
        Call clsSetupImpresion.PrinterSetup(Nothing)
    End Sub

    ''' <summary>
    ''' Print preview builds a PrintDocument on the shared printer settings and renders its pages
    ''' with Print_PrintPage. The page settings edited in the preview are kept in PageSettingsImagen
    ''' only when the dialog returns OK. Both objects are disposed once the dialog closes.
    ''' </summary>
    Private Sub mnuArcPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcPrint.Click
        Dim docToPrint As New System.Drawing.Printing.PrintDocument
        docToPrint.DocumentName = "Gráfico Trasero"
        docToPrint.PrinterSettings = clsSetupImpresion.PrinterSettings

        AddHandler docToPrint.PrintPage, AddressOf Me.Print_PrintPage
        Dim vp As New ctlVistaPrevia(PageSettingsImagen, False)
        vp.Document = docToPrint
        Dim DialogResult As DialogResult = vp.ShowDialog(Me)
        If DialogResult = System.Windows.Forms.DialogResult.OK Then
            PageSettingsImagen = vp.miPageSettings
        End If
        vp.Dispose()
        docToPrint.Dispose()
    End Sub

    Private Sub mnuArcExp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcExp.Click
        miGrafico.graficoExportar()
    End Sub

    ''' <summary>
    ''' MeCierro is raised before Close, so listeners react while the form still exists. The method
    ''' is Overridable, so derived forms can change the exit behaviour.
    ''' </summary>
    Public Overridable Sub mnuArcFin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcFin.Click
        RaiseEvent MeCierro()
        Me.Close()
    End Sub

    Private Sub mnuVer_Click(sender As System.Object, e As System.EventArgs) Handles mnuVer.Click

    End Sub

    ''' <summary>
    ''' As the View menu opens, the notes item is shown only when interpretation notes text exists,
    ''' and the chart-legend item is enabled only when the chart has at least one series.
    ''' </summary>
    Private Sub mnuVer_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuVer.DropDownOpening
        mnuVerNotas.Visible = sNotasInterpreta <> ""
        mnuVerGra.Enabled = miGrafico.Count > 0

    End Sub

    Private Sub mnuVerNotas_Click(sender As System.Object, e As System.EventArgs) Handles mnuVerNotas.Click
        RaiseEvent MuestraNotasInterpretacion(sNotasInterpreta)
    End Sub

    ''' <summary>
    ''' bMeMeto is set so that picLeyenda_Resize, triggered by the re-layout, runs preparaControles.
    ''' SizeControls receives the current splitter position, so the layout is recalculated without
    ''' moving the divider.
    ''' </summary>
    Private Sub mnuVerLey_Click(sender As System.Object, e As System.EventArgs) Handles mnuVerLey.Click
        mnuVerLey.Checked = Not mnuVerLey.Checked
        bVerLeyenda = mnuVerLey.Checked
        bMeMeto = True
        Call SizeControls(imgSplitter.Left)
    End Sub

    Private Sub mnuVerGra_Click(sender As System.Object, e As System.EventArgs) Handles mnuVerGra.Click
        mnuVerGra.Checked = Not mnuVerGra.Checked
        picLeyendaMapa.Visible = mnuVerGra.Checked

        Call pintaLeyendaMapa()
    End Sub

    Private Sub mnuVerPar_Click(sender As System.Object, e As System.EventArgs) Handles mnuVerPar.Click
        mnuVerPar.Checked = Not mnuVerPar.Checked
        picParametros.Visible = mnuVerPar.Checked
    End Sub

    Private Sub mnuSer_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSer.DropDownOpening
    End Sub

    ''' <summary>
    ''' The user picks data series in frmListaSeries. Each one is wrapped in a clsRepresentaSerie
    ''' and shown in the properties dialog, and only those confirmed with OK are added to the chart;
    ''' a cancel skips that series and the loop continues. actualizaMapa runs once after the loop,
    ''' and only when the list dialog returned OK. Every dialog is disposed on both paths.
    ''' </summary>
    Private Sub mnuSerNue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSerNue.Click
        Dim miRepresentaSerie As clsRepresentaSerie
        Dim misDatos As clsSerieDatos

        Dim Formulario As frmListaSeries = New frmListaSeries(APLI_TRASERO_AVISO111, esaListaSeries)

        If Formulario.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            For Each misDatos In Formulario.LaLista
                miRepresentaSerie = New clsRepresentaSerie(misDatos)
                Dim FormularioNuevaSerie As frmProRepreSerie = New frmProRepreSerie(miGrafico, miRepresentaSerie)

                If FormularioNuevaSerie.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    miRepresentaSerie = FormularioNuevaSerie.MiSerie

                    miGrafico.AddSerie(miRepresentaSerie)
                End If

                FormularioNuevaSerie.Close()
                FormularioNuevaSerie.Dispose()
                miRepresentaSerie = Nothing
            Next
            Call actualizaMapa()
        End If
        Formulario.Close()
        Formulario.Dispose()
    End Sub

    ''' <summary>
    ''' The active series' 1-based number is remembered, the series is removed, and the number is
    ''' bounded to 0..Count so the selection moves to the series now in that slot or to the last
    ''' one. For example, removing the third of three series leaves 2 active, and removing the only
    ''' series leaves 0.
    ''' </summary>
    Private Sub mnuSerEli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSerEli.Click
        Dim miRepresentaSerie As clsRepresentaSerie = miGrafico.serieActiva
        Dim numero As Integer = miGrafico.NumeroSerieActiva
        miGrafico.Remove(miRepresentaSerie)
        numero = fMax(0, fMin(numero, miGrafico.Count))
        miGrafico.NumeroSerieActiva = numero

        Call actualizaMapa()
    End Sub

    ''' <summary>
    ''' On OK the edited series replaces the chart entry at NumeroSerieActiva - 1, because Enumera
    ''' is zero-based while the active number is 1-based. Cancel leaves the chart untouched.
    ''' </summary>
    Private Sub mnuSerPropis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSerPropis.Click
        Dim miRepresentaSerie As clsRepresentaSerie = miGrafico.serieActiva
        Dim FormularioSerie As frmProRepreSerie = New frmProRepreSerie(miGrafico, miRepresentaSerie)

        If FormularioSerie.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            miRepresentaSerie = FormularioSerie.MiSerie
            miGrafico.Enumera(miGrafico.NumeroSerieActiva - 1) = miRepresentaSerie

            Call actualizaMapa()
        End If

        FormularioSerie.Close()
        FormularioSerie.Dispose()
    End Sub

    ''' <summary>
    ''' All four move items share this handler, and the digit in the item name picks the shift
    ''' passed to mueveCapa. Items 1 and 4 pass +999 and -999, items 2 and 3 a single step of +1 and
    ''' -1, and any other index leaves the shift at 0.
    ''' </summary>
    Private Sub mnuSerMov_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSerMov_1.Click, mnuSerMov_2.Click, mnuSerMov_3.Click, mnuSerMov_4.Click
        Dim toolStripMia As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        If toolStripMia.Name = "" Then Exit Sub
        Dim iTipo As Integer = getIndex(toolStripMia.Name)

        Dim nDesp As Integer
        Select Case iTipo
            Case 1
                nDesp = 999
            Case 2
                nDesp = 1
            Case 3
                nDesp = -1
            Case 4
                nDesp = -999
        End Select
        Call mueveCapa(nDesp, True)
    End Sub

    ''' <summary>
    ''' The simulated-curve item is enabled only when a curve exists, and the measured-data item
    ''' only when the interpretation holds data.
    ''' </summary>
    Private Sub mnuDat_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDat.DropDownOpening
        mnuDat_1.Enabled = esaInterpreta.hayCurva
        mnuDat_2.Enabled = esaInterpreta.hayDatos()
    End Sub

    ''' <summary>
    ''' Item 1 selects the simulated curve; any other index selects the corrected measurements. The
    ''' chart series is looked up by tag to confirm it is displayed. Only when it is found and its
    ''' data series has points does the notes window open at a fixed 325x400 rectangle at (5,50).
    ''' The window text is a listing built by rolleteSerie, under a subtitle naming the time column
    ''' in seconds and the H/H0 column. picMapa_MouseDoubleClick also calls this handler, passing
    ''' the menu items as sender.
    ''' </summary>
    Private Sub mnuDat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDat_1.Click, mnuDat_2.Click
        Dim toolStripMia As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        If toolStripMia.Name = "" Then Exit Sub
        Dim iTipo As Integer = getIndex(toolStripMia.Name)

        Dim miGraf As clsRepresentaSerie = Nothing
        Dim esaSer As clsSerieDatosXY = Nothing

        Select Case iTipo
            Case 1
                miGraf = funGraficos.buscaSeriePorTag(ElGrafico, sSerieCurvaSimulada)
                esaSer = esaInterpreta.SerieCurvaSimulada
            Case Else
                miGraf = funGraficos.buscaSeriePorTag(ElGrafico, sSerieDescensoReal)
                esaSer = esaInterpreta.SerieMedidasCorregidas
        End Select

        Dim subTitulo As String
        If miGraf IsNot Nothing Then
            If esaSer.NumeroDatos > 0 Then
                Dim sitNotas As Ventana = New Ventana(New Rectangle(5, 50, 325, 400))
                sitNotas.Visible = True
                miGrafico.SituacionNotas = sitNotas
                If iTipo = 1 Then
                    miGrafico.TituloEnNotas = APLI_PIBE_AVISO161
                Else
                    miGrafico.TituloEnNotas = APLI_PIBE_AVISO160  'datos medidos
                End If

                subTitulo = funExtensiones.ToUpperFirst(APLI_TRASERO_ITEM_TIEMPO) & " (" & APLI_PIBE_ITEM_SEGUNDOS & ")  " & APLI_GENE_ITEM_CONJUN_Y & "  H/H0"
                miGrafico.TextoEnNotas = funSeries.rolleteSerie(esaSer, subTitulo)

                Call muestraNotas()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The secondary-axis submenu is available only when the chart has at least one series.
    ''' </summary>
    Private Sub mnuGra_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGra.DropDownOpening
        mnuGraEje2.Enabled = miGrafico.Count > 0
    End Sub

    ''' <summary>
    ''' On OK the dialog's chart object replaces miGrafico. cambiaGrafico then applies it, and only
    ''' afterwards is CambioEnGrafico raised, so the owner receives the updated chart together with
    ''' the current interpretation.
    ''' </summary>
    Private Sub mnuGraPropis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGraPropis.Click
        Dim FormularioGrafico As New frmProGrafico(miGrafico)
        If FormularioGrafico.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            miGrafico = FormularioGrafico.MiGrafico
            Call cambiaGrafico()
            RaiseEvent CambioEnGrafico(miGrafico, esaInterpreta)
        End If
        FormularioGrafico.Close()
        FormularioGrafico.Dispose()
    End Sub

    ''' <summary>
    ''' Both axis items share this handler, and the axis is chosen by comparing the sender with the
    ''' X item.
    ''' </summary>
    Private Sub mnuGraPropisEjes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGraPropisX.Click, mnuGraPropisY.Click

        If sender Is mnuGraPropisX Then
            Call propiedadesEje(Me, miGrafico.EjeX)
        Else
            Call propiedadesEje(Me, miGrafico.EjeY)
        End If

    End Sub

    Private Sub mnuGraEje2_Click(sender As System.Object, e As System.EventArgs) Handles mnuGraEje2.Click

    End Sub

    Private Sub mnuGraEje2_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuGraEje2.DropDownOpening

    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only for items wired to it with AddHandler.
    ''' The item's Tag holds the series' 1-based number. Toggling the check moves that series
    ''' between vertical axes 2 and 1, after which reValMaxMinTotal(True) recomputes the ranges and
    ''' both the view and the graphic elements are refreshed.
    ''' </summary>
    Private Sub mnuGraEje2Todas_Click(sender As System.Object, e As System.EventArgs)
        Dim serieCoDatos As clsRepresentaSerie
        Dim toolStripMia As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        If toolStripMia.Name = "" Then Exit Sub

        toolStripMia.Checked = Not toolStripMia.Checked
        serieCoDatos = miGrafico.Enumera(CInt(toolStripMia.Tag) - 1)
        If toolStripMia.Checked Then
            serieCoDatos.EjeVertical = TipoEje.Eje2
        Else
            serieCoDatos.EjeVertical = TipoEje.Eje1
        End If
        miGrafico.reValMaxMinTotal(True)
        Call refrescar(True, True)
    End Sub
#End Region

#Region "apartado 7.4. EVENTOS del menú de 'Herramientas' "
    Private Sub mnuHer_Click(sender As Object, e As System.EventArgs) Handles mnuHer.Click

    End Sub

    ''' <summary>
    ''' Optimisation needs a simulated curve, and Excel export needs both bHayExcel and at least one
    ''' series in the chart.
    ''' </summary>
    Private Sub mnuHer_DropDownOpening(sender As Object, e As System.EventArgs) Handles mnuHer.DropDownOpening
        mnuHerOptimiza.Enabled = esaInterpreta.hayCurva

        mnuHerExc_0.Enabled = bHayExcel And Me.miGrafico.Count > 0
    End Sub

    ''' <summary>
    ''' On OK, a TMAX that has changed and is positive also becomes the X axis zoom maximum before
    ''' it is stored. A zero or negative TMAX is still stored but leaves the axis unchanged.
    ''' bIniciarParam is cleared before CambioEnInterpreta is raised.
    ''' </summary>
    Private Sub mnuHerFijar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHerFijar.Click
        Dim formuParam As frmFijarPar = New frmFijarPar(esaInterpreta)

        If formuParam.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If esaInterpreta.TMAX <> formuParam.TMAX And formuParam.TMAX > 0 Then
                miGrafico.EjeX.ZoomMax = formuParam.TMAX
            End If
            esaInterpreta.TMAX = formuParam.TMAX
            esaInterpreta.NCAM = formuParam.NCAM
            esaInterpreta.FF = formuParam.FF

            esaInterpreta.bIniciarParam = False

            RaiseEvent CambioEnInterpreta(esaInterpreta)
        End If
        formuParam.Close()
        formuParam.Dispose()
    End Sub

    ''' <summary>
    ''' Optimisation runs outside this form: the handler only raises EjecutarInterpretacion.
    ''' </summary>
    Private Sub mnuHerOptimiza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHerOptimiza.Click
        RaiseEvent EjecutarInterpretacion()
    End Sub

    ''' <summary>
    ''' Simulation re-raises CambioEnInterpreta with the unchanged interpretation and leaves the
    ''' recalculation to the handler.
    ''' </summary>
    Private Sub mnuHerSimula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHerSimula.Click
        RaiseEvent CambioEnInterpreta(esaInterpreta)
    End Sub

    ''' <summary>
    ''' This collects up to three XY series in a fixed order: the simulated curve, the theoretical
    ''' series, and the flow series found in the chart by tag. Empty series are skipped, and nothing
    ''' is exported when none remain. The table is built by creaTablaConSeriesXYOrdenadas with 3,
    ''' wrapped in clsTabla with 1, and sent to Excel under the name "SeriesPibe".
    ''' </summary>
    Private Sub mnuHerExc_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHerExc_0.Click
        Dim miRepresentaSerie As clsRepresentaSerie = Nothing
        Dim esaSer As clsSerieDatosXY = Nothing

        If miGrafico Is Nothing Then Exit Sub
        If miGrafico.Enumera.Count = 0 Then Exit Sub

        Dim seriesSel As New List(Of clsSerieDatosXY)

        esaSer = esaInterpreta.SerieCurvaSimulada
        If esaSer.NumeroDatos > 0 Then
            seriesSel.Add(esaSer)
        End If

        esaSer = esaInterpreta.SerieTeorica
        If esaSer.NumeroDatos > 0 Then
            seriesSel.Add(esaSer)
        End If

        miRepresentaSerie = funGraficos.buscaSeriePorTag(ElGrafico, sSerieCaudal)
        If miRepresentaSerie IsNot Nothing Then
            esaSer = miRepresentaSerie.SerieDatos
            ' ES UNA SERIE X,Y
            If esaSer.NumeroDatos > 0 Then
                seriesSel.Add(esaSer)
            End If

        End If

        If seriesSel.Count = 0 Then Exit Sub

        Dim miTabla As DataTable = funTablas.creaTablaConSeriesXYOrdenadas(seriesSel, 3)
        If miTabla IsNot Nothing Then
            Dim miConTabla As clsTabla = New clsTabla(miTabla, 1)

            tabla2Excel(miConTabla, "SeriesPibe", False, False)
        End If
    End Sub

    ''' <summary>
    ''' The help items raise MuestraAyuda with code 1 or 2, and the owner decides what each code
    ''' shows.
    ''' </summary>
    Private Sub mnuAyuMan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAyuMan.Click
        RaiseEvent MuestraAyuda(1)
    End Sub

    Private Sub mnuAyuAce_Click(sender As System.Object, e As System.EventArgs) Handles mnuAyuAce.Click
        RaiseEvent MuestraAyuda(2)
    End Sub

#End Region
#End Region

#Region "apartado 8. EVENTOS propios de la botonera de la ventana de herramientas"
    ''' <summary>
    ''' This makes the five toolbar buttons behave as an option group: all are unchecked, then the
    ''' clicked one is checked. The digit in the button name becomes nOpcion, which sets the map
    ''' cursor and the mouse behaviour in the picMapa handlers. Any tool change hides the points
    ''' panel.
    ''' </summary>
    Public Sub optBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBoton_0.Click, optBoton_3.Click, optBoton_4.Click, optBoton_1.Click, optBoton_2.Click
        Dim toolStripMia As ToolStripButton = DirectCast(sender, ToolStripButton)
        If toolStripMia.Name = "" Then Exit Sub
        Dim numero As Integer = getIndex(toolStripMia.Name)

        optBoton_0.Checked = False
        optBoton_1.Checked = False
        optBoton_2.Checked = False
        optBoton_3.Checked = False
        optBoton_4.Checked = False

        toolStripMia.Checked = True

        nOpcion = numero

        picMapa.Cursor = queCursor(nOpcion)

        picPuntos.Visible = False

    End Sub
#End Region

#Region "apartado 9. EVENTOS propios del picbox y controles horizontal"

    ''' <summary>
    ''' The legend width is the container width minus the scrollbar and 2 pixels. If it already has
    ''' that width, it is widened by 1 instead, because setting an unchanged Width raises no Resize
    ''' event. For example, container 200 and scrollbar 17 give 181; a legend already at 181 becomes
    ''' 182.
    ''' </summary>
    Private Sub picFondo_0_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles picFondo_0.Resize
        Dim anchoLeyenda As Integer
        anchoLeyenda = picFondo_0.Width - VScroll1.Width - 2

        If picLeyenda.Width = anchoLeyenda Then
            picLeyenda.Width += 1
        Else
            picLeyenda.Width = picFondo_0.Width - VScroll1.Width - 2
        End If
    End Sub
#End Region

#Region "apartado a.1 EVENTOS DEL PICTURE QUE SIMULA LA LEYENDA"

    ''' <summary>
    ''' devuelveNumControl maps the click height to a 1-based legend entry, and 0 or less means no
    ''' entry was hit. The entry is made active before the properties handler runs, because that
    ''' handler edits the active series.
    ''' </summary>
    Private Sub picLeyenda_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseDoubleClick
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Dim numControl As Integer = devuelveNumControl(e.Y)
        If numControl <= 0 Then Exit Sub
        activaCapa(numControl)

        mnuSerPropis_Click(sender, e)
    End Sub

    ''' <summary>
    ''' A left press on a legend entry activates it and starts a drag to reorder series. The entry's
    ''' geometry comes from colCheks at index Count minus the active series' IDE. picResalte is
    ''' placed one pixel outside the entry and drawn with a 3-pixel frame inset by 2 and the entry
    ''' text, but it stays hidden until the pointer moves. Every exit goes through Salida so the pen
    ''' is always disposed.
    ''' </summary>
    Private Sub picLeyenda_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseDown
        Dim misPuntos As vControlPlus
        Dim graphicalObject As Graphics
        Dim myPen As New Pen(picResalte.ForeColor, 3)

        If e.Button <> Windows.Forms.MouseButtons.Left Then GoTo Salida
        If bMuevePanta Then Stop

        Dim numControl As Integer = devuelveNumControl(e.Y)
        If numControl <= 0 Then GoTo Salida

        Call activaCapa(numControl)
        bMuevePanta = True

        misPuntos = CType(colCheks(miGrafico.Count - miGrafico.serieActiva.IDE), vControlPlus)

        With picResalte
            .SetBounds(misPuntos.nIzda - 1, misPuntos.nArri - 1, misPuntos.nAncho + 1, misPuntos.nAlto + 1)
            ' eY keeps the press height so the move handler can tell a drag from a click. nRatonY
            ' is the grab offset inside the entry, which keeps the highlight under the same point
            ' of the pointer.
            eY = e.Y
            nRatonY = e.Y - misPuntos.nArri
            graphicalObject = getGraphicsObject(picResalte)
            graphicalObject.Clear(.BackColor)
            graphicalObject.DrawRectangle(myPen, New Rectangle(2, 2, misPuntos.nAncho - 4, misPuntos.nAlto - 4))
            Call textoEnPicPic(graphicalObject, .Font, .ForeColor, 18, 6, misPuntos.sTexto, misPuntos.nAncho, 2, 0)
            graphicalObject.Dispose()
        End With

Salida:
        myPen.Dispose()
    End Sub

    ''' <summary>
    ''' The highlight appears only after the pointer has moved more than 1 pixel vertically, so a
    ''' plain click never shows it. After that it follows the pointer at e.Y minus the grab offset,
    ''' bounded to the legend height. For example, with nRatonY 5 and e.Y 60 its top is 55.
    ''' </summary>
    Private Sub picLeyenda_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseMove
        If Not bMuevePanta Then Exit Sub
        If Not picResalte.Visible Then
            If Abs(eY - e.Y) > 1 Then
                picResalte.Visible = True
            End If
            Exit Sub
        End If
        Dim nFormuY As Integer = fMax(0, fMin(e.Y - nRatonY, picLeyenda.Height - picResalte.Height))

        picResalte.Location = New Point(picResalte.Left, nFormuY)
    End Sub

    ''' <summary>
    ''' The active series' zero-based index is read first. The drop target is the entry under the
    ''' pointer, also zero-based. A valid target that differs from the source makes cambiaCapa move
    ''' the series, the active number follows it to its new slot, and the map is rebuilt. Otherwise
    ''' only the legend is repainted, which clears any highlight.
    ''' </summary>
    Private Sub picLeyenda_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseUp
        Dim iNum As Integer = miGrafico.NumeroSerieActiva - 1
        Dim iDes As Integer
        If Not bMuevePanta Then Exit Sub
        bMuevePanta = False
        picResalte.Visible = False

        iDes = devuelveNumControl(e.Y) - 1
        If iDes >= 0 AndAlso iNum <> iDes Then
            Call miGrafico.cambiaCapa(iNum, iDes)
            miGrafico.NumeroSerieActiva = iDes + 1
            Call actualizaMapa()
        Else
            picLeyenda.Invalidate()
        End If

    End Sub


    Private Sub picLeyenda_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles picLeyenda.Paint
        Call llamaRecuadroEleLeye()
    End Sub


    ''' <summary>
    ''' This runs only when bMeMeto is set, so resizes outside a re-layout request do not rebuild
    ''' the legend controls.
    ''' </summary>
    Private Sub picLeyenda_Resize(sender As Object, e As System.EventArgs) Handles picLeyenda.Resize
        If Not bMeMeto Then Exit Sub

        Call preparaControles(False)
    End Sub

#End Region

#Region "apartado a.2 EVENTOS DEL PICTURE DE LEYENDAS"
    Private Sub picLeyendaMapa_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles picLeyendaMapa.Paint
    End Sub
#End Region

#Region "apartado 10. EVENTOS propios de la ventana de mapa"
    ''' <summary>
    ''' This keeps the resize grip in the bottom-right corner of the legend-map panel.
    ''' </summary>
    Private Sub picLeyendaMapa_Resize(sender As Object, e As System.EventArgs) Handles picLeyendaMapa.Resize
        picResize_1.Left = picLeyendaMapa.Width - picResize_1.Width
        picResize_1.Top = picLeyendaMapa.Height - picResize_1.Height
    End Sub

    Private Sub picMapa_Click(sender As Object, e As System.EventArgs) Handles picMapa.Click

    End Sub

    Private Sub picMapa_DoubleClick(sender As Object, e As System.EventArgs) Handles picMapa.DoubleClick

    End Sub

    ''' <summary>
    ''' This works only with tool 0 selected: a left double-click lists the simulated curve data and
    ''' a right double-click lists the measured data. The menu items are passed as sender so the
    ''' shared handler can pick the case from their names.
    ''' </summary>
    Private Sub picMapa_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDoubleClick

        If nOpcion <> 0 Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            mnuDat_Click(mnuDat_1, e)
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            mnuDat_Click(mnuDat_2, e)
        End If
    End Sub

    ''' <summary>
    ''' The start point is copied into both points, so any rectangle starts at zero size. On a left
    ''' press tracking is reset and a clsGrafico is created on picMapa for the pan handler to draw
    ''' with. Tracking is then enabled for every tool except 3. Any exception is swallowed.
    ''' </summary>
    Private Sub picMapa_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDown
        Try
            ' guardamos el punto donde empieza todo
            pPunto1.X = e.X
            pPunto1.Y = e.Y
            pPunto2 = pPunto1

            Select Case e.Button
                Case Windows.Forms.MouseButtons.Right
                Case Windows.Forms.MouseButtons.Left
                    bTracking = False
                    bDobleClick = False
                    oGrafico = New funGDI.clsGrafico(picMapa)

                    Select Case nOpcion
                        Case 0
                            bTracking = True
                        Case 3

                        Case Else
                            bTracking = True
                    End Select
            End Select
        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Each move updates the end point and the deltas from the press point. While pan_3 is hidden,
    ''' the chart coordinates under the pointer are shown in status panel 2.
    ''' </summary>
    Private Sub picMapa_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseMove
        Dim myPen As New Pen(Color.DarkGray)

        pPunto2.X = e.X
        pPunto2.Y = e.Y

        Dim nInc As Single = pPunto2.X - pPunto1.X
        Dim pInc As Single = pPunto2.Y - pPunto1.Y

        If Not pan_3.Visible Then
            Dim vectorCoor As String = miGrafico.punto2Texto(e)

            RefrescaPanel(2, vectorCoor, "")
        End If

        If bTracking Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Select Case nOpcion
                    ' Tools 0 to 2 draw a rubber-band rectangle from the smaller corner with
                    ' absolute sizes, so dragging in any direction works. For example, start
                    ' (100,80) and pointer (60,120) give a 40x40 rectangle at (60,80). The map is
                    ' refreshed and its elements redrawn first, which erases the previous
                    ' rectangle.
                    Case 0, 1, 2
                        Dim nX = fMin(pPunto1.X, pPunto2.X)
                        Dim nY = fMin(pPunto1.Y, pPunto2.Y)

                        nInc = Abs(nInc)
                        pInc = Abs(pInc)

                        Dim G As Graphics = picMapa.CreateGraphics

                        picMapa.Refresh()
                        Call refresEleGraf(6, True)
                        G.DrawRectangle(myPen, nX, nY, nInc, pInc)
                        G.Dispose()

                    ' Tool 4 pans: the map image is redrawn shifted by the deltas through the
                    ' oGrafico created on press.
                    Case 4
                        Dim nX As Integer = picMapa.ClientRectangle.X + CInt(nInc)
                        Dim nY As Integer = picMapa.ClientRectangle.Y + CInt(pInc)

                        oGrafico.Borrar()

                        oGrafico.DibujarImagen(nX, nY, picMapa.Image)
                        oGrafico.Actualizar()

                End Select
            End If
        Else
            miGrafico.HayDatos()
        End If

        myPen.Dispose()

    End Sub

#End Region
End Class
