' Shows one or more time series from a table as a line chart in a form, and lets the user retitle
' it, choose which series are visible, recolour them, open axis and chart property dialogs, print
' it and export it. The form's Load handler builds a checked list of data fields and picks the
' time field. When a time field exists, it builds the series and then the clsGrafico object that
' every later redraw, print and export goes through. Redraws go refrescar → dibujar, which renders
' off screen into a bitmap the size of picMapa. aColores is shared between the list and the chart:
' entry k+1 is the colour of list item and series k.
Option Strict Off
Option Explicit On
Imports funGene.modERROR
Imports funGene.modCADENAS
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D


Public Class frmGraficoTempo
    Inherits braraZo.ctlFormRelleno
    Implements funDeclara.IConGrafico

    ''' <summary>
    ''' Chart model that draws on picMapa. It is replaced wholesale when the chart or series
    ''' property dialogs return OK, and it stays Nothing until Load finds a time field.
    ''' </summary>
    Private WithEvents miGrafico As clsGrafico
    Private _titulo As String
    Private _tipoGrafico As Integer
    Private _rotuloX As String
    Private _rotuloY As String
    ''' <summary>
    ''' Source table for both the field list in Load and the series built in generaSeries.
    ''' </summary>
    Private _miTabla As funGene.clsTabla
    Private _Itempo As funDeclara.ITratamientoTempo
    ''' <summary>
    ''' Last visible, non-null field flagged ParaEjeTemporal; the chart is only built when this is
    ''' set.
    ''' </summary>
    Private miCampoX As funGene.clsCampo = Nothing
    Private misSeries As List(Of clsSerieDatosTempo)
    ''' <summary>
    ''' Palette indexed from 1 for series and list items; entry 0 is never handed to a series.
    ''' </summary>
    Private aColores() As Color
    ''' <summary>
    ''' Set only once the chart has been built, so Resize does nothing before that.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Guard against overlapping redraws: dibujar clears it while rendering and sets it again
    ''' afterwards.
    ''' </summary>
    Private bSiDibujo As Boolean

    Private bVerResto As Boolean = False

    Private oGrafico As funGDI.clsGrafico
    ''' <summary>
    ''' Saved zoom and scale views for stepping back and forth. Entries start at index 1, and numExt
    ''' is the one currently shown.
    ''' </summary>
    Private aMapex() As funGraficos.vMapExtent
    Private numExt As Integer

    ''' <summary>
    ''' Page setup kept between print previews. It is Nothing until a preview closes with OK.
    ''' </summary>
    Private PageSettingsGrafico As PageSettings

    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Switches the current thread's UI culture to sIdioma before any GetString call, so resource
    ''' lookups resolve in that language. Any exception is handed to idiomaError instead of being
    ''' raised.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Dim rm As New System.Resources.ResourceManager(GetType(frmGraficoTempo))

            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)

            Me.ToolStripButton1.Text = "&" & funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_VOLVER)
            Me.ToolStripButton1.ToolTipText = funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_VOLVER)

            Me.ToolStripDropDownButton1.Text = rm.GetString("impres")

            Me.ToolStripMenuItem1.Text = funGene.funDeclara.APLI_GENE_AVISO54
            Me.ToolStripMenuItem2.Text = funGene.funDeclara.APLI_GENE_AVISO55

            Me.ToolStripButton2.Text = rm.GetString("gra")
            Me.ToolStripButton2.ToolTipText = rm.GetString("t_gra")

            Me.ToolStripButton3.Text = "&" & funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_IMPRIMIR)
            Me.ToolStripButton3.ToolTipText = funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_IMPRIMIR)

            Me.ToolStripButton4.Text = rm.GetString("ima")
            Me.ToolStripButton4.ToolTipText = rm.GetString("t_ima")

            Me.lblRotulo_0.Text = rm.GetString("titulo")
            Me.lblRotulo_1.Text = rm.GetString("ejeX")
            Me.lblRotulo_2.Text = rm.GetString("ejeY")
            Me.lblLista_0.Text = rm.GetString("series")

        Catch ex As System.Exception
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Setting a new chart points its canvas at picMapa and redraws at once, so the value must not
    ''' be Nothing.
    ''' </summary>
    Public Property ElGrafico As clsGrafico Implements funDeclara.IConGrafico.ElGrafico
        Get
            Return miGrafico
        End Get
        Set(value As clsGrafico)
            miGrafico = value
            miGrafico.Lienzo = Me.picMapa

            refrescar(True, True)
        End Set
    End Property

    ''' <summary>
    ''' Only stores the inputs and fills the palette; series and chart are built later in Load, once
    ''' the list exists.
    ''' </summary>
    Sub New(sTitulo As String, nTipo As Integer, sRotuloX As String, sRotuloY As String, oTabla As funGene.clsTabla, ITempo As funDeclara.ITratamientoTempo)
        ' Llamada requerida por el diseñador.
        InitializeComponent()

        ' Agregue código de inicialización después de la llamada a InitializeComponent().
        _titulo = sTitulo
        _tipoGrafico = nTipo
        _rotuloX = sRotuloX
        _rotuloY = sRotuloY
        _miTabla = oTabla
        _Itempo = ITempo

        iniciaVariables()
    End Sub

    ''' <summary>
    ''' Renders the chart straight onto a caller-supplied surface of the given size; printing uses
    ''' it with a page-sized bitmap.
    ''' </summary>
    Public Function dibuja(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As Boolean
        miGrafico.dibuja(G, nAncho, nAlto)

        With miGrafico
            If bVerResto Then

            End If
        End With

    End Function

    ''' <summary>
    ''' bMeCuelo forces a draw even while bSiDibujo is False, for callers such as generaImagen that
    ''' need a fresh picture.
    ''' </summary>
    Public Function dibujar(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean, Optional ByVal bMeCuelo As Boolean = False, Optional ByVal bResalte As Boolean = True) As Boolean
        Dim c2 As Cursor = Me.Cursor

        If bMeCuelo Then bSiDibujo = True

        ' Skips drawing when picMapa covers fewer than 10 pixels, for example when the form is
        ' minimised or collapsed to a sliver.
        If Me.picMapa.Width * Me.picMapa.Height >= 10 Then
            If bSiDibujo Then
                bSiDibujo = False

                Me.Cursor = Cursors.WaitCursor

                ' Draws into an off-screen bitmap first, then hands it to picMapa, so the visible
                ' control is only touched once per redraw.
                Dim imgLep As New Bitmap(picMapa.Width, picMapa.Height)

                Dim oGLi As Graphics = funGDI.funGDI.preparaLienzo(imgLep, False)

                With miGrafico
                    If bRedibujaVista Then
                        oGLi.Clear(picMapa.BackColor)
                        .dibujarClase(oGLi, New RectangleF(0, 0, picMapa.Width, picMapa.Height), bRedibujaVista, 0, 1)
                    End If

                    funGDI.funGDI.cierraLienzo(Me.picMapa, imgLep, True)

                    Me.Cursor = c2

                    ' Re-arms the guard only after the bitmap has been handed over, so a Resize
                    ' raised in between cannot start a second draw.
                    bSiDibujo = True
                End With

            End If
        End If

    End Function

    ''' <summary>
    ''' Redraws with the guard bypassed before asking the chart for its image, so the export matches
    ''' the current view.
    ''' </summary>
    Public Function generaImagen(ByVal nPintaEscala As Byte) As Image Implements funDeclara.IConGrafico.generaImagen
        dibujar(True, bVerResto, True, True)

        Dim jj As Image = miGrafico.generaImagen(False, nPintaEscala)

        Return jj
    End Function

    Public Sub refresEleGraf(Optional ByVal nQue As Integer = 0, Optional ByVal bRedibuja As Boolean = True)

    End Sub

    ''' <summary>
    ''' Copies the edited title and axis labels from the form's fields into the chart, then redraws.
    ''' </summary>
    Private Function cambiaRotulos(Optional bRedibujaVista As Boolean = True, Optional bRedibujaEleGr As Boolean = True) As Boolean
        With miGrafico
            .TituloGrafico.Texto = _titulo
            .RotuloVertical = _rotuloY
            .RotuloHorizontal = _rotuloX

            refrescar(True, True)
        End With
    End Function

    ''' <summary>
    ''' Relies on list item t and chart series t being in the same order: each series is shown or
    ''' hidden from its checkbox, then the value range is recomputed before redrawing.
    ''' </summary>
    Private Sub cambiaVisualización()
        Dim oSerie As clsRepresentaSerie

        For t As Integer = 0 To Lista_0.Items.Count - 1
            oSerie = miGrafico.Enumera(t)
            oSerie.Visible = Lista_0.GetItemChecked(t)
        Next

        miGrafico.reValMaxMinTotal(False)
        refrescar(True, True)
    End Sub

    ''' <summary>
    ''' Builds a new chart from misSeries, so generaSeries must run first. The X axis is fixed to
    ''' the treatment's start and end dates, expressed as total days.
    ''' </summary>
    Private Sub cargaGrafico()
        miGrafico = New clsGrafico(_titulo, _Itempo)

        With miGrafico
            .TituloGrafico.Texto = _titulo
            .RotuloVertical = _rotuloY
            .RotuloHorizontal = _rotuloX

            .EjeX.TopeZoom = False
            .EjeX.EscalaFija = True

            .EjeX.ZoomMax = funGene.funExtensiones.ToTotalDays(_Itempo.FechaFinal)
            .EjeX.ZoomMin = funGene.funExtensiones.ToTotalDays(_Itempo.FechaInicio)
            .EjeX.TipoDatos = OleDb.OleDbType.Date

            .Lienzo = Me.picMapa

            ' The caption's unit comes from Choose on TratamientoTemporal + 1: 0 gives an empty
            ' string, 1 days, 2 months, and 3 or 4 years.
            Me.Text = miGrafico.Nombre & " - " & funDeclara.APLI_TRASERO_ITEM_TRATAMIENTO & " : " & funDeclara.EnumToString(miGrafico.TratamientoTemporal) & " (x " & miGrafico.Intervalo.ToString & " " & Choose(miGrafico.TratamientoTemporal + 1, "", funDeclara.APLI_TRASERO_UNIS_DIAS, funDeclara.APLI_TRASERO_UNIS_MESES, funDeclara.APLI_TRASERO_UNIS_AGNUS, funDeclara.APLI_TRASERO_UNIS_AGNUS).ToString & " )"

            .RemoveAll()

            ' Grows the palette so index misSeries.Count exists. With 20 series and an upper bound
            ' of 20 nothing changes, because the loop below only reaches index 20.
            If misSeries.Count > aColores.GetUpperBound(0) Then redimensionaColor(misSeries.Count)

            ' Starts at 1 to match the list's colour index (item k uses aColores(k + 1)), so list
            ' and chart share the same colour per series.
            Dim i As Integer = 1
            For Each oSerie As clsSerieDatosTempo In misSeries
                Dim oRepresenta As funDeclara.Tipo_Representacion = funDeclara.Tipo_Representacion.Lineas

                .AddSerie(oSerie, oRepresenta, aColores(i), 1, False, 1)
                i += 1
            Next

            ' Recomputes the value range over all series after adding them, so the axes cover the
            ' loaded data.
            .reValMaxMinTotal()

            refrescar(True, True)
        End With
    End Sub

    Private Sub generaSeries()
        misSeries = funSeries.creaSeriesTempoDesdeTabla(_miTabla, _Itempo)
    End Sub

    ''' <summary>
    ''' Fills indices 0 to 20 with fixed colours and then trims the array to that length, so the
    ''' palette's upper bound is 20 until redimensionaColor grows it.
    ''' </summary>
    Private Sub iniciaVariables()

        ReDim aColores(100)

        Dim joy As Integer = 0
        aColores(joy) = Color.White
        joy += 1
        aColores(joy) = Color.Red
        joy += 1
        aColores(joy) = Color.Green
        joy += 1
        aColores(joy) = Color.Blue
        joy += 1
        aColores(joy) = Color.YellowGreen
        joy += 1
        aColores(joy) = Color.Magenta
        joy += 1
        aColores(joy) = Color.Violet
        joy += 1
        aColores(joy) = Color.Goldenrod
        joy += 1
        aColores(joy) = Color.Salmon
        joy += 1
        aColores(joy) = Color.DarkRed
        joy += 1
        aColores(joy) = Color.DarkGreen
        joy += 1
        aColores(joy) = Color.DarkBlue
        joy += 1
        aColores(joy) = Color.DarkOrange
        joy += 1
        aColores(joy) = Color.DarkMagenta
        joy += 1
        aColores(joy) = Color.DarkViolet
        joy += 1
        aColores(joy) = Color.DarkCyan
        joy += 1
        aColores(joy) = Color.DarkSalmon
        joy += 1
        aColores(joy) = Color.DarkTurquoise
        joy += 1
        aColores(joy) = Color.DarkSlateGray
        joy += 1
        aColores(joy) = Color.DeepPink
        joy += 1
        aColores(joy) = Color.Yellow

        ReDim Preserve aColores(joy)
    End Sub

    ''' <summary>
    ''' Prints the whole chart on a single page. The chart is drawn into a bitmap the size of the
    ''' page bounds with high-quality settings, and that bitmap is then stretched onto the printer
    ''' surface.
    ''' </summary>
    Private Sub Print_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim gnew As Graphics 'Graphics object 
        Dim imgnew As Bitmap 'New Bitmap object

        Dim nAlto As Single
        Dim nAncho As Single

        Dim nInterpolationMode As InterpolationMode = InterpolationMode.HighQualityBicubic
        Dim nSmoothingMode As SmoothingMode = SmoothingMode.HighQuality
        Dim nCompositingQuality As CompositingQuality = CompositingQuality.HighQuality

        nAncho = e.PageBounds.Width
        nAlto = e.PageBounds.Height
        imgnew = New Bitmap(CInt(nAncho), CInt(nAlto))
        gnew = Graphics.FromImage(imgnew)

        With gnew
            .CompositingQuality = nCompositingQuality
            .SmoothingMode = nSmoothingMode
            .InterpolationMode = nInterpolationMode
        End With

        Call dibuja(gnew, nAncho, nAlto)

        With e.Graphics
            .CompositingQuality = nCompositingQuality
            .SmoothingMode = nSmoothingMode
            .InterpolationMode = nInterpolationMode
            .DrawImage(imgnew, 0, 0, e.PageBounds.Width, e.PageBounds.Height)
        End With

        ' The temporary surface and bitmap are released once copied, since one pair is created per
        ' page event.
        gnew.Dispose()
        imgnew.Dispose() '* clear Bitmap from memory

        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Extends the palette up to nColores by cycling through entries 1 to final and skipping 0.
    ''' With final = 20 and nColores = 25, index 21 takes (20 Mod 20) + 1 = 1 (Red), index 22 takes
    ''' 2 (Green), and so on.
    ''' </summary>
    Private Sub redimensionaColor(ByVal nColores As Integer)
        Dim final As Integer = aColores.GetUpperBound(0)

        ReDim Preserve aColores(nColores)

        For m As Integer = final + 1 To nColores
            aColores(m) = aColores(((m - 1) Mod final + 1))
        Next

    End Sub

    ''' <summary>
    ''' Shared redraw entry point used by every handler that changes the chart or form size.
    ''' </summary>
    Public Function refrescar(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean Implements funDeclara.IConGrafico.refrescar

        dibujar(bRedibujaVista, bVerResto, False, True)

        Call refresEleGraf(0, bRedibujaEleGr)

    End Function

    ''' <summary>
    ''' Moves nnn steps through the saved views, clamped to between 1 and the last entry. It then
    ''' copies that view's zoom limits and log, fixed-scale and zoom-stop flags back onto both axes.
    ''' No redraw happens here.
    ''' </summary>
    Public Sub Mapex2Vista(ByVal nnn As Integer) Implements funDeclara.IConGrafico.Mapex2Vista
        'Hay que restaurar vista
        Dim nTam As Integer = UBound(aMapex)
        If nTam > 0 Then
            numExt = funGene.funMates.fMax(1, funGene.funMates.fMin(numExt + nnn, nTam))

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
    ''' Saves the current axis state as a new view unless it equals the current one. bCompruebo set
    ''' to False always appends.
    ''' </summary>
    Public Sub Vista2Mapex(Optional ByVal bCompruebo As Boolean = True) Implements funDeclara.IConGrafico.Vista2Mapex
        'Hay que salvar la vista
        Dim bRep As Boolean = False

        If numExt > 0 And bCompruebo Then
            With aMapex(numExt)
                If .tZoomMin = miGrafico.EjeX.ZoomMin AndAlso .tZoomMax = miGrafico.EjeX.ZoomMax AndAlso _
                .dZoomMin = miGrafico.EjeY.ZoomMin AndAlso .dZoomMax = miGrafico.EjeY.ZoomMax AndAlso _
                .bEscaLogV = miGrafico.EjeY.EscalaLogaritmica AndAlso .bEscaLogH = miGrafico.EjeX.EscalaLogaritmica AndAlso _
                .bFijaEscV = miGrafico.EjeY.EscalaFija AndAlso .bFijaEscH = miGrafico.EjeX.EscalaFija AndAlso _
                .bTopeZoomX = miGrafico.EjeX.TopeZoom AndAlso .bTopeZoomY = miGrafico.EjeY.TopeZoom Then
                    bRep = True
                End If
            End With
        End If

        If Not bRep Then
            ' Appends after the current position. ReDim Preserve to this size discards any views
            ' that lay beyond it after stepping back.
            numExt += 1

            ReDim Preserve aMapex(numExt)

            With aMapex(numExt)
                .tZoomMin = miGrafico.EjeX.ZoomMin : .tZoomMax = miGrafico.EjeX.ZoomMax
                .dZoomMin = miGrafico.EjeY.ZoomMin : .dZoomMax = miGrafico.EjeY.ZoomMax
                .bEscaLogV = miGrafico.EjeY.EscalaLogaritmica : .bEscaLogH = miGrafico.EjeX.EscalaLogaritmica
                .bFijaEscV = miGrafico.EjeY.EscalaFija : .bFijaEscH = miGrafico.EjeX.EscalaFija
                .bTopeZoomX = miGrafico.EjeX.TopeZoom : .bTopeZoomY = miGrafico.EjeY.TopeZoom
            End With
        End If

    End Sub

    ''' <summary>
    ''' Uses the button's position as the panel state. Left &gt; 100 means expanded, so it collapses
    ''' to 16 px and hides the editors; otherwise it expands to 244 px. The chart is then redrawn
    ''' because its area changes.
    ''' </summary>
    Private Sub btnExpand_Click(sender As Object, e As System.EventArgs) Handles btnExpand.Click
        Dim b As Boolean
        If btnExpand.Left > 100 Then
            btnExpand.BackgroundImage = My.Resources.navigate_right
            btnExpand.Left = 1
            panPropis.Width = 16
            b = False
        Else
            btnExpand.BackgroundImage = My.Resources.navigate_left
            btnExpand.Left = 248 - 19
            panPropis.Width = 241 + 3
            b = True
        End If

        lblRotulo_0.Visible = b
        txtDatos_0.Visible = b
        lblRotulo_1.Visible = b
        txtDatos_1.Visible = b
        lblRotulo_2.Visible = b
        txtDatos_2.Visible = b

        lblLista_0.Visible = b
        Lista_0.Visible = b

        refrescar(True, True)

    End Sub

    ''' <summary>
    ''' The digit in the button's name decides the action: btnMarcar_1 checks every list item and
    ''' any other button unchecks them all.
    ''' </summary>
    Private Sub btnMarcar_Click(sender As System.Object, e As System.EventArgs) Handles btnMarcar_1.Click, btnMarcar_2.Click
        Dim btnMarcar As Button = CType(sender, Button)

        Dim nAsignaCheckg As CheckState
        Dim nBoton As Integer = funGene.funMisce.getIndex(btnMarcar.Name)
        If nBoton = 1 Then
            nAsignaCheckg = CheckState.Checked
        Else
            nAsignaCheckg = CheckState.Unchecked
        End If

        For j As Integer = 0 To Lista_0.Items.Count - 1
            Lista_0.SetItemCheckState(j, nAsignaCheckg)
        Next
    End Sub

    ''' <summary>
    ''' Fills the series list from the table's visible, non-null fields and remembers the time
    ''' field. It builds the chart only when a time field was found.
    ''' </summary>
    Private Sub frmGraficoTempo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With Me
            .MinimumSize = New Size(750, 440)
        End With

        sIdioma = funDeclara.IdiomaDeLaLibreria

        Establecer_Idioma()

        Lista_0.Items.Clear()
        Lista_0.CheckOnClick = False
        Lista_0.SelectionMode = SelectionMode.One
        Lista_0.BeginUpdate()
        Dim aCampos As ArrayList = _miTabla.camposTabla(False)
        ' Grows the palette to the total field count, which bounds the number of list items, so
        ' aColores(nIndex) below always exists.
        If aCampos.Count > aColores.GetUpperBound(0) Then redimensionaColor(aCampos.Count)

        Dim d As String
        Dim nIndex As Integer
        For Each oCampo As funGene.clsCampo In aCampos
            If oCampo.Visible And Not oCampo.SoyNulo Then
                d = oCampo.MiAlias
                ' Uses the field name when there is no alias. Otherwise any "|" in the alias
                ' becomes a space.
                If d.Length = 0 Then
                    d = oCampo.Nombre
                Else
                    d = Replace(d, "|", " ").Trim
                End If

                ' A field can be both the time field and a data series; when several are flagged,
                ' the last one wins.
                If oCampo.ParaEjeTemporal Then
                    miCampoX = oCampo
                End If

                If oCampo.ParaDatos Then
                    ' Colour index is list position + 1: the first item added gets aColores(1).
                    nIndex = Lista_0.Items.Count + 1

                    Lista_0.Add(New funGene.funDeclara.vTipoDuploObjeto(oCampo, d), aColores(nIndex))
                End If
            End If
        Next

        Lista_0.EndUpdate()

        txtDatos_0.Text = _titulo
        txtDatos_1.Text = _rotuloX
        txtDatos_2.Text = _rotuloY

        If Not miCampoX Is Nothing Then
            ' Both flags are set before building the chart, so the first refrescar inside
            ' cargaGrafico is allowed to draw.
            bMeMeto = True
            bSiDibujo = True

            generaSeries()
            cargaGrafico()
        End If

    End Sub

    Private Sub frmGraficoTempo_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        If Not bMeMeto Then Exit Sub

        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        refrescar(True, True)
    End Sub

    Private Sub Lista_0_Click(sender As System.Object, e As System.EventArgs) Handles Lista_0.Click

    End Sub

    Private Sub Lista_0_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles Lista_0.ItemCheck

    End Sub

    Private Sub Lista_0_ItemCheckChanged() Handles Lista_0.ItemCheckChanged
        ' Check changes raised while the list is filled in Load come before the chart exists and
        ' are ignored.
        If miGrafico Is Nothing Then Exit Sub
        cambiaVisualización()
    End Sub

    Private Sub Lista_0_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lista_0.MouseClick

    End Sub

    ''' <summary>
    ''' Opens the property dialog for the series at the selected list position. On OK it stores the
    ''' edited series back, then copies its colour into aColores(nItem + 1) and the list item so
    ''' both stay in step.
    ''' </summary>
    Private Sub Lista_0_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lista_0.MouseDoubleClick
        If miGrafico Is Nothing OrElse miGrafico.Count <= 0 Then Exit Sub

        Dim oIte As Object = Lista_0.SelectedItem
        If oIte Is Nothing Then Exit Sub
        Dim nItem As Integer = Lista_0.Items.IndexOf(oIte)

        Dim oSerie As clsRepresentaSerie = CType(miGrafico.Enumera(nItem), clsRepresentaSerie)

        Dim fSerie As frmProRepreSerie = New frmProRepreSerie(miGrafico, oSerie)

        Dim dr As DialogResult = fSerie.ShowDialog(Me)

        If dr = DialogResult.OK Then
            oSerie = fSerie.MiSerie
            miGrafico.Enumera(nItem) = oSerie
            aColores(nItem + 1) = oSerie.miColor
            Lista_0.ColorItem(nItem) = aColores(nItem + 1)

            Lista_0.Invalidate()

            refrescar(True, True)
        End If

        fSerie.Close()
        fSerie.Dispose()
    End Sub

    Private Sub Lista_0_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Lista_0.SelectedIndexChanged

    End Sub

    Private Sub picMapa_Click(sender As Object, e As EventArgs) Handles picMapa.Click

    End Sub

    Private Sub picMapa_DoubleClick(sender As Object, e As EventArgs) Handles picMapa.DoubleClick

    End Sub

    Private Sub picMapa_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDoubleClick

    End Sub

    ''' <summary>
    ''' A left press shows a tooltip with the chart's text for the clicked point. Any exception from
    ''' the lookup is swallowed so that mouse handling never fails.
    ''' </summary>
    Private Sub picMapa_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDown
        Try
            With e
                Select Case .Button
                    Case Windows.Forms.MouseButtons.Right

                    Case Windows.Forms.MouseButtons.Left
                        Dim cad As String = miGrafico.punto2Texto(e)
                        ToolTip1.Show(cad, picMapa)
                End Select

            End With
        Catch ex As Exception

        Finally

        End Try
    End Sub

    Private Sub picMapa_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseMove

    End Sub

    ''' <summary>
    ''' A right click is routed by where it falls. Left of the left border edits the Y axis, below
    ''' the bottom border edits the X axis, and right of the right border edits the second Y axis
    ''' only when it has series. Anywhere else opens the whole-chart dialog.
    ''' </summary>
    Private Sub picMapa_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseUp
        With e
            Select Case .Button
                Case Windows.Forms.MouseButtons.Left
                Case Windows.Forms.MouseButtons.Right
                    If .X < miGrafico.bordeIzquierdo Then
                        funGraficos.propiedadesEje(Me, miGrafico.EjeY)
                    ElseIf .Y > miGrafico.Lienzo.Height - miGrafico.bordeInferior Then
                        funGraficos.propiedadesEje(Me, miGrafico.EjeX)
                    ElseIf .X > miGrafico.Lienzo.Width - miGrafico.bordeDerecho Then
                        If miGrafico.b2EjeY_conSeries Then funGraficos.propiedadesEje(Me, miGrafico.SegundoEjeVertical)
                    Else
                        Dim fGr As frmProGrafico = New frmProGrafico(miGrafico)
                        Dim dr As DialogResult = fGr.ShowDialog(Me)
                        If dr = DialogResult.OK Then
                            ' The dialog returns a chart object that replaces miGrafico, so later
                            ' handlers work on the edited one.
                            miGrafico = fGr.MiGrafico
                            refrescar(True, True)
                        End If
                        fGr.Close()
                        fGr.Dispose()
                    End If
            End Select
        End With
    End Sub

    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ToolStripDropDownButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripDropDownButton1.Click

    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click

    End Sub

    ''' <summary>
    ''' Opens printer setup with no prior settings; the chosen settings are read later from
    ''' clsSetupImpresion.PrinterSettings when printing.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim ss As PrinterSettings = Nothing
        funGene.clsSetupImpresion.PrinterSetup(ss)
    End Sub

    ''' <summary>
    ''' Previews a one-page print through Print_PrintPage using the shared printer settings. Page
    ''' settings from an accepted preview are kept for the next one.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        Dim printDoc As PrintDocument = New PrintDocument
        printDoc.DocumentName = "Gráfico temporal " & _titulo
        printDoc.PrinterSettings = funGene.clsSetupImpresion.PrinterSettings
        AddHandler printDoc.PrintPage, AddressOf Print_PrintPage

        Dim pre As braraZo.ctlVistaPrevia = New braraZo.ctlVistaPrevia(PageSettingsGrafico, False)
        pre.Document = printDoc
        Dim dr As DialogResult = pre.ShowDialog(Me)

        If dr = DialogResult.OK Then
            PageSettingsGrafico = pre.miPageSettings
        End If

        pre.Dispose()
        printDoc.Dispose()
    End Sub

    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        ' The tool bar button takes no focus, so the text boxes are read here as on leaving them.
        txtDatos_0_LostFocus(txtDatos_0, EventArgs.Empty)
        txtDatos_1_LostFocus(txtDatos_1, EventArgs.Empty)
        txtDatos_2_LostFocus(txtDatos_2, EventArgs.Empty)
        ' Pushes the updated text into the chart and redraws.
        cambiaRotulos(True, True)
    End Sub

    Private Sub ToolStripButton4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton4.Click
        miGrafico.graficoExportar()
    End Sub

    ''' <summary>
    ''' An empty or blank title is refused and the previous one restored, while the axis labels
    ''' below accept empty text.
    ''' </summary>
    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        If Trim(txtDatos_0.Text).Length > 0 Then
            _titulo = txtDatos_0.Text
        Else
            txtDatos_0.Text = _titulo
        End If

    End Sub

    Private Sub txtDatos_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus
        _rotuloX = txtDatos_1.Text
    End Sub

    Private Sub txtDatos_2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_2.LostFocus
        _rotuloY = txtDatos_2.Text
    End Sub

End Class
