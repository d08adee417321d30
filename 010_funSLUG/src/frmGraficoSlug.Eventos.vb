' Handles the events of the slug-test chart window: drawing the map legend, mouse picking of
' measured points, the status-bar panels, the zoom history, the lock checkboxes, the toolbar and
' the spin buttons. Point picking and editing are split across calls: a queHeCazado overload fills
' the shared aCampoR array with the indices of the points hit, and cmdOK_Click later reads that
' array to mark those points as used or rejected in both the series and the test. The zoom history
' is the shared aMapex array with cursor numExt; Vista2Mapex pushes the current axis state, and
' Mapex2Vista moves the cursor and restores a saved state. Many handlers do nothing until bMeMeto
' is set at the end of the Load handler.
Option Strict Off
Option Explicit On
Imports funTrasero
Imports funGene
Imports funTrasero.funGraficos
Imports funGene.funMisce
Imports funGene.funTopo
Imports funGene.funCadenas
Imports funGene.funMates
Imports funGDI.funGDI
Imports funGDI.funDeclara
Imports braraZo.braraZo
Imports funTrasero.funDeclara
Imports funPibe.funDeclara
Imports funPibe.funPibe
Imports brimeTec.brimeTec
Imports funHidro.funHidro
Imports System.Drawing.Drawing2D
Imports funSuiteCH.funDeclara
Partial Public Class frmGraficoSlug
    Inherits System.Windows.Forms.Form
    Implements funTrasero.funDeclara.IConGrafico
    Implements funGene.funDeclara.IConNombre

#Region "Leyenda del mapa"
    ''' <summary>
    ''' Redraws the map legend as a bitmap with one row per series, from the last series down to the
    ''' first, each row a symbol in the series colour followed by the point name. Nothing is drawn
    ''' while the legend is hidden, while the form is resizing (bRedim) or while the panel is being
    ''' dragged (bMuevePanta).
    ''' </summary>
    Public Sub pintaLeyendaMapa()
        Dim sTexto As String
        Dim oGraf As Graphics
        Dim oBitmap As Bitmap
        Dim oBrocha As SolidBrush
        Dim oLapiz As Pen
        Dim oSerie As clsRepresentaSerie
        Dim nSerie As Integer
        Dim nX As Integer
        Dim nY As Integer
        Dim nAlto As Single

        If picLeyendaMapa.Visible And Not bRedim And Not bMuevePanta Then
            nY = 30
            ' Height is a 30 px header plus 40 px per series, so three series give 30 + 120 = 150
            ' px.
            picLeyendaMapa.Height = nY + 40 * miGrafico.Count
            oBitmap = New Bitmap(picLeyendaMapa.Width, picLeyendaMapa.Height)
            oGraf = preparaLienzo(oBitmap, False)
            oGraf.Clear(picLeyendaMapa.BackColor)

            ' Runs backwards so the last series in the chart is listed first, at nY = 30.
            For nSerie = miGrafico.Count To 1 Step -1
                oSerie = miGrafico.Item(nSerie - 1)
                oLapiz = New Pen(oSerie.miColor)
                oBrocha = New SolidBrush(oSerie.miColor)
                nX = 15
                Select Case oSerie.TipoRepresentacion
                    Case Tipo_Representacion.Lineas
                        oLapiz.Width = oSerie.Grosor
                        ' The four points make a small zigzag 15 px wide and 10 px high, which
                        ' stands for a line series.
                        oGraf.DrawLines(oLapiz, New PointF() {New PointF(nX, nY + 10), New PointF(nX + 5, nY), New PointF(nX + 10, nY + 10), New PointF(nX + 15, nY)})
                    Case Tipo_Representacion.Barras
                        oGraf.FillRectangle(oBrocha, nX + 1, nY, 13, 10)
                        oGraf.DrawRectangle(oLapiz, nX + 1, nY, 13, 10)
                    Case Tipo_Representacion.Puntos
                        ' Point and circle symbols are sized from the series thickness, so the
                        ' symbol grows with Grosor.
                        oGraf.FillEllipse(oBrocha, nX + 7, nY + 5, CInt(oSerie.Grosor), CInt(oSerie.Grosor))
                        oGraf.DrawEllipse(oLapiz, nX + 7, nY + 5, CInt(oSerie.Grosor), CInt(oSerie.Grosor))
                    Case Tipo_Representacion.Circunferencias
                        oGraf.DrawEllipse(oLapiz, nX + 7, nY + 5, CInt(oSerie.Grosor), CInt(oSerie.Grosor))
                End Select
                ' Text starts at x = 35, 20 px to the right of the symbol, and may use the rest of
                ' the legend width.
                nX += 20
                ' The cast requires each series' data to be a clsGeoPunto; any other data type
                ' raises an InvalidCastException here.
                sTexto = Trim(CType(oSerie.SerieDatos, clsGeoPunto).Nombre)
                textoEnPicPic(oGraf, picLeyendaMapa.Font, Color.Black, nX, nY, sTexto, picLeyendaMapa.Width - nX, 2, nAlto)
                nY += 40
                ' Pen and brush are created fresh for each series, so each is disposed at the end
                ' of its row.
                oLapiz.Dispose()
                oBrocha.Dispose()
            Next

            ' The finished bitmap is handed to the picture box in one step, so the legend never
            ' shows half drawn.
            cierraLienzo(picLeyendaMapa, oBitmap, True)
        End If
    End Sub
#End Region

#Region "Eventos Personalizador Serie"
    ''' <summary>
    ''' Opens the series properties dialog on the active series. Changes are copied into that
    ''' series, the map redrawn and the chart flagged as changed only when the dialog returns OK.
    ''' The function returns True whether or not the dialog was accepted.
    ''' </summary>
    Public Function propiedadesSerie() As Boolean Implements funTrasero.funDeclara.IConGrafico.propiedadesSerie
        Dim miSerie As clsRepresentaSerie
        Dim oFrmPro As frmProRepreSerie

        miSerie = miGrafico.serieActiva
        oFrmPro = New frmProRepreSerie(miGrafico, miSerie)

        If oFrmPro.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            miSerie.copiaClase(oFrmPro.MiSerie)
            actualizaMapa()
            miGrafico.HayCambios = True
        End If
        oFrmPro.Close()
        oFrmPro.Dispose()
        Return True
    End Function

#End Region
#Region "Eventos de control"
    ''' <summary>
    ''' Single-click picking: finds the measured point of the real-drawdown series nearest to the
    ''' click inside a 5 px square around it. It shows that point's time and drawdown in lblPuntos
    ''' and sets chkPuntos from its colour. Returns True only if a point was found; otherwise the
    ''' function ends without a Return and yields False.
    ''' </summary>
    Private Function queHeCazado(ByVal pPunto As PointF) As Boolean

        'Devuelve verdadero si he pinchado un resalte
        Dim miDistancia As Double
        Dim menorDistancia As Double
        Dim pp As PointF
        Dim unResalte As Integer = 5

        Dim pMin As PointF
        Dim pMax As PointF
        Dim min As Single
        Dim max As Single
        Dim DatXmin As Single
        Dim DatXmax As Single
        Dim DatYmin As Single
        Dim DatYmax As Single
        Dim pBusco As PointF
        Dim nPtoMin As Integer
        Dim mSerie As clsRepresentaSerie
        Dim oSerieDatos As clsSerieDatosXY

        'De momento resaltaremos a lo sumo un punto
        nPtoMin = -1
        mSerie = buscaSeriePorTag(ElGrafico, sSerieDescensoReal)
        If Not mSerie Is Nothing Then
            oSerieDatos = mSerie.SerieDatos
            ' Builds a square of 2 x unResalte pixels around the click, for example 95..105 and
            ' 195..205 for a click at (100, 200).
            pMin = New PointF(pPunto.X - unResalte, pPunto.Y - unResalte)
            pMax = New PointF(pPunto.X + unResalte, pPunto.Y + unResalte)
            ' Here min holds the data X and max the data Y of the pMin corner; they are reused
            ' below as one bound of each range.
            min = miGrafico.EjeX.Valor(pMin.X)
            max = miGrafico.EjeY.Valor(pMin.Y)
            DatXmax = miGrafico.EjeX.Valor(pMax.X)
            DatYmax = miGrafico.EjeY.Valor(pMax.Y)
            ' Pixel-to-data conversion can reverse order (for example when screen Y grows
            ' downward), so fMin and fMax reorder each pair to give lower <= upper bounds for
            ' InterCerrado.
            DatXmin = fMin(min, DatXmax)
            DatXmax = fMax(min, DatXmax)
            DatYmin = fMin(max, DatYmax)
            DatYmax = fMax(max, DatYmax)
            pBusco = New PointF(miGrafico.EjeX.Valor(pPunto.X), miGrafico.EjeY.Valor(pPunto.Y))
            menorDistancia = Single.MaxValue

            '************************
            'Tengo que hacer la búsqueda sólo sobre los visibles
            For nPto As Integer = 1 To oSerieDatos.NumeroDatos
                pp = oSerieDatos.valor(nPto)
                ' Empty points are skipped, so a gap in the series can never be picked.
                If pp <> PointF.Empty Then
                    If InterCerrado(DatXmin, pp.X, DatXmax) AndAlso InterCerrado(DatYmin, pp.Y, DatYmax) Then
                        miDistancia = distPuntoPunto(pBusco, pp)
                        'Si alguno coincide
                        If miDistancia = 0 Then
                            nPtoMin = nPto
                            Exit For
                            'Si lo he cazado me piro
                        ElseIf miDistancia < menorDistancia Then
                            menorDistancia = miDistancia
                            nPtoMin = nPto
                        End If
                    End If
                End If

            Next
            ' Point indices start at 1, so nPtoMin still at -1 means nothing fell inside the box.
            If nPtoMin > 0 Then
                pp = oSerieDatos.valor(nPtoMin)

                lblPuntos.Text = pp.X.ToString & " " & APLI_PIBE_ITEM_MINUTOS & " - " & pp.Y.ToString & " " & APLI_PIBE_UNIS_METROS

                ' Colour 0 marks a point in use, so the checkbox is ticked for a point currently
                ' in use and cleared for a rejected one.
                chkPuntos.Checked = (mSerie.aColorPunto(nPtoMin) = 0)
                Return True
            End If

        End If

    End Function

    ''' <summary>
    ''' Box picking: collects every point of the real-drawdown series inside the rectangle between
    ''' the two corners into aCampoR, with entries from index 1 and index 0 unused. Returns True
    ''' when more of the captured points have colour 0 than any other colour. With three in-use
    ''' points and two rejected ones it returns True; with none captured, 0 &gt; 0 gives False.
    ''' </summary>
    Private Function queHeCazado(ByVal pPunto1 As PointF, ByVal pPunto2 As PointF) As Boolean

        'Devuelve verdadero si he pinchado un resalte
        Dim aColores(1) As Integer
        Dim min As Single
        Dim max As Single
        Dim DatXmin As Single
        Dim DatXmax As Single
        Dim DatYmin As Single
        Dim DatYmax As Single
        Dim mSerie As clsRepresentaSerie
        Dim oSerieDatos As clsSerieDatosXY
        Dim valores(,) As Single

        Dim nCuantos As Integer

        ' Resetting aCampoR to a single element first means a missing series leaves an empty
        ' selection, which cmdOK_Click tests as Length > 1.
        ReDim aCampoR(0)

        aColores(0) = 0
        aColores(1) = 0

        '************************
        mSerie = buscaSeriePorTag(ElGrafico, sSerieDescensoReal)
        If Not mSerie Is Nothing Then
            oSerieDatos = mSerie.SerieDatos
            ' Row 0 of the vector holds X and row 1 holds Y, indexed from 1 like the point
            ' numbers.
            valores = oSerieDatos.obtenerDatosVector

            min = miGrafico.EjeX.Valor(pPunto1.X)
            max = miGrafico.EjeY.Valor(pPunto1.Y)

            DatXmax = miGrafico.EjeX.Valor(pPunto2.X)
            DatYmax = miGrafico.EjeY.Valor(pPunto2.Y)
            DatXmin = fMin(min, DatXmax)
            DatXmax = fMax(min, DatXmax)
            DatYmin = fMin(max, DatYmax)
            DatYmax = fMax(max, DatYmax)

            '************************
            'Tengo que hacer la búsqueda sólo sobre los visibles
            ReDim aCampoR(oSerieDatos.NumeroDatos)
            nCuantos = 0
            For nPto As Integer = 1 To oSerieDatos.NumeroDatos
                If InterCerrado(DatXmin, valores(0, nPto), DatXmax) AndAlso InterCerrado(DatYmin, valores(1, nPto), DatYmax) Then

                    'Lo he cazado!
                    If mSerie.aColorPunto(nPto) = 0 Then
                        aColores(0) += 1
                    Else
                        aColores(1) += 1
                    End If
                    nCuantos += 1
                    aCampoR(nCuantos) = nPto
                End If

            Next
            ReDim Preserve aCampoR(nCuantos)

        End If

        'Comprobación de colores cazados
        queHeCazado = (aColores(0) > aColores(1))


    End Function

#End Region

#Region "Estado de la aplicación"

    ''' <summary>
    ''' Repaints every status-bar panel, not only the one that changed.
    ''' </summary>
    Public Sub RefresBarEstado()
        For iv As Integer = 0 To apicPanel.Length - 1
            apicPanel(iv).dibujaMe()
        Next
    End Sub
    ''' <summary>
    ''' Sets the text of one status panel and, if given, its alignment code in upper case. An empty
    ''' alignment keeps the panel's current alignment.
    ''' </summary>
    Public Sub RefrescaPanel(ByVal nPanel As Integer, ByVal sValor As String, Optional ByVal _alin As String = "")

        apicPanel(nPanel).miTexto = sValor
        If _alin <> "" Then apicPanel(nPanel).miAlineacion = _alin.ToUpper
        RefresBarEstado()
    End Sub
#End Region

#Region "Control de Zoom"
    ''' <summary>
    ''' Moves the zoom-history cursor by nnn steps and applies the saved axis state at the new
    ''' position. With one entry or none, nothing changes.
    ''' </summary>
    Public Sub Mapex2Vista(ByVal nnn As Integer) Implements funTrasero.funDeclara.IConGrafico.Mapex2Vista

        'Separo ZoomMin, ZoomMax y el tipo de Escala del mapex
        'Tengo que poner ZoomMin y ZoomMax
        Dim maxnext As Integer

        maxnext = UBound(aMapex)
        If maxnext > 0 Then 'Si hay algo que apilar...
            'Tratamiento de las máximas y mínimas profundidades

            numExt = fMax(1, fMin(numExt + nnn, maxnext))
            ' Back (button 12) is enabled only from position 2 upward, and forward (button 13)
            ' only below the last entry.
            cmdBoton_12.Enabled = InterCerrado(2, numExt, maxnext)
            cmdBoton_13.Enabled = InterCerrado(1, numExt, maxnext - 1)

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


            End With 'aMapex(numExt)

        End If 'maxnext > 0
    End Sub
    ''' <summary>
    ''' Pushes the current axis state onto the zoom history unless it already matches the entry at
    ''' the cursor. Pass bCompruebo False to push without that check.
    ''' </summary>
    Public Sub Vista2Mapex(Optional ByVal bCompruebo As Boolean = True) Implements funTrasero.funDeclara.IConGrafico.Vista2Mapex
        Dim bYaEsta As Boolean
        bYaEsta = False
        If numExt > 0 And bCompruebo Then
            With aMapex(numExt)
                If .tZoomMin = miGrafico.EjeX.ZoomMin AndAlso .tZoomMax = miGrafico.EjeX.ZoomMax AndAlso .dZoomMin = miGrafico.EjeY.ZoomMin AndAlso .dZoomMax = miGrafico.EjeY.ZoomMax AndAlso .bEscaLogV = miGrafico.EjeY.EscalaLogaritmica AndAlso .bEscaLogH = miGrafico.EjeX.EscalaLogaritmica AndAlso .bFijaEscV = miGrafico.EjeY.EscalaFija AndAlso .bFijaEscH = miGrafico.EjeX.EscalaFija AndAlso .bTopeZoomX = miGrafico.EjeX.TopeZoom AndAlso .bTopeZoomY = miGrafico.EjeY.TopeZoom Then
                    bYaEsta = True
                End If
            End With
        End If
        If Not bYaEsta Then
            'Separo ZoomMin, ZoomMax y el tipo de Escala en el mapex
            'Antes de nada testeo si ya está en la pila
            numExt += 1
            ' ReDim Preserve to numExt keeps the entries up to the cursor and drops any entries
            ' above it, so a new zoom discards the forward history.
            ReDim Preserve aMapex(numExt)
            cmdBoton_12.Enabled = True
            ' After a push the cursor is on the last entry, so only back can be used.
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


            End With 'aMapex(numExt)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Shared handler for the four lock checkboxes. It swaps the lock icon and fixes or frees the
    ''' matching interpretation parameter. The slot in bFijo depends on whether the interpretation
    ''' mode is Cooper, and CambioEnInterpreta is raised after every change so listeners can
    ''' recompute.
    ''' </summary>
    Private Sub chkCandado_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCandado_0.CheckedChanged, chkCandado_1.CheckedChanged, chkCandado_2.CheckedChanged, chkCandado_3.CheckedChanged
        Dim index As Integer
        Dim oCheque As CheckBox

        oCheque = CType(sender, CheckBox)
        index = getIndex(oCheque.Name)

        If oCheque.Checked Then
            oCheque.BackgroundImage = My.Resources.lock

        Else
            oCheque.BackgroundImage = My.Resources.lock_open
        End If

        Select Case index
            Case 0 'temperaturas
                If esaInterpreta.MODO = metodo_interpreta.Cooper Then
                    esaInterpreta.bFijo(1) = oCheque.Checked
                Else
                    esaInterpreta.bFijo(3) = oCheque.Checked
                End If
            Case 1 'izquierda-derecha
                If esaInterpreta.MODO = metodo_interpreta.Cooper Then
                    esaInterpreta.bFijo(2) = oCheque.Checked
                Else
                    esaInterpreta.bFijo(4) = oCheque.Checked
                End If
            Case 2 'tamaño población
                esaInterpreta.bFijo(4) = oCheque.Checked
            Case 3 'radiación
                esaInterpreta.bFijo(5) = oCheque.Checked
        End Select

        RaiseEvent CambioEnInterpreta(esaInterpreta)

    End Sub
    ''' <summary>
    ''' Shows or hides one chart series from its layer checkbox. The Tag holds the 1-based series
    ''' number, and the checkbox wrappers in colCheks are stored in reverse order. With four series,
    ''' Tag 1 uses colCheks(3) and series item 0.
    ''' </summary>
    Private Sub chkCapasClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        Dim oCheque As CheckBox
        Dim unCheckPro As vControlPlus
        Dim nInd As Integer

        ' bMeMeto is set only at the end of the Load handler, so checkbox changes made during
        ' setup do not touch the series.
        If Not bMeMeto Then Exit Sub

        oCheque = CType(sender, CheckBox)
        index = CInt(oCheque.Tag)

        nInd = (miGrafico.Count - index)
        unCheckPro = colCheks(nInd)
        unCheckPro.oCheque = oCheque

        miGrafico.Item(index - 1).Visible = unCheckPro.ToyChequeao
        refrescar(True, True)
        miGrafico.HayCambios = True
    End Sub
    ''' <summary>
    ''' Shared toolbar handler; getIndex reads the button number from the control name and each
    ''' number is routed to its menu action or view command.
    ''' </summary>
    Public Sub cmdBoton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBoton_3.Click, cmdBoton_1.Click, cmdBoton_0.Click, cmdBoton_12.Click, cmdBoton_11.Click, cmdBoton_8.Click, cmdBoton_7.Click, cmdBoton_6.Click, cmdBoton_5.Click, cmdBoton_4.Click, cmdBoton_2.Click, cmdBoton_13.Click
        Dim oCommand As ToolStripButton
        Dim index As Integer

        oCommand = CType(sender, ToolStripButton)
        index = getIndex(oCommand.Name)

        Select Case index
            Case 0
                mnuArcFin_Click(sender, e)
            Case 1
                mnuArcExp_Click(sender, e)
            Case 2 'refrescar
                refrescar(True, True)
            Case 3 'optimizador ensayo
                mnuHerOptimiza_Click(sender, e)
            Case 4 'propiedades gráfico
                mnuGraPropis_Click(sender, e)
            Case 5
                mnuAyuAce_Click(sender, e)
            Case 6
                mnuAyuMan_Click(sender, e)
            Case 7 'herramientas-exportar a excel
                mnuHerExc_0_Click(sender, e)
            Case 8
                ' Only opens the parameters panel; clicking while it is already shown does
                ' nothing.
                If Not (mnuVerPar.Checked) Then mnuVerPar_Click(sender, e)
            Case 11 'escala fija
                ' Zoom capping is turned on for each axis whose scale is not fixed, and the chart
                ' is redrawn only if at least one axis ends up capped.
                miGrafico.EjeX.TopeZoom = Not miGrafico.EjeX.EscalaFija
                miGrafico.EjeY.TopeZoom = Not miGrafico.EjeY.EscalaFija
                If miGrafico.EjeX.TopeZoom Or miGrafico.EjeY.TopeZoom Then refrescar(True, True)
            Case 12 'anterior zoom
                ' When the cursor is on the newest entry, the current view is saved first so the
                ' forward button can return to it.
                If numExt = UBound(aMapex) Then Vista2Mapex()
                Mapex2Vista(-1)
                refrescar(True, True)
            Case 13 'siguiente zoom
                Mapex2Vista(1)
                refrescar(True, True)
        End Select

    End Sub

    ''' <summary>
    ''' Applies the choice made in the points panel to every point in aCampoR. Only button 1 edits
    ''' points: each one gets colour 0 and Util True if chkPuntos is ticked, or colour 1 and Util
    ''' False if not. The panel is then hidden, the chart redrawn and CambioEnGrafico raised
    ''' whatever the button.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK_0.Click, cmdOK_1.Click
        Dim nPunto As Integer
        Dim bQuiero As Boolean
        Dim oMed As oMedida
        Dim miOpera As Integer
        Dim miSerie As clsRepresentaSerie
        Dim miEnsayo As clsEnsayoSlug
        Dim oCmd As Button
        Dim i As Integer

        ' Length > 1 means at least one point was captured, because index 0 of aCampoR is never
        ' used.
        If aCampoR.Length > 1 Then
            miSerie = buscaSeriePorTag(ElGrafico, sSerieDescensoReal)
            miEnsayo = esaInterpreta.MiEnsayo
            If Not miSerie Is Nothing AndAlso Not miEnsayo Is Nothing AndAlso miEnsayo.HayMedidas Then
                'tomo la decisión
                oCmd = CType(sender, Button)
                miOpera = getIndex(oCmd.Name)

                If miOpera = 1 Then
                    'Quitar puntos nerviosos
                    For i = 1 To aCampoR.Length - 1

                        nPunto = aCampoR(i)
                        bQuiero = chkPuntos.Checked
                        miSerie.aColorPunto(nPunto) = If(bQuiero, 0, 1)
                        ' Series points are numbered from 1 but measurements from 0, hence nPunto
                        ' - 1. The measurement is written back through SustituyeMedida after its
                        ' flag is changed.
                        oMed = CType(miEnsayo.LasMedidas(nPunto - 1), oMedida)
                        oMed.Util = bQuiero
                        miEnsayo.SustituyeMedida(nPunto - 1, oMed)
                    Next
                End If
            End If
        End If
        picPuntos.Visible = False
        refrescar(True, True)
        RaiseEvent CambioEnGrafico(miGrafico, esaInterpreta)
    End Sub
    ''' <summary>
    ''' Stores the notes window rectangle with Visible set to False in the chart, so the Load
    ''' handler does not reopen the notes next time.
    ''' </summary>
    Private Sub fNotas_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles fNotas.FormClosing
        Dim miVentana As Ventana

        miVentana.R = fNotas.Ventana
        miVentana.Visible = False
        miGrafico.SituacionNotas = miVentana
    End Sub
    Private Sub frmGraficoSlug_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim sSerie As String = ""
        If Me.DesignMode Or Not bMeMeto Then Exit Sub

        If miGrafico.NumeroSerieActiva > 0 Then sSerie = CType(miGrafico.serieActiva.SerieDatos, clsGeoPunto).Nombre

    End Sub
    Private Sub frmGraficoSlug_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub
    ''' <summary>
    ''' Prepares the window once: hides menu items this chart does not use, builds the five status
    ''' panels, wires the spin-button text boxes and sets the zoom history to a single position.
    ''' bSiDibujo stays False during setup, and bMeMeto is set only after cambiaInterpreta, so the
    ''' resize and layer handlers stay inactive until then.
    ''' </summary>
    Private Sub frmGraficoSlug_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Me.DesignMode Then Exit Sub

        bSiDibujo = False
        Me.MinimumSize = New Size(850, 500)

        mnuArcConfigPag.Enabled = False
        mnuVerNotas.Visible = False
        mnuSer.Visible = False
        mnuHerSimula.Visible = False
        mnuHerFijar.Visible = True
        optBoton_4.Visible = False
        mnuVerPar.Visible = False
        cmdBoton_8.Visible = False 'propar
        ToolStripSeparator7.Visible = False 'propar


        'Vamos a saco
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

        If Not funSuiteCH.funDeclara.EstoyIniciada Then
            funSuiteCH.funDeclara.cargaVariables()
        End If

        ' The Excel export button and menu item are enabled only when the Excel automation object
        ' is available.
        bHayExcel = ComprobarAplicacion("Excel.Application") 'Que no me la líe
        cmdBoton_7.Enabled = bHayExcel
        mnuHerExc_0.Enabled = bHayExcel
        Me.Text = miGrafico.Nombre
        ' Choose is 1-based, so the treatment value plus 1 picks the unit label; a treatment value
        ' of 1 selects the days label and 0 an empty label.
        If miGrafico.TipoDeSeries = Tipo_Serie.Temporal Then Me.Text = Me.Text & " - " & APLI_TRASERO_ITEM_TRATAMIENTO & " : " & funTrasero.funDeclara.EnumToString(miGrafico.TratamientoTemporal) & " (x " & miGrafico.Intervalo.ToString & " " & Choose(CInt(miGrafico.TratamientoTemporal) + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString & " )"


        '************************
        'Rutina de inicio

        esaListaSeries.Clear()
        picPanel_0.BackColor = System.Drawing.SystemColors.Info
        apicPanel(0) = New PanelEx(picPanel_0, "", "CC", True, True)
        picPanel_1.BackColor = System.Drawing.SystemColors.Info
        apicPanel(1) = New PanelEx(picPanel_1, "", "CC", True, True)
        picPanel_2.BackColor = System.Drawing.SystemColors.Info
        apicPanel(2) = New PanelEx(picPanel_2, "", "CC", True, True)
        picPanel_3.BackColor = Color.FromArgb(255, 221, 236, 254)
        apicPanel(3) = New PanelEx(picPanel_3, "", "CC", True, True)
        picPanel_4.BackColor = Color.DarkBlue
        picPanel_4.ForeColor = Color.LightSteelBlue
        picPanel_4.Font = New Font("Arial", 10, FontStyle.Bold)
        apicPanel(4) = New PanelEx(picPanel_4, "DALRONIA", "CC", True, True)


        picPanel_0.Controls.Add(pan_0)
        picPanel_1.Controls.Add(pan_1)
        picPanel_1.Controls.Add(pan_2)
        picPanel_2.Controls.Add(pan_3)

        txtInc_0.MaxLength = 3
        txtInc_1.MaxLength = 3
        txtInc_2.MaxLength = 3
        txtInc_3.MaxLength = 3

        ' Each text box shows its step percentage from aIncr, capped at three characters.
        txtInc_0.Text = aIncr(0).ToString
        txtInc_1.Text = aIncr(1).ToString
        txtInc_2.Text = aIncr(2).ToString
        txtInc_3.Text = aIncr(3).ToString
        oControlTexto(0) = txtDatos_0
        oControlTexto(1) = txtDatos_1
        oControlTexto(2) = txtDatos_2
        oControlTexto(3) = txtDatos_3
        numControl = 0

        Timer1.Interval = 300
        Timer1.Enabled = False
        '**************************


        mnuVerLey.Checked = True

        picLeyendaMapa.Visible = False
        picLeyendaMapa.BackColor = Color.FromArgb(192, 255, 255, 255)
        picLeyendaMapa.BackgroundImageLayout = ImageLayout.None

        picLeyenda.Height = nAltoLeyendaMapa

        picResalte.BackColor = Color.Transparent
        picResalte.ForeColor = Color.LightYellow
        picResalte.Visible = False

        'Función ultima llamada
        alturaPanParam()


        objIzq = picFondo_0

        objDer = picMapa

        picPuntos.Visible = False

        If miGrafico.Count <= 0 Then miGrafico.NumeroSerieActiva = 0

        cambiaInterpreta()
        bMeMeto = True
        bSiDibujo = True

        picEstado.Height = 40
        imgSplitter.Left = 150

        Me.Size = New Size(910, 600)
        '*******************************


        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        'Muestrame
        cmdBoton_12.Enabled = False
        ' The zoom history starts at position 1 with both history buttons disabled.
        numExt = 1
        actualizaMenu()

        If miGrafico.SituacionNotas.Visible Then muestraNotas()
        RefresBarEstado()
    End Sub
    Private Sub frmGraficoSlug_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Move
        llamaRecuadroEleLeye()
    End Sub
    Private Sub frmGraficoSlug_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        llamaRecuadroEleLeye()

        refresEleGraf(2, True)

    End Sub
    ''' <summary>
    ''' Does nothing before Load has finished or while minimised. Otherwise it stretches the left
    ''' panel to the client height and lays controls out around the current splitter position.
    ''' </summary>
    Private Sub frmGraficoSlug_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not bMeMeto Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        picFondo_0.Height = Me.ClientSize.Height
        SizeControls(imgSplitter.Left)
    End Sub
    Private Sub lblTitulo_1_Click(sender As Object, e As EventArgs) Handles lblTitulo_1.Click

    End Sub
    ''' <summary>
    ''' A left press on the legend title collapses the legend to its title bar, hides its buttons
    ''' and records the pointer position for dragging. Setting bMuevePanta also stops
    ''' pintaLeyendaMapa from redrawing during the move.
    ''' </summary>
    Private Sub lblTitulo_1_MouseDown(sender As Object, e As MouseEventArgs) Handles lblTitulo_1.MouseDown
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
#Region "texto explorador mapa"

    ''' <summary>
    ''' Raises the selected value by aIncr percent of its absolute value: 200 with a 10 % step gives
    ''' 220, and -200 gives -180. Non-numeric text counts as 0, which then never changes.
    ''' </summary>
    Private Sub btnArriba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArriba_0.Click, btnArriba_1.Click, btnArriba_2.Click, btnArriba_3.Click
        Dim ocont As TextBox
        Dim fant As Single
        ocont = CType(oControlTexto(numControl), TextBox)
        fant = If(IsNumeric(ocont.Text), CSng(ocont.Text), 0)
        ocont.Text = fFormatoLimitado(fant + (Math.Abs(fant) * aIncr(numControl) / 100), 5, True)

    End Sub
    Private Sub btnArriba_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnArriba_0.MouseDown, btnArriba_1.MouseDown, btnArriba_2.MouseDown, btnArriba_3.MouseDown

        Dim oBtn As Button
        Dim index As Integer

        oBtn = CType(sender, Button)
        index = getIndex(oBtn.Name)

        ' MouseDown runs before Click, so this choice of text box and direction (nFactor = 1) is
        ' already in place when the Click handler reads numControl. Timer1 stays enabled until the
        ' button is released.
        numControl = index
        nFactor = 1
        Timer1.Enabled = True
    End Sub
    Private Sub btnArriba_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnArriba_0.MouseUp, btnArriba_1.MouseUp, btnArriba_2.MouseUp, btnArriba_3.MouseUp
        Timer1.Enabled = False
    End Sub
    Private Sub btnAbajo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbajo_0.Click, btnAbajo_1.Click, btnAbajo_2.Click, btnAbajo_3.Click
        Dim ocont As TextBox
        Dim fant As Single

        ocont = CType(oControlTexto(numControl), TextBox)
        fant = If(IsNumeric(ocont.Text), CSng(ocont.Text), 0)
        ' Mirrors the up button: 200 with a 10 % step becomes 180, and -200 becomes -220.
        ocont.Text = fFormatoLimitado(fant - (Math.Abs(fant) * aIncr(numControl) / 100), 5, True)
    End Sub

    Private Sub btnAbajo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnAbajo_0.MouseDown, btnAbajo_1.MouseDown, btnAbajo_2.MouseDown, btnAbajo_3.MouseDown
        Dim oBtn As Button
        Dim index As Integer

        oBtn = CType(sender, Button)
        index = getIndex(oBtn.Name)

        numControl = index
        nFactor = -1
        Timer1.Enabled = True
    End Sub

    Private Sub btnAbajo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnAbajo_0.MouseUp, btnAbajo_1.MouseUp, btnAbajo_2.MouseUp, btnAbajo_3.MouseUp
        Timer1.Enabled = False
    End Sub


#End Region
#Region "Control Mostrar Cadena"
    ''' <summary>
    ''' Hides the map legend by clearing its menu check and syncing the panel to it.
    ''' </summary>
    Private Sub btnTitulo_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTitulo_1.Click
        mnuVerGra.Checked = False
        picLeyendaMapa.Visible = mnuVerGra.Checked
    End Sub
    Private Sub btnTitulo_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTitulo_2.Click

    End Sub
#End Region
#Region "Control Opciones Extendidas"
    ''' <summary>
    ''' Hides the parameters panel the same way, through its menu check.
    ''' </summary>
    Private Sub btnTitulo_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTitulo_11.Click
        mnuVerPar.Checked = False
        picParametros.Visible = mnuVerPar.Checked

    End Sub
    Private Sub btnTitulo_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTitulo_12.Click

    End Sub
#End Region


End Class 'frmGraficoSlug
