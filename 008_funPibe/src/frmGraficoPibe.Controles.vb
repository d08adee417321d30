' Manages the graph window's side controls: the series legend with one checkbox per series, the
' map legend image, the zoom history, point picking with the mouse, the status bar panels and the
' up/down buttons that change parameter text boxes. preparaControles builds the legend rows from
' last series to first and stores one vControlPlus per row in colCheks, which llamaRecuadroEleLeye
' indexes to outline the active series. Vista2Mapex pushes the current axis state onto aMapex and
' Mapex2Vista moves the numExt cursor through it, enabling cmdBoton_12 and cmdBoton_13. Both
' queHeCazado overloads convert screen points into data values through EjeX.Valor and EjeY.Valor
' before searching the chosen series. The bMeMeto flag is shared state: it blocks SizeControls
' during a legend rebuild and feeds HayCambios.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports funGene
Imports funGene.funDeclara
Imports funGene.funCadenas
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funTopo
Imports funGene.funExtensiones
Imports funTrasero
Imports funTrasero.funDeclara
Imports funTrasero.funGraficos
Imports funGDI.funGDI
Imports funGDI.funDeclara

Partial Public Class frmGraficoPibe
    Inherits System.Windows.Forms.Form
    Implements funGene.funDeclara.IConNombre, funTrasero.funDeclara.IConGrafico

    ''' <summary>
    ''' Index of the up/down button last pressed; MouseDown sets it and the Click handlers use it to
    ''' pick the text box and the percentage in aIncr.
    ''' </summary>
    Private numControl As Integer
    ''' <summary>
    ''' Set to 1 by the up buttons and -1 by the down buttons on MouseDown.
    ''' </summary>
    Private nFactor As Integer

    '---Para buscar un punto
    Private aCampoR() As Integer
    ''' <summary>
    ''' False while preparaControles resizes and repaints picLeyenda, True afterwards; SizeControls
    ''' returns at once while it is False, and sacaDatosDesdeText ORs it into HayCambios.
    ''' </summary>
    Private bMeMeto As Boolean
    Private pPunto1 As Point, pPunto2 As Point
    '----Para zoom
    Private aMapex() As vMapExtent, numExt As Integer
    ''' <summary>
    ''' While either flag is True, pintaLeyendaMapa does not repaint the map legend.
    ''' </summary>
    Private bRedim As Boolean, bMuevePanta As Boolean
    ''' <summary>
    ''' Left and right panes placed by SizeControls on either side of imgSplitter.
    ''' </summary>
    Private objIzq As Panel, objDer As PictureBox
    ''' <summary>
    ''' Holds one vControlPlus per legend row, top to bottom, so item 0 belongs to the
    ''' highest-numbered series.
    ''' </summary>
    Private colCheks As New ArrayList
    Private bVerLeyenda As Boolean = True
    ''' <summary>
    ''' When True, pressing an up/down button does not start Timer1 (If returns 0, which converts to
    ''' False).
    ''' </summary>
    Private bVaPaLargo As Boolean
    ''' <summary>
    ''' Five status bar panels, indexes 0 to 4, written by RefrescaPanel.
    ''' </summary>
    Private apicPanel(0 To 4) As PanelEx
    ''' <summary>
    ''' Minimum pixel width kept on each side of the splitter in SizeControls.
    ''' </summary>
    Const tMinWidth = 125 '100 menor imposible;

    ''' <summary>
    ''' Outlines the legend row of the active series. colCheks runs from the last series down to the
    ''' first, so the row index is Count minus the active number: with 5 series and series 3 active,
    ''' the index is 2, the row whose Tag is 3.
    ''' </summary>
    Private Sub llamaRecuadroEleLeye()

        ' The designer surface has no graph, so nothing is done at design time.
        If DesignMode Then Exit Sub

        Dim nQueSerie, nQueControl As Integer
        If miGrafico Is Nothing OrElse miGrafico.NumeroSerieActiva <= 0 Then
            nQueSerie = 0
        Else
            nQueSerie = 1
        End If

        ' nQueSerie is 0 or 1 and the comparison gives 0 or -1, so the bitwise And is non-zero
        ' only when a series is active and rows exist.
        If nQueSerie And colCheks.Count > 0 Then
            nQueControl = miGrafico.Count - miGrafico.NumeroSerieActiva

            ' Clamps the index into colCheks so a stale active number cannot index past the rows.
            nQueControl = fMax(0, fMin(nQueControl, colCheks.Count - 1))
            recuadraEleLeye(Me.picLeyenda, colCheks.Item(nQueControl), 1)
        End If
    End Sub
    ''' <summary>
    ''' Reuses the notes window unless it was never made or was closed and disposed; AddOwnedForm
    ''' keeps it tied to this form.
    ''' </summary>
    Private Sub muestraNotas()
        Dim unaSitu As Ventana = Me.miGrafico.SituacionNotas

        If Me.fNotas Is Nothing OrElse Me.fNotas.IsDisposed Then
            Me.fNotas = New braraZo.frmNotas()
        End If

        Me.AddOwnedForm(fNotas)
        ' The Visible flag is set on the local value and assigned back before SituacionNotas.R is
        ' handed to the notes form.
        unaSitu.Visible = True
        Me.miGrafico.SituacionNotas = unaSitu
        Me.fNotas.Titulo = Me.miGrafico.TituloEnNotas
        Me.fNotas.Texto = Me.miGrafico.TextoEnNotas
        Me.fNotas.Ventana = Me.miGrafico.SituacionNotas.R
        Me.fNotas.Show()


        Me.mnuVerNotas.Checked = True
    End Sub
    ''' <summary>
    ''' Moves the active series nnn places in the drawing order. NumeroSerieActiva is 1-based and
    ''' cambiaCapa takes 0-based positions, hence the -1 and +1. Example: 4 series, active 2
    ''' (nActiva 1), nnn = 5 gives min(6, 3) = 3, so the series goes last and becomes active number
    ''' 4. If the clamped position equals the current one, nothing is redrawn.
    ''' </summary>
    Public Sub mueveCapa(ByVal nnn As Integer, Optional ByVal bCapaActiva As Boolean = True)

        Dim nActiva As Integer = miGrafico.NumeroSerieActiva - 1
        Dim nNuevaPos As Integer = fMax(0, fMin(nActiva + nnn, miGrafico.Count - 1))

        If nNuevaPos <> nActiva Then
            miGrafico.cambiaCapa(nActiva, nNuevaPos)
            If bCapaActiva Then
                miGrafico.NumeroSerieActiva = nNuevaPos + 1
            End If
            Me.actualizaMapa()
        End If

    End Sub

    ''' <summary>
    ''' Height times Width of picLeyenda when the legend was last built, so an equal area skips the
    ''' rebuild; areas are compared, so 100×200 and 200×100 count as the same size.
    ''' </summary>
    Private _medidasLeyenda As Integer
    ''' <summary>
    ''' Rebuilds the legend: removes the old checkboxes, sizes picLeyenda at 40 pixels per series,
    ''' draws each name beside a new checkbox, adjusts the scrollbar and writes the active element
    ''' into status panel 0. bEntroDeTodas forces the rebuild even when the size is unchanged.
    ''' </summary>
    Private Sub preparaControles(Optional ByVal bEntroDeTodas As Boolean = False)

        Dim tAlto As Integer, nnn As Integer
        Dim sTexto As String = ""

        '------Control de acceso, para que no entre 2 veces con el mismo tamaño
        '------El problema es que entra cuando el picture es Visible = False y no por el dibujo
        '------sino por los controles del interior, cuando no se ve el picture!!!
        Dim pGrafico As Graphics
        Dim oControl As CheckBox
        Dim tX As Single, tY As Single
        Dim uRec As Rectangle
        Dim uCap As clsRepresentaSerie
        Dim nTotAlt As Integer
        Dim tAltoInc As Integer
        Dim nAltoLey As Integer
        Dim anchoReal As Single
        If _medidasLeyenda = picLeyenda.Height * picLeyenda.Width And Not bEntroDeTodas Then Exit Sub
        _medidasLeyenda = picLeyenda.Height * picLeyenda.Width
        '------Primero borramos
        For tAltoInc = picLeyenda.Controls.Count - 1 To 0 Step -1
            If TypeOf picLeyenda.Controls(tAltoInc) Is CheckBox Then
                oControl = DirectCast(picLeyenda.Controls(tAltoInc), CheckBox)
                picLeyenda.Controls.Remove(oControl)
                ' The handler is detached before Dispose so the discarded checkbox no longer
                ' reaches chkCapasClick.
                RemoveHandler oControl.CheckedChanged, AddressOf chkCapasClick
                oControl.Dispose()
            End If
        Next
        colCheks.Clear()

        ' Each series takes a 40-pixel row, plus 10 pixels of margin, so 3 series give a height of
        ' 130.
        nTotAlt = 40 * miGrafico.Count
        ' Resizing picLeyenda can raise layout events; with bMeMeto False, SizeControls ignores
        ' them until the drawing is done.
        bMeMeto = False
        picLeyenda.Height = nTotAlt + 10
        pGrafico = getGraphicsObject(picLeyenda)
        pGrafico.Clear(picFondo_0.BackColor)
        bMeMeto = True


        nnn = 0
        ' Goes from the last series to the first, so the top row shows the highest-numbered
        ' series, in the same order that pintaLeyendaMapa uses.
        For tAltoInc = miGrafico.Count To 1 Step -1
            oControl = New System.Windows.Forms.CheckBox
            uCap = miGrafico.Item(tAltoInc - 1)
            oControl.Text = ""
            ' Checkbox at x 3 and 4 pixels below the row top; the name is drawn one pixel to its
            ' right.
            oControl.SetBounds(3, nnn + 4, 13, 16)
            If uCap.Visible Then
                oControl.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                oControl.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            oControl.Visible = True
            oControl.TabStop = True
            tX = oControl.Left + oControl.Width + 1
            tY = oControl.Top + 1
            sTexto = Trim(uCap.SerieDatos.Nombre)
            textoEnPicPic(pGrafico, picLeyenda.Font, Color.Black, _
                tX, tY, sTexto, picLeyenda.Width - tX, 2, anchoReal)

            tAlto = 40
            ' Tag and Name carry the 1-based series number of this row.
            oControl.Tag = tAltoInc
            oControl.Name = "chkCapas_" & tAltoInc
            AddHandler oControl.CheckedChanged, AddressOf chkCapasClick
            picLeyenda.Controls.Add(oControl)

            ' The row rectangle spans the full width and the 40-pixel row height; it is stored
            ' with the checkbox for later outlining.
            uRec = New Rectangle(0, nnn, picLeyenda.Width, tAlto)
            Me.colCheks.Add(New vControlPlus(tAltoInc, uRec, uCap.SerieDatos.Nombre, oControl))

            nnn = nnn + tAlto
        Next

        pGrafico.Dispose()
        picLeyenda.Refresh()

        nAltoLey = picLeyenda.Height
        ' Shows the scrollbar only when the legend is taller than its container. Example: 5 series
        ' give a height of 210; in a 150-pixel container, Maximum = 210 - 150 + 40 + 25 = 125,
        ' LargeChange = 21 and SmallChange = 2.
        If nAltoLey > (Me.picFondo_0.Height) Then
            VScroll1.Maximum = nAltoLey - picFondo_0.Height + tAlto + 25
            VScroll1.Visible = True
            VScroll1.LargeChange = fMax(1, nAltoLey \ 10)
            VScroll1.SmallChange = fMax(1, VScroll1.LargeChange \ 10)
        Else
            VScroll1.Visible = False
            VScroll1.Value = 0
        End If

        If miGrafico.Count > 0 Then
            ' Casts the active series data to clsGeoPunto to read its name for the status bar.
            sTexto = "Elemento Activo: " & DirectCast(miGrafico.serieActiva.SerieDatos, clsGeoPunto).Nombre
        Else
            sTexto = ""
        End If

        RefrescaPanel(0, sTexto, "")
    End Sub

    ''' <summary>
    ''' Renders the whole graph into a bitmap the size of the page, with high-quality settings, and
    ''' draws it onto the page. The map legend image is then placed at its on-screen pixel offset.
    ''' Output is always a single page.
    ''' </summary>
    Private Sub Print_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim g As Graphics
        Dim tW, tH As Single
        Dim calidad = CompositingQuality.HighQuality
        Dim suavizado = SmoothingMode.HighQuality
        Dim calidadInterpolacion = InterpolationMode.HighQualityBicubic


        tW = e.PageBounds.Width
        tH = e.PageBounds.Height
        Dim miBmp As New Bitmap(CInt(tW), CInt(tH))
        g = Graphics.FromImage(miBmp)
        g.CompositingQuality = calidad
        g.SmoothingMode = suavizado
        g.InterpolationMode = calidadInterpolacion
        dibuja(g, tW, tH)
        e.Graphics.CompositingQuality = calidad
        e.Graphics.SmoothingMode = suavizado
        e.Graphics.InterpolationMode = calidadInterpolacion
        e.Graphics.DrawImage(miBmp, 0, 0, e.PageBounds.Width, e.PageBounds.Height)
        If Me.picLeyendaMapa.Visible Then
            e.Graphics.DrawImage(Me.picLeyendaMapa.BackgroundImage, picLeyendaMapa.Left, picLeyendaMapa.Top)
        End If
        g.Dispose()
        miBmp.Dispose()
        e.HasMorePages = False

    End Sub
    Public Sub refresEleGraf(Optional ByVal nQue As Integer = 0, Optional ByVal bRedibuja As Boolean = True)
    End Sub


    ''' <summary>
    ''' Parses one parameter text box and stores it in esaInterpreta. nIndex chooses both the target
    ''' property and the field code passed to controlValorCampo. Index 3 becomes 93 with bAFECC, 83
    ''' in Thiem mode and 3 otherwise; index 2 becomes 92 with bAFECC; every other index keeps its
    ''' own number. Example: nIndex 3 in Thiem mode without bAFECC validates as field 83 and is
    ''' stored in nRINF.
    ''' </summary>
    Private Sub sacaDatosDesdeText(ByVal nIndex As Integer, ByVal sTexto As String)
        Dim nCasillaVal As Integer, fTiempo As Single

        If sTexto = "" Then
            fTiempo = 0
        End If

        If nIndex = 3 And esaInterpreta.bAFECC Then
            nCasillaVal = 93
        ElseIf nIndex = 3 And esaInterpreta.MODO = metodo_interpreta.Thiem Then
            nCasillaVal = 83

        Else
            nCasillaVal = nIndex
        End If

        ' This second test leaves the index 3 code alone and resets any other index to itself,
        ' except index 2 with bAFECC.
        If nIndex = 2 And esaInterpreta.bAFECC Then
            nCasillaVal = 92
        ElseIf nIndex <> 3 Then
            nCasillaVal = nIndex
        End If
        fTiempo = controlValorCampo(10, nCasillaVal, sTexto).toNumber
        Select Case nIndex
            Case 0 : esaInterpreta.nTT = fTiempo
            Case 1 : esaInterpreta.nSS = fTiempo
            Case 2 : If esaInterpreta.bAFECC Then esaInterpreta.nDIF = fTiempo Else esaInterpreta.nVCAP = fTiempo
            ' Index 3 writes to the spring drawdown when bAFECC is set, to nRINF in Thiem mode and
            ' to nREF otherwise, in the same precedence as the field code above.
            Case 3 : If esaInterpreta.bAFECC Then esaInterpreta.MiEnsayo.elManantial.Descenso = fTiempo Else If esaInterpreta.MODO = metodo_interpreta.Thiem Then esaInterpreta.nRINF = fTiempo Else esaInterpreta.nREF = fTiempo
            Case 4 : esaInterpreta.nBH = fTiempo
            Case 5 : esaInterpreta.nINSIG = fTiempo
            Case 6 : esaInterpreta.nBETA = fTiempo
            Case 7 : esaInterpreta.nR2 = fTiempo
            Case 8 : esaInterpreta.nT2 = fTiempo
            Case 9 : esaInterpreta.nH0 = fTiempo

            ' Indexes 10 and 11 edit the stratum chosen in cmbDatos_10; nothing is stored when
            ' there are no strata or no item is selected (SelectedIndex -1).
            Case 10, 11
                '----Aquí habría que tomar el valor del estrato elegido y cambiarlo!
                nCasillaVal = cmbDatos_10.SelectedIndex
                If esaInterpreta.MiEnsayo.misEstratos.Count > 0 And nCasillaVal >= 0 Then
                    If nIndex = 10 Then
                        esaInterpreta.MiEnsayo.misEstratos.Item(nCasillaVal).Transmisividad = fTiempo
                    Else
                        esaInterpreta.MiEnsayo.misEstratos.Item(nCasillaVal).CoefAlmacena = fTiempo
                    End If
                End If

            Case 12 : esaInterpreta.nDFLU = fTiempo
            Case 13 : esaInterpreta.nPEND = fTiempo
            Case 14 : esaInterpreta.nNN = fTiempo
            Case 15 : esaInterpreta.nBB = fTiempo
        End Select
        ' HayCambios is only ever raised here, never cleared, and edits made during a legend
        ' rebuild (bMeMeto False) do not set it.
        esaInterpreta.HayCambios = esaInterpreta.HayCambios Or bMeMeto

        ' Listeners are told after every edit, even when the value did not change.
        RaiseEvent CambioEnInterpreta(esaInterpreta)
    End Sub

    ''' <summary>
    ''' Places the panes around a splitter at X, clamped so that each side keeps tMinWidth. Example:
    ''' a form width of 800 turns X = 50 into 125 and X = 750 into 675. Heights run from the bottom
    ''' of the menu and toolbar down to the top of picEstado. With the legend hidden, the right pane
    ''' takes the full width minus 8 pixels.
    ''' </summary>
    Public Sub SizeControls(ByVal X As Integer)
        Dim nH As Integer

        If Not bMeMeto Then Exit Sub
        X = fMax(tMinWidth, fMin(X, Me.Width - tMinWidth))
        nH = MenuStrip1.Height + ToolStrip1.Height
        If bVerLeyenda Then
            objIzq.Visible = True
            imgSplitter.Visible = True
            objIzq.Width = X
            imgSplitter.Left = X
            objDer.Left = X + imgSplitter.Width

            objDer.Width = Me.Width - (objIzq.Width + imgSplitter.Width + 8)
            objIzq.Top = nH
            objDer.Top = nH
            imgSplitter.Top = objIzq.Top

            objIzq.Height = picEstado.Top - nH
            objDer.Height = objIzq.Height
            imgSplitter.Height = objIzq.Height
        Else
            objIzq.Visible = False
            imgSplitter.Visible = False
            objDer.Left = 0
            objDer.Width = Me.Width - 8
            objDer.Top = nH
            objDer.Height = picEstado.Top - nH
        End If
        Me.refrescar(True, True)

    End Sub

    ''' <summary>
    ''' Edits layers through a clipboard held in miSerieCopia: 1 cuts without asking, 2 copies, 3
    ''' deletes after a Yes/No confirmation, and 4 pastes. bHayAlgo mirrors whether the clipboard
    ''' holds a series.
    ''' </summary>
    Public Function edicionCapas(ByVal nIndex As Integer) As Boolean
        Dim nAct As Integer
        Dim eResp As MsgBoxResult
        nAct = miGrafico.NumeroSerieActiva
        Select Case nIndex
            Case 1, 3
                If nAct > 0 Then

                    If nIndex = 1 Then
                        eResp = MsgBoxResult.Yes
                    Else
                        Dim sMsg As String = _
                                APLI_TRASERO_AVISO105_1 & _
                                DirectCast(miGrafico.serieActiva.SerieDatos, clsGeoPunto).Nombre & _
                                APLI_TRASERO_AVISO105_2
                        eResp = MsgBox(sMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, APLI_GENE_ITEM_CONFIRMAR)
                    End If
                    If eResp = MsgBoxResult.Yes Then
                        If nIndex = 1 Then
                            miSerieCopia = miGrafico.serieActiva.clonaClase
                        Else
                            miSerieCopia = Nothing
                        End If
                        If miGrafico.Remove(miGrafico.serieActiva) Then
                            ' Keeps the active number valid after removal: removing series 3 of 3
                            ' leaves active 2, and removing the only series leaves 0.
                            nAct = fMax(0, fMin(nAct, miGrafico.Count))
                            Me.miGrafico.NumeroSerieActiva = nAct
                            Me.actualizaMapa()
                        Else
                            ' If the removal fails, a cut also drops its copy, so the clipboard
                            ' stays empty.
                            miSerieCopia = Nothing
                        End If

                        bHayAlgo = Not miSerieCopia Is Nothing
                    End If
                End If
            Case 2
                If miGrafico.NumeroSerieActiva > 0 Then
                    miSerieCopia = miGrafico.serieActiva.clonaClase
                    bHayAlgo = True
                End If
            Case 4
                If Not miSerieCopia Is Nothing Then
                    ' The pasted series is added hidden, and the clipboard is emptied, so each
                    ' copy can be pasted once.
                    miSerieCopia.Visible = False
                    miGrafico.AddSerie(miSerieCopia)
                    Me.actualizaMapa()
                    miSerieCopia = Nothing
                    bHayAlgo = False
                End If
        End Select

    End Function
    '----Para pintar la leyenda del mapa
    '----Tengo que llamar a esto antes de llamar a dibuja(g)
    '----porque usa el método de la leyenda de las series
    Public Sub pintaLeyendaMapa()
        ' Rebuilds the map legend bitmap: 30 pixels of top margin plus a 40-pixel row per series,
        ' from last to first. Each row has a sample glyph at x 15 matching the series type (zigzag
        ' line, bar, filled or outlined circle) and the name at x 35. Nothing is drawn while a
        ' resize or pan is in progress.
        Dim sTexto As String, pGrafico As Graphics, objBMP As Bitmap
        Dim miBrocha As SolidBrush, miLapiz As Pen
        Dim uSerie As clsRepresentaSerie
        Dim X, tY, ymin As Integer
        Dim anchoReal As Single
        If Me.picLeyendaMapa.Visible And Not bRedim And Not bMuevePanta Then
            ymin = 30
            picLeyendaMapa.Height = ymin + 40 * miGrafico.Count

            objBMP = New Bitmap(picLeyendaMapa.Width, picLeyendaMapa.Height)
            pGrafico = preparaLienzo(objBMP, False)
            pGrafico.Clear(picLeyendaMapa.BackColor)

            For i As Integer = miGrafico.Count To 1 Step -1
                uSerie = miGrafico.Item(i - 1)
                miLapiz = New Pen(uSerie.miColor)
                miBrocha = New SolidBrush(uSerie.miColor)

                X = 15

                Select Case uSerie.TipoRepresentacion
                    Case Tipo_Representacion.Lineas
                        miLapiz.Width = uSerie.Grosor
                        pGrafico.DrawLines(miLapiz, _
                        New PointF() {New PointF(X, ymin + 10), New PointF(X + 5, ymin), _
                        New PointF(X + 10, ymin + 10), New PointF(X + 15, ymin)})
                    Case Tipo_Representacion.Barras
                        pGrafico.FillRectangle(miBrocha, X + 1, ymin, 13, 10)
                        pGrafico.DrawRectangle(miLapiz, X + 1, ymin, 13, 10)
                    Case Tipo_Representacion.Circunferencias
                        pGrafico.FillEllipse(miBrocha, X + 7, ymin + 5, CInt(uSerie.Grosor), CInt(uSerie.Grosor))
                        pGrafico.DrawEllipse(miLapiz, X + 7, ymin + 5, CInt(uSerie.Grosor), CInt(uSerie.Grosor))
                    Case Tipo_Representacion.Puntos
                        pGrafico.DrawEllipse(miLapiz, X + 7, ymin + 5, CInt(uSerie.Grosor), CInt(uSerie.Grosor))
                End Select
                X = X + 20
                sTexto = Trim(uSerie.SerieDatos.Nombre)
                textoEnPicPic(pGrafico, picLeyendaMapa.Font, Color.Black, _
                    X, ymin, sTexto, picLeyendaMapa.Width - X, 2, anchoReal)
                ymin = ymin + 40
                miLapiz.Dispose()
                miBrocha.Dispose()
            Next
            cierraLienzo(picLeyendaMapa, objBMP, True)
        End If

    End Sub

    ''' <summary>
    ''' Opens the properties dialog on the active series; on OK the edited copy is copied back into
    ''' the same series instance, so the graph keeps its reference, and the map is redrawn and
    ''' marked as changed.
    ''' </summary>
    Public Function propiedadesSerie() As Boolean Implements funTrasero.funDeclara.IConGrafico.propiedadesSerie
        Dim ss As clsRepresentaSerie = miGrafico.serieActiva
        Dim fProSeri As New frmProRepreSerie(miGrafico, ss)

        If fProSeri.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ss.copiaClase(
                 fProSeri.MiSerie)
            Me.actualizaMapa()
            miGrafico.HayCambios = True
        End If

        fProSeri.Close()
        fProSeri.Dispose()
    End Function
    '----Devuelve la ss permitida cuya distancia con el punto sea la menor
    Private Function queHeCazado(ByVal pPunto As PointF) As Boolean
        Dim margen As Integer = 5
        margen = 5
        Dim posicion = -1
        Dim uPunto As PointF

        Dim miSerieActiva As clsRepresentaSerie
        If Me.esaInterpreta.MODO = metodo_interpreta.Thiem Then
            miSerieActiva = buscaSeriePorTag(ElGrafico, sSerie1)
        Else
            miSerieActiva = buscaSeriePorTag(ElGrafico, sSerieDescensoReal)
        End If

        If Not miSerieActiva Is Nothing Then
            Dim pActivo As PointF
            With DirectCast(miSerieActiva.SerieDatos, clsSerieDatosXY)
                '------¿Será así,siempre??
                Dim X1, X2, Y1, Y2 As Single, xmax As Single, xmin As Single, ymax As Single, ymin As Single
                Dim p1 As New PointF(pPunto.X - margen, pPunto.Y - margen)
                Dim p2 As New PointF(pPunto.X + margen, pPunto.Y + margen)


                ' Both box corners are converted to data units and then ordered with fMin/fMax,
                ' since screen Y grows downward and the converted corners may come out reversed.
                X1 = miGrafico.EjeX.Valor(p1.X)
                Y1 = miGrafico.EjeY.Valor(p1.Y)
                X2 = miGrafico.EjeX.Valor(p2.X)
                Y2 = miGrafico.EjeY.Valor(p2.Y)
                xmin = fMin(X1, X2)
                xmax = fMax(X1, X2)
                ymin = fMin(Y1, Y2)
                ymax = fMax(Y1, Y2)
                '----La que quiero ver
                pActivo = New PointF(miGrafico.EjeX.Valor(pPunto.X), miGrafico.EjeY.Valor(pPunto.Y))
                Dim nDist As Double, nMin As Double = Single.MaxValue

                '------Tengo que mirar si está entre puntos
                '------es más sencillo hacerlo en pantalla, pero con la tolerancia
                '------no acertaría... ahora,si vuelvo a pasar a pantalla
                '------La línea puede pasarme por alto... hemos requerido elegir solo puntos
                For i As Integer = 1 To .NumeroDatos
                    uPunto = .valor(i)
                    ' Empty points in the series are skipped.
                    If Not uPunto = Nothing Then
                        If InterCerrado(xmin, uPunto.X, xmax) AndAlso _
                            InterCerrado(ymin, uPunto.Y, ymax) Then
                            nDist = distPuntoPunto(pActivo, uPunto)
                            ' An exact hit ends the search; otherwise the point closest to the
                            ' click, measured in data units, wins among those inside the box.
                            If nDist = 0 Then
                                posicion = i
                                Exit For
                            Else
                                If nDist < nMin Then
                                    nMin = nDist
                                    posicion = i
                                End If
                            End If
                        End If
                    End If
                Next
                If posicion > 0 Then
                    uPunto = .valor(posicion)
                    lblPuntos.Text = uPunto.X.ToString & " " & APLI_PIBE_ITEM_MINUTOS & _
                        " - " & uPunto.Y.ToString & " " & APLI_PIBE_UNIS_METROS
                    ' chkPuntos is checked when the point's entry in aColorPunto is 0.
                    chkPuntos.Checked = (miSerieActiva.aColorPunto(posicion) = 0)
                    Return True
                End If
            End With
        End If

        Return False

    End Function
    '----True: Más datos activos que inactivos
    Private Function queHeCazado(ByVal pPunto1 As PointF, ByVal pPunto2 As PointF) As Boolean
        Dim nRes(1) As Integer
        ReDim aCampoR(0)
        Dim miSerieActiva As clsRepresentaSerie
        If Me.esaInterpreta.MODO = metodo_interpreta.Thiem Then
            miSerieActiva = buscaSeriePorTag(ElGrafico, sSerie1)
        Else
            miSerieActiva = buscaSeriePorTag(ElGrafico, sSerieDescensoReal)
        End If

        If Not miSerieActiva Is Nothing Then
            Dim nIndice As Integer, X1 As Single, X2 As Single, Y1 As Single, Y2 As Single
            With DirectCast(miSerieActiva.SerieDatos, clsSerieDatosXY)
                '------¿Será así,siempre??
                Dim aVal(,) As Single
                Dim xmin As Single, xmax As Single, ymin As Single, ymax As Single

                aVal = .obtenerDatosVector

                X1 = miGrafico.EjeX.Valor(pPunto1.X)
                Y1 = miGrafico.EjeY.Valor(pPunto1.Y)
                X2 = miGrafico.EjeX.Valor(pPunto2.X)
                Y2 = miGrafico.EjeY.Valor(pPunto2.Y)
                xmin = fMin(X1, X2)
                xmax = fMax(X1, X2)
                ymin = fMin(Y1, Y2)
                ymax = fMax(Y1, Y2)

                ReDim aCampoR(.NumeroDatos)
                nIndice = 0
                For i As Integer = 1 To .NumeroDatos
                    If InterCerrado(xmin, aVal(0, i), xmax) AndAlso _
                        InterCerrado(ymin, aVal(1, i), ymax) Then
                        If miSerieActiva.aColorPunto(i) = 0 Then
                            nRes(0) += 1
                        Else
                            nRes(1) += 1
                        End If
                        nIndice += 1
                        aCampoR(nIndice) = i
                    End If
                Next
                ' Trims aCampoR to the number found, so UBound(aCampoR) equals the count of
                ' selected points.
                ReDim Preserve aCampoR(nIndice)

            End With

        End If

        Return (nRes(0) > nRes(1))

    End Function
    Public Sub RefresBarEstado()
        Dim I As Integer
        ' Each panel is redrawn on its own, and an exception from one panel is swallowed so the
        ' rest still repaint.
        For I = 0 To apicPanel.Length - 1
            Try
                apicPanel(I).dibujaMe()
            Catch ex As Exception

            End Try
        Next
    End Sub
    Public Sub RefrescaPanel(ByVal nPanel As Integer, ByVal sValor As String, Optional ByVal _alin As String = "")
        apicPanel(nPanel).miTexto = sValor
        ' An empty alignment keeps the panel's current alignment; any other value is stored in
        ' upper case.
        If Not _alin = "" Then apicPanel(nPanel).miAlineacion = _alin.ToUpper
        Me.RefresBarEstado()
    End Sub

    ''' <summary>
    ''' Moves through the zoom history by nnn, clamped to slots 1..nMax, and applies that slot to
    ''' both axes. cmdBoton_12 is enabled when an earlier view exists and cmdBoton_13 when a later
    ''' one does. Example: nMax 4 and numExt 4 with nnn -1 give numExt 3 and enable both buttons.
    ''' </summary>
    Public Sub Mapex2Vista(ByVal nnn As Integer) Implements funTrasero.funDeclara.IConGrafico.Mapex2Vista
        Dim nMax As Integer = UBound(aMapex)
        If nMax > 0 Then
            numExt = fMax(1, fMin(numExt + nnn, nMax))

            Me.cmdBoton_12.Enabled = InterCerrado(2, numExt, nMax)
            Me.cmdBoton_13.Enabled = InterCerrado(1, numExt, nMax - 1)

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
    ''' Saves the current axis state as a new history entry unless it matches the current slot;
    ''' bCompruebo False forces a save. The entry is written at numExt + 1 and the array is cut to
    ''' that size, so stepping back and then zooming drops the later views: with 5 saved and the
    ''' cursor at 2, the array becomes 3 long.
    ''' </summary>
    Public Sub Vista2Mapex(Optional ByVal bCompruebo As Boolean = True) Implements funTrasero.funDeclara.IConGrafico.Vista2Mapex
        Dim BancarLaMapex As Boolean = False
        If numExt > 0 And bCompruebo Then
            With aMapex(numExt)
                BancarLaMapex = .tZoomMin = miGrafico.EjeX.ZoomMin _
                    AndAlso .tZoomMax = miGrafico.EjeX.ZoomMax _
                    AndAlso .dZoomMin = miGrafico.EjeY.ZoomMin _
                    AndAlso .dZoomMax = miGrafico.EjeY.ZoomMax _
                    AndAlso .bEscaLogV = miGrafico.EjeY.EscalaLogaritmica _
                    AndAlso .bEscaLogH = miGrafico.EjeX.EscalaLogaritmica _
                    AndAlso .bFijaEscV = miGrafico.EjeY.EscalaFija _
                    AndAlso .bFijaEscH = miGrafico.EjeX.EscalaFija _
                    AndAlso .bTopeZoomX = miGrafico.EjeX.TopeZoom _
                    AndAlso .bTopeZoomY = miGrafico.EjeY.TopeZoom
            End With
        End If

        If Not BancarLaMapex Then
            numExt = numExt + 1
            ReDim Preserve aMapex(numExt)

            ' The new entry is the newest, so there is nothing to go forward to.
            Me.cmdBoton_12.Enabled = numExt > 1
            Me.cmdBoton_13.Enabled = False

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

    ''' <summary>
    ''' Raises the box chosen on MouseDown (which fires before Click) by aIncr percent. Example: 10
    ''' with aIncr 5 becomes 10.5. Empty, non-numeric or zero text is treated as 1, so a zero value
    ''' can still go up.
    ''' </summary>
    Private Sub btnArriba_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnArriba_0.Click, btnArriba_1.Click, btnArriba_10.Click, _
            btnArriba_11.Click, btnArriba_12.Click, btnArriba_13.Click, btnArriba_14.Click, btnArriba_15.Click, btnArriba_2.Click, btnArriba_3.Click, btnArriba_4.Click, btnArriba_5.Click, btnArriba_6.Click, btnArriba_7.Click, btnArriba_8.Click, btnArriba_9.Click
        Dim oControlTextBox As System.Windows.Forms.TextBox
        Dim nValor As Single
        oControlTextBox = oControlTexto(numControl)
        nValor = If(IsNumeric(oControlTextBox.Text), CSng(oControlTextBox.Text), 0)
        If nValor = 0 Then
            nValor = 1
        End If
        oControlTextBox.Text = fFormatoLimitado(CSng(nValor * (1 + 1 * aIncr(numControl) / 100)), 5, True)
        oControlTextBox = Nothing
    End Sub

    ''' <summary>
    ''' The button index is taken from the control name through getIndex, and Timer1 starts unless
    ''' bVaPaLargo is set.
    ''' </summary>
    Private Sub btnArriba_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnArriba_0.MouseDown, btnArriba_1.MouseDown, btnArriba_10.MouseDown, btnArriba_11.MouseDown, btnArriba_12.MouseDown, btnArriba_13.MouseDown, btnArriba_14.MouseDown, btnArriba_15.MouseDown, btnArriba_2.MouseDown, btnArriba_3.MouseDown, btnArriba_4.MouseDown, btnArriba_5.MouseDown, btnArriba_6.MouseDown, btnArriba_7.MouseDown, btnArriba_8.MouseDown, btnArriba_9.MouseDown
        Dim index As Integer
        With CType(sender, Button)
            index = getIndex(.Name)
        End With
        numControl = index
        nFactor = 1
        Timer1.Enabled = If(bVaPaLargo, 0, 1)
    End Sub

    Private Sub btnArriba_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnArriba_0.MouseUp, btnArriba_1.MouseUp, btnArriba_10.MouseUp, btnArriba_11.MouseUp, btnArriba_12.MouseUp, btnArriba_13.MouseUp, btnArriba_14.MouseUp, btnArriba_15.MouseUp, btnArriba_2.MouseUp, btnArriba_3.MouseUp, btnArriba_4.MouseUp, btnArriba_5.MouseUp, btnArriba_6.MouseUp, btnArriba_7.MouseUp, btnArriba_8.MouseUp, btnArriba_9.MouseUp
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Lowers the box by aIncr percent: 10 with aIncr 5 becomes 9.5. Non-numeric text counts as 0,
    ''' and 0 stays 0.
    ''' </summary>
    Private Sub btnAbajo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAbajo_0.Click, btnAbajo_1.Click, btnAbajo_10.Click, _
            btnAbajo_11.Click, btnAbajo_12.Click, btnAbajo_13.Click, btnAbajo_14.Click, btnAbajo_15.Click, btnAbajo_2.Click, btnAbajo_3.Click, btnAbajo_4.Click, btnAbajo_5.Click, btnAbajo_6.Click, btnAbajo_7.Click, btnAbajo_8.Click, btnAbajo_9.Click
        Dim oControlTextBox As System.Windows.Forms.TextBox
        Dim eValor As Single
        oControlTextBox = oControlTexto(numControl)
        eValor = If(IsNumeric(oControlTextBox.Text), CSng(oControlTextBox.Text), 0)
        oControlTextBox.Text = fFormatoLimitado(CSng(eValor * (1 - 1 * aIncr(numControl) / 100)), 5, True)
        oControlTextBox = Nothing
    End Sub

    Private Sub btnAbajo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnAbajo_0.MouseDown, btnAbajo_1.MouseDown, btnAbajo_10.MouseDown, btnAbajo_11.MouseDown, btnAbajo_12.MouseDown, btnAbajo_13.MouseDown, btnAbajo_14.MouseDown, btnAbajo_15.MouseDown, btnAbajo_2.MouseDown, btnAbajo_3.MouseDown, btnAbajo_4.MouseDown, btnAbajo_5.MouseDown, btnAbajo_6.MouseDown, btnAbajo_7.MouseDown, btnAbajo_8.MouseDown, btnAbajo_9.MouseDown
        Dim index As Integer
        With CType(sender, Button)
            index = getIndex(.Name)
        End With
        numControl = index
        nFactor = -1
        Timer1.Enabled = If(bVaPaLargo, 0, 1)
    End Sub

    Private Sub btnAbajo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnAbajo_0.MouseUp, btnAbajo_1.MouseUp, btnAbajo_10.MouseUp, btnAbajo_11.MouseUp, btnAbajo_12.MouseUp, btnAbajo_13.MouseUp, btnAbajo_14.MouseUp, btnAbajo_15.MouseUp, btnAbajo_2.MouseUp, btnAbajo_3.MouseUp, btnAbajo_4.MouseUp, btnAbajo_5.MouseUp, btnAbajo_6.MouseUp, btnAbajo_7.MouseUp, btnAbajo_8.MouseUp, btnAbajo_9.MouseUp
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Hides the map legend and unchecks its menu item so the two stay in step.
    ''' </summary>
    Private Sub btnTitulo_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTitulo_1.Click
        Me.mnuVerGra.Checked = False
        Me.picLeyendaMapa.Visible = Me.mnuVerGra.Checked

    End Sub

End Class
