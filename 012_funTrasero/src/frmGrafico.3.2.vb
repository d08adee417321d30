' Shows a chart object (clsGrafico) on picMapa, with a legend panel that has one checkbox row per
' series. For each row, colCheks keeps a record that is used to find the row under a point and to
' outline the active series. Drawing runs through dibujar, which paints an off-screen bitmap and
' passes it to funGDI.cierraLienzo for picMapa. refrescar chains dibujar, refresEleGraf,
' Vista2Mapex and, optionally, pintaLeyendaMapa. Reordering, deleting, copying and pasting series
' end in actualizaMapa, which renumbers the series, rebuilds the legend and menu, and redraws.
' bMeMeto is cleared during rebuilds so SizeControls does nothing meanwhile.
Imports System.Drawing.Drawing2D

Partial Public Class frmGrafico
    Inherits System.Windows.Forms.Form
    Implements funDeclara.IConGrafico, funGene.funDeclara.IConNombre

    Private nAltoLeyendaMapa As Int32 = 110

    Public Property ElProyecto As funDeclara.IConSeries Implements funDeclara.IConGrafico.ElProyecto
        Get
            Return miProyecto
        End Get
        Set(Value As funDeclara.IConSeries)
            miProyecto = Value
        End Set
    End Property

    Public Property ElGrafico() As clsGrafico Implements funDeclara.IConGrafico.ElGrafico
        Get
            Return miGrafico
        End Get
        Set(ByVal value As clsGrafico)
            miGrafico = value
            ' Assigning a chart rebinds picMapa as its canvas, rebuilds the title and the filtered
            ' series list, then rebuilds the legend and redraws, so the new value must not be
            ' Nothing.
            cambiaGrafico()
        End Set
    End Property
    Public Property HayAlgo As Boolean Implements funDeclara.IConGrafico.HayAlgo
        Get
            Return bHayAlgo
        End Get
        Set(ByVal value As Boolean)
            bHayAlgo = value
        End Set
    End Property

    Public Property IDE() As Integer Implements funGene.funDeclara.IConNombre.IDE
        Get
            Return nID
        End Get
        Set(ByVal value As Integer)
            nID = value
        End Set
    End Property
    Public Property Nombre() As String Implements funGene.funDeclara.IConNombre.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property

    Private bVistaPrevia As Boolean

    Private imgAux As Bitmap
    Private bRedibuja As Boolean

    ''' <summary>
    ''' The upper bound is 4, so the array has five slots, indexes 0 to 4.
    ''' </summary>
    Dim apicPanel(4) As funGDI.funGDI.PanelEx

    Public Sub New()
        ' Llamada necesaria al diseñador.
        InitializeComponent()
    End Sub
    Public Sub New(ByVal _Proyecto As funDeclara.IConSeries, ByVal _Grafico As clsGrafico, ByVal bMuestroAyuda As Boolean)

        ' Llamada necesaria al diseñador.
        InitializeComponent()

        ' Add cualquier inicialización después de la llamada a InitializeComponent().
        miProyecto = _Proyecto
        miGrafico = _Grafico

        ' The chart draws onto this form's picture box from now on; because miGrafico is used
        ' straight after assignment, a Nothing _Grafico fails here.
        miGrafico.Lienzo = picMapa
        activaMenuAyuda(bMuestroAyuda)
    End Sub

    ''' <summary>
    ''' Draws the chart at an arbitrary size onto any Graphics, for example a print page, and adds
    ''' the extra elements only when bVerResto is set.
    ''' </summary>
    Public Function dibuja(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As Boolean Implements funDeclara.IConGrafico.dibuja
        Dim bRes As Boolean
        miGrafico.dibuja(G, nAncho, nAlto)
        If bVerResto Then
            dibujarResto(G)
        End If

    End Function
    ''' <summary>
    ''' bRedibujaVista paints the chart and bRedibujaEleGr adds the extra elements on top of it.
    ''' bMeCuelo reopens the bSiDibujo guard so this call cannot be skipped. bResalte is not read
    ''' here.
    ''' </summary>
    Public Function dibujar(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean, Optional ByVal bMeCuelo As Boolean = False, Optional bResalte As Boolean = True) As Boolean
        Dim bRes As Boolean
        Dim G As Graphics
        Dim imgLocal As Bitmap
        Dim miCursor As Cursor = Cursor
        If bMeCuelo Then bSiDibujo = True
        ' A box smaller than 10 square pixels is not drawn; for example, 3 x 3 = 9 leaves the
        ' method at once.
        If picMapa.Width * picMapa.Height < 10 Then Exit Function
        If Not bSiDibujo Then Exit Function
        bSiDibujo = False
        Cursor = Cursors.WaitCursor
        ' Painting happens on a bitmap of the box's current size. When bRedibujaVista is False,
        ' nothing is painted onto imgLocal before it is passed on.
        imgLocal = New Bitmap(picMapa.Width, picMapa.Height)
        G = funGDI.funGDI.preparaLienzo(imgLocal, False)
        If bRedibujaVista Then
            G.Clear(picMapa.BackColor)
            miGrafico.dibujarClase(G, New Rectangle(0, 0, picMapa.Width, picMapa.Height), bRedibujaVista, 0, 1)
            If bRedibujaEleGr Then
                dibujarResto(G)
            End If

        End If
        funGDI.funGDI.cierraLienzo(picMapa, imgLocal, True)
        ' Redrawing can cover the legend outline, so the active series row is outlined again
        ' afterwards.
        llamaRecuadroEleLeye()
        Cursor = miCursor
        bHayQueDibujar = False
        bSiDibujo = True
    End Function
    Public Function generaImagen(ByVal nPintaEscala As Byte) As Image Implements funDeclara.IConGrafico.generaImagen
        ' bMeCuelo is True so the guard cannot skip this draw. The chart's own image is requested
        ' only after it has been drawn.
        dibujar(True, bVerResto, True)
        Return miGrafico.generaImagen(False, nPintaEscala)
    End Function

    Public Function refrescar( _
        Optional ByVal bRedibujaVista As Boolean = True, _
        Optional ByVal bRedibujaEleGr As Boolean = True _
        ) As Boolean Implements funDeclara.IConGrafico.refrescar
        Dim bRes As Boolean
        ' dibujar takes its extra-elements flag from bVerResto, while bRedibujaEleGr goes to
        ' refresEleGraf.
        dibujar(bRedibujaVista, bVerResto)
        refresEleGraf(0, bRedibujaEleGr)

        Vista2Mapex(True)

        ' The map legend is painted only while its menu item is checked.
        If mnuVerGra.Checked Then
            pintaLeyendaMapa()
        End If

    End Function
    ''' <summary>
    ''' Legend rows are stored from the highest series number down, so series n is at colCheks index
    ''' Count - n. For example, with Count 5, series 5 is index 0 and series 1 is index 4.
    ''' </summary>
    Private Sub activaCapa(ByRef nnn As Int32)
        Dim chek As funGene.funDeclara.vControlPlus
        ' The outline is removed from the previous active row (style 0). Any error, such as there
        ' being no active series, is swallowed so that the new row can still be outlined.
        Try
            chek = colCheks(miGrafico.Count - miGrafico.serieActiva.IDE)
            funGDI.funGDI.recuadraEleLeye(picLeyenda, chek, 0)
        Catch ex As Exception

        End Try

        miGrafico.NumeroSerieActiva = nnn
        chek = colCheks(miGrafico.Count - nnn)
        funGDI.funGDI.recuadraEleLeye(picLeyenda, chek, 1)

        ' The first status panel shows the name of the newly active series.
        RefrescaPanel(0, APLI_GENE_ITEM_ELEACTIVO + ": " & miGrafico.serieActiva.SerieDatos.Nombre, "")

    End Sub
    Public Sub actualizaMapa()
        bMeMeto = False
        ' Series are renumbered before the legend and menu are rebuilt, because both take their
        ' tags and names from the current order. Passing True forces the legend rebuild even when
        ' its size has not changed.
        miGrafico.reNumeraIDE()
        preparaControles(True)
        actualizaMenu()
        refrescar()
        bMeMeto = True
        ' Marks the chart as modified after every renumber and redraw.
        miGrafico.HayCambios = True
    End Sub
    Private Sub actualizaMenu()
        Dim nuMenu As ToolStripMenuItem
        Dim lienza As clsRepresentaSerie
        ' The submenu is cleared on every call so items do not pile up. With no project, or with a
        ' project that has no series, it stays empty.
        mnuGraEje2.DropDownItems.Clear()
        If miProyecto Is Nothing Then Exit Sub
        If miProyecto.CuentaSeries = 0 Then Exit Sub
        ' Walks the series from last to first so the menu order matches the legend's top-down
        ' order.
        For nnn As Int32 = miGrafico.Enumera.Count - 1 To 0 Step -1
            lienza = miGrafico.Enumera(nnn)
            nuMenu = New ToolStripMenuItem(lienza.SerieDatos.Nombre)
            nuMenu.Name = "mnuSerEdiTodas_" & lienza.IDE
            ' The Tag holds the series IDE for the click handler. The item is checked when the
            ' series uses vertical axis 2.
            nuMenu.Tag = lienza.IDE
            nuMenu.Checked = lienza.EjeVertical = 2
            AddHandler nuMenu.Click, AddressOf mnuGraEje2Todas_Click
            mnuGraEje2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {nuMenu})
            nuMenu = Nothing
        Next nnn
    End Sub
    Public Sub activaControles()
    End Sub
    ''' <summary>
    ''' Shows or hides the help menu, its separator and the two toolbar buttons together.
    ''' </summary>
    Public Sub activaMenuAyuda(ByVal bMuestroAyuda As Boolean)
        mnuAyu.Visible = bMuestroAyuda
        ToolStripSeparator8.Visible = bMuestroAyuda
        cmdBoton_5.Visible = bMuestroAyuda
        cmdBoton_6.Visible = bMuestroAyuda
    End Sub
    Private Sub cambiaGrafico()
        miGrafico.Lienzo = picMapa
        ' Choose is 1-based, so TratamientoTemporal + 1 selects the unit word. For example, a
        ' value of 2 picks the third item, APLI_TRASERO_UNIS_MESES; values 3 and 4 both give
        ' APLI_TRASERO_UNIS_AGNUS, and 0 gives an empty unit.
        Me.Text = miGrafico.Nombre + " - " + APLI_TRASERO_ITEM_TRATAMIENTO & " : " & funDeclara.EnumToString(miGrafico.TratamientoTemporal) & " (x " & miGrafico.Intervalo.ToString & " " & Choose(miGrafico.TratamientoTemporal + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString & " )"
        esaListaSeries.Clear()
        Dim laSerie As clsSerieDatos
        If Not miProyecto Is Nothing Then
            For Each laSerie In miProyecto.EnumeraSeries
                ' esaListaSeries keeps only the project's series whose TipoSerie equals the
                ' chart's TipoDeSeries.
                If miGrafico.TipoDeSeries = laSerie.TipoSerie Then
                    esaListaSeries.Add(laSerie)
                End If
            Next
        End If
        ' With bMeMeto cleared, layout calls made during the rebuild do nothing until the refresh
        ' is finished.
        bMeMeto = False
        preparaControles(True)
        refrescar()
        bMeMeto = True
    End Sub

    ''' <summary>
    ''' Returns the nID of the first legend row whose vertical span, tested with InterAbierto,
    ''' contains nYY, or 0 when no row matches.
    ''' </summary>
    Public Function devuelveNumControl(ByVal nYY As Int32) As Int32
        Dim nRes As Int32
        For Each chek As funGene.funDeclara.vControlPlus In colCheks
            If funGene.funMates.InterAbierto(chek.nArri, nYY, chek.nArri + chek.nAlto) Then
                nRes = chek.nID
                Exit For
            End If
        Next
        Return nRes
    End Function

    Private Sub dibujarResto(ByVal G As Graphics)
    End Sub
    Private Sub Establecer_Idioma()

        Try
            ' Create a resource manager to retrieve culture-specific objects.
            Dim uxResourceManager As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGrafico))
            ' The thread's UI culture is set before any lookup so that GetString resolves strings
            ' in that language. The setting stays in effect for the whole thread.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(IdiomaDeLaLibreria)

            mnuArc.Text = uxResourceManager.GetString("mnu_1")

            mnuArcConfig.Text = uxResourceManager.GetString("mnu_17")
            mnuArcConfigPag.Text = uxResourceManager.GetString("mnu_171")
            mnuArcConfigImp.Text = uxResourceManager.GetString("mnu_172")
            mnuArcPrint.Text = uxResourceManager.GetString("mnu_18")
            mnuArcExp.Text = uxResourceManager.GetString("mnu_15")
            mnuArcFin.Text = uxResourceManager.GetString("mnu_19")
            mnuSer.Text = uxResourceManager.GetString("mnu_2")
            mnuSerNue.Text = uxResourceManager.GetString("mnu_21")
            mnuSerEli.Text = uxResourceManager.GetString("mnu_23")
            mnuSerPropis.Text = uxResourceManager.GetString("mnu_16")
            mnuSerVer.Text = uxResourceManager.GetString("mnu_24")
            mnuSerVer_1.Text = uxResourceManager.GetString("mnu_16")
            mnuSerVer_2.Text = uxResourceManager.GetString("mnu_242")

            mnuSerMov_1.Text = uxResourceManager.GetString("mnu_25")
            mnuSerMov_2.Text = uxResourceManager.GetString("mnu_26")
            mnuSerMov_3.Text = uxResourceManager.GetString("mnu_27")
            mnuSerMov_4.Text = uxResourceManager.GetString("mnu_28")

            mnuGra.Text = uxResourceManager.GetString("mnu_3")
            mnuGraPropis.Text = uxResourceManager.GetString("mnu_16")
            mnuGraPropisX.Text = APLI_TRASERO_ITEM_EJEX
            mnuGraPropisY.Text = APLI_TRASERO_ITEM_EJEY
            mnuGraEje2.Text = uxResourceManager.GetString("mnu_31")
            mnuVer.Text = uxResourceManager.GetString("mnu_4")
            mnuVerNotas.Text = uxResourceManager.GetString("mnu_41")
            mnuVerLey.Text = uxResourceManager.GetString("mnu_42")
            mnuVerGra.Text = uxResourceManager.GetString("mnu_43")

            mnuAyu.Text = uxResourceManager.GetString("mnu_5")
            mnuAyuMan.Text = uxResourceManager.GetString("mnu_51")
            mnuAyuAce.Text = uxResourceManager.GetString("mnu_52")

            cmdBoton_0.ToolTipText = APLI_GENE_ITEM_VOLVER
            cmdBoton_1.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP2
            cmdBoton_2.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP3
            cmdBoton_3.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP4
            optBoton_0.ToolTipText = APLI_GENE_ITEM_SELECCIONAR
            optBoton_1.ToolTipText = APLI_GENE_ITEM_ZOOMMAX
            optBoton_2.ToolTipText = APLI_GENE_ITEM_ZOOMMIN
            optBoton_3.ToolTipText = APLI_GENE_ITEM_INFO
            optBoton_4.ToolTipText = APLI_GENE_ITEM_PAN
            cmdBoton_11.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP1
            cmdBoton_12.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP5
            cmdBoton_13.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP6
            cmdBoton_5.ToolTipText = APLI_TRASERO_ROTU_ACERCA
            cmdBoton_6.ToolTipText = APLI_TRASERO_ROTU_MANUAL
            lblTitulo_1.Text = APLI_GENE_ITEM_LEYENDA


        Catch ex As Exception
            idiomaError(IdiomaDeLaLibreria)
        End Try

    End Sub
    ''' <summary>
    ''' Keeps one shared instance and creates a new one only when there is none or it has been
    ''' disposed. An existing instance is returned with the new arguments ignored, and new instances
    ''' always have help enabled.
    ''' </summary>
    Public Shared Function Instance(ByVal _miProyecto As funDeclara.IConSeries, ByVal _miGrafi As clsGrafico) As frmGrafico

        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmGrafico(_miProyecto, _miGrafi, True)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance

    End Function
    Private Sub llamaRecuadroEleLeye()

        ' Exits in the designer, where the chart and legend may not be set up.
        If Me.DesignMode Then Exit Sub

        Dim nnn As Int32
        Dim chek As funGene.funDeclara.vControlPlus
        If miGrafico Is Nothing Then
            nnn = 0
        Else
            ' nnn is used as a 0/1 flag here. The product below is nonzero only when there is an
            ' active series and at least one legend row.
            nnn = If(miGrafico.NumeroSerieActiva > 0, 1, 0)
        End If
        If nnn * If(colCheks.Count > 0, 1, 0) Then
            ' The active series number is converted to its row index and clamped to the existing
            ' rows. For example, with Count 3 and active series 3, the index is 0.
            nnn = miGrafico.Count - miGrafico.NumeroSerieActiva
            nnn = funGene.funMates.fMax(0, funGene.funMates.fMin(nnn, colCheks.Count - 1))
            funGDI.funGDI.recuadraEleLeye(picLeyenda, colCheks(nnn), 1)
        End If

    End Sub
    Private Sub muestraNotas()
        Dim Ventana As funGDI.funDeclara.Ventana
        Ventana = miGrafico.SituacionNotas
        ' An open notes window is reused; it is recreated only when it is absent or has been
        ' disposed.
        If fNotas Is Nothing OrElse fNotas.IsDisposed Then
            fNotas = New braraZo.frmNotas
        End If
        ' As an owned form, the notes window stays above this form and is minimized along with it.
        Me.AddOwnedForm(fNotas)
        ' The stored notes placement is marked visible and saved back to the chart before its
        ' rectangle is handed to the window.
        Ventana.Visible = True
        miGrafico.SituacionNotas = Ventana
        fNotas.Titulo = miGrafico.TituloEnNotas
        fNotas.Texto = miGrafico.TextoEnNotas
        fNotas.Ventana = miGrafico.SituacionNotas.R
        fNotas.Show()
        mnuVerNotas.Checked = True
    End Sub
    ''' <summary>
    ''' nnn is an offset in positions. NumeroSerieActiva is 1-based while cambiaCapa works with
    ''' 0-based positions.
    ''' </summary>
    Public Sub mueveCapa(ByVal nnn As Int32, _
        Optional ByVal bCapaActiva As Boolean = True)

        Dim nOri As Int32
        Dim nDe As Int32
        nOri = miGrafico.NumeroSerieActiva - 1
        ' The target position is clamped to [0, Count - 1]. For example, with Count 4, active
        ' series 2 (nOri 1) and nnn = 5, the target is 3. When the clamp leaves the position
        ' unchanged, nothing happens.
        nDe = funGene.funMates.fMax(0, funGene.funMates.fMin(nOri + nnn, miGrafico.Count - 1))
        If nDe <> nOri Then
            miGrafico.cambiaCapa(nOri, nDe)
            ' When bCapaActiva is set, the active series follows the moved one to its new
            ' position.
            If bCapaActiva Then
                miGrafico.NumeroSerieActiva = nDe + 1
            End If
            actualizaMapa()
        End If
    End Sub

    ''' <summary>
    ''' Legend area from the last rebuild, so preparaControles can skip the rebuild when the size
    ''' has not changed.
    ''' </summary>
    Dim t As Int32

    Private Sub preparaControles(Optional ByVal bEntroDeTodas As Boolean = False)

        Dim sTexto As String
        Dim G As Graphics = picLeyenda.CreateGraphics
        Dim Gaux As Graphics
        Dim laSerie As clsRepresentaSerie
        Dim j, nH As Int32
        Dim nInc, nOri, x, y, nAux As Single
        Dim chek As funGene.funDeclara.vControlPlus
        Dim sTe As String = ""

        ' An unchanged height times width, without a forced rebuild, skips all the work.
        If t = picLeyenda.Height * picLeyenda.Width And Not bEntroDeTodas Then
            G.Dispose()
            Exit Sub
        End If
        t = picLeyenda.Height * picLeyenda.Width
        ' Runs backwards so that removing a child does not shift the ones not yet visited. Only
        ' CheckBox children are removed and disposed.
        For j = (picLeyenda.Controls.Count - 1) To 0 Step -1
            If TypeOf picLeyenda.Controls(j) Is CheckBox Then
                Dim ctlAux As Control = picLeyenda.Controls(j)
                picLeyenda.Controls.Remove(ctlAux)
                ctlAux.Dispose()
            End If
        Next
        colCheks.Clear()
        nInc = 40
        ' Each row is 40 pixels, and the panel is 10 pixels taller than all rows; for example, 3
        ' series give a height of 130.
        nH = nInc * miGrafico.Count
        bMeMeto = False
        picLeyenda.Height = nH + 10
        Gaux = funGene.funMisce.getGraphicsObject(picLeyenda)
        Gaux.Clear(picFondo_0.BackColor)
        bMeMeto = True
        nOri = 0
        ' Rows are built from series Count down to 1. Each checkbox shows the series' Visible
        ' state, carries the series number in its Tag, and has its name drawn to its right.
        For nnn As Int32 = miGrafico.Count To 1 Step -1
            Dim chekBox = New CheckBox
            laSerie = miGrafico.Item(nnn - 1)
            chekBox.Text = ""
            chekBox.SetBounds(3, nOri + chekBox.Height \ 4, 13, 16)
            If laSerie.Visible Then
                chekBox.CheckState = CheckState.Checked
            Else
                chekBox.CheckState = CheckState.Unchecked
            End If
            chekBox.Visible = True
            chekBox.TabStop = True

            x = chekBox.Left + chekBox.Width + 1
            y = chekBox.Top + 1
            sTexto = Trim(laSerie.SerieDatos.Nombre)
            funGDI.funGDI.textoEnPicPic(Gaux, picLeyenda.Font, Color.Black, x, y, sTexto, _
             picLeyenda.Width - x, 2, nAux)

            nH = nInc
            chekBox.Tag = nnn
            chekBox.Name = "chkCapas_" & nnn
            AddHandler chekBox.CheckedChanged, AddressOf chkCapasClick

            picLeyenda.Controls.Add(chekBox)
            ' The row record covers the full panel width from nOri and is 40 high. These records
            ' are what devuelveNumControl and the outlining code read.
            chek = New funGene.funDeclara.vControlPlus(nnn, New Rectangle(0, nOri, picLeyenda.Width, nH), laSerie.SerieDatos.Nombre, chekBox)
            colCheks.Add(chek)

            nOri += nH
        Next
        Gaux.Dispose()
        G.Dispose()
        picLeyenda.Refresh()
        nH = picLeyenda.Height
        ' The scrollbar is shown only when the legend is taller than its container. For example, a
        ' legend height of 410 in a 300-pixel container gives Maximum 175, LargeChange 41 and
        ' SmallChange 4.
        If nH > picFondo_0.Height Then
            VScroll1.Maximum = nH - picFondo_0.Height + nInc + 25
            VScroll1.Visible = True
            VScroll1.LargeChange = funGene.funMates.fMax(1, nH \ 10)
            VScroll1.SmallChange = funGene.funMates.fMax(1, Int(VScroll1.LargeChange \ 10))
        Else
            VScroll1.Visible = False
            VScroll1.Value = 0
        End If
        ' The status panel is left empty when the chart has no series.
        sTe = If(miGrafico.Count > 0, APLI_GENE_ITEM_ELEACTIVO + ": " & miGrafico.serieActiva.SerieDatos.Nombre, "")
        RefrescaPanel(0, sTe, "")

    End Sub
    Private Sub Print_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim nCalidad As CompositingQuality = CompositingQuality.HighQuality
        Dim nSuavizado As SmoothingMode = SmoothingMode.HighQuality

        Dim nInterpola As InterpolationMode = InterpolationMode.HighQualityBicubic
        Dim Contex As Graphics
        Dim laImg As Bitmap
        Dim Ancho, Alto As Single
        With e.PageBounds
            Ancho = .Width
            Alto = .Height
        End With
        ' The chart is rendered at full page size into a bitmap with high-quality settings, so
        ' that it can then be scaled onto the page.
        laImg = New Bitmap(CInt(Ancho), CInt(Alto))
        Contex = Graphics.FromImage(laImg)
        Contex.CompositingQuality = nCalidad
        Contex.SmoothingMode = nSuavizado
        Contex.InterpolationMode = nInterpola
        dibuja(Contex, Ancho, Alto)
        e.Graphics.CompositingQuality = nCalidad
        e.Graphics.SmoothingMode = nSuavizado
        e.Graphics.InterpolationMode = nInterpola
        ' The image is placed 20 pixels from the left and 60 from the top, and shrunk by the same
        ' amounts. For example, an 850 x 1100 page gives an image of 830 x 1040 at (20, 60).
        e.Graphics.DrawImage(laImg, 20, 60, e.PageBounds.Width - 20, e.PageBounds.Height - 60)
        If picLeyendaMapa.Visible Then
            ' The map legend is drawn unscaled, at its on-screen position, whenever it is visible.
            e.Graphics.DrawImage(picLeyendaMapa.BackgroundImage, picLeyendaMapa.Left, picLeyendaMapa.Top)

        End If
        Contex.Dispose()
        laImg.Dispose()
        ' Everything fits on one page.
        e.HasMorePages = False
    End Sub

    Public Sub refresEleGraf(Optional ByVal nQue As Int32 = 0, Optional ByVal bRedibuja As Boolean = True) Implements funDeclara.IConGrafico.refresEleGraf
    End Sub

    Public Sub SizeControls(ByVal X As Int32) Implements funDeclara.IConGrafico.SizeControls

        ' Does nothing while a rebuild has cleared bMeMeto.
        If Not bMeMeto Then Exit Sub
        ' X is the splitter position, clamped to [tMinWidth, Width - tMinWidth]. For example, with
        ' tMinWidth 100 and Width 800, an X of 750 becomes 700.
        X = funGene.funMates.fMax(tMinWidth, funGene.funMates.fMin(X, Me.Width - tMinWidth))
        Dim yAux As Int32

        yAux = MenuStrip1.Height + ToolStrip1.Height
        ' With the legend shown, the left panel is X wide, the splitter follows it, and the right
        ' panel fills what remains, less 8 pixels. All three run from below the menu and toolbar
        ' down to the status bar.
        If bVerLeyenda Then
            objIzq.Visible = True
            imgSplitter.Visible = True
            objIzq.Width = X

            imgSplitter.Left = X
            objDer.Left = X + imgSplitter.Width

            objDer.Width = Me.Width - (objIzq.Width + imgSplitter.Width + 8)

            objIzq.Top = yAux
            objDer.Top = yAux
            imgSplitter.Top = objIzq.Top
            objIzq.Height = picEstado.Top - yAux
            objDer.Height = objIzq.Height
            imgSplitter.Height = objIzq.Height

        Else
            ' With the legend hidden, the right panel takes the full width, less 8 pixels.
            objIzq.Visible = False
            imgSplitter.Visible = False
            objDer.Left = 0
            objDer.Width = Me.Width - 8

            objDer.Top = yAux
            objDer.Height = picEstado.Top - yAux
        End If

        refrescar(True)

    End Sub
    ''' <summary>
    ''' nIndex 1 copies the active series and removes it without asking. 2 only copies it. 3 asks,
    ''' then removes it and discards any copy. 4 pastes the held copy.
    ''' </summary>
    Public Function edicionCapas(ByVal nIndex As Int32) As Boolean
        Dim bRes As Boolean
        Dim nnn As Int32 = miGrafico.NumeroSerieActiva
        Select Case nIndex
            Case 1, 3
                If nnn > 0 Then
                    Dim ress As MsgBoxResult
                    If nIndex = 1 Then
                        ress = MsgBoxResult.Yes
                    Else
                        Dim sAux As String

                        sAux = APLI_TRASERO_AVISO105_1 + _
                            miGrafico.serieActiva.SerieDatos.Nombre + _
                            APLI_TRASERO_AVISO105_2
                        ress = MsgBox(sAux, MsgBoxStyle.YesNo + MsgBoxStyle.Question, APLI_GENE_ITEM_CONFIRMAR)
                    End If
                    If ress = MsgBoxResult.Yes Then
                        If nIndex = 1 Then
                            ' en caso "X" crea una "copia" de la serie
                            miSerieCopia = miGrafico.serieActiva.clonaClase
                        Else
                            miSerieCopia = Nothing
                        End If
                        If miGrafico.Remove(miGrafico.serieActiva) Then
                            ' After a removal, the active number is clamped to [0, Count]. For
                            ' example, removing series 3 of 3 makes series 2 active.
                            nnn = funGene.funMates.fMax(0, funGene.funMates.fMin(nnn, miGrafico.Count))
                            miGrafico.NumeroSerieActiva = nnn
                            actualizaMapa()
                        Else
                            ' If removal fails, the held copy is dropped so that a later paste
                            ' cannot duplicate a series that is still present.
                            miSerieCopia = Nothing
                        End If
                        ' bHayAlgo reports whether a copy is held and ready to paste.
                        bHayAlgo = Not (miSerieCopia Is Nothing)
                    End If
                End If
            Case 2
                If miGrafico.NumeroSerieActiva > 0 Then
                    miSerieCopia = miGrafico.serieActiva.clonaClase
                    bHayAlgo = True
                End If
            Case 4
                If miSerieCopia IsNot Nothing Then
                    ' The pasted series is added hidden, and the copy is released so it can be
                    ' pasted only once.
                    miSerieCopia.Visible = False
                    miGrafico.AddSerie(miSerieCopia)
                    actualizaMapa()
                    miSerieCopia = Nothing
                    bHayAlgo = False
                End If
        End Select

    End Function

End Class
