' Shows the numeric columns of a clsTabla as line series plotted against the one column marked for
' the X axis, in a form with a side panel for titles and series. On Load the X column is read into
' Vx, series are built from the table with Vx, and cargaGrafico creates miGrafico and adds one
' series per column, each with a palette colour. Drawing goes through dibujar, which renders into
' an off-screen bitmap handed to picMapa, while printing and image export ask miGrafico to draw at
' another size. The checked list, the text boxes and the mouse handlers change miGrafico and then
' call refrescar. Axis zoom states are kept in the aMapex history, which Vista2Mapex pushes onto
' and Mapex2Vista moves through.
Imports funDeclara
Imports funGDI
Imports funGene
Imports funSeries
Imports funGraficos

Public Class frmGraficoXY
    Inherits braraZo.ctlFormRelleno ' ctlFormSencillo
    Implements IConGrafico

    Private _titulo As String
    Private _tipoGrafico As Integer
    Private _rotuloX As String
    Private _rotuloY As String
    Private _miTabla As clsTabla
    ''' <summary>
    ''' The value 7374 switches on another way of reading X cells, a fixed X scale with "00-00"
    ''' formatting, and a range-style tooltip; any other value uses plain numeric parsing.
    ''' </summary>
    Private _particular As Integer = 0
    ''' <summary>
    ''' Last visible, non-null field flagged ParaEjeX that Load met; while it is Nothing no series
    ''' or chart is built.
    ''' </summary>
    Private miCampoX As clsCampo = Nothing

    Private WithEvents miGrafico As clsGrafico

    ''' <summary>
    ''' The setter attaches the new graph to picMapa and redraws at once, so the value must not be
    ''' Nothing.
    ''' </summary>
    Public Property ElGrafico() As clsGrafico Implements funDeclara.IConGrafico.ElGrafico
        Get
            Return miGrafico
        End Get
        Set(ByVal value As clsGrafico)
            miGrafico = value
            miGrafico.Lienzo = picMapa
            refrescar()
        End Set
    End Property

    ''' <summary>
    ''' Only stores the arguments and builds the palette; the table is not read and nothing is drawn
    ''' until Load.
    ''' </summary>
    Public Sub New(ByVal sTitulo As String, ByVal nTipo As Integer, ByVal sRotuloX As String, ByVal sRotuloY As String, ByVal oTabla As clsTabla, ByVal Particularizacion As Integer)
        InitializeComponent()

        _titulo = sTitulo
        _tipoGrafico = nTipo
        _rotuloX = sRotuloX
        _rotuloY = sRotuloY
        _miTabla = oTabla
        _particular = Particularizacion

        iniciaVariables()
    End Sub

    Private misSeries As List(Of clsSerieDatosXY)
    ''' <summary>
    ''' One-based X values: Vx(i + 1) holds table row i and Vx(0) is left at its default.
    ''' </summary>
    Private Vx() As Single
    ''' <summary>
    ''' Index 0 holds White and is never given to a series; series and list item k use index k,
    ''' starting at 1.
    ''' </summary>
    Private aColores() As Color
    ''' <summary>
    ''' Set only at the end of Load, so Resize events raised while the form is still being built are
    ''' ignored.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Cleared while a drawing is in progress, so a dibujar call arriving meanwhile without
    ''' bMeCuelo does nothing.
    ''' </summary>
    Private bSiDibujo As Boolean
    Private bVerResto As Boolean = False
    ''' <summary>
    ''' History of axis states in which index 0 is not used; numExt is the current position, and 0
    ''' means nothing has been stored yet.
    ''' </summary>
    Private aMapex() As funGraficos.vMapExtent
    Private numExt As Integer

    Private Sub Establecer_Idioma()
        Try
            ' The thread UI culture is set before any GetString, so resources resolve in the
            ' sIdioma language; any failure is passed to idiomaError.
            Dim RM As Resources.ResourceManager = New Resources.ResourceManager(GetType(frmGraficoXY))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            ToolStripButton1.Text = "&" & funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_VOLVER)
            ToolStripButton1.ToolTipText = funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_VOLVER)
            ToolStripDropDownButton1.Text = RM.GetString("impres")
            ToolStripMenuItem1.Text = funGene.funDeclara.APLI_GENE_AVISO54
            ToolStripMenuItem2.Text = funGene.funDeclara.APLI_GENE_AVISO55
            ToolStripButton2.Text = RM.GetString("gra")
            ToolStripButton2.ToolTipText = RM.GetString("t_gra")
            ToolStripButton3.Text = "&" & funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_IMPRIMIR)
            ToolStripButton3.ToolTipText = funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_IMPRIMIR)
            ToolStripButton4.Text = RM.GetString("ima")
            ToolStripButton4.ToolTipText = RM.GetString("t_ima")
            lblRotulo_0.Text = RM.GetString("titulo")
            lblRotulo_1.Text = RM.GetString("ejeX")
            lblRotulo_2.Text = RM.GetString("ejeY")
            lblLista_0.Text = funExtensiones.ToUpperFirst(APLI_TRASERO_ITEM_SERIES)
        Catch objException As Exception
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Draws at a caller-given size onto a caller-given surface, for use by printing; it does
    ''' nothing without a graph.
    ''' </summary>
    Public Function dibuja(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As Boolean
        If miGrafico Is Nothing Then Exit Function
        miGrafico.dibuja(G, nAncho, nAlto)
    End Function

    ''' <summary>
    ''' Draws the chart onto a new bitmap the size of picMapa and passes it to cierraLienzo;
    ''' bMeCuelo forces the drawing even while bSiDibujo is False.
    ''' </summary>
    Public Function dibujar(ByVal bRedibujaVista As Boolean,
                            ByVal bRedibujaEleGr As Boolean,
                            Optional ByVal bMeCuelo As Boolean = False,
                            Optional ByVal bResalte As Boolean = True) As Boolean
        Dim cursorPrevio As Windows.Forms.Cursor = Me.Cursor

        If bMeCuelo Then bSiDibujo = True
        ' Canvases under 10 square pixels are skipped, e.g. a 3 x 3 box gives 9 and nothing is
        ' drawn.
        If picMapa.Width * picMapa.Height >= 10 Then
            If bSiDibujo Then
                bSiDibujo = False
                Me.Cursor = Windows.Forms.Cursors.WaitCursor
                Dim elBmp As Bitmap = New Bitmap(picMapa.Width, picMapa.Height)
                Dim G As Graphics = preparaLienzo(elBmp, False)
                ' The background is cleared and the chart drawn only when a view redraw is asked
                ' for and a graph exists; otherwise the blank bitmap still goes to cierraLienzo.
                If bRedibujaVista AndAlso miGrafico IsNot Nothing Then
                    G.Clear(picMapa.BackColor)
                    miGrafico.dibujarClase(G, New Rectangle(0, 0, picMapa.Width, picMapa.Height), bRedibujaVista, 0, 1)
                End If
                cierraLienzo(picMapa, elBmp, True)
                Me.Cursor = cursorPrevio
                bSiDibujo = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Forces a full redraw first so the canvas is current before miGrafico builds the image.
    ''' </summary>
    Public Function generaImagen(ByVal nPintaEscala As Byte) As Image Implements funDeclara.IConGrafico.generaImagen
        dibujar(True, bVerResto, True, True)
        Return miGrafico.generaImagen(False, nPintaEscala)
    End Function

    Private Sub generaSeries()
        If Not miCampoX Is Nothing Then
            ' Needs Vx already filled by generaVectorX, since each series takes its X values from
            ' it.
            misSeries = creaSeriesXYDesdeTabla(_miTabla, Vx)
        End If
    End Sub

    ''' <summary>
    ''' Row count excludes a trailing total row, e.g. 10 rows with a total give nFilas 9, Vx(0 To
    ''' 9), and rows 0 to 8 land in Vx(1) to Vx(9).
    ''' </summary>
    Private Sub generaVectorX(ByVal miCampo As clsCampo)
        Dim nFilas As Integer
        If miCampo.Visible And Not miCampo.SoyNulo Then
            If miCampo.ParaEjeX Then
                nFilas = _miTabla.Filas
                If _miTabla.HayFilaTotal Then nFilas -= 1

                ReDim Vx(0 To nFilas)
                For i As Integer = 0 To nFilas - 1
                    Dim oCelda As Object = _miTabla.valor(i, miCampo.Nombre)
                    Dim sCelda As String = If(oCelda Is Nothing, "", oCelda.ToString)
                    Dim nValor As Single

                    ' Empty or missing cells, and in the default branch non-numeric text too,
                    ' become VALOR_NULO rather than raising an error.
                    If sCelda = "" Then
                        nValor = VALOR_NULO
                    Else
                        Select Case _particular
                            Case 7374
                                ' With 7374 the text goes through cadena2numero instead of the
                                ' IsNumeric/CSng test.
                                nValor = cadena2numero(sCelda, False)
                            Case Else
                                If IsNumeric(sCelda) Then
                                    nValor = CSng(sCelda)
                                Else
                                    nValor = VALOR_NULO
                                End If
                        End Select
                    End If

                    Vx(i + 1) = nValor
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills 21 colours at indexes 0 to 20, then the Preserve trims the 101-slot array to upper
    ''' bound 20, leaving 20 series colours.
    ''' </summary>
    Private Sub iniciaVariables()
        Dim nColores As Integer

        ReDim aColores(100)
        nColores = 0
        aColores(nColores) = Color.White
        nColores += 1
        aColores(nColores) = Color.Red
        nColores += 1
        aColores(nColores) = Color.Green
        nColores += 1
        aColores(nColores) = Color.Blue
        nColores += 1
        aColores(nColores) = Color.YellowGreen
        nColores += 1
        aColores(nColores) = Color.Magenta
        nColores += 1
        aColores(nColores) = Color.Violet
        nColores += 1
        aColores(nColores) = Color.Goldenrod
        nColores += 1
        aColores(nColores) = Color.Salmon
        nColores += 1
        aColores(nColores) = Color.DarkRed
        nColores += 1
        aColores(nColores) = Color.DarkGreen
        nColores += 1
        aColores(nColores) = Color.DarkBlue
        nColores += 1
        aColores(nColores) = Color.DarkOrange
        nColores += 1
        aColores(nColores) = Color.DarkMagenta
        nColores += 1
        aColores(nColores) = Color.DarkViolet
        nColores += 1
        aColores(nColores) = Color.DarkCyan
        nColores += 1
        aColores(nColores) = Color.DarkSalmon
        nColores += 1
        aColores(nColores) = Color.DarkTurquoise
        nColores += 1
        aColores(nColores) = Color.DarkSlateGray
        nColores += 1
        aColores(nColores) = Color.DeepPink
        nColores += 1
        aColores(nColores) = Color.Yellow
        ReDim Preserve aColores(nColores)
    End Sub

    ''' <summary>
    ''' Renders the chart into a bitmap the size of the page with high-quality settings, stretches
    ''' it over the page, and ends after one page.
    ''' </summary>
    Private Sub Print_PrintPage(sender As Object,
                                e As System.Drawing.Printing.PrintPageEventArgs)
        Dim anchoPag As Single = e.PageBounds.Width
        Dim altoPag As Single = e.PageBounds.Height

        Dim calidadCapa As System.Drawing.Drawing2D.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        Dim calidadMapBits As System.Drawing.Drawing2D.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        Dim calidadDibujo As System.Drawing.Drawing2D.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        Dim Bm1 As Bitmap = New Bitmap(CInt(anchoPag), CInt(altoPag))
        Dim G1 As Graphics = Graphics.FromImage(Bm1)
        G1.CompositingQuality = calidadCapa
        G1.SmoothingMode = calidadDibujo
        G1.InterpolationMode = calidadMapBits

        dibuja(G1, anchoPag, altoPag)


        e.Graphics.CompositingQuality = calidadCapa
        e.Graphics.SmoothingMode = calidadDibujo
        e.Graphics.InterpolationMode = calidadMapBits
        e.Graphics.DrawImage(Bm1, 0, 0, e.PageBounds.Width, e.PageBounds.Height)

        G1.Dispose()
        Bm1.Dispose()

        e.HasMorePages = False
    End Sub

    Public Sub refresEleGraf(Optional ByVal nQue As Integer = 0, Optional ByVal bRedibuja As Boolean = True)
    End Sub

    ''' <summary>
    ''' The second argument of dibujar receives bVerResto rather than bRedibujaEleGr.
    ''' </summary>
    Public Function refrescar(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean Implements IConGrafico.refrescar
        dibujar(bRedibujaVista, bVerResto)
        refresEleGraf(0, bRedibujaEleGr)
    End Function

    ''' <summary>
    ''' Copies the stored title and axis labels into miGrafico, which the text boxes alone do not
    ''' change, then redraws.
    ''' </summary>
    Private Function cambiaRotulos(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean
        If miGrafico Is Nothing Then Exit Function
        miGrafico.TituloGrafico.Texto = _titulo
        miGrafico.RotuloVertical = _rotuloY
        miGrafico.RotuloHorizontal = _rotuloX
        refrescar()
    End Function

    ''' <summary>
    ''' Relies on list item i and graph series i referring to the same column, since visibility is
    ''' copied by position.
    ''' </summary>
    Private Sub cambiaVisualización()
        If miGrafico Is Nothing Then Exit Sub
        Dim eItem As clsRepresentaSerie
        For i As Integer = 0 To Lista_0.Items.Count - 1
            eItem = miGrafico.Enumera(i)
            eItem.Visible = Lista_0.GetItemChecked(i)
        Next i
        ' Axis limits are recomputed after the visibility change so hidden series no longer set
        ' the range.
        miGrafico.reValMaxMinTotal(False)
        refrescar()
    End Sub

    ''' <summary>
    ''' Builds a new graph every time, dropping any previous one, and adds the series in misSeries
    ''' order.
    ''' </summary>
    Private Sub cargaGrafico()
        Dim eSerie As clsSerieDatosXY
        Dim t As Tipo_Representacion
        Dim MiColor As Integer

        miGrafico = New clsGrafico With {
            .TipoDeSeries = Tipo_Serie.XY,
            .Nombre = _titulo
        }

        miGrafico.TituloGrafico.Texto = _titulo
        miGrafico.RotuloVertical = _rotuloY
        miGrafico.RotuloHorizontal = _rotuloX

        ' Fixes the X scale from the first to the last value in Vx with steps of 101, so Vx must
        ' be filled before this runs.
        If _particular = 7374 Then
            miGrafico.EjeX.TopeZoom = False
            miGrafico.EjeX.EscalaFija = True
            miGrafico.EjeX.ZoomMax = Vx(Vx.GetUpperBound(0))
            miGrafico.EjeX.ZoomMin = Vx(1)
            miGrafico.EjeX.FijarIntervaloEntreDivisiones = True
            miGrafico.EjeX.PasoEntreDivisiones = 101
            miGrafico.EjeX.FormatoDatos = "00-00"
        End If

        miGrafico.Lienzo = picMapa
        Me.Text = miGrafico.Nombre
        miGrafico.RemoveAll()

        ' Over 20 series, the palette is grown by repeating its colours.
        If misSeries.Count > aColores.GetUpperBound(0) Then
            redimensionaColor(misSeries.Count)
        End If

        ' Starts at 1 so series k gets aColores(k), the same colour that Load gave list item k.
        MiColor = 1
        For Each eSerie In misSeries
            t = funDeclara.Tipo_Representacion.Lineas
            miGrafico.AddSerie(eSerie, t, aColores(MiColor), 1, False, 1)
            MiColor += 1
        Next
        refrescar(True)
    End Sub

    ''' <summary>
    ''' Extends the palette by cycling through the existing colours 1 to nColant, e.g. with nColant
    ''' 20 and nColores 23, indexes 21, 22 and 23 copy 1, 2 and 3.
    ''' </summary>
    Private Sub redimensionaColor(ByVal nColores As Integer)
        Dim nCol As Integer
        Dim nColant As Integer

        nColant = aColores.GetUpperBound(0)
        ReDim Preserve aColores(nColores)
        For nCol = nColant + 1 To nColores
            aColores(nCol) = aColores((nCol - 1) Mod nColant + 1)
        Next
    End Sub

    ''' <summary>
    ''' Moves nnn steps through the saved axis states, clamped to 1..n, e.g. numExt 3 with nnn -5
    ''' gives max(1, min(-2, n)) = 1; it sets the axes but does not redraw.
    ''' </summary>
    Public Sub Mapex2Vista(ByVal nnn As Integer) Implements IConGrafico.Mapex2Vista
        Dim n As Integer = UBound(aMapex)
        If n > 0 Then
            numExt = fMax(1, fMin(numExt + nnn, n))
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
    ''' Saves the current axis state after position numExt unless bCompruebo is set and it equals
    ''' the state stored there.
    ''' </summary>
    Public Sub Vista2Mapex(Optional ByVal bCompruebo As Boolean = True) Implements IConGrafico.Vista2Mapex
        Dim bSiEsta As Boolean = False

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
                         .bTopeZoomY = miGrafico.EjeY.TopeZoom Then bSiEsta = True
            End With
        End If

        If Not bSiEsta Then
            numExt = numExt + 1
            ' Resizing to numExt drops any entries stored beyond it, e.g. with 5 entries, going
            ' back to 2 and saving gives entries 1 to 3.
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

#Region "Evento del Formulario"
    ''' <summary>
    ''' A button further right than 100 pixels means the panel is open, so the click collapses it to
    ''' 16 pixels; otherwise it opens to 244.
    ''' </summary>
    Private Sub btnExpand_Click(sender As Object, e As EventArgs) Handles btnExpand.Click
        Dim bAbre As Boolean
        Dim nPos As Integer = btnExpand.Left
        If nPos > 100 Then
            btnExpand.BackgroundImage = My.Resources.Resources.navigate_right
            btnExpand.Left = 1
            panPropis.Width = 16
            bAbre = False
        Else
            btnExpand.BackgroundImage = My.Resources.Resources.navigate_left
            btnExpand.Left = 229
            panPropis.Width = 244
            bAbre = True
        End If
        lblRotulo_0.Visible = bAbre
        txtDatos_0.Visible = bAbre
        lblRotulo_1.Visible = bAbre
        txtDatos_1.Visible = bAbre
        lblRotulo_2.Visible = bAbre
        txtDatos_2.Visible = bAbre
        lblLista_0.Visible = bAbre
        Lista_0.Visible = bAbre
        refrescar()
    End Sub

    ''' <summary>
    ''' The button index read from its name chooses the state: 1 checks every series, any other
    ''' value unchecks them all.
    ''' </summary>
    Private Sub btnMarcar_Click(sender As Object, e As EventArgs) Handles btnMarcar_1.Click, btnMarcar_2.Click
        Dim i As Integer
        Dim eCheckState As CheckState
        Dim nOpc As Integer
        Dim cButton As Button

        cButton = sender
        nOpc = funMisce.getIndex(cButton.Name)
        If nOpc = 1 Then
            eCheckState = CheckState.Checked
        Else
            eCheckState = CheckState.Unchecked
        End If
        For i = 0 To Lista_0.Items.Count - 1
            Lista_0.SetItemCheckState(i, eCheckState)
        Next
    End Sub

    ''' <summary>
    ''' Order matters: the language comes first, then the list and Vx from the fields, and only then
    ''' series and chart, which need Vx.
    ''' </summary>
    Private Sub frmGraficoXY_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim ele As ArrayList
        Dim c As clsCampo
        Dim nPos As Integer
        Dim sAlias As String

        Me.MinimumSize = New Size(750, 440)

        sIdioma = funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        Lista_0.Items.Clear()
        Lista_0.CheckOnClick = False
        Lista_0.SelectionMode = SelectionMode.One
        Lista_0.BeginUpdate()

        ' Gives Vx an element even when no field is marked for the X axis.
        ReDim Vx(0)

        ele = _miTabla.camposTabla(False)

        ' Grows the palette ahead of time so aColores(nPos) below cannot run past its end.
        If ele.Count > aColores.GetUpperBound(0) Then
            redimensionaColor(ele.Count)
        End If


        For Each c In ele
            If c.Visible And Not c.SoyNulo Then
                sAlias = c.MiAlias
                If sAlias.Length = 0 Then
                    sAlias = c.Nombre
                Else
                    ' A "|" in an alias is shown as a space, e.g. "Caudal|medio" lists as "Caudal
                    ' medio".
                    sAlias = Replace(sAlias, "|", " ").Trim
                End If

                If c.ParaEjeX Then
                    ' When several fields are flagged for X, the last one met wins and overwrites
                    ' Vx.
                    miCampoX = c
                    generaVectorX(c)
                End If
                If c.ParaDatos Then
                    ' nPos is the item's one-based position, matching the colour index
                    ' cargaGrafico gives the series at the same position.
                    nPos = Lista_0.Items.Count + 1
                    Lista_0.Add(New vTipoDuploObjeto(c, sAlias), aColores(nPos))
                End If

            End If
        Next

        Lista_0.EndUpdate()

        txtDatos_0.Text = _titulo
        txtDatos_1.Text = _rotuloX
        txtDatos_2.Text = _rotuloY
        ' Resizing and drawing are allowed from here on.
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

        ' The list follows the form height with a fixed 222-pixel margin; minimised windows are
        ' skipped.
        Lista_0.Height = Me.Height - 222
        refrescar()
    End Sub

    Private Sub Lista_0_Click(sender As Object, e As EventArgs) Handles Lista_0.Click

    End Sub

    Private Sub Lista_0_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles Lista_0.ItemCheck

    End Sub

    Private Sub Lista_0_ItemCheckChanged() Handles Lista_0.ItemCheckChanged
        cambiaVisualización()
    End Sub

    Private Sub Lista_0_MouseClick(sender As Object, e As MouseEventArgs) Handles Lista_0.MouseClick

    End Sub

    ''' <summary>
    ''' Opens the series properties dialog for the chosen item and, on OK, writes the series back
    ''' and copies its colour into both the palette slot and the list, keeping list and chart in
    ''' step.
    ''' </summary>
    Private Sub Lista_0_MouseDoubleClick(sender As Object,
                                         e As MouseEventArgs) Handles Lista_0.MouseDoubleClick
        Dim eElObjeto As Object
        Dim ePosicion As Integer
        Dim vItem As clsRepresentaSerie

        If miGrafico Is Nothing OrElse miGrafico.Count <= 0 Then Exit Sub
        eElObjeto = Lista_0.SelectedItem
        If eElObjeto Is Nothing Then Exit Sub

        ePosicion = Lista_0.Items.IndexOf(eElObjeto)
        vItem = miGrafico.Enumera(ePosicion)
        Dim frmPR As frmProRepreSerie = New frmProRepreSerie(miGrafico, vItem)
        If frmPR.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            vItem = frmPR.MiSerie
            miGrafico.Enumera(ePosicion) = vItem

            aColores(ePosicion + 1) = vItem.miColor
            Lista_0.ColorItem(ePosicion) = aColores(ePosicion + 1)
            Lista_0.Invalidate()

            refrescar()
        End If
        frmPR.Close()
        frmPR.Dispose()
    End Sub

    Private Sub Lista_0_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Lista_0.SelectedIndexChanged
    End Sub

    Private Sub picMapa_Click(sender As Object, e As EventArgs) Handles picMapa.Click
    End Sub

    Private Sub picMapa_DoubleClick(sender As Object, e As EventArgs) Handles picMapa.DoubleClick
    End Sub

    Private Sub picMapa_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles picMapa.MouseDoubleClick
    End Sub


    ''' <summary>
    ''' The left button shows the value under the cursor as a tooltip; any exception is caught, so
    ''' e.g. a missing graph shows nothing.
    ''' </summary>
    Private Sub picMapa_MouseDown(sender As Object,
                                  e As MouseEventArgs) Handles picMapa.MouseDown
        Dim nx As Integer
        Dim cTexto As String
        Try
            Select Case e.Button
                Case MouseButtons.Left
                    If _particular = 7374 Then
                        cTexto = miGrafico.puntoX2Texto(e)
                        If cTexto <> "" Then
                            ' The first two characters of the X text are read as a number n and
                            ' shown as the range n to n+1, e.g. "05" gives "(5-6) - " followed by
                            ' the Y text.
                            nx = CInt(cTexto.Substring(0, 2))
                            cTexto = "(" & nx.ToString & "-" & (nx + 1).ToString & ") - " & miGrafico.puntoY2Texto(e)
                        End If
                    Else
                        cTexto = miGrafico.punto2Texto(e)
                    End If
                    ToolTip1.Show(cTexto, picMapa)

                Case MouseButtons.Right
                    Exit Sub
            End Select
        Catch ex As Exception
        Finally

        End Try
    End Sub

    Private Sub picMapa_MouseMove(sender As Object, e As MouseEventArgs) Handles picMapa.MouseMove
    End Sub

    ''' <summary>
    ''' The right button picks what to edit by where it is released: left margin for the Y axis,
    ''' bottom margin for the X axis, right margin for the second vertical axis when it has series,
    ''' elsewhere the whole graph.
    ''' </summary>
    Private Sub picMapa_MouseUp(sender As Object,
                                e As MouseEventArgs) Handles picMapa.MouseUp
        If miGrafico Is Nothing Then Exit Sub
        Select Case e.Button
            Case MouseButtons.Right
                If e.X < miGrafico.bordeIzquierdo Then
                    propiedadesEje(Me, miGrafico.EjeY)
                ElseIf e.Y > miGrafico.Lienzo.Height - miGrafico.bordeInferior Then
                    propiedadesEje(Me, miGrafico.EjeX)
                ElseIf e.X > miGrafico.Lienzo.Width - miGrafico.bordeDerecho AndAlso miGrafico.b2EjeY_conSeries Then
                    propiedadesEje(Me, miGrafico.SegundoEjeVertical)
                Else
                    Dim fpr As frmProGrafico = New frmProGrafico(miGrafico)
                    If fpr.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        ' On OK the dialog's graph replaces miGrafico before redrawing.
                        miGrafico = fpr.MiGrafico
                        refrescar()
                    End If

                    fpr.Close()
                    fpr.Dispose()
                End If
        End Select
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' Closing by this button always returns Cancel to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ToolStripDropDownButton1_Click(sender As Object, e As EventArgs) Handles ToolStripDropDownButton1.Click

    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click

    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        Dim myPrinterSettings As System.Drawing.Printing.PrinterSettings = Nothing
        clsSetupImpresion.PrinterSetup(myPrinterSettings)

    End Sub

    ''' <summary>
    ''' Prints through a preview dialog; the page settings chosen there are kept for the next print
    ''' only when it closes with OK.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        Dim dlgResult As DialogResult
        Dim printDocument1 As Printing.PrintDocument = New Printing.PrintDocument

        printDocument1.DocumentName = "Gráfico XY " & _titulo
        printDocument1.PrinterSettings = clsSetupImpresion.PrinterSettings
        AddHandler printDocument1.PrintPage, AddressOf Print_PrintPage

        Dim miVistaPrevia As New braraZo.ctlVistaPrevia(PageSettingsGrafico, False)
        miVistaPrevia.Document = printDocument1
        dlgResult = miVistaPrevia.ShowDialog(Me)

        If dlgResult = DialogResult.OK Then PageSettingsGrafico = miVistaPrevia.miPageSettings
        miVistaPrevia.Dispose()
        printDocument1.Dispose()
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        ' The tool bar button takes no focus, so the text boxes are read here as on leaving them.
        txtDatos_0_LostFocus(txtDatos_0, EventArgs.Empty)
        txtDatos_1_LostFocus(txtDatos_1, EventArgs.Empty)
        txtDatos_2_LostFocus(txtDatos_2, EventArgs.Empty)
        cambiaRotulos()
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        If miGrafico Is Nothing Then Exit Sub
        miGrafico.graficoExportar()
    End Sub

    ''' <summary>
    ''' An empty or blank title is not accepted and the box reverts to the previous one, while the
    ''' axis labels below accept any text, empty included.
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

    ''' <summary>
    ''' Starts as Nothing and is handed to the preview, which may replace it.
    ''' </summary>
    Private PageSettingsGrafico As System.Drawing.Printing.PageSettings

    ''' <summary>
    ''' Default only; Load replaces it with the library language before any text is set.
    ''' </summary>
    Private sIdioma As String = "es-ES"

End Class
