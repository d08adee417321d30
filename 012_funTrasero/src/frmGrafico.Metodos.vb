' Shows a chart (clsGrafico) in picMapa, with a legend panel that has one checkbox row per series,
' and handles the series edit commands. Drawing goes through dibujar, which renders into an
' off-screen bitmap and then hands it to picMapa; refrescar chains dibujar, the element refresh,
' the view mapping and, optionally, the map legend. preparaControles rebuilds the legend rows into
' colCheks, and activaCapa, llamaRecuadroEleLeye and devuelveNumControl use them to map between
' series numbers and rows. bMeMeto is cleared while controls are rebuilt so SizeControls ignores
' the resizes this causes. Cut, copy, delete and paste keep a cloned series in miSerieCopia, and
' bHayAlgo tells whether one is held.
Imports System.Drawing.Text
Imports System.Windows.Forms.VisualStyles
Imports funGene.funDeclara
Imports funGene
Imports funGene.funMisce
Imports funGene.funMates
Imports funGDI
Imports funGDI.funDeclara
Imports funGDI.funGDI
Imports System.Drawing.Drawing2D

#Region "Enumeraciones"

#End Region

Partial Public Class frmGrafico
    Inherits System.Windows.Forms.Form
    Implements funGene.funDeclara.IConNombre, funDeclara.IConGrafico

#Region "Variables de formulario"
    ''' <summary>
    ''' Chart being shown; the constructor and cambiaGrafico point its Lienzo at picMapa so it draws
    ''' onto this form.
    ''' </summary>
    Protected WithEvents miGrafico As clsGrafico

    'para contener la serie que se copia

    Public bHayAlgo As Boolean = False

    ''' <summary>
    ''' Project series whose TipoSerie matches the chart's TipoDeSeries, refilled by cambiaGrafico.
    ''' </summary>
    Private esaListaSeries As New ArrayList
    ''' <summary>
    ''' One vControlPlus per legend row, top row first; rows are built from the last series down, so
    ''' index i holds series number Count - i (with Count 3, series 1 is at index 2).
    ''' </summary>
    Private colCheks As New ArrayList

    ''' <summary>
    ''' SizeControls shows the legend panel and splitter only while this is True.
    ''' </summary>
    Public bVerLeyenda As Boolean = True

    Dim nAltoLeyendaMapa As Integer = 110

    Private bHayQueDibujar As Boolean = False

    ''' <summary>
    ''' Passed on as the "draw the rest" flag by dibuja, generaImagen and refrescar.
    ''' </summary>
    Public bVerResto As Boolean = False
    Public bImportarSeries As Boolean = False

    ' La idea es que si hay series de su tipo ya dadas de alta en el proyecto
    ' al invocar al boton de importar se muestre el formulario de importación
    ' cuando es false en este campo se invoca el formulario de importación

    Public bSoloOcultar As Boolean = False
    ' La idea es que cuando se borran objetos se muestra siempre primero un aviso
    ' de confirmación del borrado. Con este booleano se genera un acceso directo
    ' sin pasar por el formulario de aviso. OJO el objeto no se borra, se oculta

    Public bCerrarForm As Boolean = False

    Dim apicPanel(4) As PanelEx  'cuando hay que trabajar sobre pictures para que no parpadeen

    'ventana de notas
    Private WithEvents fNotas As braraZo.frmNotas

#End Region

#Region "Funciones base del formulario"
    ''' <summary>
    ''' Leaves miGrafico unset, so ElGrafico must be assigned before anything that draws or lays out
    ''' is called.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    ''' <summary>
    ''' Binds the chart to picMapa before any drawing can happen; the help menu items follow
    ''' bMuestroAyuda.
    ''' </summary>
    Public Sub New(_Proyecto As IConSeries, _Grafico As clsGrafico, bMuestroAyuda As Boolean,
                   ImportarSeries As Boolean, SoloOcultar As Boolean)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        miProyecto = _Proyecto
        miGrafico = _Grafico
        miGrafico.Lienzo = picMapa
        activaMenuAyuda(bMuestroAyuda)
        bImportarSeries = ImportarSeries
        bSoloOcultar = SoloOcultar

    End Sub

#End Region

    ''' <summary>
    ''' Draws straight onto a caller-supplied Graphics at the given size, without the bitmap or
    ''' picMapa; printing uses it.
    ''' </summary>
    Public Overloads Function dibuja(G As Graphics, nAncho As Single, nAlto As Single) As Boolean
        miGrafico.dibuja(G, nAncho, nAlto)
        If bVerResto Then dibujarResto(G)
    End Function

    ''' <summary>
    ''' bSiDibujo works as a re-entry guard: it is False while a redraw runs, so nested calls do
    ''' nothing, and bMeCuelo forces it back on for callers that must draw.
    ''' </summary>
    Public Overloads Function dibujar(bRedibujaVista As Boolean, bRedibujaEleGr As Boolean, Optional bMeCuelo As Boolean = False, Optional bResalte As Boolean = True) As Boolean

        If bMeCuelo Then bSiDibujo = True

        ' Kept so the wait cursor can be replaced with whatever cursor was showing before.
        Dim CursorActual = Me.Cursor
        'mientras se redibuja, que no parpadee

        If picMapa.Width * picMapa.Height < 10 Then Exit Function

        ' A picture area under 10 pixels (for example 3x3 = 9, or zero width when minimized) is
        ' skipped, since a Bitmap cannot be created with a zero dimension.
        If bSiDibujo Then
            bSiDibujo = False
            Me.Cursor = Cursors.WaitCursor
            Dim BmpImagen As New Bitmap(picMapa.Width, picMapa.Height)
            Dim G As Graphics = preparaLienzo(BmpImagen, False)
            ' bRedibujaEleGr only counts when bRedibujaVista is also True.
            If bRedibujaVista Then
                G.Clear(picMapa.BackColor)
                miGrafico.dibujarClase(G, New Rectangle(0, 0, picMapa.Width, picMapa.Height), bRedibujaVista, 0, 1)
                If bRedibujaEleGr Then 'eje1 y eje2
                    dibujarResto(G)
                End If
            End If

            ' Once the bitmap reaches picMapa, the active series' legend frame is drawn again,
            ' because the legend is redrawn with the chart.
            cierraLienzo(picMapa, BmpImagen, True)
            llamaRecuadroEleLeye()

            Me.Cursor = CursorActual
            bHayQueDibujar = False
            ' Guard restored only on this path, so later calls can draw again.
            bSiDibujo = True
        End If
    End Function

    ''' <summary>
    ''' Forces a redraw through bMeCuelo so the exported image matches the current state even if the
    ''' guard was off.
    ''' </summary>
    Public Function generaImagen(nPintaEscala As Byte) As Image Implements funDeclara.IConGrafico.generaImagen
        dibujar(True, bVerResto, True)
        Return miGrafico.generaImagen(False, nPintaEscala)
    End Function

    ''' <summary>
    ''' dibujar gets bVerResto as its element flag, while bRedibujaEleGr goes only to refresEleGraf;
    ''' the map legend is repainted only while mnuVerGra is checked.
    ''' </summary>
    Public Function refrescar(Optional bRedibujaVista As Boolean = True, Optional bRedibujaEleGr As Boolean = True) As Boolean Implements funDeclara.IConGrafico.refrescar

        dibujar(bRedibujaVista, bVerResto)
        refresEleGraf(0, bRedibujaEleGr)
        Vista2Mapex(True)

        If mnuVerGra.Checked Then
            pintaLeyendaMapa()
        End If

    End Function

    ''' <summary>
    ''' Removes the frame from the old active row (row Count - IDE; any failure, such as having no
    ''' active series, is ignored), then makes series nnn active and frames row Count - nnn. With
    ''' Count 4 and nnn 1 that is index 3. nnn is not modified.
    ''' </summary>
    Private Sub activaCapa(ByRef nnn As Int32)
        Dim vcActivo As vControlPlus = Nothing
        Try

            vcActivo = colCheks(miGrafico.Count - miGrafico.serieActiva.IDE)
            recuadraEleLeye(picLeyenda, vcActivo, 0)
        Catch ex As Exception
        End Try

        miGrafico.NumeroSerieActiva = nnn
        vcActivo = colCheks(miGrafico.Count - nnn)
        recuadraEleLeye(picLeyenda, vcActivo, 1)

        RefrescaPanel(0, "Elemento Activo: " + miGrafico.serieActiva.SerieDatos.Nombre, "")
    End Sub

    'cuando se activa sin borrar nada, por ejemplo en el caso de un aviso
    'hay que refrescar el mapa para que se represente la serie activa
    'y tambien el menu
    Public Sub actualizaMapa()
        bMeMeto = False
        miGrafico.reNumeraIDE()
        preparaControles(True)
        actualizaMenu()
        refrescar()
        bMeMeto = True
        miGrafico.HayCambios = True
    End Sub

    ''' <summary>
    ''' Rebuilds the second-axis submenu from scratch, last series first to match the legend order.
    ''' Each item's Tag holds the series IDE for the click handler, and it is checked when the
    ''' series uses Eje2. With no project or no series the submenu stays empty.
    ''' </summary>
    Private Sub actualizaMenu()
        Dim nDA As Integer
        Dim mnuPopSerY As ToolStripMenuItem
        Dim otra As clsRepresentaSerie

        'mnuGraEje2
        mnuGraEje2.DropDownItems.Clear()
        If Not miProyecto Is Nothing Then
            If miProyecto.CuentaSeries > 0 Then
                With miGrafico
                    For nDA = .Enumera.Count - 1 To 0 Step -1
                        otra = .Enumera(nDA)
                        mnuPopSerY = New ToolStripMenuItem(otra.SerieDatos.Nombre)
                        mnuPopSerY.Name = "mnuSerEdiTodas_" & otra.IDE
                        mnuPopSerY.Tag = otra.IDE
                        mnuPopSerY.Checked = otra.EjeVertical = TipoEje.Eje2
                        AddHandler mnuPopSerY.Click, AddressOf mnuGraEje2Todas_Click
                        mnuGraEje2.DropDownItems.AddRange(New ToolStripItem() {mnuPopSerY})
                        mnuPopSerY = Nothing

                    Next
                End With
            End If
        End If

    End Sub

    Public Sub activaControles()

    End Sub

    ''' <summary>
    ''' Help menu, its separator and both help buttons are shown or hidden together.
    ''' </summary>
    Public Sub activaMenuAyuda(bMuestroAyuda As Boolean)

        mnuAyu.Visible = bMuestroAyuda
        ToolStripSeparator8.Visible = bMuestroAyuda

        cmdBoton_5.Visible = bMuestroAyuda
        cmdBoton_6.Visible = bMuestroAyuda

    End Sub

    ''' <summary>
    ''' Choose is 1-based, so TratamientoTemporal 0 gives no unit, 1 gives days, 2 months, and 3 or
    ''' 4 years.
    ''' </summary>
    Private Sub cambiaGrafico()
        miGrafico.Lienzo = picMapa

        Me.Text = miGrafico.Nombre + " - " + APLI_TRASERO_ITEM_TRATAMIENTO _
                  + " : " + EnumToString(miGrafico.TratamientoTemporal) + " (x " + miGrafico.Intervalo.ToString +
                  " " + Choose(miGrafico.TratamientoTemporal + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES,
                  APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString + " )"

        Dim SerieCoin As clsSerieDatos
        ' Filters the project's series down to those of the chart's type, then rebuilds the legend
        ' and redraws with bMeMeto held False.
        esaListaSeries.Clear()
        If Not miProyecto Is Nothing Then
            For Each SerieCoin In miProyecto.EnumeraSeries
                If miGrafico.TipoDeSeries = SerieCoin.TipoSerie Then esaListaSeries.Add(SerieCoin)
            Next
        End If

        bMeMeto = False

        preparaControles(True)
        refrescar()
        bMeMeto = True

    End Sub

    ''' <summary>
    ''' Returns the nID of the legend row whose vertical span holds nYY according to InterAbierto.
    ''' Rows are 40 high from 0, so y = 50 falls in the second row, series Count - 1; when no row
    ''' matches, the default 0 is returned.
    ''' </summary>
    Public Function devuelveNumControl(nYY As Int32) As Int32
        For Each vcActivo As vControlPlus In colCheks
            If InterAbierto(Of Int32)(vcActivo.nArri, nYY, vcActivo.nArri + vcActivo.nAlto) Then
                devuelveNumControl = vcActivo.nID
                Exit For
            End If
        Next
    End Function

    Overloads Sub refresEleGraf(Optional nQue As Int32 = 0, Optional bRedibuja As Boolean = True)

    End Sub

    Private Sub dibujarResto(G As Graphics)

    End Sub

    ''' <summary>
    ''' The thread UI culture must be set before the resources are read so GetString returns the
    ''' strings for that language; any failure goes to idiomaError. Key mnu_16 is reused for three
    ''' property items.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Dim oRes As New System.Resources.ResourceManager(GetType(frmGrafico))
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(IdiomaDeLaLibreria)

            mnuArc.Text = oRes.GetString("mnu_1")
            mnuArcConfig.Text = oRes.GetString("mnu_17")
            mnuArcConfigPag.Text = oRes.GetString("mnu_171")
            mnuArcConfigImp.Text = oRes.GetString("mnu_172")
            mnuArcPrint.Text = oRes.GetString("mnu_18")
            mnuArcExp.Text = oRes.GetString("mnu_15")
            mnuArcFin.Text = oRes.GetString("mnu_19")

            mnuSer.Text = oRes.GetString("mnu_2")
            mnuSerNue.Text = oRes.GetString("mnu_21")
            mnuSerEli.Text = oRes.GetString("mnu_23")
            mnuSerPropis.Text = oRes.GetString("mnu_16")

            mnuSerVer.Text = oRes.GetString("mnu_24")
            mnuSerVer_1.Text = oRes.GetString("mnu_16")
            mnuSerVer_2.Text = oRes.GetString("mnu_242")
            mnuSerVer_3.Text = oRes.GetString("mnu_243")

            mnuSerMov_1.Text = oRes.GetString("mnu_25")
            mnuSerMov_2.Text = oRes.GetString("mnu_26")
            mnuSerMov_3.Text = oRes.GetString("mnu_27")
            mnuSerMov_4.Text = oRes.GetString("mnu_28")

            mnuGra.Text = oRes.GetString("mnu_3")
            mnuGraPropis.Text = oRes.GetString("mnu_16")
            mnuGraPropisX.Text = APLI_TRASERO_ITEM_EJEX
            mnuGraPropisY.Text = APLI_TRASERO_ITEM_EJEY

            mnuGraEje2.Text = oRes.GetString("mnu_31")

            mnuVer.Text = oRes.GetString("mnu_4")

            mnuVerNotas.Text = oRes.GetString("mnu_41")
            mnuVerLey.Text = oRes.GetString("mnu_42")
            mnuVerGra.Text = oRes.GetString("mnu_43")

            mnuAyu.Text = oRes.GetString("mnu_5")
            mnuAyuMan.Text = oRes.GetString("mnu_51")
            mnuAyuAce.Text = oRes.GetString("mnu_52")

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

#Region "Propiedades de la interface de coso interpretable como grafico"

    Property ElProyecto As IConSeries
        Get
            Return miProyecto
        End Get
        Set(value As IConSeries)
            miProyecto = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a chart rebinds it to picMapa and rebuilds the title, legend and drawing through
    ''' cambiaGrafico.
    ''' </summary>
    Property ElGrafico As clsGrafico Implements funDeclara.IConGrafico.ElGrafico
        Get
            Return miGrafico
        End Get
        Set(value As clsGrafico)
            miGrafico = value

            cambiaGrafico()
        End Set
    End Property

    Property HayAlgo As Boolean
        Get
            Return bHayAlgo
        End Get
        Set(value As Boolean)
            bHayAlgo = value
        End Set
    End Property

    Public Property IDE As Int32 Implements funGene.funDeclara.IConNombre.IDE
        Get
            Return nID
        End Get
        Set(value As Int32)
            nID = value
        End Set
    End Property

    Public Property Nombre As String Implements funGene.funDeclara.IConNombre.Nombre
        Get
            Return sNombre
        End Get
        Set(value As String)
            sNombre = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps a single shared instance; the project, chart and flags are used only when that
    ''' instance is created or has been disposed, and are ignored when an existing form is returned.
    ''' </summary>
    Public Shared Function Instance(_miProyecto As IConSeries, _miGrafi As clsGrafico, Optional ImportarSeries As Boolean = False, Optional SoloOcultar As Boolean = False) As frmGrafico
        'aqui hay trampa porque el codigo siguiente me valia (con un ventana Unica en el bas
        'pero como tengo varios que es childs, no me valia, entonces me quedo con lo de normalModal

        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmGrafico(_miProyecto, _miGrafi, True, ImportarSeries, SoloOcultar)
        End If

        ChildInstance.BringToFront()

        Return ChildInstance
    End Function

    Private Sub llamaRecuadroEleLeye()
        If Me.DesignMode Then Exit Sub

        ' The index is clamped to the rows that exist. With Count 3 and active series 1 it is 3 -
        ' 1 = 2, the bottom row; nothing is framed when no series is active or there are no rows.
        Dim bHayAController As Int32 = If(Not miGrafico Is Nothing AndAlso miGrafico.NumeroSerieActiva > 0, 1, 0)
        Dim nGetAcCo As Int32
        Dim vcActivo As vControlPlus

        If bHayAController And colCheks.Count > 0 Then
            nGetAcCo = miGrafico.Count - miGrafico.NumeroSerieActiva
            nGetAcCo = fMax(0, fMin(nGetAcCo, colCheks.Count - 1))
            recuadraEleLeye(picLeyenda, colCheks(nGetAcCo), 1)
        End If

    End Sub

#End Region


#Region "Añado"

    ''' <summary>
    ''' Reuses the notes window unless it was closed and disposed. Making it an owned form keeps it
    ''' above this form.
    ''' </summary>
    Private Sub muestraNotas()
        Dim VentanaFixed As Ventana = miGrafico.SituacionNotas
        'recuerdo v lo paso a ventana interna del grafico


        If fNotas Is Nothing OrElse fNotas.IsDisposed Then
            fNotas = New braraZo.frmNotas
        End If

        Me.AddOwnedForm(fNotas)

        ' The stored notes position is marked visible and written back to the chart, so the chart
        ' records that its notes are open.
        VentanaFixed.Visible = True
        miGrafico.SituacionNotas = VentanaFixed

        fNotas.Titulo = miGrafico.TituloEnNotas
        fNotas.Texto = miGrafico.TextoEnNotas
        fNotas.Ventana = miGrafico.SituacionNotas.R
        fNotas.Show()

        mnuVerNotas.Checked = True
    End Sub

    ''' <summary>
    ''' nnn is a relative move. Positions are zero-based, so with active series 2 of 3, nnn = +1
    ''' moves position 1 to 2 and series 3 becomes active. A move past either end is clamped, and if
    ''' that leaves it in place nothing changes.
    ''' </summary>
    Public Sub mueveCapa(ByVal nnn As Int32, Optional bCapaActiva As Boolean = True)
        Dim nActual As Int32
        Dim nDestino As Int32

        nActual = miGrafico.NumeroSerieActiva - 1
        nDestino = fMax(0, fMin(nActual + nnn, miGrafico.Count - 1))
        If nDestino <> nActual Then
            miGrafico.cambiaCapa(nActual, nDestino)
            If bCapaActiva Then miGrafico.NumeroSerieActiva = nDestino + 1
            actualizaMapa()
        End If
    End Sub

    ''' <summary>
    ''' The static t remembers the legend area from the last build, so a call with the same size
    ''' returns early unless bEntroDeTodas forces a rebuild.
    ''' </summary>
    Private Sub preparaControles(Optional bEntroDeTodas As Boolean = False)

        Dim gLeyenda As Graphics = picLeyenda.CreateGraphics()
        gLeyenda.Dispose()
        Dim G As Graphics
        Dim otra As clsRepresentaSerie
        Dim nYY, nHeight As Int32
        Dim miRect As Rectangle

        Static t As Int32

        Dim sCadena As String = ""
        Dim n As Int32
        Dim chkDis As CheckBox

        If t = picLeyenda.Height * picLeyenda.Width And Not bEntroDeTodas Then Exit Sub

        'voy a borrar los combos que haya en la picLeyenda
        For n = picLeyenda.Controls.Count - 1 To 0 Step -1
            If TypeOf (picLeyenda.Controls.Item(n)) Is CheckBox Then
                Dim chkViejo As Control = picLeyenda.Controls.Item(n)
                picLeyenda.Controls.Remove(chkViejo)
                chkViejo.Dispose()
            End If
        Next
        colCheks.Clear()

        ' Provisional height of 40 pixels per series before drawing; the final height is set after
        ' the loop.
        nYY = 40 * miGrafico.Count
        bMeMeto = False
        picLeyenda.Height = nYY + 10
        G = getGraphicsObject(picLeyenda)
        G.Clear(picFondo_0.BackColor)
        bMeMeto = True

        Dim nXTexto As Single
        Dim nYTexto As Single
        Dim nSalida As Single

        Dim vcActivo As vControlPlus

        nYY = 0
        ' Series are laid out from the last one down, each in a 40-pixel row with its checkbox at
        ' the left and its trimmed name drawn just to its right.
        For n = miGrafico.Count To 1 Step -1
            chkDis = New CheckBox
            otra = miGrafico.Item(n - 1)
            chkDis.Text = ""
            chkDis.SetBounds(3, nYY + 4, 13, 16)
            If otra.Visible Then
                chkDis.CheckState = CheckState.Checked
            Else
                chkDis.CheckState = CheckState.Unchecked
            End If
            chkDis.Visible = True
            chkDis.TabStop = True

            nXTexto = chkDis.Left + chkDis.Width + 1
            nYTexto = chkDis.Top + 1

            sCadena = Trim(otra.SerieDatos.Nombre)
            textoEnPicPic(G, picLeyenda.Font, Color.Black, nXTexto, nYTexto, sCadena, picLeyenda.Width - nXTexto, 2, nSalida)
            nHeight = 40
            ' The row's series number is stored in both Tag and Name for the CheckedChanged
            ' handler.
            chkDis.Tag = CStr(n)
            chkDis.Name = "chkCapas_" & n
            AddHandler chkDis.CheckedChanged, AddressOf chkCapasClick
            picLeyenda.Controls.Add(chkDis)

            miRect = New Rectangle(0, nYY, picLeyenda.Width, nHeight)

            vcActivo = New vControlPlus(n, miRect, otra.SerieDatos.Nombre, chkDis)
            colCheks.Add(vcActivo)

            nYY += nHeight

        Next

        picLeyenda.Height = nYY + 10
        ' Area saved for the next call's early-exit test.
        t = picLeyenda.Height * picLeyenda.Width
        G.Dispose()
        picLeyenda.Refresh()
        ' With no series the status text is empty, since serieActiva is only read when Count > 0.
        If miGrafico.Count > 0 Then
            sCadena = "Elemento Activo: " + miGrafico.serieActiva.SerieDatos.Nombre
        Else
            sCadena = ""
        End If
        If bMeMeto Then RefrescaPanel(0, sCadena, "")

    End Sub

    ''' <summary>
    ''' Renders the chart at the page size into a memory bitmap, then stretches it onto the page
    ''' with 20 pixels left and 60 pixels top offset. The map legend is copied at its on-screen
    ''' coordinates, and the output is always a single page.
    ''' </summary>
    Private Sub Print_PrintPage(sender As Object,
                                e As System.Drawing.Printing.PrintPageEventArgs)


        Dim HighQuality As CompositingQuality = CompositingQuality.HighQuality
        Dim SmoothingMode As SmoothingMode = SmoothingMode.HighQuality
        Dim InterpolationMode As InterpolationMode = InterpolationMode.HighQualityBicubic
        Dim imageGraphics As Graphics
        Dim windowsImage As Bitmap
        Dim CanvasWidth As Single
        Dim CanvasHeight As Single

        CanvasWidth = e.PageBounds.Width
        CanvasHeight = e.PageBounds.Height

        windowsImage = New Bitmap(CInt(CanvasWidth), CInt(CanvasHeight))
        imageGraphics = Graphics.FromImage(windowsImage)
        imageGraphics.CompositingQuality = HighQuality
        imageGraphics.SmoothingMode = SmoothingMode
        imageGraphics.InterpolationMode = InterpolationMode

        'Draw into the memory canvas

        Me.dibuja(imageGraphics, CanvasWidth, CanvasHeight)

        e.Graphics.CompositingQuality = HighQuality
        e.Graphics.SmoothingMode = SmoothingMode
        e.Graphics.InterpolationMode = InterpolationMode

        e.Graphics.DrawImage(windowsImage, 20, 60, e.PageBounds.Width - 20, e.PageBounds.Height - 60)

        If picLeyendaMapa.Visible Then
            e.Graphics.DrawImage(picLeyendaMapa.BackgroundImage, picLeyendaMapa.Left, picLeyendaMapa.Top)
        End If

        imageGraphics.Dispose()
        windowsImage.Dispose()
        e.HasMorePages = False
    End Sub

    Public Sub SizeControls(X As Int32)

        ' Ignored while controls are being rebuilt (bMeMeto False).
        If Not bMeMeto Then Exit Sub
        Dim nY As Int32

        ' Splitter position clamped so both panels keep at least tMinWidth; a drag past Width -
        ' tMinWidth is pulled back to it.
        X = fMax(tMinWidth, fMin(X, Me.Width - tMinWidth))
        nY = MenuStrip1.Height + ToolStrip1.Height

        If bVerLeyenda Then

            objIzq.Visible = True
            imgSplitter.Visible = True
            objIzq.Width = X
            imgSplitter.Left = X
            objDer.Left = X + imgSplitter.Width
            ' The extra 8 pixels leave room for the form border.
            objDer.Width = Me.Width - (objIzq.Width + imgSplitter.Width + 8)

            objIzq.Top = nY

            objDer.Top = nY
            imgSplitter.Top = objIzq.Top
            objIzq.Height = picEstado.Top - (nY)
            objDer.Height = objIzq.Height
            imgSplitter.Height = objIzq.Height

        Else
            objIzq.Visible = False
            imgSplitter.Visible = False
            objDer.Left = 0
            objDer.Width = Me.Width - 8

            objDer.Top = nY
            objDer.Height = picEstado.Top - (nY)
        End If
        refrescar()

    End Sub

    ''' <summary>
    ''' nIndex 1 cuts (clone, then remove without asking), 2 copies, 3 deletes after confirmation
    ''' and drops any held copy, 4 pastes. Cut and delete need an active series.
    ''' </summary>
    Public Function edicionCapas(nIndex As Int32) As Boolean
        Dim nActiva As Int32 = miGrafico.NumeroSerieActiva

        Select Case nIndex
            Case 1, 3
                If nActiva > 0 Then
                    Dim nRespuesta As MsgBoxResult
                    If nIndex = 1 Then
                        nRespuesta = MsgBoxResult.Yes
                    Else
                        Dim sAviso As String = APLI_TRASERO_AVISO105_1 + miGrafico.serieActiva.SerieDatos.Nombre + APLI_TRASERO_AVISO105_2
                        nRespuesta = MsgBox(sAviso, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, APLI_GENE_ITEM_CONFIRMAR)
                    End If
                    If nRespuesta = MsgBoxResult.Yes Then
                        If nIndex = 1 Then
                            miSerieCopia = miGrafico.serieActiva.clonaClase()
                        Else
                            miSerieCopia = Nothing
                        End If
                        ' After removal the active number is clamped to the new Count: deleting
                        ' series 3 of 3 leaves Count 2, so series 2 becomes active.
                        If miGrafico.Remove(miGrafico.serieActiva) Then
                            nActiva = fMax(0, fMin(nActiva, miGrafico.Count))
                            miGrafico.NumeroSerieActiva = nActiva
                            actualizaMapa()
                        Else
                            ' If the chart refuses the removal, the copy made for a cut is dropped
                            ' as well.
                            miSerieCopia = Nothing
                        End If
                        bHayAlgo = Not (miSerieCopia Is Nothing)
                    End If
                End If
            Case 2
                If miGrafico.NumeroSerieActiva > 0 Then
                    miSerieCopia = miGrafico.serieActiva.clonaClase()
                    bHayAlgo = True
                End If
            ' The pasted series is added hidden, and the held copy is cleared, so each copy can be
            ' pasted only once.
            Case 4
                If miSerieCopia IsNot Nothing Then
                    miSerieCopia.Visible = False
                    miGrafico.AddSerie(miSerieCopia)
                    actualizaMapa()
                    miSerieCopia = Nothing
                    bHayAlgo = False
                End If
        End Select
    End Function

#End Region


End Class
