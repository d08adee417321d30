' Drives a run-control window over a computed network graph. It draws a pressure and elevation
' profile along a chosen path between two nodes, and shows five result values for a picked
' element. It also handles the run buttons, a grid of time milestones edited through an overlay
' panel, and map zooming. The handlers share form-level flags: bPausa, bCortaYa and bPausaNext
' tell the run what to do, bCerrarForm and bOtraVezNo decide whether closing is allowed, and
' bMeMeto, bPrimeraVez and bDibujaResto gate redrawing. Load must run first to set those gates,
' and pintaYa must run before element values are shown.
Imports braraZo
Imports funGDI
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funMisce
Imports funTrasero
Imports funTrasero.funDeclara
Imports funVistas
Imports funGrafos
Imports funCapas

Partial Public Class frmControlEjecucion_2

    Inherits ctlFormRelleno


    ''' <summary>
    ''' Rebuilds miGrafico from scratch and refills ListBox1 with the stations of the path. Series
    ''' are added only when both node combos and a path are selected, the pressure path has at least
    ''' two points, and at least one series checkbox is ticked. Otherwise the chart is left empty.
    ''' </summary>
    Private Sub generaPerfil()

        ' declaraciones
        Dim miSerie As clsSerieDatosXY
        Dim miSerie2 As clsSerieDatosXY
        Dim cRsserie As clsRepresentaSerie

        Dim w As Integer
        Dim nNodos As Integer
        ' The extremes start at the opposite end of the Single range, so the first point always
        ' replaces them. Both series feed the same four values, so the axes cover whichever series
        ' are drawn.
        Dim kmini As Single = Single.MaxValue
        Dim kmfin As Single = -Single.MaxValue
        Dim giini As Single = Single.MaxValue
        Dim gifin As Single = -Single.MaxValue

        ' Cleared here so the station list stays empty when no full selection exists.
        laListaNodosPerfil.Clear()

        Dim aXP() As Single
        Dim aYP() As Single
        Dim aXC() As Single
        Dim aYC() As Single

        Dim vClave As vTipoDuploObjeto
        Dim vNodo As vTipoDuplo
        Dim vNodoFin As vTipoDuplo
        Dim losNodosP As List(Of PointF)
        Dim losNodoc As List(Of PointF)

        Dim MiNodo As clsGrafoEleNodo
        Dim unnodo As clsGrafoEleNodo
        Dim miPf As PointF
        Dim miPc As PointF
        Dim elNodo As clsGrafoEleNodo

        '   Inicializaciones
        miGrafico = New funTrasero.clsGrafico
        With miGrafico
            .TipoDeSeries = Tipo_Serie.XY
            .Nombre = "Perfil"
        End With

        With miGrafico
            .TituloGrafico.Texto = ""
            .RotuloVertical = "Presión y/o Cota (m)"
            .RotuloHorizontal = "Longitud (m)"
        End With

        miGrafico.RemoveAll()

        '   generamos Perfil
        If cmbNodoIni.SelectedIndex >= 0 And cmbNodoFin.SelectedIndex >= 0 And cmbRecorridos.SelectedIndex >= 0 Then
            vNodoFin = CType(cmbNodoIni.SelectedItem, vTipoDuplo)
            elNodo = CType(eseGrafoOriginal.Item(vNodoFin.nIDE - 1), clsGrafoEleNodo)
            vNodo = CType(cmbNodoFin.SelectedItem, vTipoDuplo)
            MiNodo = CType(eseGrafoOriginal.Item(vNodo.nIDE - 1), clsGrafoEleNodo)

            vClave = CType(cmbRecorridos.SelectedItem, vTipoDuploObjeto)
            ' The selected path item carries its arcs as a Stack, which is passed unchanged to
            ' both profile searches.
            Dim pEle As Stack(Of clsGrafoEleArco) = CType(vClave.oDato, Stack(Of clsGrafoEleArco))

            losNodosP = buscaPerfil(eseGrafoOriginal, pEle, PRESION, True, laListaNodosPerfil)
            ' The list is cleared between the two searches, so after this line it holds only the
            ' nodes collected by the elevation search. Those are the nodes listed at the end.
            laListaNodosPerfil.Clear()
            losNodoc = buscaPerfil(eseGrafoOriginal, pEle, COTA, False, laListaNodosPerfil)

            If losNodosP.Count > 1 And (chkSer_1.Checked Or chkSer_2.Checked) Then
                nNodos = losNodosP.Count
                If chkSer_1.Checked Then
                    ' Arrays are sized to the point count, and filling starts at index 1. Index 0
                    ' is never set, so with 5 points the indexes 0..5 exist and 1..5 hold data.
                    ReDim aXP(nNodos)
                    ReDim aYP(nNodos)
                    w = 0

                    For Each miPf In losNodosP
                        w += 1
                        aXP(w) = miPf.X
                        aYP(w) = miPf.Y

                        kmini = fMin(kmini, aXP(w))
                        kmfin = fMax(kmfin, aXP(w))

                        giini = fMin(giini, aYP(w))
                        gifin = fMax(gifin, aYP(w))
                    Next miPf
                End If

                If chkSer_2.Checked Then
                    ' The elevation arrays take their size from the pressure point count, and the
                    ' loop below writes one entry per elevation point.
                    ReDim aXC(nNodos)
                    ReDim aYC(nNodos)
                    w = 0

                    For Each miPc In losNodoc
                        w += 1
                        aXC(w) = miPc.X
                        aYC(w) = miPc.Y

                        kmini = fMin(kmini, aXC(w))
                        kmfin = fMax(kmfin, aXC(w))

                        giini = fMin(giini, aYC(w))
                        gifin = fMax(gifin, aYC(w))
                    Next miPc
                End If

                ' After the loops, w holds the count from the last loop that ran. When both series
                ' are on, that is the elevation count. All four arrays are then resized to that
                ' length.
                If w > 0 Then
                    ReDim Preserve aXP(w)
                    ReDim Preserve aYP(w)
                    ReDim Preserve aXC(w)
                    ReDim Preserve aYC(w)

                    If chkSer_1.Checked Then
                        miSerie = New clsSerieDatosXY
                        miSerie.Nombre = "Presion"
                        ' The -1, -1 arguments are passed the same way for both series.
                        miSerie.insertarDatosVector(aXP, aYP, -1, -1, False)

                        ' Each series is added twice, once as a line and once as point markers, so
                        ' the profile shows both the trace and the individual nodes.
                        cRsserie = New clsRepresentaSerie(miSerie)
                        With cRsserie
                            .TipoRepresentacion = Tipo_Representacion.Lineas
                            .miColor = Drawing.Color.Maroon
                            .Grosor = 2
                            .Visible = True
                            .Tag = "Lineas_1"
                        End With
                        miGrafico.AddSerie(cRsserie)
                        cRsserie = Nothing

                        cRsserie = New clsRepresentaSerie(miSerie)
                        With cRsserie
                            .TipoRepresentacion = Tipo_Representacion.Puntos
                            .miColor = Drawing.Color.Blue
                            .Grosor = 8
                            .Visible = True
                            .bMultiSimbol = False
                            .Tag = "Puntos_1"
                            .bRotulos = True
                            .rotuTexto.X = 0
                            .rotuTexto.Y = -10
                            .rotuTexto.ColorFont = New clsColorSerializable(Drawing.Color.Red)
                            ' The For loop below reuses w as its counter, so the point count is
                            ' saved first. Labels "1".."n" match the "(n)" prefixes in the station
                            ' list.
                            nNodos = w
                            ReDim .aRotulos(nNodos)

                            For w = 1 To nNodos
                                .aRotulos(w) = w.ToString
                            Next w
                        End With
                        miGrafico.AddSerie(cRsserie)
                        cRsserie = Nothing
                    End If

                    If chkSer_2.Checked Then
                        miSerie2 = New clsSerieDatosXY
                        miSerie2.Nombre = "Cota"
                        miSerie2.insertarDatosVector(aXC, aYC, -1, -1, False)

                        cRsserie = New clsRepresentaSerie(miSerie2)
                        With cRsserie
                            .TipoRepresentacion = Tipo_Representacion.Lineas
                            .miColor = Drawing.Color.Blue
                            .Grosor = 2
                            .Visible = True
                            .Tag = "Lineas_2"
                        End With
                        miGrafico.AddSerie(cRsserie)
                        cRsserie = Nothing

                        cRsserie = New clsRepresentaSerie(miSerie2)
                        With cRsserie
                            .TipoRepresentacion = Tipo_Representacion.Puntos
                            .miColor = Drawing.Color.DarkGreen
                            .Grosor = 8
                            .Visible = True
                            .bMultiSimbol = False
                            .Tag = "Puntos_2"
                            ' Elevation points get number labels only when the pressure series is
                            ' off, so the numbers are never drawn twice. This also keeps w equal
                            ' to the point count here, because the pressure label loop that moves
                            ' w past it did not run.
                            If Not chkSer_1.Checked Then
                                .bRotulos = True
                                .rotuTexto.X = 0
                                .rotuTexto.Y = -10
                                .rotuTexto.ColorFont = New clsColorSerializable(Drawing.Color.Red)
                                nNodos = w
                                ReDim .aRotulos(nNodos)

                                For w = 1 To nNodos
                                    .aRotulos(w) = w.ToString
                                Next w
                            End If
                        End With
                        miGrafico.AddSerie(cRsserie)
                        cRsserie = Nothing
                    End If

                    ' The X axis is fixed from 0 to the longest distance plus 1, passed through
                    ' ajusta with mode 1. The Y axis is left free, with its bounds set from the
                    ' lowest value minus 1 (mode 2) and the highest plus 1 (mode 1).
                    miGrafico.EjeX.TopeZoom = False
                    miGrafico.EjeX.EscalaFija = True
                    miGrafico.EjeX.ZoomMin = 0
                    miGrafico.EjeX.ZoomMax = ajusta(CByte(1), CDbl(kmfin + 1), 10)

                    miGrafico.EjeY.EscalaFija = False
                    miGrafico.EjeY.ZoomMin = ajusta(CByte(2), CDbl(giini - 1), 10)
                    miGrafico.EjeY.ZoomMax = ajusta(CByte(1), CDbl(gifin + 1), 10)

                    miGrafico.pintaCuadricula = True
                End If
            End If
        End If

        '   Incluyendo las estaciones del recorrido
        '
        w = 0
        ' This runs whether or not a chart was built, and numbers each station as "(n) text [id]"
        ' in path order.
        ListBox1.Items.Clear()
        For Each unnodo In laListaNodosPerfil
            w += 1
            ListBox1.Items.Add(New vTipoDuploObjeto(unnodo, "(" & w.ToString & ") " & unnodo.Texto & " [" & unnodo.ToString & "]"))
        Next unnodo

    End Sub
    ''' <summary>
    ''' Fills lblDatos_1..5 for the element chosen in cmbElementos. It needs a selection, pintaYa
    ''' having set bDibujaResto, and loaded AUX1_Tempo. Elements are matched by IDE through the Tag
    ''' of the computed graph's arcs or nodes.
    ''' </summary>
    Private Sub meteInfoElemento()

        Dim unArco As clsGrafoEleArco
        Dim unEle As clsGrafoEle
        Dim unNodo As clsGrafoEleNodo
        Dim nOrdenArco As Integer
        Dim nOrden As Integer
        Dim cveEsta As Integer
        Dim nA As Integer
        Dim nN As Integer
        Dim w As Integer

        If cmbElementos.SelectedIndex >= 0 And bDibujaResto And AUX1_Tempo IsNot Nothing Then
            Dim v As vTipoDuplo

            panDatosEle.Visible = True

            v = CType(cmbElementos.SelectedItem, vTipoDuplo)
            cveEsta = v.nIDE
            ' Combo items store a 1-based IDE, while the graph list is indexed from 0, hence the
            ' minus one.
            unEle = CType(eseGrafoOriginal.Item(cveEsta - 1), clsGrafoEle)

            ' The node scan runs from 1 to Count - 1, while the arc scan runs from 1 to the full
            ' arc count.
            nN = funGrafoMuni._miGrafo.ListaNodos.Count - 1
            nA = funGrafoMuni._miGrafo.ListaArcos.Count

            If unEle.TipoNodo = TipoNodos.Sondeo Then
                '   Es un sondeo
                '
                For nOrden = 1 To NCON
                    ' A borehole is found through the conduit whose Tag is its node. Its values
                    ' are read from the arc arrays, indexed by that arc's Orden, and the first
                    ' match ends the scan.
                    unArco = aCONDUC(nOrden)
                    If TypeOf unArco.Tag Is clsGrafoEleNodo Then
                        If CType(unArco.Tag, clsGrafoEleNodo).IDE = unEle.IDE Then
                            lblDatos_1.Text = evaluaDoble(unArco.Variable(2), 2, "#,##0.00")
                            nOrdenArco = unArco.Orden
                            lblDatos_2.Text = evaluaDoble(AUX1_Tempo(nOrdenArco), 2, "#,##0.00")
                            lblDatos_3.Text = evaluaDoble(AUX3_Tempo(nOrdenArco), 2, "#,##0.00")
                            lblDatos_4.Text = evaluaDoble(AUX4_Tempo(nOrdenArco), 2, "#,##0.00")
                            lblDatos_5.Text = evaluaDoble(AUX5_Tempo(nOrdenArco), 2, "#,##0.00")

                            Exit For
                        End If
                    End If
                Next nOrden
            Else
                If optTipoEle_1.Checked Then
                    '   datos de nodo
                    '
                    For w = 1 To nN
                        ' Node values are indexed by the node's position w in the order, not by an
                        ' Orden property. This loop has no Exit For, so a later match would
                        ' overwrite the labels.
                        unNodo = funGrafoMuni._miGrafo.OrdenNodo(w)
                        If TypeOf unNodo.Tag Is clsGrafoEleNodo Then
                            If CType(unNodo.Tag, clsGrafoEleNodo).IDE = unEle.IDE Then
                                lblDatos_1.Text = evaluaDoble(PRESION(w), 2, "#,##0.00")
                                lblDatos_2.Text = evaluaDoble(AUX2_Tempo(w), 2, "#,##0.00")
                                lblDatos_3.Text = evaluaDoble(AUX6_Tempo(w), 2, "#,##0.00")
                                lblDatos_4.Text = evaluaDoble(AUX7_Tempo(w), 2, "#,##0.00")
                                lblDatos_5.Text = evaluaDoble(AUX8_Tempo(w), 2, "#,##0.00")
                            End If
                        End If
                    Next w
                Else
                    '   Es un arco
                    '
                    For nOrdenArco = 1 To nA
                        ' Arcs are matched by IDE, and AUX*_Tempo are read at the arc's own Orden,
                        ' which can differ from the loop position.
                        unArco = funGrafoMuni._miGrafo.OrdenArco(nOrdenArco)
                        If TypeOf unArco.Tag Is clsGrafoEleArco Then
                            If CType(unArco.Tag, clsGrafoEleArco).IDE = unEle.IDE Then
                                lblDatos_1.Text = evaluaDoble(unArco.Variable(2), 2, "#,##0.00")
                                nOrden = unArco.Orden
                                lblDatos_2.Text = evaluaDoble(AUX1_Tempo(nOrden), 2, "#,##0.00")
                                lblDatos_3.Text = evaluaDoble(AUX3_Tempo(nOrden), 2, "#,##0.00")
                                lblDatos_4.Text = evaluaDoble(AUX4_Tempo(nOrden), 2, "#,##0.00")
                                lblDatos_5.Text = evaluaDoble(AUX5_Tempo(nOrden), 2, "#,##0.00")

                                Exit For
                            End If
                        End If
                    Next nOrdenArco
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Allows element values to be shown from now on. On the first call, and only while the map is
    ''' visible, it fits the map to the active layer plus a 10% margin. It then redraws everything.
    ''' </summary>
    Public Sub pintaYa()
        bDibujaResto = True
        If bPrimeraVez And bMonitorVisible Then
            bPrimeraVez = False
            With miVista
                .SetRecuadroMapa(.GetRecuadroMapa(picMapa, TipoRecuadroVista.CapaActiva).ExtentPlusPorcentaje(10), True, True, True, False)
            End With
        End If

        ' The map view is always redrawn here. Profile and element redraws take their defaults of
        ' True.
        refrescar(True)

    End Sub

    ''' <summary>
    ''' Runs in a fixed order: redraw the map view if asked, repaint picMapa, refresh element
    ''' graphics, redraw the profile if asked, repaint picPerfil. The result is always True.
    ''' </summary>
    Public Function refrescar(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True, Optional ByVal bRedibujaPerfil As Boolean = True) As Boolean

        If bRedibujaVista Then dibujar(True, True, False, True)

        picMapa.Refresh()

        refresEleGraf(0, bRedibujaEleGr)

        If bRedibujaPerfil Then
            dibujarPerfil(True, True)
        End If

        picPerfil.Refresh()

        Return True

    End Function

    Public Sub refresEleGraf(Optional ByVal nQue As Integer = 0, Optional ByVal bRedibuja As Boolean = True)

    End Sub

    ''' <summary>
    ''' Dispatches on the number taken from the button's name.
    ''' </summary>
    Private Sub btnAccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccion_1.Click, btnAccion_2.Click, btnAccion_3.Click, btnAccion_6.Click

        Dim theBoton As Button
        Dim w As Integer
        Dim Result2 As Boolean

        theBoton = CType(sender, Button)
        w = getIndex(theBoton.Name)

        Select Case w
            Case 1
                ' Saves the pause state before clearing it. A new calculation starts only when the
                ' run was not paused; resuming from a pause just clears the flags.
                Result2 = bPausa
                bCortaYa = False
                bPausa = False
                btnAccion_1.Visible = False
                btnAccion_2.Visible = True

                ' While the run is active, the table, minute and step buttons plus the settings
                ' groups are disabled. Pausing (case 2) re-enables them.
                btnAccion_4.Enabled = False
                btnAccion_5.Enabled = False
                btnAccion_6.Enabled = False

                GroupBox3.Enabled = False
                panEscalas.Enabled = False

                If Result2 = False Then ejecutaCOPULA_2()

            Case 2

                bPausa = True
                btnAccion_1.Visible = True
                btnAccion_2.Visible = False

                btnAccion_4.Enabled = True
                btnAccion_5.Enabled = True
                btnAccion_6.Enabled = True

                GroupBox3.Enabled = True
                panEscalas.Enabled = True

            Case 3, 4

                ' Button 3 sets the cut flag. If the run was cut or paused, the result tables are
                ' dropped.
                If w = 3 Then bCortaYa = True
                If bCortaYa Or bPausa Then misTablas = Nothing

                bPausa = False
                bOtraVezNo = False

                ' bCerrarForm is set before hiding, so FormClosing lets a real close through
                ' afterwards. The form is hidden rather than closed, and the owner is told through
                ' MeHeCerrado.
                bCerrarForm = True
                Me.Hide()
                RaiseEvent MeHeCerrado()

            Case 6
                ' Leaves pause but raises bPausaNext.
                bPausaNext = True
                bPausa = False

        End Select

    End Sub

    Private Sub btnAccion_4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAccion_4.Click
        sacaTablas()
        RaiseEvent MostrarTablas(Me, True)
    End Sub
    ''' <summary>
    ''' Builds a minute-level result container from the AUX*_H arrays for the paused milestone's day
    ''' and month, then passes it to the owner.
    ''' </summary>
    Private Sub btnAccion_5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAccion_5.Click

        Dim nHi As Integer
        Dim miCursor As Cursor = System.Windows.Forms.Cursor.Current

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Creamos ya el contenedor para los resultados
        '
        misTablasMin = New clsGrafoSalida(funGrafoMuni._miGrafo)

        With misTablasMin
            .Titulo = "Resultado de cálculo del grafo: " & .MiGrafo.Nombre & " ( Día: " & _hitoEnPausa.nDia.ToString & " - Mes: " & aMesesLargo(_hitoEnPausa.nMes) & " )"
        End With

        ' Ejecutando el proceso
        '
        SALIDA_4(eseGrafoOriginal, misTablasMin, AUX1_H, AUX2_H, AUX3_H, AUX4_H, AUX6_H, AUX7_H, AUX8_H, AUX5_H)

        ' Only the first tab gets a caption, "Minutes of day d/m". All later tab captions are
        ' blanked.
        misTablasMin.misPestas(1) = "Minutos del día " & _hitoEnPausa.nDia.ToString & "/" & _hitoEnPausa.nMes.ToString

        For nHi = 2 To misTablasMin.misPestas.GetUpperBound(0)
            misTablasMin.misPestas(nHi) = ""
        Next nHi

        ' The cursor is restored before raising the event, so the owner's display does not run
        ' under the wait cursor.
        System.Windows.Forms.Cursor.Current = miCursor

        RaiseEvent MostrarTablasMinu(Me, misTablasMin, True)

    End Sub

    ''' <summary>
    ''' First/previous/next/last navigation over the milestone grid's binding. Previous never goes
    ''' below 0, and next never goes past Count - 1: at position 4 of 5 rows, next stays at 4.
    ''' </summary>
    Private Sub btnDatos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDatos_11.Click, btnDatos_12.Click, btnDatos_13.Click, btnDatos_14.Click

        Dim cm As CurrencyManager
        Dim miPos As Integer
        Dim pos As Integer
        Dim nIndice As Integer

        If dv_1 Is Nothing Then Exit Sub

        Dim elBoton As Windows.Forms.Button = CType(sender, Windows.Forms.Button)
        pos = getIndex(elBoton.Name)

        cm = CType(DataGridView_1.BindingContext(dv_1), CurrencyManager)
        miPos = cm.Position

        Select Case pos
            Case 11
                nIndice = 0
            Case 12
                nIndice = fMax(0, miPos - 1)
            Case 13
                nIndice = fMin(miPos + 1, cm.Count - 1)
            Case 14
                nIndice = cm.Count - 1
        End Select

        cm.Position = nIndice

        ' Shows the record now at the binding's position.
        escribeEnReg(cm)

    End Sub

    ''' <summary>
    ''' Buttons 1 to 4 add, edit, delete and clear milestones. Add and edit open the picParametros
    ''' overlay, whose OK and cancel are handled in cmdOK_Click.
    ''' </summary>
    Private Sub btnEstacion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEstacion_1.Click, btnEstacion_2.Click, btnEstacion_3.Click, btnEstacion_4.Click

        Dim result As DialogResult
        Dim nReg As Integer
        Dim posi As Integer
        Dim bVoyAEditar As Boolean = False
        Dim nuevoItem As vHitoTempo

        Dim elBoton As Windows.Forms.Button = CType(sender, Windows.Forms.Button)
        posi = getIndex(elBoton.Name)

        Select Case posi
            Case 1
                Dim nuevo As New vHitoTempo
                With nuevo
                    ' A new milestone starts at minute 60 and hour 24, the same values cmdOK_Click
                    ' forces when the cut type ignores minutes or hours. The day and month start
                    ' at 1.
                    .nMinuto = 60
                    .nHora = 24
                    .nDia = 1
                    .nMes = 1
                End With
                nuevoItem = nuevo
                _hitoActual = nuevoItem

                bHitoNuevo = True
                bVoyAEditar = True

            Case 2

                nuevoItem = itemActivo()
                ' A month of 0 is treated as no active item, so nothing is edited or deleted.
                If nuevoItem.nMes > 0 Then
                    _hitoActual = nuevoItem
                    bHitoNuevo = False
                    bVoyAEditar = True
                End If

            Case 3
                nuevoItem = itemActivo()
                If nuevoItem.nMes > 0 Then
                    Dim cadena As String = APLI_TRASERO_AVISO105_1b & "Item: " & APLI_TRASERO_UNIS_DIA & _
                        " " & nuevoItem.nDia & " " & APLI_TRASERO_UNIS_MES & " " & nuevoItem.nMes & " " & APLI_TRASERO_AVISO105_2

                    result = MessageBox.Show(cadena, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                    If result = Windows.Forms.DialogResult.Yes Then
                        ' Reselects a row near the deleted one. The 0-based row index plus one is
                        ' clamped between 1 and the new count. Deleting row index 4 of 5 leaves 4
                        ' items, and min(5, 4) gives 4.
                        nReg = DataGridView_1.CurrentCell.RowIndex
                        _laListaHitos.Remove(nuevoItem)
                        cargaTabla()

                        nReg = fMax(1, fMin(nReg + 1, _laListaHitos.Count))
                        cambiaLinea(DataGridView_1, nReg)
                        bHayCambios = True

                    End If
                End If

            Case 4
                result = MessageBox.Show(APLI_GENE_AVISO91 & ".", APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

                If result = Windows.Forms.DialogResult.OK Then
                    _laListaHitos.Clear()
                    cargaTabla()
                End If

        End Select

        If bVoyAEditar Then

            ' Loads the milestone into the four spinners, then locks the main panels while the
            ' overlay is open.
            NumericUpDown_1.Value = _hitoActual.nMinuto
            NumericUpDown_2.Value = _hitoActual.nHora
            NumericUpDown_3.Value = _hitoActual.nDia
            NumericUpDown_4.Value = _hitoActual.nMes

            panCenBotCen.Enabled = False
            panEscalas.Enabled = False
            picParametros.Visible = True

        End If

    End Sub

    Private Sub btnMapa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMapa_1.Click, btnMapa_2.Click

        Dim theBoton As Button
        Dim w As Integer

        theBoton = CType(sender, Button)
        w = getIndex(theBoton.Name)

        Select Case w
            Case 1
                With miVista
                    .SetRecuadroMapa(.GetRecuadroMapa(picMapa, TipoRecuadroVista.CapaActiva).ExtentPlusPorcentaje(10), True, True, True, False)
                End With
            Case 2
                ' Goes back to the previous map extent without adding a margin.
                miVista.SetRecuadroMapa(miVista.GetRecuadroMapa(picMapa, TipoRecuadroVista.Anterior), False, False, True, False)
        End Select

    End Sub
    Private Sub chkEnlace_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnlace.CheckedChanged
        If chkEnlace.Checked Then
        Else
        End If
    End Sub
    ''' <summary>
    ''' Collapsing to height 220 matches the size set at load. Expanding restores nAltoFormu and
    ''' paints, which fits the map on the first visible paint.
    ''' </summary>
    Private Sub chkMapa_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMapa.CheckedChanged
        If chkMapa.Checked Then
            bMonitorVisible = True
            Me.Height = nAltoFormu
            pintaYa()
        Else
            bMonitorVisible = False
            Me.Height = 220
        End If

    End Sub
    Private Sub chkSer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSer_1.CheckedChanged, chkSer_2.CheckedChanged
        Dim w As Integer
        Dim theCheck As CheckBox

        theCheck = CType(sender, CheckBox)
        w = getIndex(theCheck.Name)

        ' Redraws only after load has set bMeMeto, so checkbox changes made during setup do
        ' nothing.
        If bMeMeto Then refrescar()


    End Sub
    Private Sub cmbElementos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbElementos.SelectedIndexChanged

        Dim cveEsta As Integer
        Dim vClave As vTipoDuplo
        Dim unEle As clsGrafoEle

        If cmbElementos.SelectedIndex >= 0 Then
            vClave = CType(cmbElementos.SelectedItem, vTipoDuplo)
            cveEsta = vClave.nIDE
            unEle = CType(eseGrafoOriginal.Item(cveEsta - 1), clsGrafoEle)
            ' Line-based elements and boreholes get no map labels. Every other element turns them
            ' on.
            Dim bSinRotulos As Boolean = unEle.TipoBase = TipoFormas.Lineas Or unEle.TipoNodo = TipoNodos.Sondeo
            cambiaRotulos(Not bSinRotulos)
        End If

        panDatosEle.Visible = cmbElementos.SelectedIndex >= 0

    End Sub
    ''' <summary>
    ''' A path search needs both ends. Choosing either end reruns buscaPerfiles and then redraws,
    ''' and the other combo's handler does the same.
    ''' </summary>
    Private Sub cmbNodoIni_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNodoIni.SelectedIndexChanged

        If cmbNodoIni.SelectedIndex >= 0 And cmbNodoFin.SelectedIndex >= 0 Then
            buscaPerfiles()
            refrescar(True)
        End If

    End Sub
    Private Sub cmbNodoFin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNodoFin.SelectedIndexChanged
        If cmbNodoIni.SelectedIndex >= 0 And cmbNodoFin.SelectedIndex >= 0 Then
            buscaPerfiles()
            refrescar(True)
        End If

    End Sub
    Private Sub cmbRecorridos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecorridos.SelectedIndexChanged
        If cmbRecorridos.SelectedIndex >= 0 Then
            refrescar(True)
        End If
    End Sub
    ''' <summary>
    ''' Opens a font dialog for text style 1 or 2, preset with that style's font and colour. If
    ''' accepted, it stores them as serializable types and previews them on the matching label.
    ''' </summary>
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_1.Click, cmdBuscar_2.Click

        Dim theBoton As Button
        Dim w As Integer
        Dim dlgCaja As System.Windows.Forms.FontDialog
        Dim dr As DialogResult

        theBoton = CType(sender, Button)
        w = getIndex(theBoton.Name)

        dlgCaja = New System.Windows.Forms.FontDialog
        dlgCaja.Font = CType(If(w = 1, miTexto_1.Font, miTexto_2.Font), System.Drawing.Font)
        dlgCaja.Color = If(w = 1, miTexto_1.ColorFont.Color, miTexto_2.ColorFont.Color)
        dlgCaja.ShowColor = True
        dlgCaja.AllowSimulations = True

        dr = dlgCaja.ShowDialog()

        If dr = System.Windows.Forms.DialogResult.OK Then

            If w = 1 Then
                ' These CType calls convert between the dialog's Font and Color and the
                ' serializable wrappers, in both directions.
                miTexto_1.Font = CType(dlgCaja.Font, clsFontSerializable)
                miTexto_1.ColorFont = CType(dlgCaja.Color, clsColorSerializable)
                lblFuente_1.Font = CType(miTexto_1.Font, System.Drawing.Font)
                lblFuente_1.ForeColor = miTexto_1.ColorFont.Color
                lblFuente_1.Text = miTexto_1.Font.Name
            Else
                miTexto_2.Font = CType(dlgCaja.Font, clsFontSerializable)
                miTexto_2.ColorFont = CType(dlgCaja.Color, clsColorSerializable)
                lblFuente_2.Font = CType(miTexto_2.Font, System.Drawing.Font)
                lblFuente_2.ForeColor = miTexto_2.ColorFont.Color
                lblFuente_2.Text = miTexto_2.Font.Name
            End If

        End If


    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK_0.Click, cmdOK_1.Click

        Dim w As Integer
        Dim r As Integer
        Dim theBoton As Button

        theBoton = CType(sender, Button)
        w = getIndex(theBoton.Name)

        ' Button 1 accepts the overlay and button 0 cancels it. Both unlock the panels below.
        If w = 1 Then
            ' The month counts simulated months from the start, as the run compares it.
            Dim elAno As Date = funGrafoMuni._miGrafo.FechaInicio.AddMonths(CInt(NumericUpDown_4.Value) - 1)

            ' When nTipoCorte is above 1 the minute is forced to 60, and when above 2 the hour is
            ' forced to 24, so coarser cuts ignore those spinners.
            _hitoActual.nMinuto = If(nTipoCorte > 1, CByte(60), CByte(NumericUpDown_1.Value))
            _hitoActual.nHora = If(nTipoCorte > 2, CByte(24), CByte(NumericUpDown_2.Value))
            ' The day is capped at the length of the target month, so a day of 31 becomes 30 in a
            ' 30-day month.
            _hitoActual.nDia = fMin(CByte(NumericUpDown_3.Value), CByte(Date.DaysInMonth(elAno.Year, elAno.Month)))
            _hitoActual.nMes = CByte(NumericUpDown_4.Value)

            If bHitoNuevo Then
                ' A new milestone is appended, so r is its 0-based index. An edit replaces the
                ' item in place at the current row.
                r = _laListaHitos.Count
                _laListaHitos.Add(_hitoActual)
            Else
                r = DataGridView_1.CurrentCell.RowIndex
                _laListaHitos.RemoveAt(r)
                _laListaHitos.Insert(r, _hitoActual)
            End If

            cargaTabla()

            ' The row is passed to cambiaLinea as index plus one, the same offset the delete path
            ' uses.
            r = r + 1
            cambiaLinea(DataGridView_1, r)
        End If

        If w < 2 Then
            panCenBotCen.Enabled = True
            panEscalas.Enabled = True
            picParametros.Visible = False
        End If

    End Sub

    Private Sub DataGridView_1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting

        If e.Value Is Nothing Then Return
        ' Header cells (row -1) are handed to the shared header painter. Data cells keep the
        ' default painting.
        If e.RowIndex = -1 Then e = funParaDataGridView.pintaCabecera(e, Me.Font)

    End Sub
    Private Sub DataGridView_1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_1.CurrentCellChanged

        Dim cm As CurrencyManager

        ' Keeps the record display in step with the grid's current position.
        cm = CType(DataGridView_1.BindingContext(dv_1), CurrencyManager)
        escribeEnReg(cm)

    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' While bOtraVezNo is set, every close attempt is cancelled.
        If bOtraVezNo Then
            e.Cancel = True
        Else
            If bCerrarForm = False Then
                ' A close not started by the stop button is routed through it. That hides the form
                ' and raises MeHeCerrado, and the real close is cancelled, so the form stays
                ' alive.
                btnAccion_Click(btnAccion_3, New System.EventArgs)
                e.Cancel = True
            End If
            ' Unchecking the map runs its handler, which collapses the height back to 220.
            If chkMapa.Checked Then chkMapa.Checked = False
        End If

    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        elToolTip = New ToolTip
        sIdioma = IdiomaDeLaLibreria

        Establecer_Idioma()

        ' Starts collapsed at 1000×220, centred horizontally at the top of the primary screen.
        ' Only the location is applied by SetBounds.
        Me.Size = New Size(1000, 220)
        Me.MinimumSize = New Size(1000, 220)

        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, 0, 0, 0, BoundsSpecified.Location)

        ' Fin de internacion
        picParametros.Parent = Me
        picParametros.BringToFront()

        iniFormu()

        optMapa_0.Checked = True

        ' These flags are set after iniFormu, so checkbox events raised during setup do not
        ' trigger redraws.
        bMeMeto = True
        bPrimeraVez = True
        bSiDibujo = True

        DaButi()

        If bMonitorVisible Then
            With miVista
                ' At load the map fits the active layer exactly, without the 10% margin used by
                ' pintaYa and the zoom button.
                .SetRecuadroMapa(.GetRecuadroMapa(picMapa, TipoRecuadroVista.CapaActiva), True, True, True, False)
            End With
        End If

    End Sub


End Class
