' Handles the events of the execution-control form's map area, window and tool panel, and passes
' them on to the form's drawing, refresh and selection routines. A left press on picMapa stores
' the start pixel and sets bTracking for options 1, 2 and 4, and may create oGrafico. Moves while
' tracking draw a selection rectangle or shift the map image. The release turns both pixels into
' map coordinates and passes them to funVistas.doAccion. The flags bMeMeto and bMonitorVisible
' gate every repaint, so nothing is drawn before the form sets them.
Imports Microsoft.VisualBasic.FileIO

Imports funGene
Imports funGeneGrafo
Imports funGeoGrafo
Imports belroNor
Imports funGrafosBW

Imports funTrasero
Imports funHidro
Imports funHidroGrafo

Imports funGrafoMuni
Imports funGDI
Imports funGDIGrafo

Partial Public Class frmControlEjecucion_2
    Inherits braraZo.ctlFormRelleno

#Region " Declaraciones "

#Region " Variables "

    '---- Grafo con los datos de entrada (mapa de fondo y red)

#End Region

#Region " Propiedades "

#End Region

#Region " Delegados "

    ''' <summary>
    ''' MeHeCerradoEventHandler takes no arguments; the two MostrarTablas signatures pass the
    ''' sending form and a fixed-mode flag, and the Minu variant also passes a clsGrafoSalida table.
    ''' </summary>
    Public Delegate Sub MeHeCerradoEventHandler()
    Public Delegate Sub MostrarTablasEventHandler(ByVal elMandaor As System.Windows.Forms.Form, ByVal bModoFijo As Boolean)
    Public Delegate Sub MostrarTablasMinuEventHandler(ByVal elMandaor As System.Windows.Forms.Form, ByVal miTabla As clsGrafoSalida, ByVal bModoFijo As Boolean)

#End Region

#End Region

#Region " Subs públicas "
#End Region

#Region " Subs privadas "

#Region " Eventos del formulario "

    Private Sub frmControlEjecucion_2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If bMeMeto Then
            If Me.WindowState = FormWindowState.Minimized Then Exit Sub
            ' picMapa.Refresh repaints at once and wipes anything drawn over it, so
            ' refresEleGraf(6, True) has to run after it to put the overlay back on top.
            If bMonitorVisible Then
                picMapa.Refresh()
                refresEleGraf(6, True)
                picPerfil.Refresh()
            End If
        End If
    End Sub

    Private Sub frmControlEjecucion_2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If bMonitorVisible AndAlso bMeMeto Then
            If Me.WindowState = FormWindowState.Minimized Then Exit Sub
            ' The height is stored only in the Normal state, so a maximized height never replaces
            ' nAltoFormu.
            If bMeMeto And Me.WindowState = FormWindowState.Normal Then
                nAltoFormu = Me.Height
            End If
            refrescar(True, True, True)
        End If
    End Sub

#End Region


#Region " Eventos de objetos "

#Region " Drag & drop del panel herramientas "

    Private Sub lblTitulo_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitulo_1.Click
    End Sub

    Private Sub lblTitulo_1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_1.MouseDown
        ' Only the left button starts a drag of the tool panel; the grab point inside the title
        ' label is kept so later moves are measured from it.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            bMuevePanta = True
            nRatonX = e.X
            nRatonY = e.Y
        End If
    End Sub

    Private Sub lblTitulo_1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_1.MouseMove
        If bMuevePanta Then
            ' Mover panel de herramientas
            nFormuX = fMax(panCen.Left, fMin(picParametros.Left - nRatonX + e.X, panCen.Width - picParametros.Width))
            nFormuY = fMax(Me.Label1.Top, fMin(picParametros.Top - nRatonY + e.Y, Me.Height - picParametros.Height))
            picParametros.Location = New Point(nFormuX, nFormuY)
        End If
    End Sub

    ''' <summary>
    ''' Releasing any button ends the panel drag.
    ''' </summary>
    Private Sub lblTitulo_1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_1.MouseUp
        bMuevePanta = False
    End Sub

#End Region

#Region " Mapa base "

    ''' <summary>
    ''' The map view asks for a redraw, refresh or area update through these three events, and each
    ''' handler forwards to the form routine with fixed extra flags.
    ''' </summary>
    Private Sub miVista_DibujaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaResto As Boolean) Handles miVista.dibujaLienzo
        dibujar(bRedibujaVista, bRedibujaResto, False, True)
    End Sub

    Private Sub miVista_actualizaLienzo(ByVal miRect As funGene.clsGeoRectangulo) Handles miVista.actualizaLienzo
        actualizaMapa(miRect, True, False)
    End Sub

    Private Sub miVista_refrescaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miVista.refrescaLienzo
        refrescar(bRedibujaVista, bRedibujaEleGr, True)
    End Sub

    Private Sub picMapa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMapa.Click
    End Sub

    Private Sub picMapa_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseClick
        If miVista IsNot Nothing Then
            If miVista.Count > 0 AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
            End If
        End If
    End Sub

    Private Sub picMapa_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDoubleClick
        If miVista IsNot Nothing Then
            If miVista.Count > 0 AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
            End If
        End If
    End Sub

    Private Sub picMapa_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDown
        ' Setting pPunto2 equal to pPunto1 makes a press with no movement give zero displacement
        ' in MouseMove and MouseUp.
        pPunto1.X = e.X
        pPunto1.Y = e.Y
        pPunto2 = pPunto1
        bTracking = False
        If miVista IsNot Nothing Then
            ' bTracking was already cleared above, so an empty view leaves no drag active.
            If miVista.Count = 0 Then Exit Sub

            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' Si ha pulsado el botón izq.
                Dim vPuntoUTM As PointF = miVista.fPunto2UTM(pPunto1)

                ' oGrafico is created only here, so the move-map branch of MouseMove relies on
                ' this press with option 4 having come first.
                If nOpcion = 4 Then ' Clicar en cualquier punto y arrastrar => mover mapa
                    oGrafico = New funGDI.clsGrafico(picMapa)
                End If

                ' Only options 1, 2 and 4 track the drag; any other option, or a button other than
                ' the left one, leaves bTracking False.
                bTracking = bTracking Or nOpcion = 1 Or nOpcion = 2 Or nOpcion = 4
            End If
        End If
    End Sub

    Private Sub picMapa_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseMove
        Dim df, ff As Single
        Dim cCo, nx, ny As Int32
        Dim sInfo As String = ""
        Dim myGraph As System.Drawing.Graphics
        Dim penLine As New Pen(Color.DarkGray)
        ' Pasa las coordenadas de pixel a reales
        If miVista IsNot Nothing Then
            ' The pen must be disposed on this early exit as well as at the end of the method.
            If miVista.Count = 0 Then penLine.Dispose() : Exit Sub
            Dim vPuntoUTM As PointF = miVista.fPunto2UTM(e)

            If miVista.Count > 0 Then
                sInfo = " " & Format(vPuntoUTM.X, "###,##0")
                sInfo &= " - " & Format(vPuntoUTM.Y, "#,###,##0")
            End If

            If e.Button = Windows.Forms.MouseButtons.None Then
            End If

            If bTracking Then
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    ' Dibuja contorno elementos gráficos
                    pPunto2.X = e.X
                    pPunto2.Y = e.Y
                    ' df and ff keep their signs here: the move-map case needs the direction, and
                    ' the rectangle case takes absolute values below.
                    df = pPunto2.X - pPunto1.X
                    ff = pPunto2.Y - pPunto1.Y
                    Select Case nOpcion

                        Case 1, 2  '--- Diap, Zum+

                            ' A drag from (50,80) to (20,30) gives df = -30 and ff = -50, which
                            ' become 30 and 50, so DrawRectangle always gets a non-negative size
                            ' from the corner chosen by fMin.
                            cCo = fMin(pPunto1.X, pPunto2.X)
                            ny = fMin(pPunto1.Y, pPunto2.Y)
                            df = Math.Abs(df)
                            ff = Math.Abs(ff)
                            myGraph = Me.picMapa.CreateGraphics()
                            ' The previous rectangle is erased by repainting the map and redrawing
                            ' the overlay; only then is the new rectangle drawn.
                            picMapa.Refresh()
                            refresEleGraf(6, True)

                            ' Hay que borrar el rectangulo anterior
                            '---- Dibuja el rectángulo de selección
                            myGraph.DrawRectangle(penLine, cCo, ny, df, ff)
                            myGraph.Dispose()

                        Case 4 '--- Mover mapa

                            ' The map image is drawn shifted by the drag offset, so a 40-pixel
                            ' drag to the right draws it at client X + 40.
                            nx = picMapa.ClientRectangle.X + CInt(df)
                            ny = picMapa.ClientRectangle.Y + CInt(ff)
                            oGrafico.Borrar()
                            oGrafico.DibujarImagen(nx, ny, picMapa.Image)
                            oGrafico.Actualizar()
                    End Select

                End If
            End If
        End If
        penLine.Dispose()
    End Sub

    Private Sub picMapa_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseUp
        Dim df, ff As Single
        Dim myRect As clsGeoRectangulo = Nothing
        Dim miRow As DataRow = Nothing, nPix As Single
        Dim sRes As String = "", nTipoHueco As Int32

        Dim bRes As Boolean

        Dim vPuntoUTM As PointF
        Dim vPuntoUTM2 As PointF

        ' nPix is the larger of 5 and the view scale divided by 1000, so an EscalaVista of 25000
        ' gives 25 and small scales stop at 5; it is passed to doAccion as a tolerance.
        If miVista IsNot Nothing Then nPix = fMax(Of Single)(5, CSng(miVista.EscalaVista / 1000))
        nTipoHueco = 0

        pPunto2.X = e.X
        pPunto2.Y = e.Y

        If miVista IsNot Nothing Then
            If miVista.Count = 0 Then Exit Sub

            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' Si ha pulsado el botón izq.
                vPuntoUTM = miVista.fPunto2UTM(pPunto1)

                ' A release within one pixel of the press on both axes counts as a click: a press
                ' at (100,100) and release at (101,100) gives differences 1 and 0, so both map
                ' points are the press point.
                If Math.Abs(pPunto2.X - pPunto1.X) < 2 And Math.Abs(pPunto2.Y - pPunto1.Y) < 2 Then
                    vPuntoUTM2 = vPuntoUTM
                Else
                    vPuntoUTM2 = miVista.fPunto2UTM(pPunto2)
                End If

                ' doAccion receives the option, both map points, the tolerance and the empty
                ' myRect, miRow and sRes; only its Boolean result and myRect are read here.
                bRes = funVistas.doAccion(miVista, nOpcion, vPuntoUTM, vPuntoUTM2, nPix, nTipoHueco, myRect, miRow, sRes)
                Select Case nOpcion
                    Case 0 'Selecciona Elementos
                        '--- Actualiza el gráfico
                        If bRes Then actualizaSelec(myRect, Not myRect.Seleccionado)
                    Case 1 To 3 '---Diap, Zum+,-
                End Select

            Else
                If e.Button = Windows.Forms.MouseButtons.Right Then
                End If
            End If

            ' Any button release on a non-empty view ends tracking, so the next MouseMove does not
            ' draw.
            Me.bTracking = False

        End If
    End Sub

#End Region

#Region " Botones del formulario "

    Private Sub optTipoSer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoSer_1.CheckedChanged, optTipoSer_2.CheckedChanged, optTipoSer_3.CheckedChanged
        Dim miRadio As RadioButton = CType(sender, RadioButton), nIndice As Int32
        nIndice = getIndex(miRadio.Name)
        Dim sTool As String = "Siguiente "
        ' CheckedChanged also fires on the radio being unchecked; this test keeps only the newly
        ' checked one.
        If miRadio.Checked Then
            nTipoCorte = nIndice
            ' nTipoCorte 1 shows minute, hour and day labels, 2 shows hour and day, and 3 shows
            ' only day, in both label sets.
            lblMin.Visible = nTipoCorte = 1
            lblHor.Visible = nTipoCorte <= 2
            lblDia.Visible = nTipoCorte <= 3
            lblMin_2.Visible = nTipoCorte = 1
            lblHor_2.Visible = nTipoCorte <= 2
            lblDia_2.Visible = nTipoCorte <= 3
            Select Case nTipoCorte
                Case 1 : sTool &= "minuto"
                Case 2 : sTool &= "hora"
                Case 3 : sTool &= "día"
                Case 4 : sTool &= "mes"
                Case Else : sTool &= "día"
            End Select
            ' The tooltip on btnAccion_6 reads "Siguiente " plus the unit of the chosen cut, for
            ' example "Siguiente hora" for 2.
            elToolTip.SetToolTip(btnAccion_6, sTool)
        End If
    End Sub

    Private Sub optTipoEle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoEle_1.CheckedChanged, optTipoEle_2.CheckedChanged
        Dim miRadio As RadioButton = CType(sender, RadioButton), nIndice As Int32
        If miRadio.Name = "" Then Exit Sub
        nIndice = getIndex(miRadio.Name)
        If miRadio.Checked Then
            '-- Nodos
            If nIndice = 1 Then
                ' Index 1 fills the combo with list code 15 and any other index uses 21; the same
                ' index decides whether the length labels are shown.
                funGrafos.cargaCombo(cmbElementos, eseGrafoOriginal, Nothing, 15, False, False, False)
            Else
                funGrafos.cargaCombo(cmbElementos, eseGrafoOriginal, Nothing, 21, False, False, False)
            End If
            '-- Muestra o no los rótulos de longitud
            cambiaRotulos(nIndice = 1)
        End If
    End Sub

    Private Sub optMapa_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMapa_0.CheckedChanged, optMapa_1.CheckedChanged, optMapa_2.CheckedChanged, optMapa_3.CheckedChanged, optMapa_4.CheckedChanged
        Dim miRadio As RadioButton = CType(sender, RadioButton), nIndice As Int32
        If miRadio.Name = "" Then Exit Sub
        nIndice = getIndex(miRadio.Name)
        If miRadio.Checked Then
            ' The checked radio's numeric name suffix is passed straight to cambiaCursor as the
            ' map tool option.
            cambiaCursor(nIndice)
        End If
    End Sub

#End Region

#End Region

#Region " Subs de control interno "
#End Region

#End Region

End Class
