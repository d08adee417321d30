' Builds and shows an XY line chart from a table's columns. On Load the form scans the table's
' fields: the X-axis field fills the shared X vector Vx, and each data field becomes a colored
' entry in the checked list Lista_0. generaSeries then turns each data field into an XY series
' against Vx, and cargaGrafico creates the chart and adds those series in the same order, using
' colors from aColores. Drawing always goes through refrescar and dibujar, which render into an
' off-screen bitmap shown in picMapa and are gated by bSiDibujo. List checks toggle series
' visibility, list double-clicks edit a series, right clicks on the chart open axis or chart
' property dialogs, and printing renders through dibuja.
Imports funTrasero.AmigasCH

Imports funGene

Public Class frmGraficoXY
    Inherits braraZo.ctlFormRelleno
    Implements funDeclara.IConGrafico


    ''' <summary>
    ''' Chart being shown. cargaGrafico creates it, and the chart-properties dialog in
    ''' picMapa_MouseUp can replace it.
    ''' </summary>
    Dim WithEvents miGrafico As clsGrafico
    Private _titulo As String
    Private _tipoGrafico As Integer
    Private _rotuloX As String
    Private _rotuloY As String
    Dim _miTabla As clsTabla
    ''' <summary>
    ''' Mode code. 7374 switches X parsing to cadena2numero, fixes the X axis with format "00-00",
    ''' and changes the left-click tooltip; any other value uses plain numeric parsing.
    ''' </summary>
    Private _particular As Integer = 0
    ''' <summary>
    ''' Last visible, non-null field marked ParaEjeX. While it is Nothing, no series or chart is
    ''' built.
    ''' </summary>
    Dim miCampoX As funGene.clsCampo = Nothing

    ''' <summary>
    ''' One clsSerieDatosXY per data field, built with the same filter and field order as the
    ''' Lista_0 items, so list index i and chart series index i refer to the same field.
    ''' </summary>
    Dim misSeries As ArrayList
    ''' <summary>
    ''' X values are 1-based: slot 0 is unused and rows 0..n-1 go to slots 1..n. -9999 marks an
    ''' empty or unparsable cell.
    ''' </summary>
    Private Vx() As Single
    ''' <summary>
    ''' Series palette. Slot 0 (White) is skipped, so the k-th series (1-based) and list item k-1
    ''' both use aColores(k).
    ''' </summary>
    Private aColores() As Color
    ''' <summary>
    ''' Set at the end of Load. Resize events before that are ignored.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Drawing gate. dibujar draws only while it is True and clears it during the draw, so nested
    ''' redraw calls fall through.
    ''' </summary>
    Private bSiDibujo As Boolean
    Private bVerResto As Boolean = False
    ''' <summary>
    ''' History of axis views. numExt is the current slot, and slot 0 is never filled.
    ''' </summary>
    Dim aMapex() As vMapExtent
    Dim numExt As Integer
    ''' <summary>
    ''' Page settings from the last accepted print preview, reused for the next preview.
    ''' </summary>
    Private PageSettingsGrafico As Printing.PageSettings
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Switches the thread's UI culture to sIdioma before reading resource strings, so the strings
    ''' come from that culture. Any failure goes to idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Dim recursos As New Resources.ResourceManager(GetType(frmGraficoXY))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            Me.ToolStripButton1.Text = "&" & APLI_GENE_ITEM_VOLVER.ToUpperFirst
            Me.ToolStripButton1.ToolTipText = APLI_GENE_ITEM_VOLVER.ToUpperFirst
            Me.ToolStripDropDownButton1.Text = recursos.GetString("impres")
            Me.ToolStripMenuItem1.Text = APLI_GENE_AVISO54
            Me.ToolStripMenuItem2.Text = APLI_GENE_AVISO55
            Me.ToolStripButton2.Text = recursos.GetString("gra")
            Me.ToolStripButton2.ToolTipText = recursos.GetString("t_gra")
            Me.ToolStripButton3.Text = "&" & APLI_GENE_ITEM_IMPRIMIR.ToUpperFirst
            Me.ToolStripButton3.ToolTipText = APLI_GENE_ITEM_IMPRIMIR.ToUpperFirst
            Me.ToolStripButton4.Text = recursos.GetString("ima")
            Me.ToolStripButton4.ToolTipText = recursos.GetString("t_ima")
            Me.lblRotulo_0.Text = recursos.GetString("titulo")
            Me.lblRotulo_1.Text = recursos.GetString("ejeX")
            Me.lblRotulo_2.Text = recursos.GetString("ejeY")
            Me.lblLista_0.Text = APLI_TRASERO_ITEM_SERIES.ToUpperFirst
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub
    ''' <summary>
    ''' Only stores the arguments and fills the palette. The table is not read until Load.
    ''' </summary>
    Public Sub New(ByVal sTitulo As String, ByVal nTipo As Integer, ByVal sRotuloX As String, ByVal sRotuloY As String, oTabla As clsTabla, Particularizacion As Integer)
        MyBase.New()

        InitializeComponent()

        _titulo = sTitulo
        _tipoGrafico = nTipo
        _rotuloX = sRotuloX
        _rotuloY = sRotuloY
        _miTabla = oTabla
        _particular = Particularizacion
        iniciaVariables()

    End Sub


    ''' <summary>
    ''' Renders the chart onto any Graphics at the given size. Print_PrintPage uses it with a
    ''' page-sized bitmap.
    ''' </summary>
    Public Function dibuja(G As Graphics, nAncho As Single, nAlto As Single) As Boolean
        miGrafico.dibuja(G, nAncho, nAlto)
        If Me.bVerResto Then
        End If
    End Function
    ''' <summary>
    ''' Setting the property runs cargaGrafico, which builds a new clsGrafico from the current
    ''' series, so the chart held afterwards is that new one.
    ''' </summary>
    Property ElGrafico As clsGrafico Implements funDeclara.IConGrafico.ElGrafico
        Set(value As clsGrafico)
            miGrafico = value
            cargaGrafico()
        End Set
        Get
            Return miGrafico
        End Get
    End Property
    ''' <summary>
    ''' bMeCuelo forces drawing even if the gate is closed. The chart renders into a new bitmap the
    ''' size of picMapa, and funGDI.cierraLienzo then puts it on screen.
    ''' </summary>
    Public Function dibujar(bRedibujaVista As Boolean, bRedibujaEleGr As Boolean, Optional bMeCuelo As Boolean = False, Optional ByVal bResalte As Boolean = True) As Boolean Implements funDeclara.IConGrafico.dibujar
        Dim oCursor As Windows.Forms.Cursor = Me.Cursor
        If bMeCuelo Then bSiDibujo = True
        ' A canvas with area under 10 pixels, e.g. 3×3 = 9, is not drawn, as happens while the
        ' form is very small.
        If (picMapa.Width * picMapa.Height < 10) Then Exit Function
        If bSiDibujo Then
            bSiDibujo = False
            Me.Cursor = Cursors.WaitCursor
            Dim mapaMapa As New Bitmap(picMapa.Width, picMapa.Height)
            Dim G As Graphics = funGDI.preparaLienzo(mapaMapa, False)

            If bRedibujaVista AndAlso miGrafico IsNot Nothing Then
                G.Clear(picMapa.BackColor)
                miGrafico.dibujarClase(G, New Rectangle(0, 0, picMapa.Width, picMapa.Height), bRedibujaVista, 0, 1)
            End If

            funGDI.cierraLienzo(Me.picMapa, mapaMapa, True)
            Me.Cursor = oCursor
            bSiDibujo = True
        End If


    End Function
    ''' <summary>
    ''' Forces a full redraw through the gate first, then asks the chart for the image.
    ''' </summary>
    Public Function generaImagen(ByVal nPintaEscala As Byte) As Image Implements funDeclara.IConGrafico.generaImagen
        dibujar(True, bVerResto, True, True)
        Return miGrafico.generaImagen(False, nPintaEscala)
    End Function
    Public Sub refresEleGraf(Optional nQue As Integer = 0, Optional bRedibuja As Boolean = True) Implements funDeclara.IConGrafico.refresEleGraf
    End Sub
    ''' <summary>
    ''' Copies the stored title and axis labels into the chart and redraws.
    ''' </summary>
    Private Function cambiaRotulos(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean
        miGrafico.TituloGrafico.Texto = Me._titulo
        miGrafico.RotuloVertical = Me._rotuloY
        miGrafico.RotuloHorizontal = Me._rotuloX
        refrescar(True, True)
    End Function
    ''' <summary>
    ''' Uses list index i as chart series index i, relying on both being built from the same field
    ''' order. The totals are recomputed so the axes follow the visible series only.
    ''' </summary>
    Private Sub cambiaVisualización()
        If miGrafico Is Nothing Then Exit Sub
        Dim i As Integer
        Dim oso As clsRepresentaSerie

        For i = 0 To Lista_0.Items.Count - 1
            oso = miGrafico.Enumera(i)
            oso.Visible = Lista_0.GetItemChecked(i)
        Next
        miGrafico.reValMaxMinTotal(False)

        refrescar(True, True)
    End Sub
    ''' <summary>
    ''' Always starts from a fresh chart, so axis settings changed by the user are lost whenever
    ''' this runs.
    ''' </summary>
    Private Sub cargaGrafico()
        Dim j As Integer

        miGrafico = New clsGrafico
        miGrafico.TipoDeSeries = TIPO_SERIE.XY
        miGrafico.Nombre = _titulo

        miGrafico.TituloGrafico.Texto = Me._titulo
        miGrafico.RotuloVertical = Me._rotuloY
        miGrafico.RotuloHorizontal = Me._rotuloX
        ' Requires Vx to hold at least slot 1. The X zoom spans the first to last X value, with
        ' divisions every 101 units.
        If _particular = 7374 Then
            miGrafico.EjeX.TopeZoom = False
            miGrafico.EjeX.EscalaFija = True
            miGrafico.EjeX.ZoomMax = Vx(Vx.GetUpperBound(0))
            miGrafico.EjeX.ZoomMin = Vx(1)
            miGrafico.EjeX.FijarIntervaloEntreDivisiones = True
            miGrafico.EjeX.PasoEntreDivisiones = 101
            miGrafico.EjeX.FormatoDatos = "00-00"
        End If
        miGrafico.Lienzo = Me.picMapa
        Me.Text = miGrafico.Nombre

        ' Clears any series before adding the current set.
        miGrafico.RemoveAll()
        ' Grows the palette when there are more series than color slots. With upper bound 20 and
        ' 25 series, slots 21..25 are filled by wrapping.
        If misSeries.Count > Me.aColores.GetUpperBound(0) Then
            redimensionaColor(misSeries.Count)
        End If

        Dim oSerieXY As clsSerieDatosXY
        ' j starts at 1 so White in slot 0 is never given to a series.
        j = 1
        For Each oSerieXY In misSeries
            Dim nTipo As funDeclara.Tipo_Representacion = funDeclara.Tipo_Representacion.Lineas
            miGrafico.AddSerie(oSerieXY, nTipo, aColores(j), 1, False, 1)
            j = j + 1
        Next

        refrescar(True, True)
    End Sub

    ''' <summary>
    ''' Builds one series per visible, non-null data field. Y arrays are aligned slot for slot with
    ''' Vx, so Vx must already hold the same rows.
    ''' </summary>
    Private Sub generaSeries()
        Dim oSerie As clsSerieDatosXY
        If miCampoX Is Nothing Then Exit Sub
        misSeries = New ArrayList
        Dim oMisCampos As ICollection
        Dim oCampo As clsCampo
        Dim i As Integer
        Dim vDat As Object
        Dim sDat As String
        Dim vDaty() As Single
        ' When the table has a total row, it is the last row and is left out of the data.
        Dim NumFilas As Integer = _miTabla.Filas
        If _miTabla.HayFilaTotal Then
            NumFilas = NumFilas - 1
        End If

        oMisCampos = _miTabla.camposTabla(False)
        For Each oCampo In oMisCampos
            If oCampo.Visible And Not oCampo.SoyNulo AndAlso oCampo.ParaDatos Then
                oSerie = New clsSerieDatosXY
                oSerie.Nombre = oCampo.Nombre
                ' Size NumFilas+1, so the upper bound is NumFilas and slot 0 stays unused,
                ' matching Vx.
                vDaty = New Single(NumFilas) {}
                For i = 0 To NumFilas - 1
                    vDat = _miTabla.valor(i, oCampo.Nombre)
                    sDat = If(vDat Is Nothing, "", vDat.ToString)
                    If sDat = "" Then
                        ' Empty cells use -9999, the same marker used for X.
                        vDaty(i + 1) = -9999.0F
                    Else
                        ' Non-numeric text is stored as -9999, the same as an empty cell.
                        vDaty(i + 1) = If(IsNumeric(sDat), CSng(sDat), -9999.0F)
                    End If
                Next
                oSerie.insertarDatosVector(Vx, vDaty, -1, -1)
                misSeries.Add(oSerie)
                oSerie = Nothing
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fills Vx from the X field, using the same visibility and null filter as the data fields.
    ''' </summary>
    Private Sub generaVectorX(ByVal miCampo As clsCampo)
        If miCampo.Visible And Not miCampo.SoyNulo AndAlso miCampo.ParaEjeX Then
            Dim NumFilas As Integer = _miTabla.Filas
            If _miTabla.HayFilaTotal Then
                NumFilas = NumFilas - 1
            End If
            ' Replaces any earlier Vx. When several fields are marked ParaEjeX, the last one
            ' processed wins.
            Vx = New Single(NumFilas) {}
            Dim vDat As Object
            Dim sDat As String
            Dim i As Integer
            Dim vDatoX As Single

            For i = 0 To NumFilas - 1
                vDat = _miTabla.valor(i, miCampo.Nombre)
                sDat = If(vDat Is Nothing, "", vDat.ToString)
                vDat = _miTabla.valor(i, miCampo.Nombre)
                sDat = If(vDat Is Nothing, "", vDat.ToString)
                If sDat = "" Then
                    vDatoX = -9999.0F
                Else
                    Select Case _particular
                        Case 7374
                            ' In mode 7374, X text goes through cadena2numero instead of
                            ' IsNumeric/CSng.
                            vDatoX = cadena2numero(sDat, False)
                        Case Else
                            If IsNumeric(sDat) Then
                                vDatoX = CSng(sDat)
                            Else
                                vDatoX = -9999.0F
                            End If
                    End Select
                End If
                Vx(i + 1) = vDatoX
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills 21 colors at indices 0..20, then trims the array to that size, so the palette's upper
    ''' bound is 20.
    ''' </summary>
    Private Sub iniciaVariables()
        Dim i As Integer
        ReDim aColores(100)
        i = 0
        aColores(i) = Color.White
        i = i + 1
        aColores(i) = Color.Red
        i = i + 1
        aColores(i) = Color.Green
        i = i + 1
        aColores(i) = Color.Blue
        i = i + 1
        aColores(i) = Color.YellowGreen
        i = i + 1
        aColores(i) = Color.Magenta
        i = i + 1
        aColores(i) = Color.Violet
        i = i + 1
        aColores(i) = Color.Goldenrod
        i = i + 1
        aColores(i) = Color.Salmon
        i = i + 1

        aColores(i) = Color.DarkRed
        i = i + 1
        aColores(i) = Color.DarkGreen
        i = i + 1
        aColores(i) = Color.DarkBlue
        i = i + 1
        aColores(i) = Color.DarkOrange
        i = i + 1
        aColores(i) = Color.DarkMagenta
        i = i + 1
        aColores(i) = Color.DarkViolet
        i = i + 1
        aColores(i) = Color.DarkCyan
        i = i + 1
        aColores(i) = Color.DarkSalmon
        i = i + 1
        aColores(i) = Color.DarkTurquoise
        i = i + 1
        aColores(i) = Color.DarkSlateGray
        i = i + 1
        aColores(i) = Color.DeepPink
        i = i + 1
        aColores(i) = Color.Yellow
        ReDim Preserve aColores(i)
    End Sub


    ''' <summary>
    ''' Draws the chart at full page size into a high-quality bitmap, then copies it onto the
    ''' printer page. There is always exactly one page.
    ''' </summary>
    Private Sub Print_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        Dim qualityMode As System.Drawing.Drawing2D.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
        Dim smoothingMode As System.Drawing.Drawing2D.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Dim interpolationMode As System.Drawing.Drawing2D.InterpolationMode =
            System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic

        Dim sizeBmp As Size = e.PageBounds.Size
        Dim bmp As New Bitmap(sizeBmp.Width, sizeBmp.Height)
        Dim memGraphics As Graphics = Graphics.FromImage(bmp)

        memGraphics.CompositingQuality = qualityMode
        memGraphics.SmoothingMode = smoothingMode
        memGraphics.InterpolationMode = interpolationMode
        dibuja(memGraphics, sizeBmp.Width, sizeBmp.Height)
        e.Graphics.CompositingQuality = qualityMode
        e.Graphics.SmoothingMode = smoothingMode
        e.Graphics.InterpolationMode = interpolationMode
        e.Graphics.DrawImage(bmp, 0, 0, e.PageBounds.Width, e.PageBounds.Height)
        memGraphics.Dispose()
        bmp.Dispose()
        e.HasMorePages = False

    End Sub
    ''' <summary>
    ''' Extends the palette to index nColores by cycling through the existing colors 1..uG, skipping
    ''' slot 0. With uG = 20, index 21 gets (20 Mod 20)+1 = 1 (Red) and index 22 gets 2 (Green). uG
    ''' must be at least 1.
    ''' </summary>
    Private Sub redimensionaColor(ByVal nColores As Integer)
        Dim i As Integer
        Dim uG As Integer = aColores.GetUpperBound(0)
        ReDim Preserve aColores(nColores)

        For i = uG + 1 To nColores
            aColores(i) = aColores((i - 1) Mod uG + 1)
        Next

    End Sub


    ''' <summary>
    ''' Passes bVerResto, not bRedibujaEleGr, to dibujar, then calls refresEleGraf.
    ''' </summary>
    Public Function refrescar(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean Implements funDeclara.IConGrafico.refrescar
        dibujar(bRedibujaVista, bVerResto)
        refresEleGraf(0, bRedibujaEleGr)
    End Function


    ''' <summary>
    ''' Moves through the view history by nnn steps, clamped to 1..UBound. With numExt 3 and UBound
    ''' 5, nnn = +4 lands on 5 and nnn = -5 lands on 1. aMapex must already be allocated by
    ''' Vista2Mapex.
    ''' </summary>
    Public Sub Mapex2Vista(ByVal nnn As Integer)
        Dim nMaxex As Integer = UBound(aMapex)
        If nMaxex > 0 Then
            numExt = fMax(1, fMin(numExt + nnn, nMaxex))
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
    ''' Saves the current axis state after numExt, unless bCompruebo is True and the state equals
    ''' the current entry. ReDim Preserve to numExt drops any entries beyond it, so saving after
    ''' stepping back discards the forward history.
    ''' </summary>
    Public Sub Vista2Mapex(Optional ByVal bCompruebo As Boolean = True)
        Dim biguail As Boolean = False
        If numExt > 0 And bCompruebo Then
            With aMapex(numExt)
                If .tZoomMin = miGrafico.EjeX.ZoomMin AndAlso
                    .tZoomMax = miGrafico.EjeX.ZoomMax AndAlso
                    .dZoomMin = miGrafico.EjeY.ZoomMin AndAlso
                    .dZoomMax = miGrafico.EjeY.ZoomMax AndAlso
                    .bEscaLogV = miGrafico.EjeY.EscalaLogaritmica AndAlso
                    .bEscaLogH = miGrafico.EjeX.EscalaLogaritmica AndAlso
                    .bFijaEscV = miGrafico.EjeY.EscalaFija AndAlso
                    .bFijaEscH = miGrafico.EjeX.EscalaFija AndAlso
                    .bTopeZoomX = miGrafico.EjeX.TopeZoom AndAlso
                    .bTopeZoomY = miGrafico.EjeY.TopeZoom Then
                    biguail = True
                End If
            End With
        End If
        If Not biguail Then
            ' The first save moves numExt from 0 to 1, which leaves slot 0 empty.
            numExt += 1
            ReDim Preserve aMapex(numExt)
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
    ''' The button's position records the panel state: Left &gt; 100 means expanded, so a click
    ''' collapses the panel to 16 pixels and hides its controls. The other branch restores 244
    ''' pixels.
    ''' </summary>
    Private Sub btnExpand_Click(sender As Object, e As EventArgs) Handles btnExpand.Click
        Dim bOnOff As Boolean
        If btnExpand.Left > 100 Then
            btnExpand.BackgroundImage = My.Resources.navigate_right
            btnExpand.Left = 1
            Me.panPropis.Width = 16
            bOnOff = False
        Else
            btnExpand.BackgroundImage = My.Resources.navigate_left
            btnExpand.Left = 229
            Me.panPropis.Width = 244
            bOnOff = True
        End If
        lblRotulo_0.Visible = bOnOff
        txtDatos_0.Visible = bOnOff
        lblRotulo_1.Visible = bOnOff
        txtDatos_1.Visible = bOnOff
        lblRotulo_2.Visible = bOnOff
        txtDatos_2.Visible = bOnOff
        lblLista_0.Visible = bOnOff
        Me.Lista_0.Visible = bOnOff
        Me.refrescar(True, True)
    End Sub
    ''' <summary>
    ''' The number in the button name picks the action: 1 checks every series and any other number
    ''' unchecks them all.
    ''' </summary>
    Private Sub btnMarcar_Click(sender As Object, e As EventArgs) Handles btnMarcar_2.Click, btnMarcar_1.Click
        Dim nUnoDos As Integer
        Dim i As Integer
        Dim bEstado As CheckState
        Dim oBoton As Button = sender
        nUnoDos = funMisce.getIndex(oBoton.Name)
        If nUnoDos = 1 Then
            bEstado = CheckState.Checked
        Else
            bEstado = CheckState.Unchecked
        End If
        For i = 0 To Lista_0.Items.Count - 1
            Lista_0.SetItemCheckState(i, bEstado)
        Next
    End Sub
    ''' <summary>
    ''' Order matters here: the palette is sized before list items take colors, Vx and miCampoX are
    ''' set while fields are scanned, and series and chart are built only after both are ready.
    ''' </summary>
    Private Sub frmGraficoXY_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.MinimumSize = New Size(750, 440)
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()
        Me.Lista_0.Items.Clear()

        Lista_0.CheckOnClick = False
        Lista_0.SelectionMode = SelectionMode.One
        Lista_0.BeginUpdate()

        ' Baseline one-slot Vx for tables with no X field. In that case miCampoX stays Nothing and
        ' no chart is built.
        ReDim Vx(0)

        Dim oMisCampos As ArrayList
        oMisCampos = _miTabla.camposTabla(False)
        Dim i As Integer
        Dim sTitu As String
        ' Sized by the total field count, which covers every data field that can get a list color.
        If oMisCampos.Count > aColores.GetUpperBound(0) Then
            redimensionaColor(oMisCampos.Count)
        End If

        For Each oCampo As clsCampo In oMisCampos
            If oCampo.Visible And Not oCampo.SoyNulo Then
                sTitu = oCampo.MiAlias
                ' Uses the field name when there is no alias. Pipes in an alias become spaces.
                If sTitu.Length = 0 Then
                    sTitu = oCampo.Nombre
                Else
                    sTitu = Replace(sTitu, "|", " ").Trim
                End If

                If oCampo.ParaEjeX Then
                    miCampoX = oCampo
                    generaVectorX(oCampo)
                End If
                If oCampo.ParaDatos Then
                    ' Item k (0-based) gets aColores(k+1), the same color the k-th series gets in
                    ' cargaGrafico.
                    i = Lista_0.Items.Count + 1
                    Lista_0.Add(New funGene.vTipoDuploObjeto(oCampo, sTitu), aColores(i))
                End If
            End If
        Next

        Lista_0.EndUpdate()

        txtDatos_0.Text = _titulo
        txtDatos_1.Text = _rotuloX
        txtDatos_2.Text = _rotuloY
        ' Only now are resize handling and drawing enabled.
        bMeMeto = True
        bSiDibujo = True

        If Not miCampoX Is Nothing Then
            generaSeries()
            cargaGrafico()
        End If

    End Sub
    Private Sub frmGraficoXY_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Not bMeMeto Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        ' The list height follows the form height with a fixed 222-pixel margin.
        Lista_0.Height = Me.Height - 222
        Me.refrescar(True, True)
    End Sub
#Region "Para la lista de objetos"


    Private Sub Lista_0_Click(sender As Object, e As EventArgs) Handles Lista_0.Click
    End Sub


    Private Sub Lista_0_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles Lista_0.ItemCheck
    End Sub


    ''' <summary>
    ''' Each check change reapplies visibility to all series and redraws.
    ''' </summary>
    Private Sub Lista_0_ItemCheckChanged() Handles Lista_0.ItemCheckChanged
        cambiaVisualización()
    End Sub

    Private Sub Lista_0_MouseClick(sender As Object, e As MouseEventArgs) Handles Lista_0.MouseClick

    End Sub

    ''' <summary>
    ''' Opens the series editor for the selected item, using the list index as the series index. On
    ''' OK the new color is stored in the palette too, so the list and any later cargaGrafico keep
    ''' the edited color.
    ''' </summary>
    Private Sub Lista_0_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Lista_0.MouseDoubleClick
        If miGrafico.Count <= 0 Then Exit Sub
        Dim oElem As Object = Lista_0.SelectedItem
        Dim nIndex As Integer = Lista_0.Items.IndexOf(oElem)
        Dim oso As clsRepresentaSerie = miGrafico.Enumera(nIndex)
        Dim frmP As New frmProRepreSerie(miGrafico, oso)
        If frmP.ShowDialog(Me) = DialogResult.OK Then
            oso = frmP.MiSerie
            miGrafico.Enumera(nIndex) = oso
            aColores(nIndex + 1) = oso.miColor
            Lista_0.ColorItem(nIndex) = aColores(nIndex + 1)
            Lista_0.Invalidate()
            refrescar(True, True)
        End If
        frmP.Close()
        frmP.Dispose()
    End Sub

    Private Sub Lista_0_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Lista_0.SelectedIndexChanged

    End Sub
#End Region


#Region "Botones"
#End Region

#Region "el mapa"


    Private Sub picMapa_Click(sender As Object, e As EventArgs) Handles picMapa.Click
    End Sub
    Private Sub picMapa_DoubleClick(sender As Object, e As EventArgs) Handles picMapa.DoubleClick
    End Sub


    Private Sub picMapa_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles picMapa.MouseDoubleClick
    End Sub

    ''' <summary>
    ''' Left click shows the value under the cursor as a tooltip. In mode 7374 the first two
    ''' characters of the X text are read as an integer n and shown as "(n-n+1) - y", e.g. "05…"
    ''' becomes "(5-6) - …". Any parse error is swallowed and no tooltip appears.
    ''' </summary>
    Private Sub picMapa_MouseDown(sender As Object, e As MouseEventArgs) Handles picMapa.MouseDown

        Try
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Right
                    Exit Sub
                Case Windows.Forms.MouseButtons.Left
                    Dim Texto As String
                    If _particular = 7374 Then
                        Texto = miGrafico.puntoX2Texto(e)
                        If Not Texto = "" Then
                            Dim nMes As Integer
                            nMes = CInt(Texto.Substring(0, 2))
                            Texto = "(" & nMes.ToString & "-" & (nMes + 1).ToString & ") - " & miGrafico.puntoY2Texto(e)
                        End If
                    Else
                        Texto = miGrafico.punto2Texto(e)
                    End If
                    ToolTip1.Show(Texto, Me.picMapa)
            End Select
        Catch ex As Exception
        Finally
        End Try

    End Sub

    Private Sub picMapa_MouseMove(sender As Object, e As MouseEventArgs) Handles picMapa.MouseMove
    End Sub

    ''' <summary>
    ''' Right-click target depends on position: the left margin edits the Y axis, the bottom margin
    ''' edits the X axis, the right margin edits the second vertical axis only when that axis has
    ''' series, and anywhere else opens the whole-chart dialog, whose chart then replaces miGrafico.
    ''' </summary>
    Private Sub picMapa_MouseUp(sender As Object, e As MouseEventArgs) Handles picMapa.MouseUp
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                If e.X < miGrafico.bordeIzquierdo Then
                    funGraficos.propiedadesEje(Me, miGrafico.EjeY)
                ElseIf e.Y > miGrafico.Lienzo.Height - miGrafico.bordeInferior Then
                    funGraficos.propiedadesEje(Me, miGrafico.EjeX)
                ElseIf e.X > miGrafico.Lienzo.Width - miGrafico.bordeDerecho AndAlso miGrafico.b2EjeY_conSeries Then
                    funGraficos.propiedadesEje(Me, miGrafico.SegundoEjeVertical)
                Else
                    Dim frmP As New frmProGrafico(miGrafico)
                    If frmP.ShowDialog(Me) = DialogResult.OK Then
                        miGrafico = frmP.MiGrafico
                        refrescar(True, True)
                    End If
                    frmP.Close()
                    frmP.Dispose()

                End If
            Case Windows.Forms.MouseButtons.Left

        End Select

    End Sub
#End Region

#Region "Los botones"

    ' Botones de volver, imprimir

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' Closing with Cancel tells the caller the chart was just dismissed.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ToolStripDropDownButton1_Click(sender As Object, e As EventArgs) Handles ToolStripDropDownButton1.Click
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        ' PrinterSetup receives Nothing and works from its own stored settings.
        Dim ojoOJo As Printing.PrinterSettings = Nothing
        clsSetupImpresion.PrinterSetup(ojoOJo)
    End Sub

    ''' <summary>
    ''' Shows a print preview built on the shared printer settings. Print_PrintPage renders each
    ''' page, and page settings are kept only when the preview ends with OK.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        Dim pd As New System.Drawing.Printing.PrintDocument
        pd.DocumentName = "Gráfico XY " & _titulo
        pd.PrinterSettings = clsSetupImpresion.PrinterSettings
        AddHandler pd.PrintPage, AddressOf Print_PrintPage

        Dim vPre As New braraZo.ctlVistaPrevia(Me.PageSettingsGrafico, False)
        vPre.Document = pd

        Dim dlgResult As DialogResult

        dlgResult = vPre.ShowDialog(Me)
        If dlgResult = Windows.Forms.DialogResult.OK Then
            Me.PageSettingsGrafico = vPre.miPageSettings
        End If
        vPre.Dispose()
        pd.Dispose()
    End Sub
#End Region

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        ' Calls the LostFocus handlers directly so text still being typed is committed before the
        ' labels are pushed to the chart.
        txtDatos_0_LostFocus(txtDatos_0, EventArgs.Empty)
        txtDatos_1_LostFocus(txtDatos_1, EventArgs.Empty)
        txtDatos_2_LostFocus(txtDatos_2, EventArgs.Empty)
        cambiaRotulos()
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        miGrafico.graficoExportar()
    End Sub
#Region "Leaving de ventanas de texto"

    ''' <summary>
    ''' A blank title is not accepted: the box reverts to the previous title. The axis labels below
    ''' may be empty.
    ''' </summary>
    Private Sub txtDatos_0_LostFocus(sender As Object, e As EventArgs) Handles txtDatos_0.LostFocus
        If Trim(txtDatos_0.Text).Length <= 0 Then
            txtDatos_0.Text = _titulo
        Else
            _titulo = txtDatos_0.Text
        End If
    End Sub
    Private Sub txtDatos_1_LostFocus(sender As Object, e As EventArgs) Handles txtDatos_1.LostFocus
        _rotuloX = txtDatos_1.Text
    End Sub
    Private Sub txtDatos_2_LostFocus(sender As Object, e As EventArgs) Handles txtDatos_2.LostFocus
        _rotuloY = txtDatos_2.Text
    End Sub

#End Region
End Class
