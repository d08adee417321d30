' Handles the chart form's menu, toolbar and mouse events and declares the delegate types its
' events use. Property dialogs for the active series, the chart and its axes write accepted
' results back into miGrafico, and the form then redraws. Dragging a legend entry reorders series
' through bMuevePanta, eY and nRatonY, which are set on MouseDown, read on MouseMove and cleared
' on MouseUp. Map gestures share bTracking, pPunto1, pPunto2 and oGrafico in the same order and go
' to DoAccion on release. The resize grip uses bRedim, nRatonX and nRatonY, so it shares nRatonY
' with the legend drag.
Imports funGene.fg
Imports funGene.ficheroAlgo
Imports funGene.funDeclara
Imports funGene.funMisce
Imports funGene.funVectores
Imports funGene.funMates
Imports funGene.funConver
Imports funGene.funConvSum
Imports funGene.funPrinci
Imports braraZo.funVarios
Imports funGDI.funGDI


Partial Public Class frmGrafico
    Inherits System.Windows.Forms.Form
    Implements IConNombre
    Implements IConGrafico



#Region "Propiedades"

    ''' <summary>
    ''' Signature taking one chart object; CambioEnGrafico is raised below with miGrafico as its
    ''' only argument.
    ''' </summary>
    Public Delegate Sub CambioEnGraficoEventHandler(ByVal elGrafico As clsGrafico)

    Public Delegate Sub ImportarSeriesEventHandler(ByVal elFormu As System.Windows.Forms.Form)

    ''' <summary>
    ''' Signature for a handler that draws a series itself, given the Graphics, the target
    ''' RectangleF, the series, two bounds and a Boolean scale flag.
    ''' </summary>
    Public Delegate Sub dibujaSeriePersonalEventHandler(ByVal G As Graphics, ByVal miAreaDibu As RectangleF, _
                            ByVal miSerie As clsRepresentaSerie, ByVal nMax As Single, _
                            ByVal nMin As Single, ByVal bEscaLog As Boolean)

    Public Delegate Sub meCierroEventHandler()

    ''' <summary>
    ''' Takes an integer code; the help menu raises muestraAyuda with eMsgAyuda.Manual or
    ''' eMsgAyuda.AcercaDe.
    ''' </summary>
    Public Delegate Sub muestraAyudaEventHandler(ByVal nLoQue As Integer)
#End Region


    ''' <summary>
    ''' On OK the dialog's series replaces slot NumeroSerieActiva - 1 of Enumera, because the active
    ''' number is 1-based and Enumera is 0-based; with series 3 active, index 2 is overwritten. A
    ''' double-click on the legend also lands here, after activaCapa.
    ''' </summary>
    Private Sub mnuSerPropis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSerPropis.Click
        Dim frmOtro As frmProRepreSerie
        Dim miSerie As clsRepresentaSerie

        miSerie = miGrafico.serieActiva
        frmOtro = New frmProRepreSerie(miGrafico, miSerie)
        If frmOtro.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            miSerie = frmOtro.MiSerie
            miGrafico.Enumera(miGrafico.NumeroSerieActiva - 1) = miSerie
            actualizaMapa()
        End If
        ' A form shown with ShowDialog is only hidden when it closes, so it is disposed here
        ' whether or not the user pressed OK.
        frmOtro.Close()
        frmOtro.Dispose()
    End Sub

    Private Sub mnuSerVer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSerVer.Click
    End Sub

    ''' <summary>
    ''' Shows the active series' data in frmProSerie with bSoloLectura:=True; the result is not
    ''' read, so nothing goes back into the chart.
    ''' </summary>
    Private Sub mnuSerVer_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSerVer_1.Click
        Dim miSerieDatos As clsSerieDatosTempo
        Dim miForm As frmProSerie

        miSerieDatos = miGrafico.serieActiva.SerieDatos
        miForm = New frmProSerie(miSerieDatos, _
                             bSoloLectura:=True)
        If miForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

        End If
        miForm.Close()
        miForm.Dispose()


        miSerieDatos = Nothing
    End Sub

    ''' <summary>
    ''' Same pattern with frmEstadillo, whose second argument is True; nothing is copied back after
    ''' the dialog.
    ''' </summary>
    Private Sub mnuSerVer_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSerVer_2.Click
        Dim miSerieDatos As clsSerieDatosTempo
        Dim miForm As frmEstadillo

        miSerieDatos = miGrafico.serieActiva.SerieDatos
        miForm = New frmEstadillo(miSerieDatos, True)
        If miForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

        End If
        miForm.Close()
        miForm.Dispose()


        miSerieDatos = Nothing
    End Sub

    ''' <summary>
    ''' The active series' data object is handed straight to exportarSerie, with no dialog of its
    ''' own here.
    ''' </summary>
    Private Sub mnuSerVer_3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSerVer_3.Click
        Dim laSerie As clsSerieDatos

        laSerie = miGrafico.serieActiva.SerieDatos
        exportarSerie(laSerie)
    End Sub

    ''' <summary>
    ''' Four menu items share this handler; getIndex on the item's Name picks the step passed to
    ''' mueveCapa: item 1 gives 999, 2 gives 1, 3 gives -1 and 4 gives -999. An item with an empty
    ''' Name does nothing.
    ''' </summary>
    Private Sub mnuSerMov_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSerMov_4.Click, mnuSerMov_3.Click, mnuSerMov_2.Click, mnuSerMov_1.Click
        Dim nDelta As Integer
        Dim nOpcion1 As Integer
        Dim lasQueMnu As ToolStripMenuItem

        lasQueMnu = sender

        If lasQueMnu.Name = "" Then Exit Sub
        nOpcion1 = getIndex(lasQueMnu.Name)
        If nOpcion1 = 1 Then
            nDelta = 999
        ElseIf nOpcion1 = 2 Then
            nDelta = 1
        ElseIf nOpcion1 = 3 Then
            nDelta = -1
        ElseIf nOpcion1 = 4 Then
            nDelta = -999
        End If

        mueveCapa(nDelta, True)
    End Sub

    '''''''''''''
    'PROPIEDADES'
    '''''''''''''
    Private Sub mnuGra_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGra.DropDownOpening
        ' The second-axis submenu is enabled only while the chart holds at least one series.
        mnuGraEje2.Enabled = miGrafico.Count > 0
    End Sub

    ''' <summary>
    ''' On OK the dialog's chart object replaces miGrafico; cambiaGrafico applies it to the form
    ''' first, and only then is CambioEnGrafico raised with it.
    ''' </summary>
    Private Sub mnuGraPropis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGraPropis.Click
        Dim miForm As frmProGrafico
        Dim elGrafico As clsGrafico

        miForm = New frmProGrafico(miGrafico)
        If miForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            miGrafico = miForm.MiGrafico
            cambiaGrafico()
            RaiseEvent CambioEnGrafico(miGrafico)
        End If
        miForm.Close()
        miForm.Dispose()
    End Sub

    ''' <summary>
    ''' One handler serves both axis items; only mnuGraPropisX selects EjeX, and any other sender
    ''' opens EjeY.
    ''' </summary>
    Private Sub mnuGraPropisEjes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGraPropisX.Click, mnuGraPropisY.Click
        If sender Is mnuGraPropisX Then
            propiedadesEje(Me, miGrafico.EjeX)
        Else
            propiedadesEje(Me, miGrafico.EjeY)
        End If
    End Sub

    Private Sub mnuGraEje2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGraEje2.Click
        propiedadesEje(Me, miGrafico.SegundoEjeVertical)
    End Sub

    Private Sub mnuGraEje2_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGraEje2.DropDownOpening

    End Sub

    ''' <summary>
    ''' Each item's Tag holds the 1-based series number, so Tag "2" selects Enumera item 1. Checking
    ''' moves that series to Eje2 and unchecking returns it to Eje1; reValMaxMinTotal(True) then
    ''' runs before refrescar redraws.
    ''' </summary>
    Private Sub mnuGraEje2Todas_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim MiSerie As clsRepresentaSerie
        Dim lasQueMnu As ToolStripMenuItem
        Dim bEsta As Boolean

        lasQueMnu = sender
        If lasQueMnu.Name = "" Then Exit Sub
        ' Checked is toggled first, so the new state decides which axis the series gets.
        lasQueMnu.Checked = Not lasQueMnu.Checked

        MiSerie = miGrafico.Enumera.Item(CInt(lasQueMnu.Tag) - 1)
        If lasQueMnu.Checked Then
            MiSerie.EjeVertical = TipoEje.Eje2
        Else
            MiSerie.EjeVertical = TipoEje.Eje1
        End If

        miGrafico.reValMaxMinTotal(True)
        refrescar(True, True)
    End Sub

#Region "Ayuda"
    Private Sub mnuAyuMan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAyuMan.Click
        RaiseEvent muestraAyuda(eMsgAyuda.Manual)
    End Sub

    Private Sub mnuAyuAce_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAyuAce.Click
        RaiseEvent muestraAyuda(eMsgAyuda.AcercaDe)
    End Sub

#End Region


#Region "Acciones de los botones"

    ''' <summary>
    ''' Makes the five toolbar buttons act as a radio group: all are unchecked, then only the
    ''' clicked one is checked. Its index goes into nOpcion, which the picMapa mouse handlers read
    ''' to choose the tool, and queCursor(nOpcion) sets the cursor.
    ''' </summary>
    Public Sub optBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBoton_1.Click, optBoton_0.Click, optBoton_2.Click, optBoton_4.Click, optBoton_3.Click
        Dim lasQueMnu As ToolStripButton
        Dim nOpcion1 As Integer
        lasQueMnu = sender
        If lasQueMnu.Name = "" Then Exit Sub
        nOpcion1 = getIndex(lasQueMnu.Name)

        optBoton_0.Checked = False
        optBoton_1.Checked = False
        optBoton_2.Checked = False
        optBoton_3.Checked = False
        optBoton_4.Checked = False

        lasQueMnu.Checked = True
        nOpcion = nOpcion1
        picMapa.Cursor = queCursor(nOpcion)
    End Sub

#End Region

#Region "Ajuste de controles"
    ''' <summary>
    ''' The legend tracks the container's width minus 25 pixels. Assigning a control its current
    ''' width raises no Resize, so an equal width is nudged by one pixel to make picLeyenda_Resize
    ''' run anyway.
    ''' </summary>
    Private Sub picFondo_0_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picFondo_0.Resize
        Dim nAncho As Integer
        nAncho = picFondo_0.Width - 25
        If picLeyenda.Width = nAncho Then
            picLeyenda.Width += 1   'Que lo reajuste....
        Else
            picLeyenda.Width = nAncho
        End If
    End Sub

#End Region

#Region "Panel Series"

    ''' <summary>
    ''' devuelveNumControl maps the click's Y to a 1-based series number; zero or less means no
    ''' entry was hit.
    ''' </summary>
    Private Sub picLeyenda_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseDoubleClick
        Dim nSerie As Integer
        If e.Button = MouseButtons.Left Then
            nSerie = devuelveNumControl(e.Y)
            If nSerie > 0 Then
                activaCapa(nSerie)
                mnuSerPropis_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a legend drag: the hit series becomes active, picResalte is placed over its entry,
    ''' and a copy of the entry is drawn into it with a yellow frame and the entry text. picResalte
    ''' stays hidden until the mouse actually moves.
    ''' </summary>
    Private Sub picLeyenda_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseDown
        Dim nSerie As Integer
        Dim miControl As vControlPlus
        Dim MiGraf As Graphics
        Dim MiPince As Pen

        MiPince = New Pen(Color.LightYellow, 3)

        If e.Button = MouseButtons.Left Then
            'Muevo cosas
            If bMuevePanta Then System.Diagnostics.Debugger.Break()
            nSerie = devuelveNumControl(e.Y)

            If nSerie > 0 Then
                activaCapa(nSerie)


                bMuevePanta = True

                ' Legend entries are looked up as Count - IDE, so they run in reverse order of
                ' IDE; with 5 series and active IDE 2 the lookup is item 3.
                miControl = colCheks.Item(miGrafico.Count - miGrafico.serieActiva.IDE)
                With miControl
                    picResalte.SetBounds(miControl.nIzda - 1, miControl.nArri - 1, miControl.nAncho + 1, miControl.nAlto + 1)
                End With
                ' eY lets MouseMove detect real movement, and nRatonY keeps the grab offset inside
                ' the entry so the highlight does not jump to the cursor.
                eY = e.Y
                nRatonY = e.Y - miControl.nArri

                MiGraf = getGraphicsObject(picResalte)
                MiGraf.Clear(picResalte.BackColor)
                MiGraf.DrawRectangle(MiPince, New Rectangle(2, 2, miControl.nAncho - 4, miControl.nAlto - 4))
                textoEnPicPic(MiGraf, picResalte.Font, picResalte.ForeColor, 18, 6, miControl.sTexto, miControl.nAncho, 2, 0)
                MiGraf.Dispose()
            End If
        End If
        MiPince.Dispose()
    End Sub

    ''' <summary>
    ''' A click without more than one pixel of vertical movement never shows the highlight. Once
    ''' visible it follows the mouse, its top clamped to 0..picLeyenda.Height; with e.Y 50 and
    ''' nRatonY 8 the top becomes 42.
    ''' </summary>
    Private Sub picLeyenda_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseMove
        Dim nTop As Integer
        If bMuevePanta Then
            If Not picResalte.Visible Then
                If Math.Abs(eY - e.Y) > 1 Then
                    picResalte.Visible = True
                End If
            Else
                nTop = fMax(0, fMin(e.Y - nRatonY, picLeyenda.Height))
                picResalte.Location = New Point(picResalte.Left, nTop)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The origin is the active series, set by MouseDown's activaCapa, taken 0-based. Releasing
    ''' outside any entry, or on the same entry, changes nothing. Otherwise cambiaCapa moves the
    ''' layer and the active number follows it to nSeriaDest + 1.
    ''' </summary>
    Private Sub picLeyenda_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseUp
        Dim nSeriaOrig As Integer
        Dim nSeriaDest As Integer
        nSeriaOrig = miGrafico.NumeroSerieActiva - 1
        If bMuevePanta Then
            bMuevePanta = False
            picResalte.Visible = False

            nSeriaDest = devuelveNumControl(e.Y) - 1
            If nSeriaDest >= 0 Then
                If nSeriaOrig <> nSeriaDest Then
                    miGrafico.cambiaCapa(nSeriaOrig, nSeriaDest)
                    miGrafico.NumeroSerieActiva = nSeriaDest + 1
                    actualizaMapa()
                End If
            End If
        End If
    End Sub

    Private Sub picLeyenda_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picLeyenda.Paint
        llamaRecuadroEleLeye()
    End Sub

    ''' <summary>
    ''' Resizes are ignored until bMeMeto is set; after that each one re-runs
    ''' preparaControles(False).
    ''' </summary>
    Private Sub picLeyenda_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLeyenda.Resize
        If Not bMeMeto Then Exit Sub
        preparaControles(False)
    End Sub


#End Region

#Region "Panel leyenda 3D"
    Private Sub picLeyendaMapa_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picLeyendaMapa.Paint
    End Sub

    ''' <summary>
    ''' Keeps the picResize_1 grip pinned to the bottom-right corner of the map legend.
    ''' </summary>
    Private Sub picLeyendaMapa_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLeyendaMapa.Resize
        picResize_1.Left = picLeyendaMapa.Width - picResize_1.Width
        picResize_1.Top = picLeyendaMapa.Height - picResize_1.Height
    End Sub
#End Region

#Region "Panel Grafico"

    Private Sub picMapa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMapa.Click
    End Sub

    Private Sub picMapa_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMapa.DoubleClick
    End Sub

    Private Sub picMapa_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDoubleClick
    End Sub

    ''' <summary>
    ''' Both points start at the press position. A right press stops here; a left press resets the
    ''' flags and creates a fresh oGrafico on picMapa. Tracking is enabled for every tool except 0
    ''' and 3.
    ''' </summary>
    Private Sub picMapa_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDown
        Try
            pPunto1.X = e.X : pPunto1.Y = e.Y
            pPunto2 = pPunto1
            Select Case e.Button
                Case MouseButtons.Right
                    Exit Sub
                Case MouseButtons.Left
                    bTracking = False 'ĵComo no sea aquí!
                    bDobleClick = False
                    oGrafico = New funGDI.clsGrafico(picMapa)

                    Select Case nOpcion
                        Case 0
                            'nada
                        Case 3
                            'nada
                        Case Else
                            bTracking = True
                    End Select
            End Select
            Exit Sub
        Catch ex As Exception
            'salgo como sea
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Every move sends miGrafico.punto2Texto(e) to status panel 1. With a left drag in progress,
    ''' tools 1 and 2 draw a rubber-band rectangle and tool 4 pans the image.
    ''' </summary>
    Private Sub picMapa_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseMove
        Dim MiGraf As Graphics
        Dim MiPince As Pen
        MiPince = New Pen(Color.DarkGray)

        pPunto2.X = e.X : pPunto2.Y = e.Y

        Dim miTam As PointF
        Dim nX As Single
        Dim nY As Single
        nX = pPunto2.X - pPunto1.X
        nY = pPunto2.Y - pPunto1.Y
        Dim bem As Integer
        Dim ben As Integer
        Dim sTexto As String

        sTexto = miGrafico.punto2Texto(e)
        RefrescaPanel(1, sTexto, "")

        If bTracking Then
            If e.Button = MouseButtons.Left Then
                Select Case nOpcion
                    Case 0
                        'Nada
                    Case 1, 2
                        'Dibujo el rectángulo
                        bem = fMin(pPunto1.X, pPunto2.X)
                        ben = fMin(pPunto1.Y, pPunto2.Y)
                        nX = Math.Abs(nX)
                        nY = Math.Abs(nY)
                        MiGraf = picMapa.CreateGraphics
                        ' Refresh repaints picMapa and wipes the previous rubber band; the
                        ' rectangle is drawn last so it stays above what refresEleGraf paints.
                        picMapa.Refresh()
                        refresEleGraf(6, True)
                        MiGraf.DrawRectangle(MiPince, CSng(bem), CSng(ben), nX, nY)
                        MiGraf.Dispose()
                    Case 4
                        'Movemos la imagen.......
                        bem = picMapa.ClientRectangle.X + CInt(nX)
                        ben = picMapa.ClientRectangle.Y + CInt(nY)
                        oGrafico.Borrar()
                        oGrafico.DibujarImagen(bem, ben, picMapa.Image)
                        oGrafico.Actualizar()
                End Select
            End If
        Else
            miGrafico.HayDatos()
        End If
        MiPince.Dispose()
    End Sub

    ''' <summary>
    ''' On a left release DoAccion receives the tool, both points and the form, and its result
    ''' decides whether tools 1, 2 and 4 redraw. A right release with any tool other than 1, 2 or 3
    ''' opens an axis dialog when the press fell in a margin.
    ''' </summary>
    Private Sub picMapa_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseUp
        Dim bRefreca As Boolean

        pPunto2.X = e.X : pPunto2.Y = e.Y

        If e.Button = MouseButtons.Left Then

            bRefreca = DoAccion(nOpcion, pPunto1, pPunto2, Me)
            Select Case nOpcion
                Case 0
                    'nada...
                Case 1, 2, 4
                    If bRefreca Then
                        refrescar(True, True)
                    End If
            End Select
            bDobleClick = False

        ElseIf e.Button = MouseButtons.Right Then

            Select Case nOpcion
                Case 1
                Case 2
                    'nada
                Case 3
                    'nada
                Case Else
                    ' The margins are tested with the press point, in the order left, bottom,
                    ' right. With a canvas height of 400 and bordeInferior 40, a press at Y 370
                    ' opens the X axis. The right margin counts only when b2EjeY_conSeries is
                    ' true.
                    If pPunto1.X < miGrafico.bordeIzquierdo Then
                        propiedadesEje(Me, miGrafico.EjeY)
                        Exit Sub
                    ElseIf pPunto1.Y > miGrafico.Lienzo.Height - miGrafico.bordeInferior Then
                        propiedadesEje(Me, miGrafico.EjeX)
                        Exit Sub
                    ElseIf pPunto1.X > miGrafico.Lienzo.Width - miGrafico.bordeDerecho Then
                        If miGrafico.b2EjeY_conSeries Then
                            propiedadesEje(Me, miGrafico.SegundoEjeVertical)
                            Exit Sub
                        End If
                    End If
            End Select

        End If
        bTracking = False
    End Sub


#End Region

#Region "Panel Estado"

    Private Sub picEstado_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picEstado.Paint
    End Sub

    ''' <summary>
    ''' Lays out five status panels left to right, starting one pixel in. Panels 0, 3 and 4 get
    ''' fixed widths of 200, 145 and 50, and panels 1 and 2 split the rest, never below 0. A client
    ''' width of 602 gives nAncho 600 and (600 - 395) \ 2 = 102 each.
    ''' </summary>
    Private Sub picEstado_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picEstado.Resize
        Dim sas(4) As Integer
        Dim i As Integer
        Dim nt As Single
        Dim nl As Single
        Dim nAncho As Single
        If Not bMeMeto Then Exit Sub
        Dim nAlto As Single
        nAlto = picEstado.ClientRectangle.Height - 2
        nAncho = picEstado.ClientRectangle.Width - 2

        sas(0) = 200
        sas(3) = 145
        sas(4) = 50
        sas(1) = fMax(0, CInt(nAncho - sas(0) - sas(3) - sas(4)) \ 2)
        sas(2) = sas(1)

        nl = 1
        For i = 0 To UBound(sas)
            apicPanel(i).miPanel.Width = sas(i)
            apicPanel(i).miPanel.SetBounds(nl, 1, sas(i), nAlto)
            nl += sas(i)
        Next i
    End Sub

#End Region

#Region "RESIZE -Puntillos-"

    Private Sub picResize_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picResize_1.Click

    End Sub

    ''' <summary>
    ''' A left press starts a resize and keeps the press point inside the grip.
    ''' </summary>
    Private Sub picResize_1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picResize_1.MouseDown
        If e.Button = MouseButtons.Left Then
            bRedim = True
            nRatonX = e.X
            nRatonY = e.Y
        End If
    End Sub

    ''' <summary>
    ''' The grip stays at the legend's corner, so the mouse offset from the press point becomes the
    ''' size change. Width is clamped to 200..half of picMapa's width and height to 75..half its
    ''' height. The outer fMax runs last, so the minimums win on a small map; with picMapa 500 wide,
    ''' a requested 300 becomes 250.
    ''' </summary>
    Private Sub picResize_1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picResize_1.MouseMove
        Dim nW As Integer
        Dim nH As Integer
        'Si bResi le pongo las dimensiones que me convengan
        If bRedim Then
            nW = picLeyendaMapa.Width + (e.X - nRatonX)
            nH = picLeyendaMapa.Height + (e.Y - nRatonY)
            picLeyendaMapa.Width = fMax(200, fMin(nW, picMapa.Width \ 2))
            picLeyendaMapa.Height = fMax(75, fMin(nH, picMapa.Height \ 2))
        End If
    End Sub

    ''' <summary>
    ''' Ends the resize and repaints the map legend at its new size through pintaLeyendaMapa.
    ''' </summary>
    Private Sub picResize_1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picResize_1.MouseUp
        bRedim = False
        pintaLeyendaMapa()
    End Sub
#End Region


End Class
