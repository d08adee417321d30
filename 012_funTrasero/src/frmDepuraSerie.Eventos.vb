' Runs the time-series cleaning window. It paints a legend bitmap with one sample symbol and name
' per series, and it hit-tests clicks and rectangles against the series being edited. Each point
' of that series carries a mark in aColorPunto, set by hand (chkPuntos plus cmdOK_11 over the
' indices that rectangle selection leaves in aCampoR) or automatically by depuraSeriePiezo using
' nVarMax. A history of axis views in aMapEx, with numExt as the cursor, drives the back and
' forward toolbar buttons. Load must run first: it sets bMeMeto, which the other handlers test
' before acting, and it builds the status panels and the two-symbol setup.
Imports funGene
Imports funGene.funDeclara
Imports funGDI.funGDI
Imports funSuiteCH.funDeclara

Partial Public Class frmDepuraSerie
    Inherits System.Windows.Forms.Form
    Implements IConNombre, IConGrafico

    ''' <summary>
    ''' Draws the legend off-screen into a new bitmap sized to the panel, then hands it to
    ''' picLeyendaMapa through cierraLienzo, so the control is only updated once, after every series
    ''' has been drawn.
    ''' </summary>
    Public Sub pintaLeyendaMapa()
        Dim sNombre As String
        Dim pFondo As Drawing.Graphics
        Dim mimap As Bitmap
        Dim pBrush As Drawing.SolidBrush
        Dim pPen As Drawing.Pen
        Dim miSerie As clsRepresentaSerie

        Dim n As Integer
        Dim x, y As Integer

        Dim fDimAle As Single

        ' Nothing is drawn while the panel is hidden, while bRedim is set, or while the panel is
        ' being dragged; during a drag its height is collapsed to the title bar and
        ' lblTitulo_1_MouseUp repaints afterwards.
        If Not picLeyendaMapa.Visible Then Exit Sub
        If bRedim Then Exit Sub
        If bMuevePanta Then Exit Sub

        y = 30
        ' Each series gets a 40-pixel row under a 30-pixel header, so three series give 30 + 3*40
        ' = 150 pixels. The height is set before the bitmap is created so that both sizes match.
        picLeyendaMapa.Height = y + 40 * miGrafico.Count 'le damos espacio a cada elemento del mapa
        mimap = New Bitmap(picLeyendaMapa.Width, picLeyendaMapa.Height)
        pFondo = preparaLienzo(mimap, False)
        pFondo.Clear(picLeyendaMapa.BackColor)

        ' Walks the chart from its last series to its first, so the last item is drawn in the top
        ' row; Item is zero-based, hence n - 1.
        For n = miGrafico.Count To 1 Step -1
            miSerie = miGrafico.Item(n - 1)
            pPen = New Pen(miSerie.miColor)
            pBrush = New SolidBrush(miSerie.miColor)
            ' The symbol starts 15 pixels from the left edge; after it x becomes 35, where the
            ' series name starts.
            x = 15
            'ahora segun la representacion propia de la serie
            Select Case miSerie.TipoRepresentacion
                ' A four-point zigzag, 15 pixels wide and 10 high, drawn with the series line
                ' width.
                Case Tipo_Representacion.Lineas
                    pPen.Width = miSerie.Grosor
                    pFondo.DrawLines(pPen, _
                         {New PointF(x, y + 10), New PointF(x + 5, y), New PointF(x + 10, y + 10), New PointF(x + 15, y)})

                Case Tipo_Representacion.Barras
                    pFondo.FillRectangle(pBrush, x + 1, y, 13, 10)
                    pFondo.DrawRectangle(pPen, x + 1, y, 13, 10)
                Case Tipo_Representacion.Puntos
                    ' A filled circle whose diameter equals the series thickness, with its
                    ' top-left corner at (x+7, y+5); circles use the same box but are not filled.
                    pFondo.FillEllipse(pBrush, x + 7, y + 5, CInt(miSerie.Grosor), CInt(miSerie.Grosor))
                    pFondo.DrawEllipse(pPen, x + 7, y + 5, CInt(miSerie.Grosor), CInt(miSerie.Grosor))
                Case Tipo_Representacion.Circunferencias
                    pFondo.DrawEllipse(pPen, x + 7, y + 5, CInt(miSerie.Grosor), CInt(miSerie.Grosor))
            End Select
            x = x + 20
            sNombre = Trim(miSerie.SerieDatos.Nombre)
            ' The name is limited to the width left to the right of the symbol (panel width minus
            ' 35).
            textoEnPicPic(pFondo, picLeyendaMapa.Font, Color.Black, x, y, sNombre, (picLeyendaMapa.Width - x), 2, fDimAle)
            'actualizamos posicion cada serie
            y = y + 40
            ' A new pen and brush are made for each series, so both are released before the next
            ' iteration.
            pPen.Dispose()
            pBrush.Dispose()
        Next n

        cierraLienzo(picLeyendaMapa, mimap, True)

    End Sub


    ' ********* Rutinas dedicadas al menu de Symbology
    Public Function propiedadesSerie() As Boolean Implements IConGrafico.propiedadesSerie

        Dim miSerie As clsRepresentaSerie
        Dim frmConfSerie2 As frmProRepreSerie

        ' The dialog receives the active series, and only when it returns OK are its values copied
        ' back into that series, the map redrawn and the chart flagged as changed. The function
        ' returns True even when the dialog is cancelled.
        miSerie = miGrafico.serieActiva
        frmConfSerie2 = New frmProRepreSerie(miGrafico, miSerie)

        If frmConfSerie2.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            miSerie.copiaClase(frmConfSerie2.MiSerie)
            actualizaMapa()
            miGrafico.HayCambios = True
        End If
        frmConfSerie2.Close()
        frmConfSerie2.Dispose()

        Return True

    End Function

    ''' <summary>
    ''' Single-click hit test on the edited series. Among the points inside a 10-pixel box around
    ''' the click, it picks the one nearest the click in data units. A hit shows that point in
    ''' lblPuntos, ticks chkPuntos when the point is marked good (0), and returns True.
    ''' </summary>
    Private Function queHeCazado(pPunto As PointF) As Boolean
        ' --- ahora se mira si se han cazado
        Dim miSerie As clsRepresentaSerie  'la que estoy editando
        Dim dist As Double
        Dim pto1 As PointF
        Dim nCaz, cNum As Integer
        Dim tNum As Date
        Dim nPto As Integer = 5
        Dim x1, y1, x2, y2 As Single
        Dim anc, alt, valX, valY As Single
        Dim p0 As New PointF
        Dim dx As Double
        nCaz = -1
        miSerie = buscaSerieEditada(miGrafico)


        ' --- si se ha identificado alguna
        If miSerie IsNot Nothing Then
            If miSerie.EnEdicion Then '  si se esta editando el proceso tiene sentido
                Dim miSTT As clsSerieDatosTempo = CType(miSerie.SerieDatos, clsSerieDatosTempo)

                ' The box corners are nPto pixels from the click on each side; a click at
                ' (200,100) gives (195,95) and (205,105).
                p0 = New PointF(pPunto.X - nPto, pPunto.Y - nPto)
                Dim p1 As PointF = _
                    New PointF(pPunto.X + nPto, pPunto.Y + nPto)

                ' caculo las coordenadams definitivas de la pantallita

                x1 = miGrafico.EjeX.Valor(p0.X)
                y1 = miGrafico.EjeY.Valor(p0.Y)
                x2 = miGrafico.EjeX.Valor(p1.X)
                y2 = miGrafico.EjeY.Valor(p1.Y)

                ' The corners are passed through min/max because screen Y grows downward while
                ' values grow upward. anc and alt hold the upper bounds, not widths.
                valX = fMin(x1, x2)
                anc = fMax(x1, x2)
                valY = fMin(y1, y2)
                alt = fMax(y1, y2)

                Dim pp As New PointF(miGrafico.EjeX.Valor(pPunto.X), miGrafico.EjeY.Valor(pPunto.Y))


                ' Starting from the largest Single, the first point found inside the box always
                ' becomes the current best.
                dist = Single.MaxValue
                For cNum = 1 To miSTT.NumeroDatos
                    tNum = miSTT.Index(cNum)
                    ' The date is turned into total days so that it is in the same units as
                    ' EjeX.Valor.
                    pto1.X = CSng(tNum.ToTotalDays)
                    pto1.Y = miSTT(cNum)

                    ' A point whose day count and value are both zero is never selected.
                    If Not pto1 = PointF.Empty Then

                        If InterCerrado(valX, pto1.X, anc) AndAlso _
                            InterCerrado(valY, pto1.Y, alt) Then

                            ' An exact match ends the search at once; otherwise the point with the
                            ' smaller distance wins, and on ties the earlier point is kept.
                            dx = distPuntoPunto(pp, pto1)
                            If dx = 0 Then
                                nCaz = cNum
                                Exit For
                            ElseIf dx < dist Then
                                dist = dx
                                nCaz = cNum
                            End If
                        End If
                    End If
                Next cNum

                ' nCaz stays at -1 when no point falls inside the box. In that case the label is
                ' cleared and False is returned; the label is left alone if no series is being
                ' edited.
                If nCaz > 0 Then
                    'hemos pescado
                    lblPuntos.Text = miSTT.Index(nCaz) & " - " & miSTT(nCaz).ToString & _
                        " " & miSTT.Unidades
                    chkPuntos.Checked = (miSerie.aColorPunto(nCaz) = 0)
                    Return True
                End If
                lblPuntos.Text = ""
            End If ' de miSerie En Edicion
        End If

        Return False

    End Function

    ''' <summary>
    ''' Rectangle selection on the edited series. It fills aCampoR(1..n) with the indices of the
    ''' points inside the rectangle, whose corners are given in screen pixels, and counts how many
    ''' of them are marked good and how many wrong.
    ''' </summary>
    Private Function queHeCazado(pPunto1 As PointF, pPunto2 As PointF) As Boolean
        ' --- ahora se miran cuales han caido dentro del cuadrado

        Dim miSerie As clsRepresentaSerie  'la que estoy editando
        Dim cNum As Integer
        Dim tNum As Date
        Dim x1 As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim y1 As Single
        Dim nCam As Integer

        ' aColorN(0) counts points marked 0 (good) and aColorN(1) counts all other marks.
        Dim aColorN(1) As Integer
        'En aCampoR se guardaran cuales son
        ReDim aCampoR(0)


        ' aCampoR has just been reset to its single unused slot 0, so if no series is being
        ' edited, cmdOK_11 later sees an empty selection.
        miSerie = buscaSerieEditada(miGrafico)

        ' --- si se ha identificado alguna
        If miSerie IsNot Nothing Then
            If miSerie.EnEdicion Then '  si se esta editando el proceso tiene sentido
                Dim miSTT As clsSerieDatosTempo = CType(miSerie.SerieDatos, clsSerieDatosTempo)

                Dim xm1, ym1 As Single

                ' caculo las coordenadams definitivas de la pantallita
                x1 = miGrafico.EjeX.Valor(pPunto1.X)
                y1 = miGrafico.EjeY.Valor(pPunto1.Y)
                x2 = miGrafico.EjeX.Valor(pPunto2.X)
                y2 = miGrafico.EjeY.Valor(pPunto2.Y)

                ' calculo los máximos
                Dim mX1 As Single = fMin(x1, x2)
                Dim maXX2 As Single = fMax(x1, x2)
                Dim mY1 As Single = fMin(y1, y2)
                Dim maxY2 As Single = fMax(y1, y2)

                'por si las moscas
                ReDim aCampoR(miSTT.NumeroDatos)

                nCam = 0
                For cNum = 1 To miSTT.NumeroDatos
                    tNum = miSTT.Index(cNum)
                    xm1 = CDbl(tNum.ToTotalDays)
                    ym1 = CDbl(miSTT(cNum))

                    If InterCerrado(mX1, xm1, maXX2) AndAlso _
                       InterCerrado(mY1, ym1, maxY2) Then
                        If miSerie.aColorPunto(cNum) = 0 Then
                            aColorN(0) = aColorN(0) + 1
                        Else
                            aColorN(1) = aColorN(1) + 1
                        End If
                        nCam = nCam + 1
                        aCampoR(nCam) = cNum
                    End If

                Next cNum
                ' Trims the array to the points found. With none found its length is 1, which
                ' cmdOK_1_Click treats as "nothing selected".
                ReDim Preserve aCampoR(nCam)

            End If ' de miSerie En Edicion
        End If

        ' True only when good points outnumber wrong ones; for example 3 good and 2 wrong give
        ' True, while a tie or an empty selection gives False.
        Return (aColorN(0) > aColorN(1))

    End Function

    ' ******** Barra de Estado
    Public Sub RefresBarEstado()
        ' Redraws every status panel; Load must have filled each slot of apicPanel before this
        ' runs.
        Dim n As Integer

        For n = 0 To apicPanel.Length - 1
            apicPanel(n).dibujaMe()
        Next n

    End Sub

    ''' <summary>
    ''' Changes one panel's text, and its alignment only when a value is passed (uppercased, so "cc"
    ''' becomes "CC"), then redraws every panel.
    ''' </summary>
    Public Sub RefrescaPanel(nPanel As Integer, sValor As String, Optional _alin As String = "")

        apicPanel(nPanel).miTexto = sValor
        If _alin <> "" Then
            apicPanel(nPanel).miAlineacion = _alin.ToUpper
        End If
        RefresBarEstado()

    End Sub

    ''' <summary>
    ''' Moves the view-history cursor by nnn steps, clamped to 1..UBound(aMapEx), and applies the
    ''' stored zoom, log-scale, fixed-scale and zoom-limit settings to both axes. For example, with
    ''' UBound 4 and numExt 1, a step of -1 stays at 1.
    ''' </summary>
    Public Sub Mapex2Vista(nnn As Integer) Implements funDeclara.IConGrafico.Mapex2Vista
        Dim uMapEx As Integer = UBound(aMapEx)
        If uMapEx <= 0 Then Exit Sub

        ' Back (12) is enabled only when the cursor is at 2 or higher; forward (13) only when it
        ' is below the last entry.
        numExt = fMax(1, fMin(numExt + nnn, uMapEx))
        cmdBoton_12.Enabled = InterCerrado(2, numExt, uMapEx)
        cmdBoton_13.Enabled = InterCerrado(1, numExt, uMapEx - 1)

        With aMapEx(numExt)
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

    End Sub

    ''' <summary>
    ''' Saves the current axis state as a new history entry unless bCompruebo is set and all ten
    ''' settings equal the entry at the cursor. The entry is written just after the cursor, and the
    ''' array is resized to end there, which drops any forward entries; at numExt 2 with UBound 4, a
    ''' new view becomes entry 3 and entry 4 is gone.
    ''' </summary>
    Public Sub Vista2Mapex(Optional bCompruebo As Boolean = True) Implements funDeclara.IConGrafico.Vista2Mapex
        Dim bIgual As Boolean = False
        If numExt > 0 And bCompruebo Then
            With aMapEx(numExt)
                If .tZoomMin = miGrafico.EjeX.ZoomMin AndAlso _
                            .tZoomMax = miGrafico.EjeX.ZoomMax AndAlso _
                            .dZoomMin = miGrafico.EjeY.ZoomMin AndAlso _
                            .dZoomMax = miGrafico.EjeY.ZoomMax AndAlso _
                            .bEscaLogV = miGrafico.EjeY.EscalaLogaritmica AndAlso _
                            .bEscaLogH = miGrafico.EjeX.EscalaLogaritmica AndAlso _
                            .bFijaEscV = miGrafico.EjeY.EscalaFija AndAlso _
                            .bFijaEscH = miGrafico.EjeX.EscalaFija AndAlso _
                            .bTopeZoomX = miGrafico.EjeX.TopeZoom AndAlso _
                            .bTopeZoomY = miGrafico.EjeY.TopeZoom Then
                    bIgual = True
                End If
            End With
        End If
        If Not bIgual Then ' añadimos el extent
            numExt = numExt + 1
            ReDim Preserve aMapEx(numExt)

            ' A newly saved view is always the last entry, so back is possible and forward is not.
            cmdBoton_12.Enabled = True
            cmdBoton_13.Enabled = False
            With aMapEx(numExt)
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

#Region "Botones Maximizan/Minimizan Extent"

    Private Sub btnTitulo_1_Click(sender As Object, e As EventArgs) Handles btnTitulo_1.Click

        ' The close button on the legend title unticks the menu item and hides the panel to match
        ' it.
        mnuVerGra.Checked = False
        picLeyendaMapa.Visible = mnuVerGra.Checked

    End Sub

    Private Sub btnTitulo_2_Click(sender As Object, e As EventArgs) Handles btnTitulo_2.Click

    End Sub

    Private Sub btnTitulo_11_Click(sender As Object, e As EventArgs) Handles btnTitulo_11.Click

        ' Same as the legend close button, for the parameters panel and its menu item.
        mnuVerPar.Checked = False
        picParametros.Visible = mnuVerPar.Checked

    End Sub

    Private Sub btnTitulo_12_Click(sender As Object, e As EventArgs) Handles btnTitulo_12.Click

    End Sub

#End Region

    ''' <summary>
    ''' Shared click handler for the layer checkboxes. Tag holds the 1-based series number. colCheks
    ''' is read in reverse (Count - cNum), so with 3 series Tag 1 maps to colCheks(2) and to
    ''' miGrafico.Item(0).
    ''' </summary>
    Private Sub chkCapasClick(sender As Object, e As EventArgs)
        ' los Click de a chkCapas los maneja este args
        Dim cNum As Integer
        Dim iiCheckBox As CheckBox
        Dim miControl As vControlPlus

        ' Events raised before Load has finished (bMeMeto still False) are ignored.
        If Not bMeMeto Then Exit Sub
        iiCheckBox = CType(sender, CheckBox)
        cNum = CInt(iiCheckBox.Tag)

        miControl = CType(colCheks(miGrafico.Count - cNum), vControlPlus) ' asocio
        ' Visibility changes only when the wrapper at that position owns this checkbox.
        If miControl.esMio(iiCheckBox) Then
            miControl.oCheque = iiCheckBox
            miGrafico.Item(cNum - 1).Visible = iiCheckBox.Checked
            refrescar(True, True)
            miGrafico.HayCambios = True
        End If

    End Sub

#Region "Botones del tectbar"

    ''' <summary>
    ''' Toolbar dispatcher. getIndex takes the number from the button's name; most numbers just
    ''' forward to the matching menu handler.
    ''' </summary>
    Public Sub cmdBoton_Click(sender As Object, e As EventArgs) Handles cmdBoton_0.Click, cmdBoton_1.Click, cmdBoton_11.Click, cmdBoton_12.Click, cmdBoton_13.Click, cmdBoton_6.Click,
                                                                        cmdBoton_5.Click, cmdBoton_2.Click, cmdBoton_3.Click, cmdBoton_4.Click, cmdBoton_7.Click, cmdBoton_8.Click

        Dim nn As Integer
        Dim oControlPlus As ToolStripButton = CType(sender, ToolStripButton)
        nn = getIndex(oControlPlus.Name)

        Select Case nn

            Case 0
                mnuArcFin_Click(sender, e)

            Case 1
                mnuArcExp_Click(sender, e)

            Case 2
                refrescar(True, True)

            Case 3
                mnuHerOptimiza_Click(sender, e)

            Case 4
                mnuGraPropis_Click(sender, e)

            Case 5
                mnuAyuAce_Click(sender, e)

            Case 6
                mnuAyuMan_Click(sender, e)

            Case 7
                mnuHerExc_0_Click(sender, e)

            Case 8
                ' Button 8 only opens the parameters panel; it never closes it.
                If mnuVerPar.Checked = False Then mnuVerPar_Click(sender, e)

            Case 11

                ' Turns the zoom limit on for each axis whose scale is not fixed, and redraws only
                ' if at least one axis ends up limited.
                miGrafico.EjeX.TopeZoom = Not miGrafico.EjeX.EscalaFija
                miGrafico.EjeY.TopeZoom = Not miGrafico.EjeY.EscalaFija
                If miGrafico.EjeX.TopeZoom Or miGrafico.EjeY.TopeZoom Then
                    refrescar(True, True)
                End If

            Case 12
                ' When stepping back from the newest entry, the current view is stored first so
                ' that forward can return to it.
                If numExt = UBound(aMapEx) Then Vista2Mapex()
                Mapex2Vista(-1)
                refrescar(True, True)

            Case 13
                Mapex2Vista(1)
                refrescar(True, True)

        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Handles OK buttons 10 and 11. Only 11 applies marks, and only when aCampoR holds at least
    ''' one point beyond its unused slot 0. Both buttons close picPuntos.
    ''' </summary>
    Private Sub cmdOK_1_Click(sender As Object, e As EventArgs) Handles cmdOK_10.Click, cmdOK_11.Click
        ' los Click de cmdOk de cmdOk_11 los maneja Este args
        Dim boton As String

        Dim boton1 As Button
        Dim nInd As Integer
        Dim ccPto As Integer
        Dim n0 As Integer
        Dim bColor As Boolean

        boton1 = CType(sender, Button)
        boton = boton1.Name

        nInd = getIndex(boton)


        If nInd = 11 And aCampoR.Length > 1 Then '1 es ninguno

            Dim miSerie As clsRepresentaSerie
            miSerie = buscaSerieEditada(miGrafico)

            If miSerie IsNot Nothing Then
                If miSerie.EnEdicion Then

                    'por si las moscas le empezamos en uno
                    For n0 = 1 To aCampoR.Length - 1
                        ' Each index comes from the last rectangle selection made by
                        ' queHeCazado(pPunto1, pPunto2).
                        ccPto = aCampoR(n0)
                        bColor = chkPuntos.Checked
                        ' Checked writes 0 and unchecked writes 1 for every selected point,
                        ' whatever color each one had.
                        miSerie.aColorPunto(ccPto) = If(bColor, 0, 1)
                    Next

                    bHayCambios = True
                    refrescar(True, True)
                End If
            End If

        End If

        picPuntos.Visible = False

    End Sub


    ''' <summary>
    ''' Automatic cleaning. depuraSeriePiezo is given either a clone of the stored data (chkDatos
    ''' ticked) or what actualizaSerie returns, together with the nVarMax threshold. Points whose
    ''' result equals ValorNulo are marked 1, all others 0. Nothing changes unless both the input
    ''' and the result have at least one good datum, or when the result is Nothing.
    ''' </summary>
    Private Sub cmdOK_2_Click(sender As Object, e As EventArgs) Handles cmdOK_21.Click
        ' los Click de cmdOk de cmdOk_21 los maneja Este args

        Dim boton As Button
        Dim nInd As Integer
        Dim i As Integer

        Dim cOverPiezo As clsSerieDatosTempo

        boton = CType(sender, Button)
        nInd = getIndex(boton.Name)

        If nInd = 21 Then

            Dim miSerie As clsRepresentaSerie
            miSerie = buscaSerieEditada(miGrafico)

            If miSerie IsNot Nothing Then

                If miSerie.EnEdicion Then

                    Dim miSTT As clsSerieDatosTempo = CType(miSerie.SerieDatos, clsSerieDatosTempo)

                    If miSTT.NumeroDatosBuenos > 0 Then

                        Dim cM As clsSerieDatosTempo
                        If chkDatos.Checked Then
                            cM = CType(miSTT.clonaClase(), clsSerieDatosTempo)
                        Else
                            cM = actualizaSerie(miSerie)
                        End If

                        cOverPiezo = depuraSeriePiezo(cM, nVarMax)
                        If cOverPiezo IsNot Nothing Then

                            If cOverPiezo.NumeroDatosBuenos > 0 Then
                                'por si las moscas le empezamos en uno
                                For i = 1 To cOverPiezo.NumeroDatos
                                    If cOverPiezo(i) = cOverPiezo.ValorNulo Then
                                        miSerie.aColorPunto(i) = 1
                                    Else
                                        miSerie.aColorPunto(i) = 0
                                    End If
                                Next
                                bHayCambios = True

                                refrescar(True, True)
                            End If
                        End If

                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves the notes window rectangle with Visible set to False, so the chart keeps the position
    ''' but will not reopen the notes on the next Load.
    ''' </summary>
    Private Sub fNotas_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles fNotas.FormClosing
        Dim miVen As funGDI.funDeclara.Ventana
        mnuVerNotas.Checked = False
        miVen.R = fNotas.Ventana
        miVen.Visible = False
        miGrafico.SituacionNotas = miVen

    End Sub

    Private Sub frmDepuraSerie_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Dim sNombre As String = ""
        ' Skipped in the designer and until Load has set bMeMeto; the active series is read only
        ' when its index is above 0.
        If Me.DesignMode Then Exit Sub
        If Not bMeMeto Then Exit Sub

        If miGrafico.NumeroSerieActiva > 0 Then sNombre = miGrafico.serieActiva.SerieDatos.Nombre

    End Sub

    Private Sub frmDepuraSerie_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Unless bCerrarForm is set, closing is routed through the File exit menu handler.
        If Not bCerrarForm Then mnuArcSal_Click(mnuArcSal_0, New System.EventArgs)

    End Sub

    ''' <summary>
    ''' Prepares the form in order: it hides the features this window does not use, lists the
    ''' project's series of the chart's type, builds the status panels and floating panels, and sets
    ''' up the two-symbol display. Only then does it turn on bMeMeto and bSiDibujo, centre the
    ''' window and reset the view history.
    ''' </summary>
    Private Sub frmDepuraSerie_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dep1 As clsSerieDatos

        If Me.DesignMode Then Exit Sub ' Necesario para que Designer me muestre contenido

        bSiDibujo = False

        Me.MinimumSize = New Size(260, 190)

        mnuArcConfigPag.Enabled = False
        mnuVerNotas.Visible = False
        mnuDat.Visible = False
        mnuHer.Visible = False
        cmdBoton_3.Visible = False
        optBoton_4.Visible = False
        cmdBoton_7.Visible = False

        ' En una serie de tiempo el usuario podra crear, renombrar, borrar...series nueva del menu Data
        If miGrafico.TipoDeSeries = Tipo_Serie.Temporal Then
            mnuSerNue.Enabled = True
            mnuSerEli.Enabled = True
        Else
            mnuSerNue.Enabled = False
            mnuSerEli.Enabled = False
        End If

        cmdBoton_12.Enabled = False 'foreward
        cmdBoton_13.Enabled = False 'backward

        'llamada a la funcion que traduce la Win95
        Establecer_Idioma()

        If Not EstoyIniciada Then
            Call cargaVariables()
        End If

        'Establecemos si esta disponible la herramienta Excel.
        bHayExcel = ComprobarAplicacion("Excel.Application")
        cmdBoton_7.Enabled = bHayExcel
        mnuHerExc_0.Enabled = bHayExcel

        Me.Text = miGrafico.Nombre

        If miGrafico.TipoDeSeries = Tipo_Serie.Temporal Then
            ' Choose is 1-based, hence TratamientoTemporal + 1: treatment 0 adds no unit, 1 adds
            ' days, 2 months, and 3 or 4 years.
            Me.Text = Me.Text & " - " & APLI_TRASERO_ITEM_TRATAMIENTO & " : " &
                EnumToString(miGrafico.TratamientoTemporal) & " (x " & miGrafico.Intervalo.ToString & " " &
                Choose(miGrafico.TratamientoTemporal + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES,
                APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString & " )"
        End If

        ' cargamos las series del fichero en la variable esaListaSeries
        esaListaSeries.Clear()
        If Not ElProyecto Is Nothing Then
            ' Only series whose type matches the chart's type are added to esaListaSeries.
            For Each dep1 In miProyecto.EnumeraSeries ' Para cada elemento
                If miGrafico.TipoDeSeries = dep1.TipoSerie Then
                    esaListaSeries.Add(dep1)
                End If

            Next
        End If

        'paneles del barra de estado
        picPanel_0.BackColor = SystemColors.Info
        apicPanel(0) = New PanelEx(picPanel_0, "", "CC", True, True)

        picPanel_1.BackColor = SystemColors.Info
        apicPanel(1) = New PanelEx(picPanel_1, "", "CC", True, True)

        picPanel_2.BackColor = Color.FromArgb(255, 221, 236, 254)
        apicPanel(2) = New PanelEx(picPanel_2, "", "CC", True, True)

        picPanel_3.BackColor = Color.FromArgb(255, 221, 236, 254)
        apicPanel(3) = New PanelEx(picPanel_3, "", "CC", True, True)

        picPanel_4.BackColor = Color.DarkBlue
        picPanel_4.ForeColor = Color.LightSteelBlue
        picPanel_4.Font = New Font("Arial", 10, FontStyle.Bold)
        apicPanel(4) = New PanelEx(picPanel_4, "DALRONIA", "CC", True, True)

        'capas del mapa
        mnuVerLey.Checked = True
        picLeyendaMapa.Visible = False
        picLeyendaMapa.BackColor = Color.FromArgb(192, 255, 255, 255)
        picLeyendaMapa.BackgroundImageLayout = ImageLayout.None
        picLeyenda.Height = nAltoLeyendaMapa

        mnuVerPar.Checked = True
        picParametros.Visible = True
        picParametros.Height = nAltoPicParametros

        picResalte.BackColor = Color.Transparent
        picResalte.ForeColor = Color.LightYellow
        picResalte.Visible = False

        objIzq = picFondo_0
        objDer = picMapa
        picPuntos.Visible = False

        ' With no series loaded, the active series number is set to 0, which other code reads as
        ' "none active".
        If miGrafico.Count <= 0 Then
            miGrafico.NumeroSerieActiva = 0
        End If

        ' Default threshold for automatic cleaning, shown in txtDatos_1 and passed to
        ' depuraSeriePiezo.
        nVarMax = 20
        txtDatos_1.Text = nVarMax.ToString

        '   se supone que previamente el grafico estara cargado
        ' The series being edited gets one mark per point, 1 to NumeroDatos (1 = wrong datum), and
        ' two symbols: its own for good data (mark 0) and a red triangle for wrong data (mark 1).
        Dim miSerieRepre As clsRepresentaSerie = buscaSerieEditada(miGrafico)
        If miSerieRepre IsNot Nothing Then
            ' Resizes the marks to one per data point while keeping the marks already set.
            ReDim Preserve miSerieRepre.aColorPunto(miSerieRepre.SerieDatos.NumeroDatos)
            ' The wrong-data symbol is built from symbol 0 with a red outline and fill and a
            ' triangle shape; the colour list pairs the series colour with red in the same order.
            Dim oMalo As funGDI.funDeclara.RepresentaPunto = miSerieRepre.TiposDeRepresentacion(0)
            oMalo.Contorno = Color.Red : oMalo.Relleno = Color.Red : oMalo.Tipo = funGDI.funDeclara.Tipo_Dibujo_Punto.Triangulo
            miSerieRepre.aRepre = {miSerieRepre.TiposDeRepresentacion(0), oMalo}
            miSerieRepre.aColor = {miSerieRepre.miColor, Color.Red}
            miSerieRepre.bMultiSimbol = True
        End If

        ' Set only here, so the resize, activate and layer handlers ignore events raised while the
        ' form was being built.
        bMeMeto = True
        bSiDibujo = True
        picEstado.Height = 40

        imgSplitter.Left = 150
        Me.Size = New System.Drawing.Size(910, 600)

        ' Centres the window on the primary screen; on a screen 1920 pixels wide the left edge is
        ' (1920 - 910) \ 2 = 505.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                    (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                    0, 0, BoundsSpecified.Location)

        cmdBoton_12.Enabled = False

        ' The history cursor starts at 1; back was disabled just above.
        numExt = 1 ' siempre hay uno
        actualizaMenu()

        If miGrafico.SituacionNotas.Visible Then
            muestraNotas()
        End If

        RefresBarEstado() 'Refresca los paneles de la Barra de Estado

    End Sub

    Private Sub frmGraficoPibe_Move(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles Me.Move
        ' Keeps the legend frame placed correctly when the window moves; Paint does the same and
        ' also redraws the chart elements.
        Call llamaRecuadroEleLeye()
    End Sub

    Private Sub frmGraficoPibe_Paint(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Call llamaRecuadroEleLeye()
        Call refresEleGraf(2, True)
    End Sub

    Private Sub frmGraficoPibe_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If Not bMeMeto Then Exit Sub
        ' Layout is skipped while minimized and before Load ends, then rebuilt from the current
        ' splitter position.
        If WindowState = FormWindowState.Minimized Then Exit Sub
        picFondo_0.Height = Me.ClientSize.Height
        SizeControls(imgSplitter.Left)

    End Sub


    Private Sub lblTitulo_1_Click(sender As Object, e As EventArgs) Handles lblTitulo_1.Click

    End Sub

    ''' <summary>
    ''' Starting a legend drag collapses the panel to its title bar and hides its buttons and resize
    ''' grip. bMuevePanta blocks legend repaints, and the press point is kept as the drag offset.
    ''' </summary>
    Private Sub lblTitulo_1_MouseDown(sender As Object, e As MouseEventArgs) Handles lblTitulo_1.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            picLeyendaMapa.Height = picTitulo_1.Height + 2
            btnTitulo_1.Visible = False
            btnTitulo_2.Visible = False
            picResize_1.Visible = False
            bMuevePanta = True
            nRatonX = e.X
            nRatonY = e.Y
        End If

    End Sub

    Private Sub lblTitulo_1_MouseMove(sender As Object, e As MouseEventArgs) Handles lblTitulo_1.MouseMove
        If bMuevePanta Then
            ' The new position is clamped so the panel stays right of and below the map's top-left
            ' corner. The bottom limit uses the full legend height plus the status bar, so the
            ' expanded panel still fits after the drop.
            nFormuX = fMax(picMapa.Left, fMin(picLeyendaMapa.Left - nRatonX + e.X, Me.Width - picLeyendaMapa.Width))
            nFormuY = fMax(picMapa.Top, fMin(picLeyendaMapa.Top - nRatonY + e.Y, Me.Height - (nAltoLeyendaMapa + picEstado.Height)))
            picLeyendaMapa.Location = New Point(nFormuX, nFormuY)
        End If

    End Sub

    Private Sub lblTitulo_1_MouseUp(sender As Object, e As MouseEventArgs) Handles lblTitulo_1.MouseUp
        ' bMuevePanta is cleared before the repaint because pintaLeyendaMapa returns early while
        ' it is set; the repaint then sets the height again from the series count.
        picLeyendaMapa.Height = nAltoLeyendaMapa
        btnTitulo_1.Visible = True
        btnTitulo_2.Visible = False
        picResize_1.Visible = True
        bMuevePanta = False

        pintaLeyendaMapa()

    End Sub

    Private Sub lblTitulo_2_Click(sender As Object, e As EventArgs) Handles lblTitulo_2.Click

    End Sub

    ''' <summary>
    ''' Same drag start as the legend, for the parameters panel, which has no resize grip.
    ''' </summary>
    Private Sub lblTitulo_2_MouseDown(sender As Object, e As MouseEventArgs) Handles lblTitulo_2.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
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
            ' Same clamping as the legend, but with the form's top-left corner (0,0) as the lower
            ' bound.
            nFormuX = fMax(0, fMin(picParametros.Left - nRatonX + e.X, Me.Width - picParametros.Width))
            nFormuY = fMax(0, fMin(picParametros.Top - nRatonY + e.Y, Me.Height - (nAltoPicParametros + picEstado.Height)))
            picParametros.Location = New Point(nFormuX, nFormuY)
        End If
    End Sub

    Private Sub lblTitulo_2_MouseUp(sender As Object, e As MouseEventArgs) Handles lblTitulo_2.MouseUp
        picParametros.Height = nAltoPicParametros
        btnTitulo_11.Visible = True
        btnTitulo_12.Visible = False
        bMuevePanta = False
    End Sub


    ''' <summary>
    ''' Pressing the splitter shows a 2-pixel guide bar over it. Only the guide moves during the
    ''' drag; the layout changes on release.
    ''' </summary>
    Private Sub imgSplitter_MouseDown(sender As Object, e As MouseEventArgs) Handles imgSplitter.MouseDown, imgSp_D.MouseDown, imgSp_I.MouseDown
        With imgSplitter
            picSplitter.SetBounds(.Left + 1, .Top, 2, .Height)
        End With
        picSplitter.Visible = True
        picSplitter.BringToFront()
        moviendo = True
    End Sub

    Private Sub imgSplitter_MouseMove(sender As Object, e As MouseEventArgs) Handles imgSplitter.MouseMove, imgSp_D.MouseMove, imgSp_I.MouseMove
        Dim xPos As Integer

        If moviendo Then

            ' The guide stays at least tMinWidth from each side of the form; with tMinWidth 100
            ' and a width of 910, it moves between 100 and 810.
            xPos = e.X + imgSplitter.Left

            If xPos < tMinWidth Then
                picSplitter.Left = tMinWidth
            ElseIf xPos > Me.Width - tMinWidth Then
                picSplitter.Left = Me.Width - tMinWidth
            Else
                picSplitter.Left = xPos
            End If

        End If

    End Sub

    Private Sub imgSplitter_MouseUp(sender As Object, e As MouseEventArgs) Handles imgSplitter.MouseUp, imgSp_D.MouseUp, imgSp_I.MouseUp

        ' The real layout is rebuilt once, at the guide's final position.
        SizeControls(picSplitter.Left)
        picSplitter.Visible = False
        moviendo = False

    End Sub

End Class
