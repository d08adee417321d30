' Part of the execution-control form that tracks the current time milestone from the data grid,
' pauses or aborts the running calculation, builds the result tables, and paints computed values
' over the graph map and the profile chart. The grid's currency position feeds escribeEnReg and
' itemActivo, which keep _hitoActual in step with the selected row. The calculation loop calls
' gestionInterrupcion at each step, and that method waits while bPausa is set. The map is redrawn
' through dibujar, which uses bSiDibujo to block nested redraws. dibujarResto then labels nodes
' and arcs from the AUX*_Tempo arrays, according to the indices chosen in the two variable combos
' set up by iniFormu.
Imports funGDI
Imports funGene

Imports funTrasero
Imports funCapas
Imports funVistas

Partial Public Class frmControlEjecucion_2
    Inherits braraZo.ctlFormRelleno

#Region "atributos"

#Region "Formulario"


#Region "Gestora de tiempo"

#Region "tabla mensual Nudos"

#End Region

#Region "Simulación"

#End Region

#End Region

#End Region

#Region "Azules"

#End Region

#Region "Recursos gráficos para dibujar"

#End Region

#End Region

#Region "propiedades"

#Region "Formulario"

#Region "Gestora de tiempo"

#End Region

#Region "Azules"


#End Region

#Region "Grafico"

#End Region

#End Region

#End Region

    ''' <summary>
    ''' Shows the "position of count" text and keeps the grid's current cell on the binding
    ''' position. It reloads the milestone only when the row differs from the last one handled, so
    ''' repeated position events for the same row are ignored.
    ''' </summary>
    Private Sub escribeEnReg(ByVal cm As CurrencyManager)
        ' Static, so it keeps its value between calls. A value of -1 means no row has been handled
        ' yet, which makes the first valid row always count as a change.
        Static nFilaAnterior As Integer = -1
        Dim nFila As Integer
        Dim elHito As vHitoTempo

        If cm.Position >= 0 Then
            lblRegistros.Text = (cm.Position + 1).ToString & " " & funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_DE & " " & cm.Count.ToString
            ' Column 1 is used to move the current cell. The check avoids setting it again when
            ' the grid already sits on that row.
            If DataGridView_1.CurrentCell Is Nothing OrElse cm.Position <> DataGridView_1.CurrentCell.RowIndex Then
                DataGridView_1.CurrentCell = DataGridView_1(1, cm.Position)
            End If
            nFila = DataGridView_1.CurrentCell.RowIndex
            If nFila <> nFilaAnterior Then
                elHito = itemActivo()
                ' itemActivo returns a milestone with nMes = 0 when there is no position, so that
                ' value never replaces the current milestone.
                If elHito.nMes > 0 Then
                    _hitoActual = elHito
                End If
                nFilaAnterior = nFila
            End If
        Else
            lblRegistros.Text = ""
            nFilaAnterior = -1
        End If
    End Sub

    ''' <summary>
    ''' Called at each calculation step to report progress and apply a pause. It returns True only
    ''' when bCortaYa is set during a pause, which tells the caller to stop.
    ''' </summary>
    Private Function gestionInterrupcion(ByVal elHito As vHitoTempo, ByVal NUMDIA As Integer) As Boolean
        ' With nTipoCorte = 4 progress counts months, for example "3 de 12 meses". Any other value
        ' counts days, for example "120 de 365 días".
        If nTipoCorte = 4 Then
            lblAviso.Text = elHito.nMes.ToString & " de 12 meses"
        Else
            lblAviso.Text = NUMDIA.ToString & " de 365 días"
        End If
        actualizaLabels(1, elHito)
        ' The second set of labels and the repaint run only when the monitor is visible and the
        ' link box is ticked.
        If bMonitorVisible And chkEnlace.Checked Then
            actualizaLabels(2, elHito)
            pintaYa()
        End If
        ' bPausaNext lets the loop run one more step before pausing, because it becomes bPausa and
        ' is then cleared.
        If bPausaNext Then
            bPausa = True
            bPausaNext = False
        End If
        If bPausa Then
            _hitoEnPausa = elHito
            ' Application.DoEvents keeps the form responsive, so UI handlers can clear bPausa to
            ' resume or set bCortaYa to end the wait with True.
            Do While bPausa
                Application.DoEvents()
                If bCortaYa Then
                    Return True
                End If
            Loop
        End If
        Return False
    End Function

    ''' <summary>
    ''' Sets the form's starting state. The controls are configured before actualizaGrid and
    ''' cargaTabla fill the grid, and escribeEnReg then reads the resulting binding position.
    ''' </summary>
    Private Sub iniFormu()
        panBotones_1.Visible = False
        picParametros.Visible = False
        btnAccion_4.Enabled = False
        btnAccion_5.Enabled = False
        btnAccion_6.Enabled = False
        NumericUpDown_1.Minimum = 1
        NumericUpDown_1.Maximum = 60
        NumericUpDown_1.Increment = 1
        NumericUpDown_1.Value = 60
        NumericUpDown_2.Minimum = 1
        NumericUpDown_2.Maximum = 24
        NumericUpDown_2.Increment = 1
        NumericUpDown_2.Value = 24
        NumericUpDown_3.Minimum = 1
        NumericUpDown_3.Maximum = 31
        NumericUpDown_3.Increment = 1
        NumericUpDown_4.Minimum = 1
        NumericUpDown_4.Maximum = 12
        NumericUpDown_4.Increment = 1
        bMonitorVisible = False
        chkEnlace.Checked = True
        btnAccion_2.Visible = False
        btnAccion_5.Visible = funGrafoMuni.MatrizMinu
        lblTitulo.Text = "Control de ejecución de los cálculos del grafo"
        lblAviso.Text = "Dar al Play para iniciar el cálculo"
        CtlXpProgressBar1.Position = 0
        CtlXpProgressBar1.Text = ""
        actualizaLabels(1, 0, 0, 0, 0)
        actualizaLabels(2, 0, 0, 0, 0)
        ' The starting cut type is 3, so gestionInterrupcion reports days until the value is
        ' changed to 4.
        nTipoCorte = 3
        lblMin.Visible = False
        lblHor.Visible = False
        lblMin_2.Visible = False
        lblHor_2.Visible = False
        optTipoSer_3.Checked = True
        chkSer_1.Checked = True
        chkSer_2.Checked = False
        DataGridView_1.Tag = "Hitos"
        actualizaGrid()
        cargaTabla()
        Dim cm As CurrencyManager = CType(DataGridView_1.BindingContext(dv_1), CurrencyManager)
        escribeEnReg(cm)

        ' The map font is converted to the serializable font type for the label settings, then
        ' converted back to a Font for the sample label. Node labels use black and arc labels use
        ' red.
        miTexto_1 = New clsTexto With {
            .Font = CType(picMapa.Font, clsFontSerializable),
            .ColorFont = New clsColorSerializable(Color.Black),
            .Alineacion = funGDI.funGDI.AlineacionesTexto.CC}
        lblFuente_1.Font = CType(miTexto_1.Font, Font)
        lblFuente_1.ForeColor = miTexto_1.ColorFont.Color
        lblFuente_1.Text = miTexto_1.Font.Name

        miTexto_2 = New clsTexto With {
            .Font = CType(picMapa.Font, clsFontSerializable),
            .ColorFont = New clsColorSerializable(Color.Red),
            .Alineacion = funGDI.funGDI.AlineacionesTexto.CC}
        lblFuente_2.Font = CType(miTexto_2.Font, Font)
        lblFuente_2.ForeColor = miTexto_2.ColorFont.Color
        lblFuente_2.Text = miTexto_2.Font.Name

        ' The item order is a contract with dibujarResto: index 0 draws nothing, 1 is pressure,
        ' and 2 to 5 select AUX2, AUX6, AUX7 and AUX8. The last two names come from the graph's
        ' first two solutes.
        cmbVaris_1.Items.Clear()
        cmbVaris_1.Items.Add("Ninguna")
        cmbVaris_1.Items.Add("Presión (m)")
        cmbVaris_1.Items.Add("Almacenamiento (m3)")
        cmbVaris_1.Items.Add("Coste (€)")
        cmbVaris_1.Items.Add(funGrafoMuni._miGrafo.Solutos(0) & " (mg/l)")
        cmbVaris_1.Items.Add(funGrafoMuni._miGrafo.Solutos(1) & " (mg/l)")
        cmbVaris_1.SelectedIndex = 0
        ' For arcs, index 1 draws flow from the conduit array, and 2 to 5 select AUX1, AUX3, AUX4
        ' and AUX5 in this order.
        cmbVaris_2.Items.Clear()
        cmbVaris_2.Items.Add("Ninguna")
        cmbVaris_2.Items.Add("Caudal (m3/h)")
        cmbVaris_2.Items.Add("Volumen (m3)")
        cmbVaris_2.Items.Add("Coste T. potencia (€)")
        cmbVaris_2.Items.Add("Coste T. energía (€)")
        cmbVaris_2.Items.Add("Horas funcionamiento")
        cmbVaris_2.SelectedIndex = 0
        optTipoEle_1.Checked = True
        panDatosEle.Visible = False
        funGrafos.cargaCombo(cmbNodoIni, eseGrafoOriginal, Nothing, 17, False, False, False)
        cmbNodoIni.Sorted = True
        funGrafos.cargaCombo(cmbNodoFin, eseGrafoOriginal, Nothing, 17, False, False, False)
        cmbNodoFin.Sorted = True
        ListBox1.Sorted = False
        bHayCambios = False
    End Sub

    ''' <summary>
    ''' Maps the grid row at the binding position to its milestone through the row's ID cell. IDs
    ''' are treated as 1-based positions in _laListaHitos, so ID 5 reads element 4.
    ''' </summary>
    Private Function itemActivo() As vHitoTempo
        Dim cm As CurrencyManager = CType(DataGridView_1.BindingContext(dv_1), CurrencyManager)
        Dim nID As Integer
        Dim laFila As DataGridViewRow
        If cm.Position >= 0 Then
            laFila = DataGridView_1.Rows(cm.Position)
            nID = CInt(laFila.Cells("ID").Value)
            Return _laListaHitos(nID - 1)
        End If
        ' Without a position, an empty milestone with nMes = 0 is returned as a "no selection"
        ' marker.
        Return New vHitoTempo With {.nMes = 0}
    End Function

    ''' <summary>
    ''' Applies the shared look to a grid: single full-row selection, fixed header and row sizes,
    ''' and alternating row colours.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .ColumnHeadersHeight = 40
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20
            .RowsDefaultCellStyle.SelectionBackColor = Color.LightBlue
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 236, 255, 221)
        End With
    End Sub

    ''' <summary>
    ''' Builds the output tables from the calculated graph while showing a wait cursor, and restores
    ''' the earlier cursor at the end.
    ''' </summary>
    Private Sub sacaTablas()
        Dim cursorAnterior As Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        misTablas = New clsGrafoSalida(funGrafoMuni._miGrafo)
        ' The title carries the graph's name and its start and end dates as MM/yyyy.
        misTablas.Titulo = "Resultado de cálculo del grafo: " & misTablas.MiGrafo.Nombre & " ( " & Format(misTablas.MiGrafo.FechaInicio, "MM/yyyy") & " - " & Format(misTablas.MiGrafo.FechaFinal, "MM/yyyy") & " )"
        ' SALIDA_1 and SALIDA_3 use the daily (_D) arrays, and SALIDA_2 uses the monthly (_M)
        ' arrays.
        funGrafoMuni.SALIDA_1(eseGrafoOriginal, misTablas, AUX1_D, AUX1_M)
        funGrafoMuni.SALIDA_2(eseGrafoOriginal, misTablas, AUX1_M, AUX2_M, AUX3_M, AUX4_M, AUX6_M, AUX7_M, AUX8_M, AUX5_M)
        funGrafoMuni.SALIDA_3(eseGrafoOriginal, misTablas, AUX1_D, AUX2_D, AUX3_D, AUX4_D, AUX6_D, AUX7_D, AUX8_D, AUX5_D)
        ' Only tabs 1, 2, 6 and 7 get names. Tabs 3 to 5 are set to empty text.
        misTablas.misPestas(1) = "Resumen Mensual"
        misTablas.misPestas(2) = "Resumen Diario"
        misTablas.misPestas(3) = ""
        misTablas.misPestas(4) = ""
        misTablas.misPestas(5) = ""
        misTablas.misPestas(6) = "Balance Mensual Nudos"
        misTablas.misPestas(7) = "Balance Diario Nudos"
        System.Windows.Forms.Cursor.Current = cursorAnterior
    End Sub

    ''' <summary>
    ''' With layers the text is built from the scale using thousands grouping, so 25000 gives "
    ''' Escala 1:25,000" where comma is the group separator.
    ''' </summary>
    Private Sub actualizaEscala(ByVal bCapas As Boolean, ByVal mapScale As Integer)
        Dim sEscala As String
        If bCapas Then
            sEscala = " Escala 1:" & Format(mapScale, "#,###,###")
        Else
            sEscala = "Escala desconocida"
        End If
    End Sub

    ''' <summary>
    ''' bMeMeto is False while the view renumbers its elements and redraws, so cambiaCursor ignores
    ''' cursor requests during that time.
    ''' </summary>
    Private Sub actualizaMapa(ByVal bDibujo As Boolean)
        bMeMeto = False
        miVista.reNumeraIDE()
        If bDibujo Then
            dibujar(True, True, False, True)
        End If
        bMeMeto = True
    End Sub

    ''' <summary>
    ''' Chooses whether the map must be redrawn. bSi_o_Si forces a redraw. Otherwise bActualiza asks
    ''' the view whether the rectangle touches the visible area. With neither set, the view only
    ''' renumbers.
    ''' </summary>
    Private Sub actualizaMapa(ByVal miRect As clsGeoRectangulo, ByVal bActualiza As Boolean, Optional ByVal bSi_o_Si As Boolean = False)
        Dim bDibujo As Boolean = False
        If bSi_o_Si Then
            bDibujo = True
        ElseIf bActualiza Then
            bDibujo = funVistas.afectaVisualizacion(miVista, miRect)
        End If
        actualizaMapa(bDibujo)
    End Sub

    ''' <summary>
    ''' Selects or deselects the element in the given rectangle on the active layer, then refreshes.
    ''' Nothing happens if there are no layers, no active layer, or the layer does not hold
    ''' elements.
    ''' </summary>
    Public Sub actualizaSelec(ByVal eseEle As clsGeoRectangulo, ByVal bSel As Boolean)
        If miVista.HayCapas() Then
            If miVista.capaActiva Is Nothing Then
                Exit Sub
            End If
            If TypeOf miVista.capaActiva Is IConElementos Then
                Dim laCapa As IConElementos = CType(miVista.capaActiva, IConElementos)
                laCapa.selItem(eseEle, bAsel, bSel)
                refrescar(True, True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the route combo with every profile found between the selected start and end nodes,
    ''' naming them "Perfil 1", "Perfil 2" and so on. Each profile is kept as its stack of arcs.
    ''' </summary>
    Private Sub buscaPerfiles()
        Dim elRecorrido As funGene.funDeclara.vTipoDuploObjeto
        Dim duploFin, duploIni As funGene.funDeclara.vTipoDuplo
        Dim losPerfiles As ArrayList
        Dim nPerfil As Integer
        Dim nodoFin, nodoIni As clsGrafoEleNodo
        Dim laPila As Stack(Of clsGrafoEleArco)

        ' The route combo is cleared and refilled only when both nodes are selected, so one empty
        ' combo leaves the old routes in place.
        If cmbNodoIni.SelectedIndex >= 0 And cmbNodoFin.SelectedIndex >= 0 Then
            duploIni = CType(cmbNodoIni.SelectedItem, funGene.funDeclara.vTipoDuplo)
            ' The combo item's nIDE is 1-based, so it is reduced by one to index the graph's
            ' items.
            nodoIni = CType(eseGrafoOriginal.Item(duploIni.nIDE - 1), clsGrafoEleNodo)
            duploFin = CType(cmbNodoFin.SelectedItem, funGene.funDeclara.vTipoDuplo)
            nodoFin = CType(eseGrafoOriginal.Item(duploFin.nIDE - 1), clsGrafoEleNodo)
            losPerfiles = funGrafoMuni.buscaPerfiles(nodoIni, nodoFin)
            nPerfil = 0
            cmbRecorridos.Items.Clear()
            For Each laPila In losPerfiles
                nPerfil += 1
                elRecorrido = New funGene.funDeclara.vTipoDuploObjeto With {.oDato = laPila, .sCadena = "Perfil " & nPerfil.ToString}
                cmbRecorridos.Items.Add(elRecorrido)
            Next
            ' Selecting the first route, when there is one, raises the combo's selection change.
            If cmbRecorridos.Items.Count > 0 Then
                cmbRecorridos.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the map cursor for mode nnn and records it in nOpcion. It does nothing while bMeMeto is
    ''' False or when the mode has not changed.
    ''' </summary>
    Public Sub cambiaCursor(ByVal nnn As Integer)
        Dim losBytes() As Byte
        Dim elCursor As Cursor
        Dim elFlujo As IO.MemoryStream
        Dim sRecursos As String = "brimeTec.Resources"
        elCursor = Cursors.Default
        If bMeMeto Then
            If nOpcion = nnn Then
                Exit Sub
            End If
            ' Modes 1, 2 and 3 load cursors from embedded resources through a memory stream. Modes
            ' 0 and 4 use standard cursors. Any other value leaves the default cursor.
            Select Case nnn
                Case 0
                    elCursor = Cursors.Arrow
                Case 3
                    losBytes = CType(funMisce.getRecurso(Me, sRecursos, "Cur_Info"), Byte())
                    elFlujo = New IO.MemoryStream(losBytes)
                    elCursor = New Cursor(elFlujo)
                Case 4
                    elCursor = Cursors.SizeAll
                Case 1
                    losBytes = CType(funMisce.getRecurso(Me, sRecursos, "Cur_LupaMas"), Byte())
                    elFlujo = New IO.MemoryStream(losBytes)
                    elCursor = New Cursor(elFlujo)
                Case 2
                    losBytes = CType(funMisce.getRecurso(Me, sRecursos, "Cur_LupaMenos"), Byte())
                    elFlujo = New IO.MemoryStream(losBytes)
                    elCursor = New Cursor(elFlujo)
            End Select
            picMapa.Cursor = elCursor
            nOpcion = nnn
        End If
    End Sub

    ''' <summary>
    ''' Switches the five detail captions and units between node and arc data, and clears the
    ''' values. The order matches the entries in cmbVaris_1 and cmbVaris_2.
    ''' </summary>
    Private Sub cambiaRotulos(ByVal bSoyNodo As Boolean)
        If bSoyNodo Then
            lblRotuDatos_1.Text = "Presión"
            lblDatos_1.Text = ""
            lblUnisDatos_1.Text = "m"
            lblRotuDatos_2.Text = "Almacenamiento"
            lblDatos_2.Text = ""
            lblUnisDatos_2.Text = "m³"
            lblRotuDatos_3.Text = "Coste"
            lblDatos_3.Text = ""
            lblUnisDatos_3.Text = "€"
            lblRotuDatos_4.Text = funGrafoMuni._miGrafo.Solutos(0)
            lblDatos_4.Text = ""
            lblUnisDatos_4.Text = "mg/l"
            lblRotuDatos_5.Text = funGrafoMuni._miGrafo.Solutos(1)
            lblDatos_5.Text = ""
            lblUnisDatos_5.Text = "mg/l"
        Else
            lblRotuDatos_1.Text = "Caudal"
            lblDatos_1.Text = ""
            lblUnisDatos_1.Text = "m³/h"
            lblRotuDatos_2.Text = "Volumen"
            lblDatos_2.Text = ""
            lblUnisDatos_2.Text = "m³"
            lblRotuDatos_3.Text = "Coste Término potencia"
            lblDatos_3.Text = ""
            lblUnisDatos_3.Text = "€"
            lblRotuDatos_4.Text = "Coste Término energía"
            lblDatos_4.Text = ""
            lblUnisDatos_4.Text = "€"
            lblRotuDatos_5.Text = "Horas funcionamiento"
            lblDatos_5.Text = ""
            lblUnisDatos_5.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Draws the view and the value labels onto a Graphics supplied by the caller. Unlike dibujar,
    ''' it does not check bSiDibujo or the size of the picture box.
    ''' </summary>
    Public Function dibuja(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As Boolean
        miVista.dibuja(G, nAncho, nAlto)
        dibujarResto(G)
        Return True
    End Function

    ''' <summary>
    ''' Main map redraw, which returns False when skipped. bSiDibujo is cleared while drawing and
    ''' set again at the end, so a nested call made during drawing is refused unless bMeCuelo forces
    ''' it.
    ''' </summary>
    Public Function dibujar(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean, Optional ByVal bMeCuelo As Boolean = False, Optional ByVal bResalte As Boolean = True) As Boolean
        Dim G As Graphics
        Dim elBitmap As Bitmap = Nothing
        Dim cursorAnterior As Cursor = Me.Cursor
        If bMeCuelo Then
            bSiDibujo = True
        End If
        ' Skips boxes whose area is below 10 pixels, for example 3x3 = 9.
        If picMapa.Width * picMapa.Height < 10 OrElse Not bSiDibujo Then
            Return False
        End If
        bSiDibujo = False
        Me.Cursor = Cursors.WaitCursor
        ' With double buffering the drawing goes to an off-screen bitmap that cierraLienzo then
        ' puts on picMapa. Without it the drawing goes directly to the control's Graphics.
        If bDobleBuffer Then
            elBitmap = New Bitmap(picMapa.Width, picMapa.Height)
            G = funGDI.funGDI.preparaLienzo(elBitmap, bCalidadDibu)
        Else
            G = funMisce.getGraphicsObject(picMapa)
            funGDI.funGDI.calidadDibujo(G, CByte(IIf(bCalidadDibu, 2, 0)))
        End If
        ' The background is cleared only on a full view redraw, so partial redraws draw over the
        ' existing image.
        If bRedibujaVista Then
            G.Clear(picMapa.BackColor)
        End If
        miVista.dibujarClase(G, New Rectangle(0, 0, picMapa.Width, picMapa.Height), bRedibujaVista, ElProyecto.ColorSeleccion, 1)
        If bRedibujaEleGr Then
            dibujarResto(G)
        End If
        If bDobleBuffer Then
            funGDI.funGDI.cierraLienzo(picMapa, elBitmap, True)
        End If
        Me.Cursor = cursorAnterior
        bHayQueDibujar = False
        bSiDibujo = True
        Return True
    End Function

    ''' <summary>
    ''' Draws the profile chart on a white canvas into the Graphics supplied by the caller.
    ''' </summary>
    Public Function dibujaPerfil(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As Boolean
        miGrafico.Lienzo.BackColor = Color.White
        miGrafico.dibuja(G, nAncho, nAlto)
        Return True
    End Function

    ''' <summary>
    ''' Always draws through a bitmap. The profile is regenerated and redrawn only when
    ''' bRedibujaVista is True. Boxes under 1000 square pixels are skipped, for example 30x30 = 900.
    ''' </summary>
    Public Function dibujarPerfil(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) As Boolean
        Dim G As Graphics
        Dim elBitmap As Bitmap
        Dim cursorAnterior As Cursor = Me.Cursor
        If picPerfil.Width * picPerfil.Height < 1000 Then
            Return False
        End If
        Me.Cursor = Cursors.WaitCursor
        elBitmap = New Bitmap(picPerfil.Width, picPerfil.Height)
        G = funGDI.funGDI.preparaLienzo(elBitmap, False)
        If bRedibujaVista Then
            generaPerfil()
            G.Clear(picPerfil.BackColor)
            miGrafico.dibujarClase(G, New Rectangle(0, 0, picPerfil.Width, picPerfil.Height), bRedibujaVista, 0, 1)
        End If
        funGDI.funGDI.cierraLienzo(picPerfil, elBitmap, True)
        Me.Cursor = cursorAnterior
        Return True
    End Function

    ''' <summary>
    ''' Writes the chosen arc and node values at each element's midpoint. Both the bDibujaResto flag
    ''' and the AUX1_Tempo array must be present. Arcs are drawn before nodes, so node labels end up
    ''' on top.
    ''' </summary>
    Private Sub dibujarResto(ByVal G As Graphics)
        Dim elPunto As PointF
        Dim elArco As clsGrafoEleArco
        Dim elNodo As clsGrafoEleNodo
        Dim i, nArcos As Integer
        ' Nodes are counted as the list size minus one, and the loops below run from 1 to that
        ' count.
        Dim nNodos As Integer = funGrafoMuni._miGrafo.ListaNodos().Count - 1
        nArcos = funGrafoMuni._miGrafo.ListaArcos().Count
        Dim nVariNodo As Integer = cmbVaris_1.SelectedIndex
        Dim nVariArco As Integer = cmbVaris_2.SelectedIndex

        If bDibujaResto And Not AUX1_Tempo Is Nothing Then
            Dim sTexto As String
            Select Case nVariArco
                Case 1
                    ' Flow uses the conduit array up to NCON and each arc's Variable(2), instead
                    ' of the graph's arc order.
                    For i = 1 To NCON
                        elArco = funGrafoMuni.aCONDUC(i)
                        If elArco.bSeRepresenta Then
                            sTexto = evaluaDoble(elArco.Variable(2), 2, "#,##0.00")
                            elPunto = elArco.PuntoMedio()
                            funVistas.pintaTexto(miVista, G, sTexto, elPunto.X, elPunto.Y, miTexto_2.Alineacion, CType(miTexto_2.Font, Font), miTexto_2.ColorFont.Color)
                        End If
                    Next
                ' Example: choosing "Volumen (m3)" gives index 2, so each represented arc i shows
                ' AUX1_Tempo(i) rounded to two decimals.
                Case 2, 3, 4, 5
                    For i = 1 To nArcos
                        elArco = funGrafoMuni._miGrafo.OrdenArco(i)
                        If elArco.bSeRepresenta Then
                            sTexto = "NADA"
                            Select Case nVariArco
                                Case 2
                                    sTexto = evaluaDoble(AUX1_Tempo(i), 2, "#,##0.00")
                                Case 3
                                    sTexto = evaluaDoble(AUX3_Tempo(i), 2, "#,##0.00")
                                Case 4
                                    sTexto = evaluaDoble(AUX4_Tempo(i), 2, "#,##0.00")
                                Case 5
                                    sTexto = evaluaDoble(AUX5_Tempo(i), 2, "#,##0.00")
                            End Select
                            ' "NADA" marks that no case matched, so nothing is painted for that
                            ' element.
                            If sTexto <> "NADA" Then
                                elPunto = elArco.PuntoMedio()
                                funVistas.pintaTexto(miVista, G, sTexto, elPunto.X, elPunto.Y, miTexto_2.Alineacion, CType(miTexto_2.Font, Font), miTexto_2.ColorFont.Color)
                            End If
                        End If
                    Next
            End Select

            Select Case nVariNodo
                Case 1
                    For i = 1 To nNodos
                        elNodo = funGrafoMuni._miGrafo.OrdenNodo(i)
                        If elNodo.bSeRepresenta Then
                            sTexto = evaluaDoble(PRESION(i), 2, "#,##0.00")
                            elPunto = elNodo.PuntoMedio()
                            funVistas.pintaTexto(miVista, G, sTexto, elPunto.X, elPunto.Y, miTexto_1.Alineacion, CType(miTexto_1.Font, Font), miTexto_1.ColorFont.Color)
                        End If
                    Next
                Case 2, 3, 4, 5
                    For i = 1 To nNodos
                        elNodo = funGrafoMuni._miGrafo.OrdenNodo(i)
                        If elNodo.bSeRepresenta Then
                            sTexto = "NADA"
                            Select Case nVariNodo
                                Case 2
                                    sTexto = evaluaDoble(AUX2_Tempo(i), 2, "#,##0.00")
                                Case 3
                                    sTexto = evaluaDoble(AUX6_Tempo(i), 2, "#,##0.00")
                                Case 4
                                    sTexto = evaluaDoble(AUX7_Tempo(i), 2, "#,##0.00")
                                Case 5
                                    sTexto = evaluaDoble(AUX8_Tempo(i), 2, "#,##0.00")
                            End Select
                            If sTexto <> "NADA" Then
                                elPunto = elNodo.PuntoMedio()
                                funVistas.pintaTexto(miVista, G, sTexto, elPunto.X, elPunto.Y, miTexto_1.Alineacion, CType(miTexto_1.Font, Font), miTexto_1.ColorFont.Color)
                            End If
                        End If
                    Next
            End Select
            ' After the labels are drawn, meteInfoElemento is called.
            meteInfoElemento()
        End If
    End Sub

    ''' <summary>
    ''' Rounds to nRedondeo decimals and formats with grouping and two decimals, so 1234.567 gives
    ''' "1,234.57" where comma is the group separator. A value of -9999 gives an empty label.
    ''' </summary>
    Private Function evaluaDoble(ByVal nVal As Double, ByVal nRedondeo As Integer, ByVal elFormato As String) As String
        Dim sValor As String
        If nVal <> -9999 Then
            sValor = Format(Math.Round(nVal, nRedondeo), "#,##0.00")
        Else
            sValor = ""
        End If
        Return sValor
    End Function

    ''' <summary>
    ''' Forces a full redraw by passing bMeCuelo = True, so the image reflects the current state
    ''' even when bSiDibujo is False. It then asks the view for the image.
    ''' </summary>
    Public Function generaImagen(ByVal nPintaEscala As Byte) As Image
        dibujar(True, True, True, True)
        Return miVista.generaImagen(False, nPintaEscala)
    End Function

End Class
