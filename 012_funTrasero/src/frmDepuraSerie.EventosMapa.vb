' Event handlers for a form that shows a chart of data series (miGrafico) with a scrollable
' legend, a map area (picMapa), a floating point panel (picPuntos) and a status bar. The toolbar
' buttons set nOpcion, and that value decides what picMapa's mouse events do. MouseDown stores the
' press point and sets bTracking, MouseMove draws the rubber band or the pan preview, and MouseUp
' performs the action. bMuevePanta is shared by two drags: moving the point panel and reordering
' legend entries. nRatonX and nRatonY also serve the map-legend resize grip. The resize handlers
' for the status bar and legend do nothing until bMeMeto is True. bHayCambios decides which exit
' items the File menu shows and whether closing asks to save.
Imports funGDI
Imports funGDI.funGDI

Imports funGene
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funCadenas
Imports funGene.funValidaTeclas
Imports funGene.funExtensiones

Imports braraZo
Imports braraZo.funVarios

Partial Public Class frmDepuraSerie
    Inherits System.Windows.Forms.Form

#Region "Controles de opciones"

    ''' <summary>
    ''' Repaints the splitter on every resize with a vertical gradient from light gray (192) to dark
    ''' gray (64). The brush and the Graphics are created for each resize, so both are disposed
    ''' before the handler returns.
    ''' </summary>
    Private Sub imgSplitter_Resize(sender As Object, e As EventArgs) Handles imgSplitter.Resize
        With imgSplitter
            Dim g As Graphics = getGraphicsObject(imgSplitter)
            g.Clear(.BackColor)

            Dim bru As Brush
            bru = funRelleno.devuelveBrocha(.ClientRectangle, funRelleno.tipoGradiente.Vertical, Color.FromArgb(192, 192, 192), Color.FromArgb(64, 64, 64), False, 20)
            g.FillRectangle(bru, .ClientRectangle)
            bru.Dispose()

            g.Dispose()
        End With
    End Sub

    Private Sub imgPuntos_Paint(sender As Object, e As PaintEventArgs) _
        Handles imgPuntos.Paint
    End Sub

    ''' <summary>
    ''' Starts dragging the point panel by its handle, on the left button only. The press position
    ''' is relative to imgPuntos, and the handle moves together with the panel. The offset added in
    ''' MouseMove therefore stays relative to the original grab point.
    ''' </summary>
    Private Sub imgPuntos_MouseDown(sender As Object, e As MouseEventArgs) _
        Handles imgPuntos.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            bMuevePanta = True
            nRatonX = e.X : nRatonY = e.Y
        End If
    End Sub
    Private Sub imgPuntos_MouseMove(sender As Object, e As MouseEventArgs) _
        Handles imgPuntos.MouseMove
        If Not bMuevePanta Then Exit Sub

        ' The offset (e.X - nRatonX) is how far the mouse has moved since the press, and it is
        ' added to the panel's current position. The result is clamped so the panel stays right of
        ' and below picMapa's corner, inside the form's client width, and above the status bar.
        nFormuX = fMax(Me.picMapa.Left, fMin((Me.picPuntos.Left - nRatonX) + e.X, Me.ClientSize.Width - Me.picPuntos.Width))
        ' Worked example: ClientSize.Height 600, picPuntos.Height 75 and picEstado.Height 25 give
        ' a maximum Top of 500. With picMapa.Top at 30, Y is kept within 30..500. fMax is applied
        ' last, so on a very small form the lower bound wins.
        nFormuY = fMax(Me.picMapa.Top, fMin((Me.picPuntos.Top - nRatonY) + e.Y, Me.ClientSize.Height - (Me.picPuntos.Height + Me.picEstado.Height)))
        Me.picPuntos.Location = New Point(nFormuX, nFormuY)
    End Sub

    Private Sub imgPuntos_MouseUp(sender As Object, e As MouseEventArgs) _
        Handles imgPuntos.MouseUp
        ' Ends the panel drag. The same flag also drives the legend reorder drag.
        bMuevePanta = False
    End Sub

#End Region

#Region "Controles de apoyo al grafico: splitter, etc."

#End Region

#Region "Gestion del cuadro"

#End Region

#Region "Controles de imagen"

#End Region


#Region "Implementacion de la interfaz de comandos"

#End Region

#Region "Eventos del controlador grafico"

    ''' <summary>
    ''' The chart raises dibujaLienzo. This handler ignores bRedibujaEleGr and passes the form's
    ''' bVerResto in its place, with fixed False and True for dibujar's last two arguments.
    ''' </summary>
    Private Sub miGrafico_DibujaLienzo(bRedibujaVista As Boolean, bRedibujaEleGr As Boolean) _
Handles miGrafico.dibujaLienzo
        'dibuja la imagen tratada en el lienzo del grafico
        dibujar(bRedibujaVista, bVerResto, False, True)

    End Sub
    Private Sub miGrafico_refrescaLienzo(bRedibujaVista As Boolean, bRedibujaEleGr As Boolean) _
Handles miGrafico.refrescaLienzo

        ' refrescaLienzo is forwarded to refrescar with both flags unchanged.
        refrescar(bRedibujaVista, bRedibujaEleGr)
    End Sub
#End Region

#Region "Menu Archivo"
    Private Sub mnuArc_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuArc.DropDownOpening
        ' Exactly one set of exit items is visible: mnuArcFin when there are no unsaved changes,
        ' or the two mnuArcSal items when there are.
        mnuArcFin.Visible = Not bHayCambios
        mnuArcSal_0.Visible = bHayCambios
        mnuArcSal_1.Visible = bHayCambios
    End Sub
    Private Sub mnuArcConfigPag_Click(sender As System.Object, e As System.EventArgs) Handles mnuArcConfigPag.Click
    End Sub

    Private Sub mnuArcConfigImp_Click(sender As System.Object, e As System.EventArgs) Handles mnuArcConfigImp.Click
        Dim ps As Printing.PrinterSettings = Nothing
        ' The printer setup is kept inside clsSetupImpresion, and mnuArcPrint_Click later reads it
        ' from clsSetupImpresion.PrinterSettings.
        clsSetupImpresion.PrinterSetup(ps)
    End Sub

    Private Sub mnuArcPrint_Click(sender As System.Object, e As System.EventArgs) Handles mnuArcPrint.Click

        ' Builds a print job from the shared printer settings, with pages rendered by
        ' Print_PrintPage. The job is shown in ctlVistaPrevia, which starts from
        ' PageSettingsImagen.
        Dim pd As New Printing.PrintDocument
        pd.DocumentName = "Gráfico Trasero"
        pd.PrinterSettings = clsSetupImpresion.PrinterSettings

        AddHandler pd.PrintPage, New Printing.PrintPageEventHandler(AddressOf Print_PrintPage)

        Dim PPD As New ctlVistaPrevia(PageSettingsImagen, False)
        PPD.Document = pd

        Dim res As DialogResult = PPD.ShowDialog(Me)
        If res = Windows.Forms.DialogResult.OK Then
            ' The page setup chosen in the preview is kept for the next print only when the user
            ' confirms with OK. The preview and the document are disposed whatever the result.
            PageSettingsImagen = PPD.miPageSettings
        End If
        PPD.Dispose() : pd.Dispose()
    End Sub
    Private Sub mnuArcExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcExp.Click
        miGrafico.graficoExportar()
    End Sub

    Public Overridable Sub mnuArcFin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcFin.Click
        ' With unsaved changes, the user is asked whether to save the series found by
        ' buscaSerieEditada, and the prompt shows that series' name. Yes sets OK, No sets Cancel,
        ' and Cancel leaves the form open.
        If bHayCambios Then
            Dim oS As clsRepresentaSerie
            Dim nRes As DialogResult = Windows.Forms.DialogResult.Yes
            oS = buscaSerieEditada(miGrafico)
            nRes = MessageBox.Show(APLI_TRASERO_AVISO27_1 & " " & _
                                   oS.SerieDatos.Nombre & " " & _
                                   APLI_GENE_AVISO80_2 & "." & vbCrLf & _
                                   APLI_GENE_AVISO80_1, APLI_GENE_ITEM_GUARDAR, _
                                   MessageBoxButtons.YesNoCancel, _
                                   MessageBoxIcon.Information, _
                                   MessageBoxDefaultButton.Button1)
            Select Case nRes
                Case Windows.Forms.DialogResult.Yes
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Case Windows.Forms.DialogResult.No
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        End If

        ' bCerrarForm marks the close as deliberate. The form is hidden rather than disposed, so
        ' its DialogResult remains readable after it disappears.
        bCerrarForm = True : Me.Hide()
    End Sub

    ''' <summary>
    ''' One handler serves both save-and-exit items, and the choice comes from getIndex applied to
    ''' the item name. Index 1 sets OK without asking. Any other index asks the same three-way
    ''' question as mnuArcFin_Click, but only while bHayCambios is True. Without changes, the form
    ''' is just hidden and DialogResult is left as it was.
    ''' </summary>
    Private Sub mnuArcSal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcSal_1.Click, mnuArcSal_0.Click
        ' Archivo salir de notaciones y sin guardar preguntamos si se quieren guardar
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim sTsm As String : Dim nPos As Integer : Dim nRes As DialogResult = Windows.Forms.DialogResult.Yes
        Dim oS As clsRepresentaSerie

        ' An item with an empty name makes the handler do nothing.
        sTsm = tsmi.Name : If sTsm = "" Then Exit Sub
        nPos = getIndex(sTsm)
        If nPos = 1 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK

        ElseIf bHayCambios Then
            oS = buscaSerieEditada(miGrafico)
            nRes = MessageBox.Show(APLI_TRASERO_AVISO27_1 & " " & _
                                   oS.SerieDatos.Nombre & " " & _
                                   APLI_GENE_AVISO80_2 & "." & vbCrLf & _
                                   APLI_GENE_AVISO80_1, APLI_GENE_ITEM_GUARDAR, _
                                   MessageBoxButtons.YesNoCancel, _
                                   MessageBoxIcon.Information, _
                                   MessageBoxDefaultButton.Button1)
            Select Case nRes
                Case Windows.Forms.DialogResult.Yes
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Case Windows.Forms.DialogResult.No
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select

        End If
        bCerrarForm = True : Me.Hide()
    End Sub
#End Region

#Region "Menu Ver"
    Private Sub mnuVer_DropDownOpening(sender As Object, e As EventArgs) Handles mnuVer.DropDownOpening
        ' The Notes item appears only when the chart has notes text. The map-legend item is
        ' enabled only when there is at least one series.
        mnuVerNotas.Visible = (miGrafico.TextoEnNotas <> "")
        mnuVerGra.Enabled = (miGrafico.Count > 0)
    End Sub

    Private Sub mnuVerNotas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVerNotas.Click
        ' The check state is toggled first and then read. Checked opens the notes window through
        ' muestraNotas. Unchecked closes and disposes fNotas.
        mnuVerNotas.Checked = Not mnuVerNotas.Checked
        If mnuVerNotas.Checked Then
            muestraNotas()
        Else
            fNotas.Close() : fNotas.Dispose()
        End If
    End Sub

    Private Sub mnuVerLey_Click(sender As Object, e As EventArgs) Handles mnuVerLey.Click
        mnuVerLey.Checked = Not mnuVerLey.Checked
        bVerLeyenda = mnuVerLey.Checked
        ' bMeMeto is set before SizeControls so that the resize handlers, which return early while
        ' it is False, actually redo the layout. The splitter keeps its current left position.
        bMeMeto = True : SizeControls(imgSplitter.Left)
    End Sub
    Private Sub mnuVerGra_Click(sender As Object, e As EventArgs) Handles mnuVerGra.Click
        mnuVerGra.Checked = Not mnuVerGra.Checked
        ' Shows or hides the map legend and then repaints its contents with pintaLeyendaMapa.
        picLeyendaMapa.Visible = mnuVerGra.Checked
        pintaLeyendaMapa()
    End Sub

    Private Sub mnuVerPar_Click(sender As Object, e As EventArgs) Handles mnuVerPar.Click
        mnuVerPar.Checked = Not mnuVerPar.Checked
        picParametros.Visible = mnuVerPar.Checked
    End Sub

    Private Sub picEstado_Paint(sender As Object, e As PaintEventArgs) Handles picEstado.Paint

    End Sub

    ''' <summary>
    ''' Splits the status bar into five panels. The array runs 0..4 because nPaneles is the upper
    ''' bound. Panels 0 and 1 get 285 px, panel 3 gets 0 and panel 4 gets 50, and panel 2 takes
    ''' whatever width is left. Example: a client width of 1000 gives nTamano 998 and panel 2 =
    ''' 998-285-285-50 = 378. The panels then start at x = 1, 286, 571, 949 and 949. A client width
    ''' under 622 collapses panel 2 to zero.
    ''' </summary>
    Private Sub picEstado_Resize(sender As Object, e As EventArgs) Handles picEstado.Resize
        Dim nPaneles As Integer = 4
        Dim nTam(nPaneles) As Integer
        Dim nAlto As Single, i As Integer
        Dim nLeft As Integer, nTamano As Single

        ' No layout is done until bMeMeto has been set.
        If Not bMeMeto Then Exit Sub
        nAlto = picEstado.ClientRectangle.Height - 2
        nTamano = picEstado.ClientRectangle.Width - 2

        nTam(0) = 285
        nTam(1) = 285
        nTam(4) = 50
        nTam(2) = fMax(0, CInt(nTamano - nTam(0) - nTam(1) - nTam(4)))
        nTam(3) = 0

        nLeft = 1
        For i = 0 To UBound(nTam)
            apicPanel(i).miPanel.Width = nTam(i)
            apicPanel(i).miPanel.SetBounds(nLeft, 1, nTam(i), CInt(nAlto))
            nLeft = nLeft + nTam(i)
        Next
    End Sub

#End Region

#Region "Menu Series"

    Private Sub mnuSer_DropDownOpening(sender As Object, e As EventArgs) Handles mnuSer.DropDownOpening
    End Sub


    ''' <summary>
    ''' The user picks data series from esaListaSeries. Each one is wrapped in a clsRepresentaSerie
    ''' and gets its own properties dialog. Only series confirmed with OK are added, and cancelled
    ''' ones are dropped. The map is refreshed once after the loop, even if nothing was added.
    ''' </summary>
    Private Sub mnuSerNue_Click(sender As Object, e As EventArgs) Handles mnuSerNue.Click
        Dim Oda As clsSerieDatos
        Dim miS As clsRepresentaSerie
        Dim f As New frmListaSeries(APLI_TRASERO_AVISO111, esaListaSeries)

        If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            For Each Oda In f.LaLista
                miS = New clsRepresentaSerie(Oda)
                Dim f2 As New frmProRepreSerie(miGrafico, miS)
                If f2.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then  'f2
                    miS = f2.MiSerie
                    miGrafico.AddSerie(miS)
                End If  'f2
                f2.Close() : f2.Dispose()
                miS = Nothing
            Next

            actualizaMapa()

        End If  'f
        f.Close() : f.Dispose()
    End Sub
    Private Sub mnuSerEli_Click(sender As Object, e As EventArgs) Handles mnuSerEli.Click
        Dim miS As clsRepresentaSerie = miGrafico.serieActiva
        Dim nSerie As Integer = miGrafico.NumeroSerieActiva
        ' A series that is being edited cannot be deleted.
        If miS.EnEdicion Then
            Exit Sub
        End If
        miGrafico.Remove(miS)
        ' NumeroSerieActiva is 1-based (elsewhere Enumera is indexed with it minus 1). After
        ' removal it is clamped to 0..Count. Example: with 3 series and the third active, deleting
        ' leaves Count 2 and makes series 2 active. Deleting the only series sets it to 0.
        nSerie = fMax(0, fMin(nSerie, miGrafico.Count))
        miGrafico.NumeroSerieActiva = nSerie
        actualizaMapa()
    End Sub


    Private Sub mnuSerPropis_Click(sender As Object, e As EventArgs) Handles mnuSerPropis.Click
        Dim miS As clsRepresentaSerie = miGrafico.serieActiva
        Dim f As New frmProRepreSerie(miGrafico, miS)
        If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            miS = f.MiSerie
            ' The series returned by the dialog is stored back into the active slot. Enumera is
            ' zero-based, hence the -1.
            miGrafico.Enumera(miGrafico.NumeroSerieActiva - 1) = miS
            actualizaMapa()
        End If
        f.Close() : f.Dispose()
    End Sub

    Private Sub mnuSerMov_Click(sender As Object, e As EventArgs) Handles mnuSerMov_1.Click, _
              mnuSerMov_2.Click, mnuSerMov_3.Click, mnuSerMov_4.Click
        ' Curiosidad: Estamos ante un evento manejado por dos o más tsmi????
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim sTsm As String : Dim nPos As Integer
        Dim nMueve As Integer

        sTsm = tsmi.Name : If sTsm = "" Then Exit Sub
        nPos = getIndex(sTsm)
        ' Items 1 to 4 pass 999, +1, -1 and -999 to mueveCapa. Any other index leaves nMueve at 0,
        ' and mueveCapa is still called.
        Select Case nPos
            Case 1
                nMueve = 999
            Case 2
                nMueve = 1
            Case 3
                nMueve = -1
            Case 4
                nMueve = -999
        End Select

        mueveCapa(nMueve, True)
    End Sub
#End Region

#Region "Menu Datos"
    Private Sub mnuDat_DropDownOpening(sender As Object, e As EventArgs) Handles mnuDat.DropDownOpening
    End Sub

    Private Sub mnuDat_Click(sender As Object, e As EventArgs) Handles mnuDat_1.Click, mnuDat_2.Click
    End Sub
#End Region

#Region "Menu Grafico"
    Private Sub mnuGra_DropDownOpening(sender As Object, e As EventArgs) Handles mnuGra.DropDownOpening
        ' Secondary-axis options are enabled only when there is at least one series.
        mnuGraEje2.Enabled = (miGrafico.Count > 0)
    End Sub
    Private Sub mnuGraPropis_Click(sender As Object, e As EventArgs) Handles mnuGraPropis.Click
        Dim f As New frmProGrafico(miGrafico)
        If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' miGrafico is the source of this form's Handles clauses. Assigning the dialog's chart
            ' to it moves those handlers to the new object, and cambiaGrafico then applies the
            ' change to the form.
            miGrafico = f.MiGrafico
            cambiaGrafico()
        End If
        f.Close() : f.Dispose()
    End Sub
    Private Sub mnuGraPropisEjes_Click(sender As Object, e As EventArgs) Handles mnuGraPropisX.Click, mnuGraPropisY.Click
        ' One handler serves both axis items, and it picks the axis by the identity of the sender.
        If sender Is mnuGraPropisX Then
            propiedadesEje(Me, miGrafico.EjeX)
        Else
            propiedadesEje(Me, miGrafico.EjeY)
        End If
    End Sub

    Private Sub mnuGraEje2_Click(sender As Object, e As EventArgs) Handles mnuGraEje2.Click

    End Sub

    Private Sub mnuGraEje2_DropDownOpening(sender As Object, e As EventArgs) Handles mnuGraEje2.DropDownOpening

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only when it is attached at run time. Each
    ''' item's Tag holds a 1-based series number. Checking the item moves that series to the
    ''' secondary vertical axis, and unchecking returns it to the primary axis.
    ''' </summary>
    Private Sub mnuGraEje2Todas_Click(sender As Object, e As EventArgs)
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim sTsm As String : Dim miS As clsRepresentaSerie
        sTsm = tsmi.Name : If sTsm = "" Then Exit Sub
        tsmi.Checked = Not tsmi.Checked
        miS = CType(miGrafico.Enumera(CInt(tsmi.Tag) - 1), clsRepresentaSerie)

        If tsmi.Checked Then
            miS.EjeVertical = TipoEje.Eje2
        Else
            miS.EjeVertical = TipoEje.Eje1
        End If
        ' Axis ranges are recomputed before the full redraw so the axes reflect the series' new
        ' axis.
        miGrafico.reValMaxMinTotal(True)
        refrescar(True, True)
    End Sub

#End Region

#Region "Menu Herramientas"
    Private Sub mnuHer_Click(sender As Object, e As EventArgs) Handles mnuHer.Click
    End Sub
    Private Sub mnuHer_DropDownOpening(sender As Object, e As EventArgs) Handles mnuHer.DropDownOpening
        ' Spreadsheet export is enabled only when bHayExcel is True and the chart has series.
        mnuHerExc_0.Enabled = (bHayExcel And miGrafico.Count > 0)
    End Sub

    Private Sub mnuHerFijar_Click(sender As Object, e As EventArgs) Handles mnuHerFijar.Click
    End Sub
    Private Sub mnuHerOptimiza_Click(sender As Object, e As EventArgs) Handles mnuHerOptimiza.Click
    End Sub


    Private Sub mnuHerSimula_Click(sender As Object, e As EventArgs) Handles mnuHerSimula.Click
    End Sub
    Private Sub mnuHerExc_0_Click(sender As Object, e As EventArgs) Handles mnuHerExc_0.Click
    End Sub

#End Region

#Region "Menu Ayuda"
    Public Delegate Sub MeCierroEventHandler()
    ''' <summary>
    ''' The help items do not show help themselves. They raise MuestraAyuda with a code, 1 from
    ''' mnuAyuMan and 2 from mnuAyuAce, for any subscriber to handle.
    ''' </summary>
    Public Delegate Sub MuestraAyudaEventHandler(ByVal nLoQue As Integer)

    Private Sub mnuAyuMan_Click(sender As Object, e As EventArgs) Handles mnuAyuMan.Click
        RaiseEvent MuestraAyuda(1)
    End Sub

    Private Sub mnuAyuAce_Click(sender As Object, e As EventArgs) Handles mnuAyuAce.Click
        RaiseEvent MuestraAyuda(2)
    End Sub

#End Region

#Region "Boton Barra botones"
    ''' <summary>
    ''' The five toolbar buttons act as a radio group: all are unchecked and then the clicked one is
    ''' checked. Its index becomes nOpcion, which selects the picMapa mouse behaviour: 0 selects
    ''' points, 1, 2 and 4 go through DoAccion, and 3 picks labels. The map cursor is updated, and
    ''' any open point panel is hidden.
    ''' </summary>
    Public Sub optBoton_Click(sender As Object, e As EventArgs) Handles optBoton_0.Click, _
        optBoton_1.Click, optBoton_2.Click, optBoton_3.Click, optBoton_4.Click
        Dim tsmi As ToolStripButton = CType(sender, ToolStripButton)
        Dim sTsb As String
        Dim nPos As Integer

        sTsb = tsmi.Name : If sTsb = "" Then Exit Sub
        nPos = getIndex(sTsb)

        optBoton_0.Checked = False : optBoton_1.Checked = False
        optBoton_2.Checked = False : optBoton_3.Checked = False
        optBoton_4.Checked = False

        tsmi.Checked = True : nOpcion = nPos
        picMapa.Cursor = queCursor(nOpcion)
        picPuntos.Visible = False
    End Sub


#End Region

#Region "Paneles"


#Region "Eventos paneles"
    Private Sub picFondo_0_Resize(sender As Object, e As System.EventArgs) Handles picFondo_0.Resize
        Dim nAncho As Integer

        ' The legend fills the background panel's width minus the scroll bar and 2 px.
        nAncho = picFondo_0.Width - VScroll1.Width - 2

        If picLeyenda.Width = nAncho Then
            ' When the legend already has the target width, it is widened by one pixel, so
            ' picLeyenda still receives a Resize and rebuilds its controls. The next resize of
            ' picFondo_0 sets it back to the target width.
            picLeyenda.Width += 1
        Else
            picLeyenda.Width = picFondo_0.Width - VScroll1.Width - 2
        End If
    End Sub

#End Region


#Region "Eventos Leyenda"
    Private Sub picLeyenda_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles picLeyenda.MouseDoubleClick
        Dim nSerie As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' devuelveNumControl maps the Y position to a 1-based series number. A value below 1
            ' means no entry is under the pointer. Double-clicking an entry makes it active and
            ' opens its properties dialog.
            nSerie = devuelveNumControl(e.Y)
            If nSerie > 0 Then
                activaCapa(nSerie) : mnuSerPropis_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a drag to reorder the legend. The series under the pointer becomes active, and
    ''' picResalte is placed over its entry using the entry's stored bounds. A highlight is drawn
    ''' there: a 3 px light-yellow frame plus the entry's text. picResalte stays hidden until the
    ''' pointer has moved.
    ''' </summary>
    Private Sub picLeyenda_MouseDown(sender As Object, e As MouseEventArgs) Handles picLeyenda.MouseDown
        Dim g As Graphics
        Dim recIzDing As Pen = New System.Drawing.Pen(Color.LightYellow, 3)
        Dim miControlPlus As funGene.funDeclara.vControlPlus
        Dim nSerie As Integer

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If bMuevePanta Then Stop
            ' Jumping to fin still disposes the pen when no entry was hit.
            nSerie = devuelveNumControl(e.Y) : If nSerie < 1 Then GoTo fin
            activaCapa(nSerie)  'coloca la serie en edicion
            bMuevePanta = True
            ' Entries are looked up in colCheks at Count - IDE. Example: with 4 series, the series
            ' whose IDE is 1 is read at position 3.
            miControlPlus = colCheks.Item(miGrafico.Count - miGrafico.serieActiva.IDE)
            Me.picResalte.SetBounds( _
                miControlPlus.nIzda - 1, miControlPlus.nArri - 1, _
                miControlPlus.nAncho + 1, miControlPlus.nAlto + 1)
            ' eY keeps the press position so MouseMove can detect a real drag. nRatonY becomes the
            ' pointer's offset inside the entry, so the highlight keeps the same grab point while
            ' it moves.
            eY = e.Y : nRatonY = e.Y - miControlPlus.nArri
            g = getGraphicsObject(Me.picResalte) : g.Clear(Me.picResalte.BackColor)
            g.DrawRectangle(recIzDing, New Rectangle(2, 2, miControlPlus.nAncho - 4, miControlPlus.nAlto - 4))
            textoEnPicPic(g, Me.picResalte.Font, Me.picResalte.ForeColor, 18, 6, _
                          miControlPlus.sTexto, miControlPlus.nAncho, 2, 0)
            g.Dispose()
        End If
fin:
        recIzDing.Dispose()
    End Sub

    Private Sub picLeyenda_MouseMove(sender As Object, e As MouseEventArgs) Handles picLeyenda.MouseMove
        Dim liY As Integer
        If Not bMuevePanta Then Exit Sub   'veremos si es que lo movemos
        ' A movement of 1 px or less does not reveal the highlight, so a simple click never looks
        ' like a drag.
        If Not Me.picResalte.Visible Then
            If Math.Abs(eY - e.Y) > 1 Then Me.picResalte.Visible = True
        Else
            ' The highlight follows the pointer, clamped to 0..picLeyenda.Height. Example: a grab
            ' offset of 7 and e.Y of 100 put its top at 93.
            liY = fMax(0, fMin(e.Y - nRatonY, Me.picLeyenda.Height))
            Me.picResalte.Location = New Point(Me.picResalte.Left, liY)
        End If
    End Sub

    Private Sub picLeyenda_MouseUp(sender As Object, e As MouseEventArgs) Handles picLeyenda.MouseUp
        Dim liSerViejo As Integer : Dim liSerNuevo As Integer
        ' Both positions are zero-based. Releasing outside any entry gives a value below 0, and
        ' nothing changes.
        liSerViejo = miGrafico.NumeroSerieActiva - 1
        If bMuevePanta Then
            bMuevePanta = False : Me.picResalte.Visible = False
            liSerNuevo = devuelveNumControl(e.Y) - 1
            If liSerNuevo >= 0 Then
                If liSerViejo <> liSerNuevo Then
                    ' cambiaCapa receives the old and new zero-based positions. The active number
                    ' is then set to the new position plus 1, so the moved series stays active.
                    Me.miGrafico.cambiaCapa(liSerViejo, liSerNuevo)
                    Me.miGrafico.NumeroSerieActiva = liSerNuevo + 1
                    actualizaMapa()
                End If
            End If
        End If
    End Sub

    Private Sub picLeyenda_Paint(sender As Object, e As PaintEventArgs) Handles picLeyenda.Paint
        'redibujo los controles de la leyenda
        llamaRecuadroEleLeye()
    End Sub

    Private Sub picLeyenda_Resize(sender As Object, e As EventArgs) Handles picLeyenda.Resize
        ' Rebuilding the legend controls waits until bMeMeto is set.
        If Not bMeMeto Then Exit Sub
        Call preparaControles(False)
    End Sub
#End Region

#Region "Eventos LeyendaMapa"

    Private Sub picLeyendaMapa_Paint(sender As Object, e As PaintEventArgs) _
        Handles picLeyendaMapa.Paint
    End Sub

    Private Sub picLeyendaMapa_Resize(sender As Object, e As System.EventArgs) Handles picLeyendaMapa.Resize
        ' Keeps the resize grip in the bottom-right corner of the map legend whenever the legend
        ' changes size.
        picResize_1.Left = Me.picLeyendaMapa.Width - Me.picResize_1.Width
        picResize_1.Top = Me.picLeyendaMapa.Height - Me.picResize_1.Height
    End Sub
#End Region

#Region "Eventos picMapa"
    ' Eventos rutinas de control del mapa
    Private Sub picMapa_Click(sender As Object, e As EventArgs) Handles picMapa.Click
    End Sub
    Private Sub picMapa_DoubleClick(sender As Object, e As EventArgs) Handles picMapa.DoubleClick
    End Sub
    Private Sub picMapa_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles picMapa.MouseDoubleClick
        ' In point mode, a left double-click calls the Datos handler as if mnuDat_1 had been
        ' clicked, and a right double-click does the same with mnuDat_2.
        If nOpcion = 0 Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                mnuDat_Click(mnuDat_1, e)
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                mnuDat_Click(mnuDat_2, e)
            End If
        End If
    End Sub
    Private Sub picMapa_MouseDown(sender As Object, e As MouseEventArgs) Handles picMapa.MouseDown

        Try
            ' pPunto2 starts equal to the press point, so the rubber band begins with zero size.
            pPunto1.X = e.X : pPunto1.Y = e.Y : pPunto2 = pPunto1

            Select Case e.Button
                Case System.Windows.Forms.MouseButtons.Right
                    'menu
                Case System.Windows.Forms.MouseButtons.Left
                    Me.bTracking = False : Me.bDobleClick = False

                    ' A fresh clsGrafico over picMapa is created on each left press. Mode 4 uses
                    ' it in MouseMove to draw the shifted image.
                    oGrafico = New funGDI.clsGrafico(picMapa)

                    ' Tracking is enabled for every mode except 3 (labels).
                    Select Case nOpcion
                        Case 0  ' puntos
                            Me.bTracking = True
                        Case 3  ' etiquetas
                        Case Else
                            Me.bTracking = True
                    End Select

            End Select
        Catch ex As Exception
        Finally

        End Try

    End Sub

    Private Sub picMapa_MouseMove(sender As Object, e As MouseEventArgs) Handles picMapa.MouseMove
        Dim g As Graphics, dx As Single, dy As Single
        Dim recIzDing As Pen = New System.Drawing.Pen(Color.DarkGray)
        pPunto2.X = e.X : pPunto2.Y = e.Y
        dx = pPunto2.X - pPunto1.X : dy = pPunto2.Y - pPunto1.Y
        Dim xi As Integer, yi As Integer

        ' The status panel 2 shows the chart coordinates under the pointer on every move, whether
        ' or not a drag is in progress.
        Dim sInfo As String = miGrafico.punto2Texto(e)
        RefrescaPanel(2, sInfo, "")

        If Not Me.bTracking Then
            ' muestro el valor que hay?????
            If miGrafico.HayDatos() Then
            End If

        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            Select Case nOpcion
                Case 0, 1, 2
                    ' quito el ultimo rectangulo trazado
                    xi = fMin(pPunto1.X, pPunto2.X) : yi = fMin(pPunto1.Y, pPunto2.Y)
                    dx = Math.Abs(dx) : dy = Math.Abs(dy)
                    g = Me.picMapa.CreateGraphics()
                    ' Refresh erases the previous rectangle. refresEleGraf redraws the chart
                    ' elements before the new rectangle is drawn on top.
                    Me.picMapa.Refresh() : refresEleGraf(6, True)
                    g.DrawRectangle(recIzDing, xi, yi, dx, dy)
                    g.Dispose()
                Case 4
                    ' In mode 4 the whole map image is redrawn shifted by the drag vector through
                    ' oGrafico.
                    xi = picMapa.ClientRectangle.X + CInt(dx) : yi = picMapa.ClientRectangle.Y + CInt(dy)
                    oGrafico.Borrar() : oGrafico.DibujarImagen(xi, yi, Me.picMapa.Image) : oGrafico.Actualizar()
            End Select
        End If
        recIzDing.Dispose()
    End Sub

    Private Sub picMapa_MouseUp(sender As Object, e As MouseEventArgs) Handles picMapa.MouseUp
        pPunto2.X = e.X : pPunto2.Y = e.Y
        Dim bOk As Boolean
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Select Case nOpcion
                Case 0
                    ' queHeCazado picks the points inside the dragged rectangle. The count shown
                    ' is aCampoR.Length - 1, so the panel opens only when at least one point is
                    ' counted.
                    bOk = queHeCazado(pPunto1, pPunto2)
                    If aCampoR.Length > 1 Then
                        'me voy a basar en aArea para pintar pIntr.Others y en aCampoR(0) para pIntr.Close
                        lblPuntos.Text = (aCampoR.Length - 1).ToString & _
                            " " & APLI_TRASERO_ROTU_DATOS_SELEC
                        chkPuntos.Checked = bOk
                        ' The panel is made 75 px tall and placed at the release point. Its
                        ' position is clamped the same way as in the panel drag, and its handle
                        ' and both buttons are shown.
                        picPuntos.Height = 75
                        nFormuX = fMax(Me.picMapa.Left, fMin(Me.picMapa.Left + e.X, Me.ClientSize.Width - Me.picPuntos.Width))
                        nFormuY = fMax(Me.picMapa.Top, fMin(Me.picMapa.Top + e.Y, Me.ClientSize.Height - (Me.picPuntos.Height + Me.picEstado.Height)))
                        Me.picPuntos.Location = New Point(nFormuX, nFormuY)

                        Me.imgPuntos.Visible = True : Me.cmdOK_10.Visible = True
                        Me.cmdOK_11.Visible = True : Me.picPuntos.Visible = True
                    Else
                        Me.picPuntos.Visible = False
                    End If

                Case 1, 2, 4
                    ' Zoom and pan modes hand both corners to DoAccion and redraw only if the
                    ' action succeeded.
                    bOk = DoAccion(nOpcion, pPunto1, pPunto2, Me)
                    If bOk Then Me.refrescar(True, True)
                Case 3  'muevo textos
                    ' Label mode hit-tests only the release point. On a hit, a 50 px panel opens
                    ' 10 px below and to the right of the pointer, without the handle or the
                    ' buttons.
                    bOk = queHeCazado(pPunto2)
                    If bOk Then
                        Me.picPuntos.Height = 50
                        nFormuX = fMax(Me.picMapa.Left, fMin(Me.picMapa.Left + e.X + 10, Me.ClientSize.Width - Me.picPuntos.Width))
                        nFormuY = fMax(Me.picMapa.Top, fMin(Me.picMapa.Top + e.Y + 10, Me.ClientSize.Height - (Me.picPuntos.Height + Me.picEstado.Height)))
                        Me.picPuntos.Location = New Point(nFormuX, nFormuY)
                        Me.imgPuntos.Visible = False : Me.cmdOK_10.Visible = False
                        Me.cmdOK_11.Visible = False : Me.picPuntos.Visible = True
                    Else
                        Me.picPuntos.Visible = False
                    End If
            End Select
            Me.bDobleClick = False
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            Select Case nOpcion
                Case 1 'Lupa: ampliar

                Case 2 'Lupa: Ampliar
                Case 3  'Añadir etiquetas

                Case 0 'zoom: menu directo
                    ' Abriendo el menú de los ejes
                    With miGrafico
                        ' A right click in point mode opens an axis dialog by zone, checked in
                        ' this order: left margin gives the Y axis, bottom margin gives the X
                        ' axis, right margin gives the secondary axis. The first match wins, so
                        ' the bottom-left corner opens the Y axis. The right margin opens the
                        ' secondary axis only when b2EjeY_conSeries is True.
                        If e.X < .bordeIzquierdo Then
                            'menu Y
                            propiedadesEje(Me, .EjeY) : Exit Sub
                        End If
                        If e.Y > (.Lienzo.Height - .bordeInferior) Then
                            'menu X
                            propiedadesEje(Me, .EjeX) : Exit Sub
                        End If
                        If e.X > (.Lienzo.Width - .bordeDerecho) Then
                            If .b2EjeY_conSeries Then
                                'menu 2 Y
                                propiedadesEje(Me, .SegundoEjeVertical) : Exit Sub
                            End If
                        End If
                    End With
            End Select
        End If
        ' Tracking ends on every release except the axis exits above.
        Me.bTracking = False
    End Sub

#Region "Indicador coordenadas"
#End Region
#End Region


#Region "Eventos picResize"
    Private Sub picResize_1_Click(sender As Object, e As EventArgs) Handles picResize_1.Click

    End Sub

    Private Sub picResize_1_MouseDown(sender As Object, e As MouseEventArgs) Handles picResize_1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Starts resizing the map legend. The press point is relative to the grip, and the
            ' grip follows the corner as the legend resizes.
            bRedim = True : nRatonX = e.X : nRatonY = e.Y
        End If
    End Sub
    Private Sub picResize_1_MouseMove(sender As Object, e As MouseEventArgs) Handles picResize_1.MouseMove
        Dim nAncho As Integer, nAlto As Integer
        If bRedim Then
            ' The new size is the current size plus the pointer's distance from the grab point.
            nAncho = Me.picLeyendaMapa.Width + (e.X - nRatonX)
            nAlto = Me.picLeyendaMapa.Height + (e.Y - nRatonY)
            ' Width is kept between 200 and half the map's width, and height between 75 and half
            ' its height. fMax is applied last, so on a small map the minimum wins. Example: a map
            ' 600 wide caps the width at 300.
            Me.picLeyendaMapa.Width = fMax(200, fMin(nAncho, Me.picMapa.Width \ 2))
            Me.picLeyendaMapa.Height = fMax(75, fMin(nAlto, Me.picMapa.Height \ 2))
        End If
    End Sub
    Private Sub picResize_1_MouseUp(sender As Object, e As MouseEventArgs) Handles picResize_1.MouseUp
        bRedim = False
        ' The legend contents are repainted once, on release, rather than during the drag.
        pintaLeyendaMapa()
    End Sub
#End Region

#Region "Datos"
    Private Sub txtDatos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.GotFocus
        Dim tDato As TextBox
        tDato = CType(sender, TextBox)

        If bMeMeto Then
            ' The entry text is remembered only after bMeMeto is set, so LostFocus can tell
            ' whether the user changed it.
            sTexto = tDato.Text
        End If
    End Sub

    Private Sub txtDatos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_1.KeyDown

    End Sub

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress
        Dim nItem As Integer, ncAscII As Integer
        Dim tDato As Windows.Forms.TextBox

        tDato = CType(sender, TextBox)
        nItem = getIndex(tDato.Name)
        ncAscII = AscW(e.KeyChar)

        ' Printable keys (code 32 and up) in txtDatos_1 go through limitaTeclas with numbers only.
        ' Control keys pass through unfiltered.
        If ncAscII >= 32 Then
            Select Case nItem
                Case 1
                    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
            End Select
        End If

        ' Enter is swallowed and sent as Tab, which moves focus on and triggers the LostFocus
        ' validation.
        If ncAscII = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus
        Dim tDato As Windows.Forms.TextBox
        Dim nItem As Integer
        Dim nNumero As Single
        tDato = CType(sender, TextBox)
        nItem = getIndex(tDato.Name)

        ' The value is parsed and clamped to 1..50 before it is written back formatted. Example:
        ' "75" becomes 50 and "0" becomes 1.
        nNumero = CSng(ToNumber(tDato.Text))

        tDato.Text = fFormatoLimitado(fMax(1.0F, fMin(nNumero, 50.0F)), 5, True)

        If bMeMeto Then ' ok= verdadero cuando paso por esta rutina por la primera vez en la carga de datos
            ' nVarMax changes only when the text differs from the text on focus. CInt rounds to
            ' the nearest integer, with halves going to even, so 12.7 gives 13 and 2.5 gives 2.
            If sTexto <> tDato.Text Then
                'ha pasado algo
                nVarMax = CInt(ToNumber(tDato.Text))
            End If
        End If
    End Sub

    Private Sub txtDatos_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.TextChanged
    End Sub

#End Region

#Region "Barra scrool indicadora vertical"
    Private Sub VScroll1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScroll1.ValueChanged
        ' The legend sits inside its background panel and scrolls by moving up. Example: a scroll
        ' value of 120 sets its Top to -120.
        Me.picLeyenda.Top = 0 - VScroll1.Value
    End Sub
#End Region

#End Region

End Class
