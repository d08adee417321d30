' Shows a chart of time series (clsGrafico) with a legend panel holding one checkbox row per
' series, and lets the user cut, copy, delete, paste and reorder series, show notes, and print.
' The constructor stores the project and chart and binds the chart's canvas to picMapa. Assigning
' ElGrafico runs cambiaGrafico, which sets the title, collects the project's series of the chart's
' type, rebuilds the legend and redraws. After structural edits, actualizaMapa renumbers the
' series, rebuilds the legend and the secondary-axis menu, and redraws. The shared state includes
' colCheks, whose index i is series number Count - i; bSiDibujo, which gates dibujar; and bMeMeto,
' which makes SizeControls return early while controls are rebuilt.
#If _MyType = "WindowsForms" Then
Option Explicit On
#End If
Imports CH = funciones.funCH
Imports System
Imports System.Security
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.Data
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Threading.Thread
Imports System.Threading
Imports System.Globalization
Imports System.Resources
Imports System.Text
Imports System.Windows
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles
Imports funGene
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funExtensiones
Imports funGene.funMisce
Imports funGDI
Imports funGDI.funGDI
Imports funTrasero.funGraficos
Imports braraZo

Partial Public Class frmDepuraSerie
    Inherits System.Windows.Forms.Form
    Implements funGene.funDeclara.IConNombre, funDeclara.IConGrafico


#Region "Variables Globales"

    '---------JeGraficar----------
    Private miProyecto As funDeclara.IConSeries

    '--------------------IdeConGrafico------------------------
    '#### Heredado de la I del Gráfico
    Public Property ElProyecto() As funDeclara.IConSeries
        Get
            ElProyecto = miProyecto
        End Get
        Set(ByVal value As funDeclara.IConSeries)
            miProyecto = value
        End Set
    End Property
    ''' <summary>
    ''' Setting the chart stores it and then calls cambiaGrafico, which reads miGrafico, so the
    ''' field has to be assigned before that call.
    ''' </summary>
    Public Property ElGrafico() As clsGrafico Implements funDeclara.IConGrafico.ElGrafico
        Get
            ElGrafico = miGrafico
        End Get
        Set(ByVal value As clsGrafico)
            miGrafico = value
            cambiaGrafico()
        End Set
    End Property

    '*************************IconoListas******************************
    Private bHayAlgo As Boolean = False
    ''' <summary>
    ''' Set by edicionCapas: True while miSerieCopia holds a cut or copied series that is ready to
    ''' paste.
    ''' </summary>
    Public Property HayAlgo() As Boolean
        Get
            HayAlgo = bHayAlgo
        End Get
        Set(ByVal value As Boolean)
            bHayAlgo = value
        End Set
    End Property

    Private bCerrarForm As Boolean = False
    Private bHayCambios As Boolean = False
    '----------------------------------------------------------------
    Private esaListaSeries As New ArrayList

    ''' <summary>
    ''' vControlPlus rows built by preparaControles from the highest series number downward, so for
    ''' 3 series index 0 is series 3 and index 2 is series 1; callers locate a series n at index
    ''' Count - n.
    ''' </summary>
    Private colCheks As New ArrayList
    ''' <summary>
    ''' Read by SizeControls to decide whether the left legend panel and splitter are shown.
    ''' </summary>
    Private bVerLeyenda As Boolean = True
    '----------------------------------------------------------------

    Private quePunto As Integer
    Private quePointXY As clsPuntoXY

    '-------------------------------
    Private miEstiloLeye As funGDI.EstiloLeyenda
    '----------------------------------------------------------------
    Private nAltoLeyendaMapa As Integer = 110
    Private nAltoPicParametros As Integer = 130

    Private bHayQueDibujar As Boolean = False
    ''' <summary>
    ''' Decides whether dibuja calls dibujarResto, and is what refrescar and generaImagen pass to
    ''' dibujar as bRedibujaEleGr.
    ''' </summary>
    Private bVerResto As Boolean = False

    Private apicPanel(4) As funGDI.funGDI.PanelEx

    ''' <summary>
    ''' Created or re-created by muestraNotas whenever it is Nothing or has been disposed.
    ''' </summary>
    Private WithEvents fNotas As braraZo.frmNotas

#End Region

    Public Property IDE() As Integer Implements funGene.funDeclara.IConNombre.IDE
        Get
            IDE = nID
        End Get
        Set(ByVal value As Integer)
            nID = value
        End Set
    End Property
    Public Property Nombre() As String Implements funGene.funDeclara.IConNombre.Nombre
        Get
            Nombre = sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing unless the series found by buscaSerieEditada is in edit mode; otherwise
    ''' returns a clone in which the points marked in aColorPunto are set to the null value.
    ''' </summary>
    Public ReadOnly Property SerieTempo() As clsSerieDatosTempo
        Get
            Dim miSerieRepre As clsRepresentaSerie = buscaSerieEditada(miGrafico)
            Return actualizaSerie(miSerieRepre)
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must run first because picMapa is created there. The fields are assigned
    ''' directly rather than through ElGrafico, so the title and legend are not built here.
    ''' </summary>
    Public Sub New(ByVal _Proyecto As funDeclara.IConSeries, ByVal _Grafico As clsGrafico, ByVal bMuestroAyuda As Boolean)
        InitializeComponent()
        miProyecto = _Proyecto
        miGrafico = _Grafico
        miGrafico.Lienzo = picMapa
        activaMenuAyuda(bMuestroAyuda)
    End Sub

    ''' <summary>
    ''' Draws into a caller-supplied Graphics at an arbitrary size without touching picMapa;
    ''' Print_PrintPage uses it to render at page size.
    ''' </summary>
    Public Function dibuja(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As Boolean
        miGrafico.dibuja(G, nAncho, nAlto)
        If bVerResto Then dibujarResto(G)
        Return True
    End Function
    ''' <summary>
    ''' Renders the chart into an off-screen bitmap sized to picMapa, then hands the bitmap to
    ''' cierraLienzo and re-highlights the active legend row.
    ''' </summary>
    Public Function dibujar(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean, Optional ByVal bMeCuelo As Boolean = False, Optional ByVal bResalte As Boolean = True) As Boolean
        Dim myCursor As Cursor = Me.Cursor
        ' bMeCuelo forces a draw even when bSiDibujo was left False.
        If bMeCuelo Then bSiDibujo = True
        ' A control area under 10 square pixels, for example 3 x 3 = 9, is treated as having
        ' nothing to draw on.
        If picMapa.Width * picMapa.Height < 10 Then Return False
        If Not bSiDibujo Then Return False

        ' Cleared for the duration of the draw so that a nested call made meanwhile returns False;
        ' it is restored at the end.
        bSiDibujo = False
        Me.Cursor = Cursors.WaitCursor

        Dim myImage As Bitmap = New Bitmap(picMapa.Width, picMapa.Height)
        Dim g As Graphics = preparaLienzo(myImage, False)

        ' When bRedibujaVista is False, the new bitmap is neither cleared nor drawn before it is
        ' passed to cierraLienzo.
        If bRedibujaVista Then
            g.Clear(picMapa.BackColor)

            miGrafico.dibujarClase(g, New RectangleF(0, 0, picMapa.Width, picMapa.Height), bRedibujaVista, 0, 1)
            If bRedibujaEleGr Then dibujarResto(g)
        End If

        cierraLienzo(picMapa, myImage, True)

        ' The redraw replaces the legend highlight, so the active series' row is boxed again.
        llamaRecuadroEleLeye()

        Me.Cursor = myCursor

        bHayQueDibujar = False
        bSiDibujo = True
        Return True
    End Function
    '*******************************************************************************************
    '*******************************************************************************************
    Public Function generaImagen(ByVal nPintaEscala As Byte) As Drawing.Image Implements funDeclara.IConGrafico.generaImagen
        ' bMeCuelo is True so the form's drawing is redone even if another draw cleared bSiDibujo;
        ' the chart then builds the image itself.
        dibujar(True, bVerResto, True, True)
        Return miGrafico.generaImagen(False, nPintaEscala)
    End Function
    '**************************************************************************************************
    Public Function refrescar(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean Implements funDeclara.IConGrafico.refrescar
        ' The bRedibujaEleGr argument goes only to refresEleGraf; dibujar always receives
        ' bVerResto instead.
        dibujar(bRedibujaVista, bVerResto, False, True)
        refresEleGraf(0, bRedibujaEleGr)
        Vista2Mapex(True)
        Return True
    End Function
    '******************************************************************************************************************************
    Private Sub activaCapa(ByRef nnn As Integer)
        ' Removes the box from the previous active row (mode 0), then boxes the new one (mode 1).
        ' Any failure while un-boxing, such as having no active series, is ignored so that the new
        ' series is still activated.
        Dim chk As vControlPlus
        Try
            chk = colCheks(miGrafico.Count - miGrafico.serieActiva.IDE)
            recuadraEleLeye(picLeyenda, chk, 0)
        Catch e As Exception

        End Try
        miGrafico.NumeroSerieActiva = nnn
        chk = colCheks(miGrafico.Count - nnn)
        recuadraEleLeye(picLeyenda, chk, 1)

    End Sub
    '#### Según si quiero menú de Ayuda
    Public Sub activaMenuAyuda(ByVal bMuestroAyuda As Boolean)
        ' Shows or hides the help menu, its separator and the two help buttons together.
        mnuAyu.Visible = bMuestroAyuda
        ToolStripSeparator8.Visible = bMuestroAyuda
        cmdBoton_5.Visible = bMuestroAyuda
        cmdBoton_6.Visible = bMuestroAyuda
    End Sub
    '**************************************************************************************************
    Public Sub actualizaMapa()
        ' bMeMeto is cleared so SizeControls exits early during the rebuild; preparaControles sets
        ' it back to True itself once picLeyenda has been resized.
        bMeMeto = False
        '----------Reindexamos las leyendas de la capa y lo situamos--------------
        miGrafico.reNumeraIDE()
        preparaControles(True)

        actualizaMenu()
        refrescar()
        bMeMeto = True

        ' Any structural change made through here marks the chart as modified.
        miGrafico.HayCambios = True

    End Sub
    '*****************************************************************************
    Private Sub actualizaMenu()

        ' Cleared first so that repeated calls do not duplicate the items.
        mnuGraEje2.DropDownItems.Clear()
        If Not miProyecto Is Nothing Then
            If miProyecto.CuentaSeries > 0 Then
                Dim mnuNue As ToolStripMenuItem
                Dim r As Integer
                Dim p As clsRepresentaSerie

                ' Walks the series from last to first, the same top-down order as the legend rows.
                For r = miGrafico.Enumera.Count - 1 To 0 Step -1
                    p = miGrafico.Enumera(r)
                    mnuNue = New ToolStripMenuItem(p.SerieDatos.Nombre)
                    ' The name and tag carry the series IDE so that the shared click handler can
                    ' tell which series was chosen.
                    mnuNue.Name = "mnuSerEdiTodas_" & p.IDE
                    mnuNue.Tag = p.IDE
                    ' A check mark means the series is plotted on the secondary vertical axis.
                    mnuNue.Checked = (p.EjeVertical = TipoEje.Eje2)

                    AddHandler mnuNue.Click, AddressOf mnuGraEje2Todas_Click
                    mnuGraEje2.DropDownItems.AddRange(New ToolStripItem() {mnuNue})
                    mnuNue = Nothing
                Next
            End If
        End If

    End Sub
    '********************************************************************************************************************************
    '********************************************************************************************************************************
    Private Function actualizaSerie(ByVal miSerieRepre As clsRepresentaSerie) As clsSerieDatosTempo

        actualizaSerie = Nothing
        If Not miSerieRepre Is Nothing Then
            If miSerieRepre.EnEdicion Then
                ' The clone is changed rather than the chart's own series, so the chart keeps the
                ' values it shows.
                actualizaSerie = miSerieRepre.SerieDatos.clonaClase
                ' Data points are indexed from 1 to NumeroDatos.
                For r As Integer = 1 To actualizaSerie.NumeroDatos
                    ' A point flagged 1 in aColorPunto is blanked in the copy; for example, if
                    ' aColorPunto(3) = 1, then Valor(3) of the result becomes ValorNulo.
                    If miSerieRepre.aColorPunto(r) = 1 Then actualizaSerie.Valor(r) = actualizaSerie.ValorNulo
                Next
            End If
        End If

    End Function

    Private Sub cambiaGrafico()

        miGrafico.Lienzo = picMapa

        ' Choose takes TratamientoTemporal + 1, so value 0 gives an empty unit, 1 gives days, 2
        ' gives months, and both 3 and 4 give years; for example, value 2 with Intervalo 6 yields
        ' "(x 6 <months> )".
        Text = miGrafico.Nombre & " - " & APLI_TRASERO_ITEM_TRATAMIENTO & " : " & EnumToString(miGrafico.TratamientoTemporal) _
                                    & " (x " & miGrafico.Intervalo.ToString & " " _
                                    & Choose(CType(miGrafico.TratamientoTemporal, Integer) + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString _
                                    & " )"

        '----Analizamos el contenido de la serie
        esaListaSeries.Clear()
        Dim s As clsSerieDatos
        ' Only project series whose TipoSerie equals the chart's TipoDeSeries go into
        ' esaListaSeries.
        If Not miProyecto Is Nothing Then
            For Each s In miProyecto.EnumeraSeries
                If miGrafico.TipoDeSeries = s.TipoSerie Then
                    esaListaSeries.Add(s)
                End If
            Next
        End If

        bMeMeto = False
        preparaControles(True)
        refrescar()
        bMeMeto = True

    End Sub
    '********************************************************************************************************************************
    Public Function devuelveNumControl(ByVal nYY As Integer) As Integer
        For Each chk As vControlPlus In colCheks
            If InterAbierto(chk.nArri, nYY, chk.nArri + chk.nAlto) Then
                devuelveNumControl = chk.nID
                Exit For
            End If
        Next
    End Function
    Private Sub dibujarResto(ByVal G As Graphics)


    End Sub
#Region "Funciones Idiomáticas"

    ''' <summary>
    ''' The UI culture is switched to IdiomaDeLaLibreria before any lookup so that GetString
    ''' resolves resources in that language. Any failure is passed to IdiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDepuraSerie))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(IdiomaDeLaLibreria)

            mnuArc.Text = rm.GetString("mnu_1")
            mnuArcConfig.Text = rm.GetString("mnu_17")
            mnuArcConfigPag.Text = rm.GetString("mnu_171")
            mnuArcConfigImp.Text = rm.GetString("mnu_172")
            mnuArcPrint.Text = rm.GetString("mnu_18")
            mnuArcExp.Text = rm.GetString("mnu_15")
            mnuArcFin.Text = rm.GetString("mnu_19")

            mnuSer.Text = rm.GetString("mnu_2")
            mnuSerNue.Text = rm.GetString("mnu_21")
            mnuSerEli.Text = rm.GetString("mnu_23")
            mnuSerPropis.Text = rm.GetString("mnu_16")
            mnuSerMov_1.Text = rm.GetString("mnu_25")
            mnuSerMov_2.Text = rm.GetString("mnu_26")
            mnuSerMov_3.Text = rm.GetString("mnu_27")
            mnuSerMov_4.Text = rm.GetString("mnu_28")
            mnuDat.Text = ToUpperFirst(APLI_GENE_ITEM_DATOS)
            mnuDat_1.Text = rm.GetString("mnu_61")
            mnuDat_2.Text = rm.GetString("mnu_62")
            mnuGra.Text = rm.GetString("mnu_3")
            mnuGraPropis.Text = rm.GetString("mnu_16")
            mnuGraPropisX.Text = APLI_TRASERO_ITEM_EJEX
            mnuGraPropisY.Text = APLI_TRASERO_ITEM_EJEY
            mnuGraEje2.Text = rm.GetString("mnu_31")
            mnuVer.Text = rm.GetString("mnu_4")
            mnuVerNotas.Text = rm.GetString("mnu_41")
            mnuVerLey.Text = rm.GetString("mnu_42")
            mnuVerGra.Text = rm.GetString("mnu_43")
            mnuVerPar.Text = rm.GetString("mnu_44")

            mnuHer.Text = rm.GetString("mnu_7")
            mnuHerOptimiza.Text = rm.GetString("mnu_71")
            mnuHerExc_0.Text = rm.GetString("mnu_72")
            mnuHerFijar.Text = rm.GetString("mnu_73")
            mnuHerSimula.Text = rm.GetString("mnu_74")

            mnuAyu.Text = rm.GetString("mnu_5")
            mnuAyuMan.Text = rm.GetString("mnu_51")
            mnuAyuAce.Text = rm.GetString("mnu_52")

            cmdBoton_0.ToolTipText = APLI_GENE_ITEM_VOLVER
            cmdBoton_1.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP2
            cmdBoton_2.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP3
            cmdBoton_3.ToolTipText = ""
            cmdBoton_4.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP4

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

            ' Reuses the menu text set above, so this line has to come after mnuHerExc_0 is
            ' assigned.
            cmdBoton_7.ToolTipText = mnuHerExc_0.Text
            cmdBoton_8.ToolTipText = rm.GetString("lblT_2")
            chkPuntos.Text = rm.GetString("chk_1")

            lblTitulo_1.Text = APLI_GENE_ITEM_LEYENDA
            lblTitulo_2.Text = rm.GetString("lblT_2")

            lblDatos_1.Text = rm.GetString("lblD_1")
            chkDatos.Text = rm.GetString("chk_2")

            ToolTip1.SetToolTip(cmdOK_10, APLI_GENE_ITEM_CANCELAR)
            ToolTip1.SetToolTip(cmdOK_11, APLI_GENE_ITEM_ACEPTAR)
            ToolTip1.SetToolTip(cmdOK_21, APLI_GENE_ITEM_APLICAR)

        Catch e As Exception
            Call IdiomaError(IdiomaDeLaLibreria)

        End Try

    End Sub

#End Region


#Region "Disparadores"

    ''' <summary>
    ''' Keeps a single shared form. A new one, with help shown, is created only when none exists or
    ''' the old one was disposed; otherwise the existing form is returned and the arguments are not
    ''' used.
    ''' </summary>
    Public Shared Function Instance(ByVal _Proyecto As funDeclara.IConSeries, ByVal _miGrafi As clsGrafico) As frmDepuraSerie
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then ChildInstance = New frmDepuraSerie(_Proyecto, _miGrafi, True)
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
    '****************************************************************************************************************************************************
    Private Sub llamaRecuadroEleLeye()
        ' Skipped in the designer, where there is no chart to read.
        If Me.DesignMode Then Exit Sub

        ' quE is 1 only when there is a chart with an active series, numbered from 1.
        Dim quE As Integer = If(miGrafico Is Nothing OrElse miGrafico.NumeroSerieActiva <= 0, 0, 1)
        Dim nCapa As Integer
        ' And between an Integer and a Boolean is bitwise with True as -1, so the test is non-zero
        ' only when quE is 1 and the list has rows.
        If quE And colCheks.Count > 0 Then
            nCapa = miGrafico.Count - miGrafico.NumeroSerieActiva
            ' Clamped into the list; for example, Count 3 with active series 5 gives -2, which
            ' becomes row 0.
            nCapa = fMax(0, fMin(nCapa, colCheks.Count - 1))
            recuadraEleLeye(picLeyenda, colCheks(nCapa), 1)
        End If

    End Sub

    ''' <summary>
    ''' Reuses the notes window, or creates it if it is missing or closed, and fills it from the
    ''' chart's stored title, text and rectangle.
    ''' </summary>
    Private Sub muestraNotas()

        Dim mshNot As Ventana = miGrafico.SituacionNotas

        If fNotas Is Nothing OrElse fNotas.IsDisposed Then fNotas = New frmNotas
        ' Owning the notes window keeps it above this form and ties its lifetime to it.
        Me.AddOwnedForm(fNotas)

        mshNot.Visible = True
        ' Writing mshNot back makes sure the Visible flag reaches the chart even if Ventana is a
        ' value type.
        miGrafico.SituacionNotas = mshNot
        fNotas.Titulo = miGrafico.TituloEnNotas
        fNotas.Texto = miGrafico.TextoEnNotas
        fNotas.Ventana = miGrafico.SituacionNotas.R
        fNotas.Show()

        mnuVerNotas.Checked = True

    End Sub
    ''' <summary>
    ''' Moves the active series by nnn positions, clamped to the list. NumeroSerieActiva is 1-based,
    ''' so it is converted to a 0-based position. For example, with Count 4, active 2 and nnn 5,
    ''' nActual is 1 and nNuevo is clamped to 3.
    ''' </summary>
    Public Sub mueveCapa(ByVal nnn As Integer, Optional ByVal bCapaActiva As Boolean = True)
        Dim nActual As Integer = miGrafico.NumeroSerieActiva - 1
        Dim nNuevo As Integer = fMax(0, fMin(nActual + nnn, miGrafico.Count - 1))

        ' Moving the first or last series past its end clamps back to the same position, and then
        ' nothing is done.
        If nNuevo <> nActual Then
            miGrafico.cambiaCapa(nActual, nNuevo)
            If bCapaActiva Then miGrafico.NumeroSerieActiva = nNuevo + 1
            actualizaMapa()
        End If

    End Sub
    '#### si es para la primera vez, creamos los picBox (luego, basta con situarlos)
    Private Sub preparaControles(Optional ByVal bEntroDeTodas As Boolean = False)
        Static u As Integer
        Dim sNombre As String
        Dim g As Graphics = picLeyenda.CreateGraphics()
        Dim quO As clsRepresentaSerie
        Dim r As Integer, nAltoLey As Integer
        Dim nAlto As Integer, nNat As Integer
        Dim nIzq As Single, nArr As Single, nAltoTexto As Single
        Dim chkNue As CheckBox
        Dim ctlAdd As CheckBox
        Dim miBox As Rectangle
        Dim cChkPlus As funGene.funDeclara.vControlPlus
        Dim sNombreCom As String = ""

        If u = (picLeyenda.Height * picLeyenda.Width) And Not bEntroDeTodas Then
            ' g is disposed on this early exit too, because it was created before the size test.
            g.Dispose()
            Exit Sub
        End If
        u = (picLeyenda.Height * picLeyenda.Width)

        '#### Quito todos los posts que pudiera haber
        For r = picLeyenda.Controls.Count - 1 To 0 Step -1
            If TypeOf (picLeyenda.Controls(r)) Is CheckBox Then
                ctlAdd = CType(picLeyenda.Controls(r), CheckBox)
                picLeyenda.Controls.Remove(ctlAdd)
                RemoveHandler ctlAdd.CheckedChanged, AddressOf Me.chkCapasClick
                ctlAdd.Dispose()
            End If
        Next

        colCheks.Clear()

        ' Rows are 40 pixels high, plus a 10-pixel margin. bMeMeto is cleared while the height
        ' changes so SizeControls ignores the resulting layout events.
        nAlto = 40 * miGrafico.Count
        bMeMeto = False
        picLeyenda.Height = nAlto + 10

        Dim g1 As Graphics = getGraphicsObject(picLeyenda)
        g1.Clear(picFondo_0.BackColor)
        bMeMeto = True

        nAlto = 0
        ' The top row is the highest-numbered series, so row index i holds series Count - i.
        For r = miGrafico.Count To 1 Step -1

            chkNue = New CheckBox
            quO = miGrafico.Item(r - 1)

            chkNue.Text = ""
            chkNue.SetBounds(3, nAlto + 4, 13, 16)
            If quO.Visible Then chkNue.CheckState = CheckState.Checked Else chkNue.CheckState = CheckState.Unchecked
            chkNue.Visible = True
            chkNue.TabStop = True

            nIzq = chkNue.Left + chkNue.Width + 1
            nArr = chkNue.Top + 1

            sNombre = Trim(quO.SerieDatos.Nombre)
            ' The series name is drawn just right of the checkbox, limited to the width left in
            ' the panel.
            textoEnPicPic(g1, picLeyenda.Font, Drawing.Color.Black, nIzq, nArr, sNombre, picLeyenda.Width - nIzq, 2, nAltoTexto)

            nAltoLey = 40
            ' The tag and name carry the series number r, which chkCapasClick uses to find the
            ' series.
            chkNue.Tag = CStr(r)
            chkNue.Name = "chkCapas_" & r
            AddHandler chkNue.CheckedChanged, AddressOf Me.chkCapasClick

            picLeyenda.Controls.Add(chkNue)

            ' The row band stored for hit-testing spans the full panel width and 40 pixels in
            ' height.
            cChkPlus = New vControlPlus(r, New Rectangle(0, nAlto, picLeyenda.Width, nAltoLey), quO.SerieDatos.Nombre, chkNue)
            colCheks.Add(cChkPlus)

            nAlto = nAlto + nAltoLey

        Next
        g1.Dispose()
        g.Dispose()
        picLeyenda.Refresh()

        nNat = picLeyenda.Height
        ' A scrollbar appears only when the legend is taller than its container. For example, 10
        ' series give a height of 410; with picFondo_0 at 300, Maximum is 410 - 300 + 40 + 25 =
        ' 175, LargeChange is 41 and SmallChange is CInt(4.1) = 4.
        If nNat > picFondo_0.Height Then
            VScroll1.Maximum = nNat - picFondo_0.Height + nAltoLey + 25
            VScroll1.Visible = True
            VScroll1.LargeChange = fMax(1, nNat \ 10)
            VScroll1.SmallChange = fMax(1, CInt(VScroll1.LargeChange / 10))
        Else
            VScroll1.Visible = False
            VScroll1.Value = 0
        End If

        If miGrafico.Count > 0 Then
            sNombre = "Elemento Activo: " & miGrafico.serieActiva.SerieDatos.Nombre
        Else
            sNombre = ""
        End If

    End Sub

#Region "printDocument"

    ''' <summary>
    ''' Renders the whole chart into a page-sized bitmap and draws it over the page. The legend map
    ''' image, if visible, is added at its on-screen position, and only one page is produced.
    ''' </summary>
    Private Sub Print_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim calidad As CompositingQuality = CompositingQuality.HighQuality
        Dim smooth As SmoothingMode = SmoothingMode.HighQuality
        Dim intmode As InterpolationMode = InterpolationMode.HighQualityBicubic

        Dim g As Graphics
        Dim myImage As Bitmap

        Dim Width As Single = e.PageBounds.Width
        Dim Height As Single = e.PageBounds.Height

        myImage = New Drawing.Bitmap(CInt(Width), CInt(Height))
        g = Graphics.FromImage(myImage)
        g.CompositingQuality = calidad
        g.SmoothingMode = smooth
        g.InterpolationMode = intmode

        ' The bitmap is drawn through dibuja rather than dibujar, so the page size is used instead
        ' of picMapa's size.
        dibuja(g, Width, Height)

        e.Graphics.CompositingQuality = calidad
        e.Graphics.SmoothingMode = smooth
        e.Graphics.InterpolationMode = intmode

        e.Graphics.DrawImage(myImage, 0, 0, e.PageBounds.Width, e.PageBounds.Height)
        If picLeyendaMapa.Visible Then
            e.Graphics.DrawImage(picLeyendaMapa.BackgroundImage, picLeyendaMapa.Left, picLeyendaMapa.Top)
        End If

        g.Dispose()
        myImage.Dispose()
        e.HasMorePages = False

    End Sub

#End Region


#End Region

#Region "Administración de Capas"

#End Region

    Public Sub refresEleGraf(Optional ByVal nQue As Integer = 0, Optional ByVal bRedibuja As Boolean = True)
    End Sub

#Region "Controles"

    ''' <summary>
    ''' X is the splitter position, clamped to leave at least tMinWidth on each side; for example,
    ''' Width 800, tMinWidth 100 and X 750 give 700.
    ''' </summary>
    Public Sub SizeControls(ByVal X As Integer)

        ' Ignored while a rebuild has bMeMeto cleared.
        If Not bMeMeto Then Exit Sub

        X = fMax(tMinWidth, fMin(X, Width - tMinWidth))
        Dim Y As Integer = MenuStrip1.Height + ToolStrip1.Height

        If bVerLeyenda Then
            objIzq.Visible = True
            imgSplitter.Visible = True
            objIzq.Width = X
            imgSplitter.Left = X
            objDer.Left = X + imgSplitter.Width
            objDer.Width = Me.Width - (objIzq.Width + imgSplitter.Width + 8)
            objIzq.Top = Y
            objDer.Top = Y
            imgSplitter.Top = objIzq.Top
            ' Both panels and the splitter extend from below the menu and toolbar down to the
            ' status bar.
            objIzq.Height = (picEstado.Top - Y)
            objDer.Height = objIzq.Height
            imgSplitter.Height = objIzq.Height
        Else
            ' With the legend hidden, the right panel takes the whole width.
            objIzq.Visible = False
            imgSplitter.Visible = False
            objDer.Left = 0
            objDer.Width = Me.Width - 8
            objDer.Top = Y
            objDer.Height = picEstado.Top - Y
        End If

        refrescar()

    End Sub

#End Region

#Region "Juegos con Comandos"

    ''' <summary>
    ''' nIndex 1 cuts, 2 copies, 3 deletes after confirmation and 4 pastes; the function always
    ''' returns True.
    ''' </summary>
    Public Function edicionCapas(ByVal nIndex As Integer) As Boolean


        Dim nx As Integer = miGrafico.NumeroSerieActiva
        Dim quR As MsgBoxResult

        edicionCapas = True
        ' Nothing is done while the active series is being edited.
        If nx > 0 AndAlso miGrafico.serieActiva IsNot Nothing AndAlso miGrafico.serieActiva.EnEdicion Then Exit Function

        Select Case nIndex

            '---La mato----------
            Case 1, 3

                If nx <= 0 Then Exit Function

                Dim sAviso As String
                If nIndex = 1 Then
                    quR = MsgBoxResult.Yes
                Else
                    sAviso = APLI_TRASERO_AVISO105_1 & miGrafico.serieActiva.SerieDatos.Nombre & APLI_TRASERO_AVISO105_2
                    quR = MsgBox(sAviso, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, APLI_GENE_ITEM_CONFIRMAR)
                End If

                If quR = MsgBoxResult.Yes Then

                    ' A cut keeps a clone for pasting, while a confirmed delete discards any
                    ' pending copy.
                    If nIndex = 1 Then miSerieCopia = miGrafico.serieActiva.clonaClase Else miSerieCopia = Nothing

                    If miGrafico.Remove(miGrafico.serieActiva) Then
                        ' Keeps the active number within range; deleting series 3 of 3 leaves
                        ' Count 2, so the active number becomes 2.
                        nx = fMax(0, fMin(nx, miGrafico.Count))
                        miGrafico.NumeroSerieActiva = nx
                        actualizaMapa()
                    Else
                        ' If the chart refuses the removal, the cut copy is dropped so that it
                        ' cannot be pasted.
                        miSerieCopia = Nothing
                    End If
                    ' HayAlgo follows whether a copy remains to paste.
                    bHayAlgo = Not (miSerieCopia Is Nothing)

                End If

            Case 2
                If miGrafico.NumeroSerieActiva <= 0 Then Exit Function
                miSerieCopia = miGrafico.serieActiva.clonaClase
                bHayAlgo = True

            Case 4
                '#### Copio
                If Not (miSerieCopia Is Nothing) Then
                    ' A pasted series is added hidden, and the copy is consumed, so each copy can
                    ' be pasted only once.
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
