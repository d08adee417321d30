' Handles the menus, toolbar, legend, plot area, status bar and top text boxes of the pumping-test
' chart form. Data menu items and the export item pull series from esaInterpreta, using the chart
' only to check that a series exists. They turn the series into a notes panel or a spreadsheet
' table. The toolbar sets nOpcion, which decides what a drag over picMapa does: MouseDown records
' pPunto1, MouseMove tracks pPunto2 and draws feedback, and MouseUp runs the action. Legend drags
' reorder layers through bMuevePanta, the corner grip resizes the map legend through bRedim, and
' bMeMeto gates the resize handlers that rebuild controls.
Imports VB = Microsoft.VisualBasic
Imports funGene.funMisce
Imports funGene.funEventos

Imports funGene
Imports funGDI
Imports funTrasero
Imports funTrasero.funGraficos
Imports funTrasero.funSeries
Imports funHidro
Imports funHidro.funHidrogeologia
Imports braraZo
Imports braraZo.funVarios
Imports braraZo.funForms
Imports funGene.funDeclara
Imports funGDI.funGDI
Imports funGene.funMates
Imports funGene.funExtensiones
Imports funGene.funTablas

Imports System.Math

Partial Public Class frmGraficoPibe
    Inherits System.Windows.Forms.Form
    Implements IConNombre, IConGrafico

    ''Hmm el ratón
    Dim bTracking As Boolean
    ''' <summary>
    ''' Cleared on every left press and left release over picMapa; nothing in these handlers reads
    ''' it.
    ''' </summary>
    Dim bDobleClick As Boolean

    ''' <summary>
    ''' Recreated on each left press over picMapa and used only by a mode 4 drag to redraw the
    ''' shifted image.
    ''' </summary>
    Dim oGrafico As funGDI.clsGrafico

    ''CONTROL DE RATON
    Dim nOpcion As Integer


    ''redimensionar
    ''puedo mover pantalla
    Dim nRatonX As Integer
    ''' <summary>
    ''' Shared by two drags: the legend drag stores the press offset from the top of the grabbed
    ''' item, and the resize grip stores the press position.
    ''' </summary>
    Dim nRatonY As Integer
    ''' <summary>
    ''' Clamped left of the picPuntos panel, set in picMapa_MouseUp so the panel stays inside the
    ''' form.
    ''' </summary>
    Dim nFormuX As Integer '' resulta que en el double click me borra la informacion
    Dim nFormuY As Integer '' resulta que en el double click me borra la informacion
    ''' <summary>
    ''' Y of the legend press; the highlight stays hidden until the pointer moves more than 1 pixel
    ''' from it.
    ''' </summary>
    Dim eY As Integer

    ''' <summary>
    ''' One of the three conditions that enable the export item in the tools menu.
    ''' </summary>
    Private bHayExcel As Boolean

    ''' <summary>
    ''' Shows a series' data as notes; the item index picks which series. The data comes from
    ''' esaInterpreta, and the chart series found by tag only has to exist. sTexto starts as a
    ''' header naming both columns and units, and rolleteSerie builds the final text from it.
    ''' </summary>
    Private Sub mnuDat_Click(sender As System.Object, e As System.EventArgs) Handles mnuDat_1.Click, mnuDat_2.Click, mnuDat_3.Click
        Dim mnuI As ToolStripMenuItem
        mnuI = sender
        Dim j As Integer
        Dim sTagS As String
        Dim miSerie As clsRepresentaSerie
        Dim miSerieOK As clsSerieDatosXY

        ' An item without a name cannot yield an index, so the handler stops.
        If mnuI.Name = "" Then Exit Sub
        j = getIndex(mnuI.Name)
        miSerie = Nothing
        miSerieOK = Nothing
        Dim sTexto As String
        Dim miVentana As Ventana

        ' In this mode, item 1 is the simulated flow curve, 2 the theoretical flow and 3 the
        ' measured series shown as stored volume.
        If esaInterpreta.bAFECC Then
            If j = 1 Then
                miSerie = buscaSeriePorTag(Me.ElGrafico, sSerie2)
                miSerieOK = esaInterpreta.SerieCurvaSimulada
                Me.miGrafico.TituloEnNotas = APLI_PIBE_ROTU_CAUDALCON

                sTexto = APLI_TRASERO_ITEM_TIEMPO.ToUpperFirst & " (" & APLI_TRASERO_UNIS_DIAS & ") " & APLI_GENE_ITEM_CONJUN_Y & " " & _
                         APLI_HIDRO_ITEM_CAUDAL.ToUpperFirst & " (m3/" & APLI_TRASERO_UNIS_DIA & ")"

            ElseIf j = 2 Then
                miSerie = buscaSeriePorTag(Me.ElGrafico, sSerie1)
                miSerieOK = esaInterpreta.SerieTeorica
                Me.miGrafico.TituloEnNotas = APLI_PIBE_ROTU_CAUDALSIN

                sTexto = APLI_TRASERO_ITEM_TIEMPO.ToUpperFirst & " (" & APLI_TRASERO_UNIS_DIAS & ") " & APLI_GENE_ITEM_CONJUN_Y & " " & _
                        APLI_HIDRO_ITEM_CAUDAL.ToUpperFirst & " (m3/" & APLI_TRASERO_UNIS_DIA & ")"
            Else '3
                miSerie = buscaSeriePorTag(Me.ElGrafico, sSerie3)
                miSerieOK = esaInterpreta.SerieMedida
                Me.miGrafico.TituloEnNotas = APLI_PIBE_ROTU_VOLALMA

                sTexto = APLI_TRASERO_ITEM_TIEMPO.ToUpperFirst & " (" & APLI_TRASERO_UNIS_DIAS & ") " & APLI_GENE_ITEM_CONJUN_Y & " " & _
                         APLI_HIDRO_ITEM_VOLUMEN.ToUpperFirst & " (m3)"
            End If
        Else
            ' Thiem mode ignores the item index and always shows the simulated curve. The first
            ' column is distance when bQct is set and flow otherwise.
            If esaInterpreta.MODO = metodo_interpreta.Thiem Then
                miSerie = buscaSeriePorTag(Me.ElGrafico, sSerieCurvaSimulada)
                miSerieOK = esaInterpreta.SerieCurvaSimulada
                Me.miGrafico.TituloEnNotas = APLI_PIBE_AVISO224
                If esaInterpreta.bQct Then
                    sTexto = APLI_PIBE_ITEM_DISTANCIA.ToUpperFirst & " (m)"

                Else
                    sTexto = APLI_HIDRO_ITEM_CAUDAL.ToUpperFirst & " " & _
                         "(m3/" & APLI_TRASERO_UNIS_DIA & ")"
                End If

                sTexto = sTexto & " " & APLI_GENE_ITEM_CONJUN_Y & " " & APLI_PIBE_ITEM_DEPRESION.ToUpperFirst & " (m)"
            Else

                ' Items 1, 2 and 3 select the simulated, theoretical and measured drawdown series;
                ' any other index falls to the measured one.
                If j = 1 Then
                    miSerie = buscaSeriePorTag(Me.ElGrafico, sSerieCurvaSimulada)
                    miSerieOK = esaInterpreta.SerieCurvaSimulada
                    Me.miGrafico.TituloEnNotas = APLI_PIBE_AVISO161
                ElseIf j = 2 Then
                    miSerie = buscaSeriePorTag(Me.ElGrafico, sSerieDescensoTeorico)
                    miSerieOK = esaInterpreta.SerieTeorica
                    Me.miGrafico.TituloEnNotas = APLI_PIBE_AVISO160
                Else
                    miSerie = buscaSeriePorTag(Me.ElGrafico, sSerieDescensoReal)
                    miSerieOK = esaInterpreta.SerieMedida
                    Me.miGrafico.TituloEnNotas = APLI_PIBE_AVISO159
                End If

                ' Cycle tests measure time in days, all other tests in minutes.
                sTexto = APLI_TRASERO_ITEM_TIEMPO.ToUpperFirst & " (" & _
                            If(esaInterpreta.MiEnsayo.bCICLO, APLI_TRASERO_UNIS_DIAS, APLI_PIBE_ITEM_MINUTOS) & _
                            ") " & APLI_GENE_ITEM_CONJUN_Y & " " & APLI_PIBE_ITEM_DEPRESION.ToUpperFirst & _
                            " (" & APLI_PIBE_UNIS_METROS & ")"
            End If

        End If

        ' Notes appear only when the chart has the tagged series and the interpreter series holds
        ' at least one datum; an empty text from rolleteSerie also shows nothing.
        If Not miSerie Is Nothing AndAlso miSerieOK.NumeroDatos > 0 Then
            ' Each call places the notes in a fresh visible window at 5,50, 325 wide and 400 high.
            miVentana = New Ventana(New Rectangle(5, 50, 325, 400))
            miVentana.Visible = True
            miGrafico.SituacionNotas = miVentana
            sTexto = rolleteSerie(miSerieOK, sTexto)
            If sTexto <> "" Then
                miGrafico.TextoEnNotas = sTexto
                muestraNotas()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The second-axis item needs at least one series to act on.
    ''' </summary>
    Private Sub mnuGra_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuGra.DropDownOpening
        '' no hay series ni para hacer magias
        mnuGraEje2.Enabled = miGrafico.Count > 0
    End Sub


#Region "Menú Gráfico"

    ''' <summary>
    ''' On OK, the graph from the properties dialog replaces miGrafico and the form is rebuilt; the
    ''' dialog is closed and disposed whether or not it was accepted.
    ''' </summary>
    Private Sub mnuGraPropis_Click(sender As System.Object, e As System.EventArgs) Handles mnuGraPropis.Click

        Dim miFKK As New frmProGrafico(miGrafico)

        If miFKK.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            miGrafico = miFKK.MiGrafico
            Me.cambiaGrafico()
        End If
        miFKK.Close()
        miFKK.Dispose()
    End Sub
    ''' <summary>
    ''' One handler serves both axis items; the sender tells which axis to edit.
    ''' </summary>
    Private Sub mnuGraPropisEjes_Click(sender As System.Object, e As System.EventArgs) Handles mnuGraPropisX.Click, mnuGraPropisY.Click
        If sender Is mnuGraPropisX Then
            propiedadesEje(Me, miGrafico.EjeX)
        Else
            propiedadesEje(Me, miGrafico.EjeY)
        End If
    End Sub
    Private Sub mnuGraEje2_Click(sender As System.Object, e As System.EventArgs) Handles mnuGraEje2.Click
        propiedadesEje(Me, miGrafico.SegundoEjeVertical)
    End Sub


    Private Sub mnuGraEje2_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuGraEje2.DropDownOpening

    End Sub

    ''' <summary>
    ''' No Handles clause, so items must be attached at run time. Tag holds a number one above the
    ''' position passed to Enumera. Checking moves that series to the second vertical axis,
    ''' unchecking returns it to the first, and the ranges are recomputed before redrawing.
    ''' </summary>
    Private Sub mnuGraEje2Todas_Click(sender As System.Object, e As System.EventArgs)
        Dim mnuI As ToolStripMenuItem
        mnuI = sender
        If mnuI.Name = "" Then Exit Sub
        mnuI.Checked = Not mnuI.Checked
        Dim miSerie As clsRepresentaSerie

        miSerie = miGrafico.Enumera(CInt(mnuI.Tag) - 1)
        If mnuI.Checked Then
            miSerie.EjeVertical = TipoEje.Eje2
        Else
            miSerie.EjeVertical = TipoEje.Eje1
        End If
        miGrafico.reValMaxMinTotal(True)
        Me.refrescar(True, True)
    End Sub

#End Region

#Region "MENU HERRAMIENTAS"

    Private Sub mnuHer_Click(sender As System.Object, e As System.EventArgs) Handles mnuHer.Click

    End Sub
    ''' <summary>
    ''' Optimisation needs a fitted curve and is not offered for cycle tests. Export needs
    ''' bHayExcel, at least one series and bVaPaLargo unset.
    ''' </summary>
    Private Sub mnuHer_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuHer.DropDownOpening
        Me.mnuHerOptimiza.Enabled = Me.esaInterpreta.hayCurva And Not esaInterpreta.MiEnsayo.bCICLO
        Me.mnuHerExc_0.Enabled = bHayExcel And Me.miGrafico.Count > 0 And Not bVaPaLargo
    End Sub
    Private Sub mnuHerOptimiza_Click(sender As System.Object, e As System.EventArgs) Handles mnuHerOptimiza.Click
        RaiseEvent EjecutarOptimizacion()
    End Sub

    ''' <summary>
    ''' Builds the list of series to export, then writes them as one table. Interpreter series need
    ''' more than 5 good data, while series read from the chart need only one datum.
    ''' </summary>
    Private Sub mnuHerExc_0_Click(sender As System.Object, e As System.EventArgs) Handles mnuHerExc_0.Click
        Dim oTabla As DataTable
        Dim miSerieListo As List(Of clsSerieDatosXY)
        Dim miSerieOK As clsSerieDatosXY
        Dim miSerie As clsRepresentaSerie
        miSerie = Nothing
        miSerieOK = Nothing

        If Not miGrafico Is Nothing AndAlso miGrafico.Enumera.Count > 0 Then

            miSerieListo = New List(Of clsSerieDatosXY)
            If esaInterpreta.bAFECC Then
                miSerieOK = esaInterpreta.SerieTeorica
                ' Example: a theoretical series with exactly 5 good points is left out of the
                ' export.
                If miSerieOK.NumeroDatosBuenos > 5 Then miSerieListo.Add(miSerieOK)

                miSerieOK = esaInterpreta.SerieCurvaSimulada
                If miSerieOK.NumeroDatosBuenos > 5 Then miSerieListo.Add(miSerieOK)

                miSerieOK = esaInterpreta.SerieMedida
                If miSerieOK.NumeroDatosBuenos > 5 Then miSerieListo.Add(miSerieOK)

                ' The flow series exists only on the chart, so it is looked up by tag and skipped
                ' when absent.
                miSerie = buscaSeriePorTag(Me.ElGrafico, sSerieCaudal)
                If Not miSerie Is Nothing Then
                    miSerieOK = miSerie.SerieDatos
                    If miSerieOK.NumeroDatos > 0 Then miSerieListo.Add(miSerieOK)
                End If

            Else
                If esaInterpreta.MODO = metodo_interpreta.Thiem Then
                    miSerie = buscaSeriePorTag(Me.ElGrafico, sSerie1)
                    If Not miSerie Is Nothing Then
                        miSerieOK = miSerie.SerieDatos
                        If miSerieOK.NumeroDatos > 0 Then miSerieListo.Add(miSerieOK)
                    End If
                    miSerieOK = esaInterpreta.SerieCurvaSimulada
                    If miSerieOK.NumeroDatosBuenos > 5 Then miSerieListo.Add(miSerieOK)
                Else

                    miSerieOK = esaInterpreta.SerieCurvaSimulada
                    If miSerieOK.NumeroDatos > 0 Then miSerieListo.Add(miSerieOK)
                    ' With bVaPaLargo set, only the simulated curve and the flow series are
                    ' exported.
                    If Not bVaPaLargo Then
                        miSerieOK = esaInterpreta.SerieMedida
                        If miSerieOK.NumeroDatos > 0 Then miSerieListo.Add(miSerieOK)
                        miSerieOK = esaInterpreta.SerieTeorica
                        If miSerieOK.NumeroDatos > 0 Then miSerieListo.Add(miSerieOK)
                    End If

                    miSerie = buscaSeriePorTag(Me.ElGrafico, sSerieCaudal)
                    If Not miSerie Is Nothing Then
                        miSerieOK = miSerie.SerieDatos
                        If miSerieOK.NumeroDatos > 0 Then miSerieListo.Add(miSerieOK)
                    End If
                End If

            End If


            ' No table is built when every series was rejected.
            If miSerieListo.Count > 0 Then
                oTabla = creaTablaConSeriesXYOrdenadas(miSerieListo, 3)
                If Not oTabla Is Nothing Then
                    ' The table goes to a worksheet named SeriesPibe.
                    tabla2Excel(New clsTabla(oTabla, 1), "SeriesPibe", False, False)
                End If
            End If
        End If
    End Sub

#End Region


#Region "Menú Ayuda"

    ''' <summary>
    ''' Help display is left to whoever handles MuestraAyuda; 1 and 2 tell the two items apart.
    ''' </summary>
    Private Sub mnuAyuMan_Click(sender As System.Object, e As System.EventArgs) Handles mnuAyuMan.Click
        RaiseEvent MuestraAyuda(1)
    End Sub
    Private Sub mnuAyuAce_Click(sender As System.Object, e As System.EventArgs) Handles mnuAyuAce.Click
        RaiseEvent MuestraAyuda(2)
    End Sub

#End Region

    ''' <summary>
    ''' Makes the five buttons act as a radio group. The chosen index becomes nOpcion, sets the map
    ''' cursor and hides any open point panel from an earlier query.
    ''' </summary>
    Public Sub optBoton_Click(sender As System.Object, e As System.EventArgs) Handles optBoton_0.Click, optBoton_1.Click, optBoton_2.Click, optBoton_4.Click, optBoton_3.Click
        Dim mnuI As ToolStripButton
        mnuI = CType(sender, ToolStripButton)
        If mnuI.Name = "" Then Exit Sub
        Dim j As Integer
        j = getIndex(mnuI.Name)
        optBoton_0.Checked = False
        optBoton_1.Checked = False
        optBoton_2.Checked = False
        optBoton_3.Checked = False
        optBoton_4.Checked = False
        mnuI.Checked = True
        nOpcion = j
        picMapa.Cursor = queCursor(nOpcion)
        picPuntos.Visible = False
    End Sub

#Region "APARTADO DE LAS RUEDECILLAS"
    ''' <summary>
    ''' Keeps the legend beside the scroll bar with a 2-pixel gap. When the width already fits, it
    ''' still grows by one pixel so the legend's size changes and its Resize handler runs.
    ''' </summary>
    Private Sub picFondo_0_Resize(sender As System.Object, e As System.EventArgs) Handles picFondo_0.Resize
        Dim nIzda As Integer
        nIzda = picFondo_0.Width - VScroll1.Width - 2
        If picLeyenda.Width = nIzda Then
            picLeyenda.Width += 1
        Else
            picLeyenda.Width = picFondo_0.Width - VScroll1.Width - 2
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a legend item makes that layer active and opens its series properties.
    ''' </summary>
    Private Sub picLeyenda_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim j As Integer
            j = devuelveNumControl(e.Y)
            If j > 0 Then
                activaCapa(j)
                mnuSerPropis_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a legend drag on the item under the pointer, which also becomes the active layer.
    ''' picResalte is sized one pixel around that item and painted with a border and the item text,
    ''' but only shown once the pointer moves.
    ''' </summary>
    Private Sub picLeyenda_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseDown
        Dim j As Integer
        Dim miPen As New Pen(picResalte.ForeColor, 3)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If bMuevePanta Then Stop
            j = devuelveNumControl(e.Y)
            If j > 0 Then
                activaCapa(j)
                bMuevePanta = True
                ' colCheks is indexed from the end. Example: with 4 series, the series with IDE 4
                ' uses entry 0 and IDE 1 uses entry 3.
                Dim vControl As vControlPlus = CType(colCheks(miGrafico.Count - miGrafico.serieActiva.IDE), vControlPlus)
                With vControl
                    picResalte.SetBounds(.nIzda - 1, .nArri - 1, .nAncho + 1, .nAlto + 1)
                End With
                eY = e.Y
                ' Keeps the grab offset so the highlight does not jump to the pointer's Y.
                nRatonY = e.Y - vControl.nArri
                Dim miGra As Graphics
                miGra = getGraphicsObject(picResalte)

                miGra.Clear(picResalte.BackColor)
                ' The border is inset 2 pixels inside the highlight.
                miGra.DrawRectangle(miPen, New Rectangle(2, 2, vControl.nAncho - 4, vControl.nAlto - 4))

                textoEnPicPic(miGra, picResalte.Font, picResalte.ForeColor, 18, 6, vControl.sTexto, vControl.nAncho, 2, 0)


                miGra.Dispose()
            End If

        End If
        miPen.Dispose()

    End Sub

    ''' <summary>
    ''' Moves the highlight with the pointer while a legend drag is active.
    ''' </summary>
    Private Sub picLeyenda_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseMove
        If bMuevePanta Then
            If Not picResalte.Visible Then
                If Math.Abs(eY - e.Y) > 1 Then picResalte.Visible = True
            Else
                ' Clamps the highlight between the top and the bottom of the legend.
                Dim nY As Integer = fMax(0, fMin(e.Y - Me.nRatonY, picLeyenda.Height - picResalte.Height))
                picResalte.Location = New Point(picResalte.Left, nY)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Ends a legend drag by moving the active layer to the item under the pointer. Example: active
    ''' series 2 released over item 3 calls cambiaCapa(1, 2) and sets the active number to 3.
    ''' Releasing over no item, or over its own slot, changes nothing.
    ''' </summary>
    Private Sub picLeyenda_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseUp
        Dim nSerieActiva As Integer
        ' NumeroSerieActiva counts from 1, cambiaCapa from 0.
        nSerieActiva = miGrafico.NumeroSerieActiva - 1
        If bMuevePanta Then
            bMuevePanta = False
            Dim j As Integer
            picResalte.Visible = False
            j = devuelveNumControl(e.Y) - 1
            If j >= 0 AndAlso nSerieActiva <> j Then
                miGrafico.cambiaCapa(nSerieActiva, j)
                miGrafico.NumeroSerieActiva = j + 1
                actualizaMapa()
            End If
        End If
    End Sub

    Private Sub picLeyenda_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles picLeyenda.Paint
        llamaRecuadroEleLeye()
    End Sub
    ''' <summary>
    ''' Controls are rebuilt only while bMeMeto is set, which Enter in a data box does and any
    ''' printable keypress undoes.
    ''' </summary>
    Private Sub picLeyenda_Resize(sender As System.Object, e As System.EventArgs) Handles picLeyenda.Resize
        If Not bMeMeto Then Exit Sub
        Me.preparaControles(False)
    End Sub

    Private Sub picLeyendaMapa_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles picLeyendaMapa.Paint

    End Sub
    ''' <summary>
    ''' Keeps the resize grip in the bottom-right corner of the map legend.
    ''' </summary>
    Private Sub picLeyendaMapa_Resize(sender As System.Object, e As System.EventArgs) Handles picLeyendaMapa.Resize
        picResize_1.Left = (picLeyendaMapa.Width - picResize_1.Width)
        picResize_1.Top = (picLeyendaMapa.Height - picResize_1.Height)
    End Sub


    Private Sub picMapa_Click(sender As System.Object, e As System.EventArgs) Handles picMapa.Click

    End Sub

    Private Sub picMapa_DoubleClick(sender As System.Object, e As System.EventArgs) Handles picMapa.DoubleClick


    End Sub
    ''' <summary>
    ''' In mode 0, a left double-click shows the notes for data item 1.
    ''' </summary>
    Private Sub picMapa_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDoubleClick
        If nOpcion = 0 Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                mnuDat_Click(mnuDat_1, e)
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a mouse action on the plot. Both points start at the press so MouseMove measures the
    ''' drag from zero. A left press enables tracking in every mode except 3, which acts only on
    ''' release.
    ''' </summary>
    Private Sub picMapa_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDown

        Try
            pPunto1.X = e.X
            pPunto1.Y = e.Y
            pPunto2 = pPunto1
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Left
                    bTracking = False
                    bDobleClick = False
                    oGrafico = New funGDI.clsGrafico(picMapa)
                    Select Case nOpcion
                        Case 0 : bTracking = True
                        Case 3 ''Posición
                        Case Else
                            bTracking = True
                    End Select
                Case Windows.Forms.MouseButtons.Right
            End Select
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Always shows the pointer's chart coordinates in status panel 1, then draws feedback for a
    ''' left drag.
    ''' </summary>
    Private Sub picMapa_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseMove
        Dim miGra As Graphics
        Dim miPen As New Pen(Color.DarkGray)
        pPunto2.X = e.X
        pPunto2.Y = e.Y

        ' Signed offsets from the press point; mode 4 uses them as the pan offset.
        Dim nDifX As Single = pPunto2.X - pPunto1.X
        Dim nDifY As Single = pPunto2.Y - pPunto1.Y

        Dim nX0, nY0 As Integer
        Dim sTexto As String = miGrafico.punto2Texto(e)
        Me.RefrescaPanel(1, sTexto, "")
        If bTracking Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Select Case nOpcion
                    Case 0, 1, 2
                        ' Normalises the rectangle for drags in any direction. Example: press at
                        ' (100,80) and pointer at (60,120) give origin (60,80) and size 40 by 40.
                        nX0 = fMin(pPunto1.X, pPunto2.X)
                        nY0 = fMin(pPunto1.Y, pPunto2.Y)
                        nDifX = Abs(nDifX)
                        nDifY = Abs(nDifY)
                        miGra = picMapa.CreateGraphics
                        ' Refresh erases the previous rectangle, then refresEleGraf repaints the
                        ' chart elements before the new rectangle is drawn.
                        picMapa.Refresh()
                        refresEleGraf(6, True)
                        miGra.DrawRectangle(miPen, nX0, nY0, nDifX, nDifY)
                        miGra.Dispose()
                    Case 4
                        nX0 = picMapa.ClientRectangle.X + CInt(nDifX)
                        nY0 = picMapa.ClientRectangle.Y + CInt(nDifY)
                        oGrafico.Borrar()
                        oGrafico.DibujarImagen(nX0, nY0, picMapa.Image)
                        oGrafico.Actualizar()
                    Case Else

                End Select
            End If
        Else
            ' Without a drag in progress, the chart's data check runs on every move.
            miGrafico.HayDatos()
        End If
        miPen.Dispose()
    End Sub

    ''' <summary>
    ''' Finishes a plot action according to nOpcion; tracking is cleared for any button.
    ''' </summary>
    Private Sub picMapa_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseUp
        pPunto2.X = e.X
        pPunto2.Y = e.Y
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim bHayCampo As Boolean

            Select Case nOpcion
                Case 0
                    ' Mode 0 selects points inside the dragged rectangle. The count shown is one
                    ' less than the length of aCampoR, so a length of 1 or less means no points
                    ' were caught.
                    bHayCampo = queHeCazado(pPunto1, pPunto2)
                    If aCampoR.Length > 1 Then
                        lblPuntos.Text = CStr(aCampoR.Length - 1) & " " & APLI_PIBE_AVISO162
                        chkPuntos.Checked = bHayCampo
                        picPuntos.Height = 75
                        ' Places the panel at the release point, clamped so it stays inside the
                        ' form and above the status bar.
                        nFormuX = fMax(picMapa.Left, fMin(picMapa.Left + e.X, Me.Width - picPuntos.Width))
                        nFormuY = fMax(picMapa.Top, fMin(picMapa.Top + e.Y, Me.Height - (picPuntos.Height + picEstado.Height)))
                        picPuntos.Location = New Point(nFormuX, nFormuY)
                        chkPuntos.Enabled = True
                        imgPuntos.Visible = True
                        cmdOK_0.Visible = True
                        cmdOK_1.Visible = True
                        picPuntos.Visible = True
                    Else
                        picPuntos.Visible = False
                    End If
                Case 1, 2, 4
                    ' Modes 1, 2 and 4 run their action on the two points and redraw only when it
                    ' reports a change.
                    bHayCampo = DoAccion(nOpcion, pPunto1, pPunto2, Me)
                    If bHayCampo Then
                        Me.refrescar(True, True)
                    End If
                Case 3
                    ' Mode 3 queries the single release point and shows a smaller panel 10 pixels
                    ' off the pointer, without the selection controls.
                    bHayCampo = queHeCazado(pPunto2)
                    If bHayCampo Then
                        picPuntos.Height = 50
                        nFormuX = fMax(picMapa.Left, fMin(picMapa.Left + e.X + 10, Me.Width - picPuntos.Width))
                        nFormuY = fMax(picMapa.Top, fMin(picMapa.Top + e.Y + 10, Me.Height - (picPuntos.Height + picEstado.Height)))
                        picPuntos.Location = New Point(nFormuX, nFormuY)
                        chkPuntos.Enabled = False
                        imgPuntos.Visible = False
                        cmdOK_0.Visible = False
                        cmdOK_1.Visible = False
                        picPuntos.Visible = True
                    Else
                        picPuntos.Visible = False
                    End If

            End Select
            bDobleClick = False
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            Select Case nOpcion
                Case 1
                Case 2
                Case 3
                Case 0
                    ' In mode 0, a right click in a margin opens that axis's properties. The left
                    ' margin is tested first, so the bottom-left corner opens the Y axis. The
                    ' right margin opens the second vertical axis only when series use it.
                    If e.X < miGrafico.bordeIzquierdo Then
                        propiedadesEje(Me, miGrafico.EjeY)
                        Exit Sub
                    End If
                    If e.Y > miGrafico.Lienzo.Height - miGrafico.bordeInferior Then
                        propiedadesEje(Me, miGrafico.EjeX)
                        Exit Sub
                    End If

                    If e.X > miGrafico.Lienzo.Width - miGrafico.bordeDerecho Then
                        If miGrafico.b2EjeY_conSeries Then
                            propiedadesEje(Me, miGrafico.SegundoEjeVertical)
                            Exit Sub
                        End If
                    End If
            End Select
        End If
        bTracking = False
    End Sub

    Private Sub picEstado_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles picEstado.Paint

    End Sub
    ''' <summary>
    ''' Splits the status bar into five panels. Panels 0, 3 and 4 are fixed at 250, 145 and 50;
    ''' panels 1 and 2 share the rest equally, with at least zero each. Example: a client width of
    ''' 802 gives 800 − 445 = 355, so each gets 177.
    ''' </summary>
    Private Sub picEstado_Resize(sender As System.Object, e As System.EventArgs) Handles picEstado.Resize
        Dim nAncho(4) As Integer ''temporal
        Dim fAltura As Single
        Dim fAncho As Single

        Dim nItera As Integer
        Dim nX As Integer

        If Not bMeMeto Then Exit Sub
        fAltura = (picEstado.ClientRectangle.Height - 2)
        fAncho = (picEstado.ClientRectangle.Width - 2)

        nAncho(0) = 250
        nAncho(3) = 145
        nAncho(4) = 50

        nAncho(1) = fMax(0, CInt(CSng(fAncho - nAncho(0) - nAncho(3) - nAncho(4))) \ 2)
        nAncho(2) = nAncho(1)

        ' Panels are laid left to right from x = 1, each starting where the previous one ends.
        nX = 1
        For nItera = 0 To UBound(nAncho)
            apicPanel(nItera).miPanel.Width = nAncho(nItera)
            apicPanel(nItera).miPanel.SetBounds(nX, 1, CInt(nAncho(nItera)), CInt(fAltura))
            nX = CInt(nX + nAncho(nItera))
        Next


    End Sub


    Private Sub picResize_1_Click(sender As System.Object, e As System.EventArgs) Handles picResize_1.Click

    End Sub

    ''' <summary>
    ''' A left press on the grip starts a resize of the map legend from the press position.
    ''' </summary>
    Private Sub picResize_1_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picResize_1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            bRedim = True
            nRatonX = e.X
            nRatonY = e.Y
        End If
    End Sub

    ''' <summary>
    ''' Resizes the map legend by the pointer's movement. Width stays between 200 and half the map
    ''' width, and height between 75 and half the map height. The minimum is applied last, so on a
    ''' 300-wide map the width is 200, not 150.
    ''' </summary>
    Private Sub picResize_1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picResize_1.MouseMove
        If bRedim Then
            Dim nAncho, nAlto As Integer
            nAncho = picLeyendaMapa.Width + (e.X - nRatonX) ''A ver si son +- así
            nAlto = picLeyendaMapa.Height + (e.Y - nRatonY)

            picLeyendaMapa.Width = fMax(200, fMin(nAncho, picMapa.Width \ 2))
            picLeyendaMapa.Height = fMax(75, fMin(nAlto, picMapa.Height \ 2))

        End If

    End Sub

    ''' <summary>
    ''' The legend is repainted only once, when the resize ends.
    ''' </summary>
    Private Sub picResize_1_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picResize_1.MouseUp

        bRedim = False
        Me.pintaLeyendaMapa()


    End Sub

#End Region

#Region "Contorles Arriba"


    Private Sub txtDatos_GotFocus(sender As Object, e As System.EventArgs) Handles txtDatos_0.GotFocus, txtDatos_1.GotFocus, txtDatos_10.GotFocus, txtDatos_11.GotFocus, txtDatos_12.GotFocus, txtDatos_13.GotFocus, txtDatos_14.GotFocus, txtDatos_15.GotFocus, txtDatos_2.GotFocus, txtDatos_3.GotFocus, txtDatos_4.GotFocus, txtDatos_5.GotFocus, txtDatos_6.GotFocus, txtDatos_7.GotFocus, txtDatos_8.GotFocus, txtDatos_9.GotFocus
    End Sub

    ''' <summary>
    ''' Enter sets bMeMeto, then passes the box index and its text to sacaDatosDesdeText.
    ''' </summary>
    Private Sub txtDatos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_0.KeyDown, txtDatos_1.KeyDown, txtDatos_10.KeyDown, txtDatos_11.KeyDown, txtDatos_12.KeyDown, txtDatos_13.KeyDown, txtDatos_14.KeyDown, txtDatos_15.KeyDown, txtDatos_2.KeyDown, txtDatos_3.KeyDown, txtDatos_4.KeyDown, txtDatos_5.KeyDown, txtDatos_6.KeyDown, txtDatos_7.KeyDown, txtDatos_8.KeyDown, txtDatos_9.KeyDown
        If e.KeyCode = Keys.Enter Then
            bMeMeto = True
            Dim j As Integer
            Dim mitexto As TextBox
            mitexto = CType(sender, TextBox)
            j = getIndex(mitexto.Name)
            sacaDatosDesdeText(j, mitexto.Text)
        End If
    End Sub



    ''' <summary>
    ''' Filters typed characters by box and clears bMeMeto on any printable key or Backspace. Other
    ''' control characters, Enter among them, pass through unchanged and leave the flag alone.
    ''' </summary>
    Private Sub txtDatos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_0.KeyPress, txtDatos_1.KeyPress, txtDatos_10.KeyPress, txtDatos_11.KeyPress, txtDatos_12.KeyPress, txtDatos_13.KeyPress, txtDatos_14.KeyPress, txtDatos_15.KeyPress, txtDatos_2.KeyPress, txtDatos_3.KeyPress, txtDatos_4.KeyPress, txtDatos_5.KeyPress, txtDatos_6.KeyPress, txtDatos_7.KeyPress, txtDatos_8.KeyPress, txtDatos_9.KeyPress
        Dim j, nCharAscci As Integer

        Dim mitexto As TextBox
        mitexto = CType(sender, TextBox)
        j = getIndex(mitexto.Name)
        nCharAscci = AscW(e.KeyChar)

        ' Keys.Back has the same value as the Backspace character code, 8.
        If nCharAscci = Keys.Back Then
            bMeMeto = False
        ElseIf nCharAscci < Asc(" "c) Then
        Else
            bMeMeto = False
            Select Case j
                ' Boxes 12 and 13 accept whole numbers only. Boxes 1 and 11 also take an exponent (E)
                ' restriction, and the rest accept numbers.
                Case 1, 11
                    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos_E, "")
                Case 12, 13
                    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
                Case Else
                    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
            End Select
        End If
    End Sub

#End Region


End Class
