' Shows a table's numeric columns as a time-series line chart in a form. The chart can be shown,
' printed and exported. The constructor stores the title, axis labels, table and time treatment,
' and fills the colour palette. The Load handler fills the series checklist and finds the
' time-axis column; if there is one, it builds one series per data column (generaSeries) and then
' the chart itself (cargaGrafico). Every redraw goes through refrescar and then dibujar, which
' draws into an off-screen bitmap and copies it to picMapa. The bSiDibujo flag blocks drawing
' until Load has finished and while a draw is running. List item i, chart series i and palette
' slot i+1 all refer to the same column.
Imports funGene.funMisce
Imports funGene.funMates
Imports funGene.funExtensiones
Imports funGDI.funGDI
Imports funGDI.funRelleno

Imports System.Text
Imports System.Windows.Forms
Imports System.Collections
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices


Public Class frmGraficoTempo
    Inherits braraZo.ctlFormRelleno
    Implements funDeclara.IConGrafico

    Private _titulo As String
    Private _tipoGrafico As Integer
    Private _rotuloX As String
    Private _rotuloY As String
    Private _miTabla As funGene.clsTabla

    ''' <summary>
    ''' Time treatment passed in by the caller; cargaGrafico uses it for the X-axis date range and
    ''' to create the chart and its series.
    ''' </summary>
    Private _Itempo As funDeclara.ITratamientoTempo
    ''' <summary>
    ''' Column marked ParaEjeTemporal, chosen in Load; if it stays Nothing, no series or chart is
    ''' built.
    ''' </summary>
    Private miCampoX As funGene.clsCampo = Nothing

    Private WithEvents miGrafico As clsGrafico
    Private misSeries As ArrayList

    ''' <summary>
    ''' Palette indexed from 1 for series and list items; slot 0 (White) is never given to a series.
    ''' </summary>
    Private aColores() As System.Drawing.Color
    ''' <summary>
    ''' Set to True at the end of Load so that Resize events raised while the form is still being
    ''' built do nothing.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Drawing gate: False until Load ends, and reset to False while dibujar runs so nested redraws
    ''' are skipped.
    ''' </summary>
    Private bSiDibujo As Boolean
    Private bVerResto As Boolean = False
    Private oGrafico As funGDI.clsGrafico

    ''' <summary>
    ''' Zoom history; entries start at index 1 and numExt points at the current one.
    ''' </summary>
    Private aMapex() As funGraficos.vMapExtent
    Private numExt As Integer


    ' Declarations - anywhere
    Private PageSettingsGrafico As PageSettings

    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Sets the current thread's UI culture, so every resource lookup on this thread uses it.
    ''' Toolbar, label and list captions then come from this form's resources or from shared
    ''' constants.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Dim resIdioma As Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGraficoTempo))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            ToolStripButton1.Text = "&" + funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_VOLVER)
            ToolStripButton1.ToolTipText = funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_VOLVER)

            ToolStripDropDownButton1.Text = resIdioma.GetString("impres")
            ToolStripMenuItem1.Text = funGene.funDeclara.APLI_GENE_AVISO54
            ToolStripMenuItem2.Text = funGene.funDeclara.APLI_GENE_AVISO55
            ToolStripButton2.Text = resIdioma.GetString("gra")
            ToolStripButton2.ToolTipText = resIdioma.GetString("t_gra")

            ToolStripButton3.Text = "&" + funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_IMPRIMIR)
            ToolStripButton3.ToolTipText = funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_IMPRIMIR)
            ToolStripButton4.Text = resIdioma.GetString("ima")
            ToolStripButton4.ToolTipText = resIdioma.GetString("t_ima")


            lblRotulo_0.Text = resIdioma.GetString("titulo")
            lblRotulo_1.Text = resIdioma.GetString("ejeX")
            lblRotulo_2.Text = resIdioma.GetString("ejeY")
            lblLista_0.Text = resIdioma.GetString("series")

        Catch
            ' Any failure (missing culture or resource) goes to idiomaError; captions already
            ' assigned before the failure are kept.
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

    Public Property ElGrafico() As clsGrafico Implements funDeclara.IConGrafico.ElGrafico
        Get
            Return miGrafico
        End Get
        Set(ByVal lValue As clsGrafico)
            Me.miGrafico = lValue
            ' The new chart is bound to this form's picture box before the redraw, so it always
            ' paints here.
            Me.miGrafico.Lienzo = Me.picMapa

            refrescar()
        End Set
    End Property

    Public Sub New(ByVal sTitulo As String, ByVal nTipo As Integer, ByVal sRotuloX As String, ByVal sRotuloY As String, _
                        ByVal oTabla As funGene.clsTabla, _
                        ByVal ITempo As funDeclara.ITratamientoTempo)
        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _titulo = sTitulo
        _tipoGrafico = nTipo
        _rotuloX = sRotuloX
        _rotuloY = sRotuloY
        _miTabla = oTabla

        _Itempo = ITempo

        ' Must run before Load, because Load indexes aColores when it fills the list.
        iniciaVariables()
    End Sub

    ''' <summary>
    ''' Draws the chart at an arbitrary size on a caller's Graphics; Print_PrintPage uses it to draw
    ''' at page size.
    ''' </summary>
    Public Function dibuja(ByVal G As Graphics, _
                           ByVal nAncho As Single, _
                           ByVal nAlto As Single _
                           ) As Boolean Implements funDeclara.IConGrafico.dibuja

        miGrafico.dibuja(G, nAncho, nAlto)

        If bVerResto Then

        End If
    End Function
    Public Function dibujar(ByVal bRedibujaVista As Boolean, _
                            ByVal bRedibujaEleGr As Boolean, _
                            Optional ByVal bMeCuelo As Boolean = False, _
                            Optional ByVal bResalte As Boolean = True _
                        ) As Boolean Implements funDeclara.IConGrafico.dibujar

        Dim oCursor As Cursor
        oCursor = Me.Cursor

        ' Callers can pass bMeCuelo to force a draw even when the gate is closed.
        If bMeCuelo Then bSiDibujo = True

        ' Skips tiny or collapsed canvases; a 3x3 box (area 9) is not drawn.
        If (picMapa.Width * picMapa.Height) < 10 Then Exit Function
        If Not bSiDibujo Then Exit Function
        If miGrafico Is Nothing Then Exit Function

        ' Closing the gate here makes any refrescar triggered during this draw return at once.
        bSiDibujo = False

        Me.Cursor = Cursors.WaitCursor

        Dim tmpBmp As System.Drawing.Bitmap
        Dim G As System.Drawing.Graphics

        tmpBmp = New System.Drawing.Bitmap(picMapa.Width, picMapa.Height)
        ' The chart is drawn into a fresh bitmap of the picture box size and copied to the picture
        ' box in one step by cierraLienzo.
        G = preparaLienzo(tmpBmp, False)

        If bRedibujaVista Then
            G.Clear(picMapa.BackColor)

            ' Only done when bRedibujaVista is True; otherwise the empty bitmap is passed to
            ' cierraLienzo untouched.
            miGrafico.dibujarClase(G, New Rectangle(0, 0, picMapa.Width, picMapa.Height), bRedibujaVista, 0, 1)
        End If

        cierraLienzo(picMapa, tmpBmp, True)
        Me.Cursor = oCursor

        bSiDibujo = True
    End Function
    ''' <summary>
    ''' Redraws the view first so the chart's state is current, then has the chart build the image
    ''' at the given scale.
    ''' </summary>
    Public Function generaImagen(ByVal nPintaEscala As Byte) As System.Drawing.Image Implements funDeclara.IConGrafico.generaImagen
        Me.dibujar(True, bVerResto)
        Return miGrafico.generaImagen(False, nPintaEscala)
    End Function

    Public Sub refresEleGraf(Optional ByVal nQue As Integer = 0, Optional ByVal bRedibuja As Boolean = True) Implements funDeclara.IConGrafico.refresEleGraf
    End Sub

    ''' <summary>
    ''' Copies the title and axis texts, as edited in the text boxes and saved on LostFocus, into
    ''' the chart and redraws it.
    ''' </summary>
    Private Function cambiaRotulos(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean
        miGrafico.TituloGrafico.Texto = _titulo
        miGrafico.RotuloVertical = _rotuloY
        miGrafico.RotuloHorizontal = _rotuloX

        refrescar()
    End Function

    ''' <summary>
    ''' Relies on list item i and chart series i being the same column, which holds because Load and
    ''' generaSeries use the same column filter in the same order.
    ''' </summary>
    Private Sub cambiaVisualización()
        Dim oSerieVer As clsRepresentaSerie
        If miGrafico Is Nothing Then Exit Sub

        For i As Integer = 0 To Lista_0.Items.Count - 1
            oSerieVer = miGrafico.Enumera(i)
            oSerieVer.Visible = Lista_0.GetItemChecked(i)
        Next i
        ' Called before the redraw so the chart works out its values again after the visibility
        ' changes.
        miGrafico.reValMaxMinTotal(False)
        refrescar()
    End Sub
    ''' <summary>
    ''' Needs generaSeries to have filled misSeries first. Creates a new chart, fixes the X axis to
    ''' the treatment's date range in total days, and adds each series as a line.
    ''' </summary>
    Private Sub cargaGrafico()
        miGrafico = New clsGrafico(_titulo, _Itempo)
        miGrafico.TituloGrafico.Texto = _titulo
        miGrafico.RotuloVertical = _rotuloY
        miGrafico.RotuloHorizontal = _rotuloX
        miGrafico.EjeX.TopeZoom = False
        miGrafico.EjeX.EscalaFija = True
        miGrafico.EjeX.ZoomMax = _Itempo.FechaFinal.ToTotalDays
        miGrafico.EjeX.ZoomMin = _Itempo.FechaInicio.ToTotalDays
        miGrafico.EjeX.TipoDatos = OleDb.OleDbType.Date
        miGrafico.Lienzo = picMapa

        ' Window caption: chart name, treatment name, interval and unit. Choose is 1-based, so a
        ' treatment of 0 gives no unit, 1 gives days, 2 months and 3 years.
        Me.Text = miGrafico.Nombre & " - " & APLI_TRASERO_ITEM_TRATAMIENTO & " : " & _
                  EnumToString(miGrafico.TratamientoTemporal) & " (x " & miGrafico.Intervalo.ToString & " " & _
                  Choose(miGrafico.TratamientoTemporal + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS) & _
                  " )"

        miGrafico.RemoveAll()
        ' Grows the palette so that slots 1..Count exist for the series.
        If misSeries.Count > aColores.GetUpperBound(0) Then redimensionaColor(misSeries.Count)

        Dim oRep As funDeclara.Tipo_Representacion

        ' Starts at 1 so series k gets aColores(k), the same colour Load gave list item k.
        Dim nq As Integer = 1

        Dim oSerie As clsSerieDatosTempo
        For Each oSerie In misSeries
            oRep = funDeclara.Tipo_Representacion.Lineas

            miGrafico.AddSerie(oSerie, oRep, aColores(nq), 1, , 1)
            nq += 1
        Next oSerie
        refrescar()

    End Sub
    ''' <summary>
    ''' Builds one series per visible, non-null data column, reading every row except a trailing
    ''' total row.
    ''' </summary>
    Private Sub generaSeries()
        Dim miSerie As clsSerieDatosTempo

        Dim oValor As Object
        Dim sValor As String
        Dim vValores() As Single
        If CObj(Me.miCampoX) Is Nothing Then Exit Sub

        misSeries = New ArrayList
        Dim nfila As Integer = _miTabla.Filas
        ' With 5 rows and a total row, nfila is 4: rows 0..3 are read and the total row is left
        ' out.
        If _miTabla.HayFilaTotal Then nfila -= 1

        For Each oCampo As funGene.clsCampo In _miTabla.camposTabla

            If oCampo.Visible And Not oCampo.SoyNulo AndAlso oCampo.ParaDatos Then
                miSerie = New clsSerieDatosTempo(oCampo.Nombre, _Itempo)

                ' Gives nfila+1 slots; values are stored 1-based at nCont+1 and slot 0 is left
                ' unset.
                ReDim vValores(nfila)

                For nCont As Integer = 0 To nfila - 1
                    oValor = _miTabla.valor(nCont, oCampo.Nombre)

                    sValor = If(oValor Is Nothing, "", oValor.ToString)
                    If sValor = "" Then
                        ' Empty or null cells are stored as the marker value -9999.
                        vValores(nCont + 1) = -9999
                    Else
                        vValores(nCont + 1) = CType(sValor, Single)
                    End If
                Next nCont

                miSerie.insertarDatosVector(vValores)
                misSeries.Add(miSerie)

                miSerie = Nothing
            End If
        Next oCampo

    End Sub
    Private Sub iniciaVariables()
        ' Fills 21 fixed colours at slots 0..20, then trims the array to the last filled slot, so
        ' its upper bound is 20.
        ReDim aColores(100)
        Dim k As Integer = 0

        aColores(k) = Color.White : k += 1
        aColores(k) = Color.Red : k += 1
        aColores(k) = Color.Green : k += 1
        aColores(k) = Color.Blue : k += 1
        aColores(k) = Color.YellowGreen : k += 1
        aColores(k) = Color.Magenta : k += 1
        aColores(k) = Color.Violet : k += 1
        aColores(k) = Color.Goldenrod : k += 1
        aColores(k) = Color.Salmon : k += 1
        aColores(k) = Color.DarkRed : k += 1
        aColores(k) = Color.DarkGreen : k += 1
        aColores(k) = Color.DarkBlue : k += 1
        aColores(k) = Color.DarkOrange : k += 1
        aColores(k) = Color.DarkMagenta : k += 1
        aColores(k) = Color.DarkViolet : k += 1
        aColores(k) = Color.DarkCyan : k += 1
        aColores(k) = Color.DarkSalmon : k += 1
        aColores(k) = Color.DarkTurquoise : k += 1
        aColores(k) = Color.DarkSlateGray : k += 1
        aColores(k) = Color.DeepPink : k += 1
        aColores(k) = Color.Yellow

        ReDim Preserve aColores(k)

    End Sub


    ''' <summary>
    ''' Prints one page. The chart is drawn into a page-sized bitmap with high-quality settings,
    ''' then that bitmap is stretched over the page bounds.
    ''' </summary>
    Private Sub Print_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)
        Dim oCQualit As CompositingQuality = CompositingQuality.HighQuality
        Dim oSmoot As SmoothingMode = SmoothingMode.HighQuality
        Dim oInterpo As InterpolationMode = InterpolationMode.HighQualityBicubic

        Dim Grafico As Graphics
        Dim nAncho As Single, nAlto As Single

        nAncho = e.PageBounds.Width
        nAlto = e.PageBounds.Height

        Dim loMybitmap As Bitmap = New Bitmap(CInt(nAncho), CInt(nAlto))

        Grafico = Graphics.FromImage(loMybitmap)

        Grafico.CompositingQuality = oCQualit
        Grafico.SmoothingMode = oSmoot
        Grafico.InterpolationMode = oInterpo

        Me.dibuja(Grafico, nAncho, nAlto)


        e.Graphics.CompositingQuality = oCQualit
        e.Graphics.SmoothingMode = oSmoot
        e.Graphics.InterpolationMode = oInterpo
        e.Graphics.DrawImage(loMybitmap, 0, 0, e.PageBounds.Width, e.PageBounds.Height)

        Grafico.Dispose()
        loMybitmap.Dispose()

        e.HasMorePages = False
    End Sub
    ''' <summary>
    ''' Extends the palette to nColores by cycling through slots 1..nMax and skipping slot 0. With
    ''' nMax 20, slot 21 copies slot 1 (Red) and slot 22 copies slot 2 (Green).
    ''' </summary>
    Private Sub redimensionaColor(ByVal nColores As Integer)
        Dim nMax As Integer = aColores.GetUpperBound(0)

        ReDim Preserve aColores(nColores)

        For i As Integer = nMax + 1 To nColores
            aColores(i) = aColores((i - 1) Mod nMax + 1)
        Next i

    End Sub


    ''' <summary>
    ''' The common redraw path used by every handler: it redraws the chart and then calls
    ''' refresEleGraf.
    ''' </summary>
    Public Function refrescar(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean


        dibujar(bRedibujaVista, bVerResto)
        refresEleGraf(, bRedibujaEleGr)

    End Function
    ''' <summary>
    ''' Moves nnn steps through the zoom history and applies the stored axis ranges and flags to the
    ''' chart. It does not redraw.
    ''' </summary>
    Public Sub Mapex2Vista(ByVal nnn As Integer)
        Dim nTope As Integer = UBound(aMapex)
        If nTope <= 0 Then Exit Sub

        ' Clamped to 1..nTope: with numExt 3, nTope 3 and nnn +1, it stays at 3.
        numExt = fMax(1, fMin((numExt + nnn), nTope))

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
    End Sub

    ''' <summary>
    ''' Saves the chart's current axis state as a new history entry, unless bCompruebo is set and
    ''' the current entry already matches it.
    ''' </summary>
    Public Sub Vista2Mapex(Optional ByVal bCompruebo As Boolean = True)
        Dim bNoLoOC As Boolean = False

        If numExt > 0 And bCompruebo Then
            With aMapex(numExt)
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
                    bNoLoOC = True
                End If
            End With
        End If
        If Not bNoLoOC Then
            numExt += 1
            ' ReDim to the new position drops every entry after it. With numExt 2 of 4 entries,
            ' the new entry goes at 3 and entry 4 is discarded.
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
    ''' Toggles the side panel. The button's position shows the state: past 100 pixels means
    ''' expanded, so it collapses to 16 wide, and the other way round.
    ''' </summary>
    Private Sub btnExpand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExpand.Click
        Dim bVisi As Boolean

        If btnExpand.Left > 100 Then
            btnExpand.BackgroundImage = My.Resources.navigate_right
            btnExpand.Left = 1
            panPropis.Width = 16
            bVisi = False
        Else
            btnExpand.BackgroundImage = My.Resources.navigate_left
            btnExpand.Left = 229
            panPropis.Width = 244
            bVisi = True
        End If


        lblRotulo_0.Visible = bVisi
        txtDatos_0.Visible = bVisi
        lblRotulo_1.Visible = bVisi
        txtDatos_1.Visible = bVisi
        lblRotulo_2.Visible = bVisi
        txtDatos_2.Visible = bVisi
        lblLista_0.Visible = bVisi
        Lista_0.Visible = bVisi

        refrescar()
    End Sub

    Private Sub btnMarcar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMarcar_2.Click, btnMarcar_1.Click
        Dim oButo As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)

        Dim nPos As Integer, nI As Integer

        ' The button with index 1 checks every series; the other button unchecks them all.
        nPos = getIndex(oButo.Name)
        Dim lMarca As System.Windows.Forms.CheckState

        lMarca = CheckState.Unchecked
        If nPos = 1 Then lMarca = CheckState.Checked
        For nI = 0 To Lista_0.Items.Count - 1
            Lista_0.SetItemCheckState(nI, lMarca)
        Next nI
    End Sub

    Private Sub frmGraficoTempo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MinimumSize = New System.Drawing.Size(750, 440)

        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

        Lista_0.Items.Clear()
        Lista_0.CheckOnClick = False
        Lista_0.SelectionMode = SelectionMode.One
        '--
        '-- Relleno de las series
        '--
        Dim nCont As Integer
        Lista_0.BeginUpdate()


        Dim oLisCampos As ArrayList = _miTabla.camposTabla


        ' Makes sure a palette slot exists for each column before list items take colours by
        ' position.
        If oLisCampos.Count > aColores.GetUpperBound(0) Then redimensionaColor(oLisCampos.Count)

        For Each oCampo As funGene.clsCampo In oLisCampos
            If oCampo.Visible And Not oCampo.SoyNulo Then
                Dim sTexto As String = oCampo.MiAlias

                ' An empty alias falls back to the column name; otherwise any '|' in the alias
                ' becomes a space.
                If sTexto.Length = 0 Then
                    sTexto = oCampo.Nombre
                Else
                    sTexto = Replace(sTexto, "|", " ").Trim
                End If

                ' If more than one column is marked as the time axis, the last one wins.
                If oCampo.ParaEjeTemporal Then miCampoX = oCampo

                If oCampo.ParaDatos Then
                    ' Item k (1-based) gets aColores(k), matching the colour cargaGrafico gives
                    ' series k.
                    nCont = Lista_0.Items.Count + 1
                    Lista_0.Add(New funGene.funDeclara.vTipoDuploObjeto(oCampo, sTexto), aColores(nCont))
                End If
            End If
        Next oCampo

        Lista_0.EndUpdate()

        txtDatos_0.Text = _titulo
        txtDatos_1.Text = _rotuloX
        txtDatos_2.Text = _rotuloY

        bMeMeto = True
        ' Opens the drawing gate only now, so redraws triggered before this point do nothing.
        bSiDibujo = True

        If Not miCampoX Is Nothing Then
            generaSeries()
            cargaGrafico()
        End If

    End Sub

    Private Sub frmGraficoTempo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Not bMeMeto Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        ' Keeps the checklist 222 pixels shorter than the form as the form is resized.
        Lista_0.Height = Me.Height - 222

        refrescar()
    End Sub


    Private Sub Lista_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lista_0.Click
    End Sub

    Private Sub Lista_0_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles Lista_0.ItemCheck
    End Sub

    ''' <summary>
    ''' The only list event that acts: each check change reapplies the visibility of every series.
    ''' </summary>
    Private Sub Lista_0_ItemCheckChanged() Handles Lista_0.ItemCheckChanged
        cambiaVisualización()
    End Sub
    Private Sub Lista_0_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lista_0.MouseClick
    End Sub
    ''' <summary>
    ''' Opens the property dialog for the double-clicked series. On OK it writes the edited series
    ''' back at the same index and updates both the palette slot and the list colour.
    ''' </summary>
    Private Sub Lista_0_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lista_0.MouseDoubleClick
        If miGrafico.Count <= 0 Then Exit Sub

        Dim nPos As Integer

        If Lista_0.SelectedItem Is Nothing Then Exit Sub
        nPos = Lista_0.Items.IndexOf(Lista_0.SelectedItem)

        '--
        '-- extraemos el objeto serie
        '--
        Dim oSerie As clsRepresentaSerie
        oSerie = miGrafico.Enumera(nPos)
        '--
        '-- creamos el formulario para pasarle el objeto serie
        '--
        Dim oProRepre As frmProRepreSerie = New frmProRepreSerie(miGrafico, oSerie)

        '--
        '-- mostramos el formulario y cuando nos salimos asignamos de nuevo a la serie
        '--
        If oProRepre.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            oSerie = oProRepre.MiSerie
            miGrafico.Enumera(nPos) = oSerie

            '--
            '-- cambiamos el color de la serie en la lista
            '--
            aColores(nPos + 1) = oSerie.miColor

            Lista_0.ColorItem(nPos) = aColores(nPos + 1)

            Lista_0.Invalidate()

            refrescar()
        End If
        oProRepre.Close()
        oProRepre.Dispose()
    End Sub

    Private Sub Lista_0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lista_0.SelectedIndexChanged
    End Sub

    Private Sub picMapa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMapa.Click
    End Sub
    Private Sub picMapa_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMapa.DoubleClick
    End Sub
    Private Sub picMapa_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDoubleClick
    End Sub
    ''' <summary>
    ''' A left click shows the chart's text for the clicked point as a tooltip; any exception is
    ''' discarded.
    ''' </summary>
    Private Sub picMapa_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDown
        Try
            Select Case e.Button
                Case MouseButtons.Left
                    Dim sTexto As String = miGrafico.punto2Texto(e)

                    ToolTip1.Show(sTexto, picMapa)
                Case MouseButtons.Right

            End Select
        Catch ex As Exception
        Finally
        End Try
    End Sub
    Private Sub picMapa_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseMove
    End Sub


    ''' <summary>
    ''' A right click opens properties for the region clicked. The left margin opens the Y axis and
    ''' is checked first, so the bottom-left corner goes to the Y axis. Then come the bottom margin
    ''' for the X axis, and the right margin for the second Y axis only when that axis has series.
    ''' Anywhere else opens the whole-chart dialog.
    ''' </summary>
    Private Sub picMapa_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseUp
        Select Case e.Button
            Case MouseButtons.Left
            Case MouseButtons.Right
                If e.X < miGrafico.bordeIzquierdo Then
                    funGraficos.propiedadesEje(Me, miGrafico.EjeY)

                ElseIf e.Y > (miGrafico.Lienzo.Height - miGrafico.bordeInferior) Then
                    funGraficos.propiedadesEje(Me, miGrafico.EjeX)

                ElseIf e.X > (miGrafico.Lienzo.Width - miGrafico.bordeDerecho) AndAlso _
                       miGrafico.b2EjeY_conSeries Then
                    funGraficos.propiedadesEje(Me, miGrafico.SegundoEjeVertical)

                Else
                    Dim oProGrafico As frmProGrafico = New frmProGrafico(miGrafico)

                    If oProGrafico.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        ' The chart object returned by the dialog replaces the current one.
                        miGrafico = oProGrafico.MiGrafico
                        refrescar()
                    End If
                    oProGrafico.Close()
                    oProGrafico.Dispose()
                End If

        End Select

    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ToolStripDropDownButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton1.Click
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
    End Sub

    ''' <summary>
    ''' Opens the shared printer setup; printing later reads clsSetupImpresion.PrinterSettings.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim settings As System.Drawing.Printing.PrinterSettings = Nothing

        funGene.clsSetupImpresion.PrinterSetup(settings)

    End Sub
    ''' <summary>
    ''' Shows a print preview that prints through Print_PrintPage. Page settings chosen in the
    ''' preview are kept for the next print only when it closes with OK.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click

        Dim printDoc As New PrintDocument
        printDoc.DocumentName = "Gráfico temporal " & _titulo
        printDoc.PrinterSettings = funGene.clsSetupImpresion.PrinterSettings
        AddHandler printDoc.PrintPage, AddressOf Print_PrintPage

        Dim preview As New braraZo.ctlVistaPrevia(PageSettingsGrafico, False)
        preview.Document = printDoc

        Dim result As DialogResult = preview.ShowDialog(Me)

        If result = Windows.Forms.DialogResult.OK Then
            PageSettingsGrafico = preview.miPageSettings
        End If
        preview.Dispose()
        printDoc.Dispose()
    End Sub


    ''' <summary>
    ''' Applies the edited title and axis labels to the chart.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        cambiaRotulos()

    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        miGrafico.graficoExportar()
    End Sub

    ''' <summary>
    ''' A blank title is rejected and the text box goes back to the last title; the axis labels
    ''' below accept any text, including empty.
    ''' </summary>
    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        If Trim(txtDatos_0.Text).Length <= 0 Then
            txtDatos_0.Text = _titulo
        Else
            _titulo = txtDatos_0.Text
        End If

    End Sub

    Private Sub txtDatos_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus
        _rotuloX = txtDatos_1.Text
    End Sub
    Private Sub txtDatos_2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_2.LostFocus
        _rotuloY = txtDatos_2.Text
    End Sub
End Class
