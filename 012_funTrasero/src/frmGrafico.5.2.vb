' Handles the events of a chart form: menus for series, axes, chart properties and help, a
' five-button toolbar, a draggable legend, the plot area, a status bar and a resize grip for the
' map legend. The toolbar stores the chosen tool in nOpcion, and the picMapa mouse handlers read
' it to decide whether a left drag tracks a rectangle, moves the image or does nothing. Pressing
' the mouse on the plot records pPunto1, moving updates pPunto2, and releasing hands both points
' to funGraficos.DoAccion. Legend dragging is driven by bMuevePanta and picResalte across
' MouseDown, MouseMove and MouseUp. nRatonY is shared by the legend drag and the resize grip.
Partial Public Class frmGrafico
    Inherits System.Windows.Forms.Form
    Implements funGene.funDeclara.IConNombre
    Implements funDeclara.IConGrafico

    ''' <summary>
    ''' Signature of the muestraAyuda event, which is raised with 1 from mnuAyuMan and with 2 from
    ''' mnuAyuAce.
    ''' </summary>
    Public Delegate Sub muestraAyudaEventHandler(ByVal nLoQue As Integer)
    ''' <summary>
    ''' Signature of CambioEnGrafico, which is raised after the properties dialog is accepted and
    ''' carries the chart object that replaced the old one.
    ''' </summary>
    Public Delegate Sub CambioEnGraficoEventHandler(ByVal elGrafico As clsGrafico)


    ''' <summary>
    ''' Shows the active series' data modally in frmEstadillo; the dialog result is ignored, and the
    ''' form is closed and disposed afterwards.
    ''' </summary>
    Private Sub mnuSerVer_2_Click(sender As Object, e As EventArgs) Handles mnuSerVer_2.Click
        Dim oSerTem As clsSerieDatosTempo = miGrafico.serieActiva.SerieDatos
        Dim oEstadillo As New frmEstadillo(oSerTem, True)
        Dim dialResul As DialogResult = oEstadillo.ShowDialog(Me)
        If dialResul = Windows.Forms.DialogResult.OK Then
            'que tengo que hacer si este form me devuelve un ok... NADA!
        End If
        oEstadillo.Close()
        oEstadillo.Dispose()
        oSerTem = Nothing
    End Sub

    ''' <summary>
    ''' The index taken from the menu name maps to the value passed to mueveCapa: 1 gives 999, 2
    ''' gives 1, 3 gives -1 and 4 gives -999. Any other index leaves nSentido at 0. An item with an
    ''' empty name does nothing.
    ''' </summary>
    Private Sub mnuSerMov_Click(sender As Object, e As EventArgs) Handles mnuSerMov_1.Click, mnuSerMov_2.Click, mnuSerMov_3.Click, mnuSerMov_4.Click
        Dim miMenu As ToolStripMenuItem = sender
        If miMenu.Name = "" Then GoTo salirSinExito
        Dim nIndice As Integer = funGene.funMisce.getIndex(miMenu.Name)
        Dim nSentido As Integer
        Select Case nIndice
            Case 1
                nSentido = 999
            Case 2
                nSentido = 1
            Case 3
                nSentido = -1
            Case 4
                nSentido = -999
        End Select
        mueveCapa(nSentido, True)
salirSinExito:
    End Sub

    Private Sub mnuGra_DropDownOpening(sender As Object, e As EventArgs) Handles mnuGra.DropDownOpening
        ' The second-axis submenu is enabled only when the chart holds at least one series.
        mnuGraEje2.Enabled = (Me.miGrafico.Count > 0)
    End Sub
    ''' <summary>
    ''' On OK the form adopts the dialog's chart object, redraws and then notifies listeners; on
    ''' Cancel miGrafico stays unchanged.
    ''' </summary>
    Private Sub mnuGraPropis_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGraPropis.Click
        Dim archPro As New frmProGrafico(miGrafico)
        If archPro.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.miGrafico = archPro.MiGrafico
            cambiaGrafico()
            RaiseEvent CambioEnGrafico(Me.miGrafico)
        End If
        archPro.Close()
        archPro.Dispose()
    End Sub

    Private Sub mnuGraPropisEjes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGraPropisX.Click, mnuGraPropisY.Click
        ' The sender's identity, not its name, decides whether the X or the Y axis is edited.
        If sender Is mnuGraPropisX Then
            funGraficos.propiedadesEje(Me, miGrafico.EjeX)
        Else
            funGraficos.propiedadesEje(Me, miGrafico.EjeY)
        End If
    End Sub

    Private Sub mnuGraEje2_Click(sender As Object, e As EventArgs) Handles mnuGraEje2.Click

    End Sub
    Private Sub mnuGraEje2_DropDownOpening(sender As Object, e As EventArgs) Handles mnuGraEje2.DropDownOpening

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause. Tag holds a 1-based series number, so Tag 3 selects
    ''' Enumera(2). Checking the item moves the series to axis 2 and unchecking returns it to axis
    ''' 1; max and min totals are then recomputed before refreshing.
    ''' </summary>
    Private Sub mnuGraEje2Todas_Click(sender As Object, e As EventArgs)
        Dim elMenuNuevo As ToolStripMenuItem = sender
        If elMenuNuevo.Name = "" Then Return

        elMenuNuevo.Checked = Not elMenuNuevo.Checked
        Dim oSerie As clsRepresentaSerie = miGrafico.Enumera(CInt(elMenuNuevo.Tag) - 1)
        If elMenuNuevo.Checked Then
            oSerie.EjeVertical = 2
        Else
            oSerie.EjeVertical = 1
        End If
        miGrafico.reValMaxMinTotal(True)
        refrescar(True, True)
    End Sub

    Private Sub mnuAyuMan_Click(sender As Object, e As EventArgs) Handles mnuAyuMan.Click
        RaiseEvent muestraAyuda(1)
    End Sub
    Private Sub mnuAyuAce_Click(sender As Object, e As EventArgs) Handles mnuAyuAce.Click
        RaiseEvent muestraAyuda(2)
    End Sub

    ''' <summary>
    ''' Makes the five toolbar buttons act as a radio group: all are unchecked, then the sender is
    ''' checked. Its name index becomes nOpcion, which picks the plot cursor and the mouse
    ''' behaviour.
    ''' </summary>
    Public Sub optBoton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles optBoton_0.Click, optBoton_3.Click, optBoton_4.Click, optBoton_1.Click, optBoton_2.Click
        Dim miBotonToolBar As ToolStripButton = sender
        If miBotonToolBar.Name = "" Then GoTo salir
        Dim nBoton As Integer = funGene.funMisce.getIndex(miBotonToolBar.Name)

        optBoton_0.Checked = False
        optBoton_1.Checked = False
        optBoton_2.Checked = False
        optBoton_3.Checked = False
        optBoton_4.Checked = False

        miBotonToolBar.Checked = True
        nOpcion = nBoton
        picMapa.Cursor = braraZo.funVarios.queCursor(nOpcion)
salir:
    End Sub

    ''' <summary>
    ''' The target width is the panel width minus the scrollbar and 2 pixels, for example 300 - 17 -
    ''' 2 = 281. If the legend already has that width it is widened by one, because assigning an
    ''' unchanged width raises no Resize, and picLeyenda_Resize must still run preparaControles.
    ''' </summary>
    Private Sub picFondo_0_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles picFondo_0.Resize
        Dim nAnchoLeye As Integer
        nAnchoLeye = picFondo_0.Width - Me.VScroll1.Width - 2
        If Me.picLeyenda.Width = nAnchoLeye Then
            Me.picLeyenda.Width += 1
        Else
            Me.picLeyenda.Width = picFondo_0.Width - Me.VScroll1.Width - 2
        End If

    End Sub

#Region "leyenda"
    ''' <summary>
    ''' devuelveNumControl turns a Y coordinate into a 1-based layer number; 0 or less means no
    ''' entry was hit.
    ''' </summary>
    Private Sub picLeyenda_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim numCapaPulsada As Integer = devuelveNumControl(e.Y)
            If numCapaPulsada > 0 Then
                Me.activaCapa(numCapaPulsada)
                mnuSerPropis_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a legend drag: activates the layer under the cursor, places picResalte one pixel
    ''' outside that entry and paints a copy of it there, without showing it yet.
    ''' </summary>
    Private Sub picLeyenda_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picLeyenda.MouseDown

        Dim pln As Drawing.Graphics
        Dim lyp As New Pen(Color.LightYellow, 3)
        Dim nn As Integer
        Dim vC, vControlOrig As funGene.funDeclara.vControlPlus

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A Stop statement breaks into the debugger if a drag is still flagged as running when
            ' a new press arrives.
            If bMuevePanta Then Stop
            nn = devuelveNumControl(e.Y)
            If nn > 0 Then
                activaCapa(nn)
                bMuevePanta = True
                ' colCheks is indexed in reverse of the series IDE, for example Count 5 and IDE 2
                ' give item 3.
                vC = colCheks.Item(miGrafico.Count - miGrafico.serieActiva.IDE)
                With vC
                    Me.picResalte.SetBounds(.nIzda - 1, .nArri - 1, .nAncho + 1, .nAlto + 1)
                End With
                eY = e.Y
                ' Offset of the cursor inside the entry, so the highlight follows the mouse
                ' without jumping to the grab point.
                nRatonY = (e.Y - vC.nArri)

                pln = funGene.funMisce.getGraphicsObject(picResalte)
                pln.Clear(picResalte.BackColor)
                pln.DrawRectangle(lyp, New Rectangle(2, 2, vC.nAncho - 4, vC.nAlto - 4))
                funGDI.funGDI.textoEnPicPic(pln, picResalte.Font, picResalte.ForeColor, 18, 6, vC.sTexto, vC.nAncho, 2, 0)
                pln.Dispose()
            End If
        End If
        lyp.Dispose()
    End Sub

    Private Sub picLeyenda_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picLeyenda.MouseMove
        If bMuevePanta Then
            ' The highlight appears only after the mouse has moved more than one pixel from the
            ' press, so a plain click never shows it.
            If Not Me.picResalte.Visible Then
                If Math.Abs(eY - e.Y) > 1 Then
                    Me.picResalte.Visible = True
                End If
            Else
                ' The highlight's top is clamped between 0 and the legend height.
                Dim targetY As Integer = funGene.funMates.fMax(0, funGene.funMates.fMin(e.Y - nRatonY, picLeyenda.Height))

                Me.picResalte.Location = New Point(Me.picResalte.Left, targetY)

            End If
        End If
    End Sub

    Private Sub picLeyenda_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picLeyenda.MouseUp
        Dim nn As Integer
        ' nOrigen and nn are both 0-based. Dragging layer 3 onto layer 1 calls cambiaCapa(2, 0)
        ' and makes series 1 active. A drop on the same entry, or off every entry (nn < 0),
        ' changes nothing.
        Dim nOrigen As Integer = miGrafico.NumeroSerieActiva - 1
        If bMuevePanta Then
            bMuevePanta = False
            picResalte.Visible = False

            nn = devuelveNumControl(e.Y) - 1
            If (nn >= 0) AndAlso nOrigen <> nn Then
                'Debes indicarme nn y el origen que tener´la capa que estas arrastrando
                miGrafico.cambiaCapa(nOrigen, nn)
                Me.miGrafico.NumeroSerieActiva = (nn + 1)
                actualizaMapa()
            End If
        End If
    End Sub

    Private Sub picLeyenda_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picLeyenda.Paint
        llamaRecuadroEleLeye()
    End Sub

    Private Sub picLeyenda_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles picLeyenda.Resize
        ' bMeMeto stays False until the form is ready, so no layout work runs during set-up.
        If Not bMeMeto Then Exit Sub
        preparaControles(False)
    End Sub
#End Region

#Region "mapa"
    Private Sub picLeyendaMapa_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picLeyendaMapa.Paint
    End Sub
    Private Sub picLeyendaMapa_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeyendaMapa.Resize
        ' Keeps the resize grip anchored at the bottom-right corner of the map legend.
        Me.picResize_1.Left = Me.picLeyendaMapa.Width - Me.picResize_1.Width
        Me.picResize_1.Top = Me.picLeyendaMapa.Height - Me.picResize_1.Height
    End Sub
    Private Sub picMapa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMapa.Click
    End Sub
    Private Sub picMapa_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMapa.DoubleClick
    End Sub
    Private Sub picMapa_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDoubleClick
    End Sub

    ''' <summary>
    ''' Both points start at the press position. A left press creates a new clsGrafico over picMapa
    ''' and turns tracking on for every tool except 0 and 3. Any exception here is caught and
    ''' ignored.
    ''' </summary>
    Private Sub picMapa_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picMapa.MouseDown
        Try
            pPunto1.X = e.X
            pPunto1.Y = e.Y
            pPunto2 = pPunto1

            Select Case e.Button
                Case MouseButtons.Right
                Case MouseButtons.Left
                    bTracking = False
                    bDobleClick = False


                    oGrafico = New funGDI.clsGrafico(picMapa)
                    Select Case nOpcion
                        Case 0
                        Case 3
                        Case Else
                            bTracking = True
                    End Select
            End Select
        Catch ex As Exception
        Finally
        End Try
    End Sub
    Private Sub picMapa_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picMapa.MouseMove
        Dim pln As Drawing.Graphics
        Dim lyp As New Pen(Color.DarkGray)
        pPunto2.X = e.X
        pPunto2.Y = e.Y
        Dim nAno As Single = pPunto2.X - pPunto1.X
        Dim nAlto As Single = pPunto2.Y - pPunto1.Y
        ' Status panel 1 shows the chart coordinates of every move, whether or not a drag is
        ' running.
        Me.RefrescaPanel(1, miGrafico.punto2Texto(e), "")
        If bTracking Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Select Case nOpcion
                    Case 0
                    Case 1, 2
                        Dim nX, nY As Integer
                        ' Tools 1 and 2 draw a normalized rubber-band rectangle. A start of
                        ' (50,40) and a current point of (20,60) give a rectangle at (20,40), 30
                        ' by 20. The Refresh erases the previous rectangle before the new one is
                        ' drawn.
                        nX = funGene.funMates.fMin(pPunto1.X, pPunto2.X)
                        nY = funGene.funMates.fMin(pPunto1.Y, pPunto2.Y)
                        nAno = Math.Abs(nAno)
                        nAlto = Math.Abs(nAlto)
                        pln = picMapa.CreateGraphics

                        picMapa.Refresh()
                        refresEleGraf(6, True)
                        pln.DrawRectangle(lyp, nX, nY, nAno, nAlto)
                        pln.Dispose()
                    Case 4
                        Dim nX, nY As Integer
                        ' Tool 4 redraws the image shifted by the drag offset from the press
                        ' point.
                        nX = Me.picMapa.ClientRectangle.X + CInt(nAno)
                        nY = Me.picMapa.ClientRectangle.Y + CInt(nAlto)

                        oGrafico.Borrar()
                        oGrafico.DibujarImagen(nX, nY, picMapa.Image)
                        oGrafico.Actualizar()
                End Select
            End If
        Else
            'no estoy desplazando le diseño.
            miGrafico.HayDatos()
        End If
        lyp.Dispose()
    End Sub

    Private Sub picMapa_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picMapa.MouseUp
        Dim bRefrEE As Boolean

        pPunto2.X = e.X
        pPunto2.Y = e.Y
        If e.Button = MouseButtons.Left Then
            ' DoAccion reports whether the chart changed, and tools 1, 2 and 4 redraw only in that
            ' case.
            bRefrEE = funGraficos.DoAccion(nOpcion, pPunto1, pPunto2, Me)
            Select Case nOpcion
                Case 0
                Case 1, 2, 4
                    If bRefrEE Then Me.refrescar(True, True)
                Case 3
            End Select
            bDobleClick = False
        ElseIf e.Button = MouseButtons.Right Then
            Select Case nOpcion
                Case 1
                Case 2
                Case 3
                Case 0
                    ' In tool 0 a right-click in a margin opens the matching axis dialog. The left
                    ' margin is tested first, so a click in the bottom-left corner opens the Y
                    ' axis. The right margin opens the second vertical axis only when it has
                    ' series.
                    If e.X < miGrafico.bordeIzquierdo Then
                        funGraficos.propiedadesEje(Me, miGrafico.EjeY)
                        Exit Sub
                    ElseIf e.Y > Me.miGrafico.Lienzo.Height - miGrafico.bordeInferior Then
                        funGraficos.propiedadesEje(Me, miGrafico.EjeX)
                        Exit Sub
                    ElseIf e.X > Me.miGrafico.Lienzo.Width - miGrafico.bordeDerecho Then
                        If miGrafico.b2EjeY_conSeries Then
                            funGraficos.propiedadesEje(Me, miGrafico.SegundoEjeVertical)
                            Exit Sub
                        End If
                    End If
                Case 4
            End Select
        End If
        bTracking = False
    End Sub

#End Region

#Region "estado"
    Private Sub picEstado_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picEstado.Paint
    End Sub
    ''' <summary>
    ''' Panels 0, 3 and 4 get fixed widths of 200, 145 and 50. Panels 1 and 2 share the rest
    ''' equally, never below 0. With a client width of 602, nAno is 600 and (600 - 395) \ 2 gives
    ''' 102 each. Panels are laid out left to right starting at x = 1, so apicPanel needs five
    ''' entries.
    ''' </summary>
    Private Sub picEstado_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles picEstado.Resize
        Dim nn As Integer
        Dim nPos As Integer
        Dim nAno, nAlto As Single
        Dim nLongs(4) As Integer

        If Not bMeMeto Then Exit Sub
        nAlto = picEstado.ClientRectangle.Height - 2
        nAno = picEstado.ClientRectangle.Width - 2
        nLongs(0) = 200
        nLongs(3) = 145
        nLongs(4) = 50
        nLongs(1) = funGene.funMates.fMax(0, CInt(nAno - nLongs(0) - nLongs(3) - nLongs(4)) \ 2)
        nLongs(2) = nLongs(1)

        nPos = 1
        For nn = 0 To UBound(nLongs)
            apicPanel(nn).miPanel.Width = nLongs(nn)
            apicPanel(nn).miPanel.SetBounds(nPos, 1, nLongs(nn), CInt(nAlto))
            nPos += nLongs(nn)
        Next
    End Sub
#End Region

#Region "resize"
    Private Sub picResize_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picResize_1.Click
    End Sub

    ''' <summary>
    ''' Records the grab point that MouseMove uses as its reference for the size change.
    ''' </summary>
    Private Sub picResize_1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picResize_1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            bRedim = True
            nRatonX = e.X
            nRatonY = e.Y
        End If
    End Sub
    Private Sub picResize_1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picResize_1.MouseMove
        Dim nNuevoAno As Integer
        Dim nNuevoAlto As Integer
        If bRedim Then
            nNuevoAno = picLeyendaMapa.Width + (e.X - Me.nRatonX)
            nNuevoAlto = picLeyendaMapa.Height + (e.Y - Me.nRatonY)

            ' The width is kept between 200 and half the plot width, and the height between 75 and
            ' half the plot height. fMax is applied last, so the minimum wins when the plot is
            ' narrower than 400 pixels.
            picLeyendaMapa.Width = funGene.funMates.fMax(200, funGene.funMates.fMin(nNuevoAno, picMapa.Width \ 2))
            picLeyendaMapa.Height = funGene.funMates.fMax(75, funGene.funMates.fMin(nNuevoAlto, picMapa.Height \ 2))
        End If
    End Sub

    Private Sub picResize_1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picResize_1.MouseUp
        bRedim = False
        ' The map legend is repainted once, on release, rather than on every move.
        Me.pintaLeyendaMapa()
    End Sub

    Private Sub VScroll1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScroll1.ValueChanged
        ' Scrolls the legend by moving its top above the visible area by the scrollbar value.
        picLeyenda.Top = -VScroll1.Value
    End Sub
#End Region

End Class
