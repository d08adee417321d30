' Shows a clsVista map in a window: a map picture box, a legend panel with one check box, icon and
' symbol list per layer, optional rulers, and a five-panel status bar. One constructor takes an
' existing view (mode 0); the other wraps a single layer in a new project and view of its own
' (mode 1). The mode decides which buttons and menu items Load shows and which exit path closing
' takes. The view raises actualizaLienzo, dibujaLienzo and refrescaLienzo, which the form answers
' with actualizaMapa, dibujar and refrescar. Legend rows sit in colCheks from the last layer to
' the first, so many handlers find a layer's row at index Count minus its number. The flags
' bMeMeto and bSiDibujo keep resize, paint, check box and drawing handlers idle until Load ends,
' and stop a draw from starting inside another draw.
Imports funGene
Imports funGDI
Imports funCapas
Imports funGrafVecto
Imports funTrasero
Imports funHidro
Imports System.IO
Imports System.Drawing.Text

Public Class frmVistaSimple
    Implements funDeclara.IFormuConVista

    ''' <summary>
    ''' 0 when the form was built from an existing view, 1 when it was built around a single layer;
    ''' Load uses it to show or hide each mode's buttons and menu items, and FormClosing uses it to
    ''' choose between the accept and cancel exit paths.
    ''' </summary>
    Private nOpcionVista As Byte
    Private ElProyecto As clsProyectoMisSapos

    'pal control de la vista interno
    Private WithEvents miVista As clsVista
    ''' <summary>
    ''' Owned child windows for the info result and for the active layer's table; cerrarFormAux
    ''' closes both when this form closes, and the table's CambioEnTabla event drives the map
    ''' selection.
    ''' </summary>
    Private WithEvents fTablaInfo As frmTablaInfo_2
    Private WithEvents fTabla As frmTabla_2
    ''' <summary>
    ''' Layer copy held between a cut or copy and the next paste in mnuVisEdi_Click; it is set back
    ''' to Nothing once pasted.
    ''' </summary>
    Private miCapaCopia As clsCapa

    ''' <summary>
    ''' Set by TituloForm, and true only when the project has a non-empty name; the map mouse
    ''' handlers return early while it is false.
    ''' </summary>
    Private bHayProyecto As Boolean = False
    Private bCalculoHecho As Boolean = False
    ''' <summary>
    ''' While false, the resize, paint, legend-resize, check box and cursor handlers do nothing.
    ''' Load sets it true at its end. preparaControles and actualizaMapa clear it for a moment so
    ''' that their own height changes and check box setup do not re-enter those handlers.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set by the menu exit handlers before they hide the form, so FormClosing does not run the
    ''' exit handling a second time.
    ''' </summary>
    Private bCerrarForm As Boolean = False

    Private moviendo As Boolean 'para el manejo del splitter

    ''' <summary>
    ''' dibujar returns at once while this is false and clears it for the length of a draw, so a
    ''' draw requested during a draw is dropped; passing bMeCuelo forces it back to true.
    ''' </summary>
    Private bSiDibujo As Boolean  'para que no se dispare el dibujar cuando sea lo que no toque
    ''' <summary>
    ''' When true, dibujar renders into a new bitmap the size of picMapa and shows it through
    ''' cierraLienzo; when false it draws straight onto the control's graphics.
    ''' </summary>
    Private bDobleBuffer As Boolean = True
    ''' <summary>
    ''' Passed to preparaLienzo, or turned into quality level 2 (true) or 0 (false) for
    ''' calidadDibujo.
    ''' </summary>
    Private bCalidadDibu As Boolean = False
    Private bHayQueDibujar As Boolean = False  'usare para invocar un minitimer para redibujar el mapa

    ''' <summary>tooltip para mensajes emergentes</summary>
    Public elToolTip As New ToolTip

    ''' <summary>array dinamico de checklbox de las leyendas de las capas</summary>
    Private colCheks As New ArrayList

    Private bVerLeyenda As Boolean = True

    ''' <summary>
    ''' Set on a left press when the tool is zoom in, zoom out or pan (1, 2, 4); MouseMove draws the
    ''' rubber band or the dragged image only while it is set, and MouseUp clears it.
    ''' </summary>
    Private bTracking As Boolean

    Private bMuevoTexto As Boolean = False
    ''' <summary>
    ''' True from a left press on a legend row until the release; meanwhile the highlight box
    ''' follows the mouse, and the release moves the layer to the row under the pointer.
    ''' </summary>
    Private bMuevePanta As Boolean
    ''' <summary>
    ''' eY keeps the y of the press and nRatonY the offset of the press inside the row, so the
    ''' dragged highlight box keeps the same grip point under the pointer.
    ''' </summary>
    Private nRatonX As Integer
    Private nRatonY As Integer
    Private eY As Integer

    ''' <summary>
    ''' Built on picMapa when a pan drag starts; MouseMove uses it to redraw the current map image
    ''' shifted by the drag offset.
    ''' </summary>
    Private oGrafico As funGDI.clsGrafico

    ''' <summary>
    ''' Press point and current or release point, in picMapa pixel coordinates.
    ''' </summary>
    Private pPunto1 As Point
    Private pPunto2 As Point
    Private bAsel As Boolean = False

    ''' <summary>
    ''' Five status panels, 0 to 4: active layer name, mouse coordinates, map scale, text returned
    ''' by a selection, and a fixed mark; they are created in Load, so RefrescaPanel cannot be used
    ''' before that.
    ''' </summary>
    Private apicPanel(4) As PanelEx
    Private capaActual As Integer = 1  'guardara cual es la capaActiva de la vista/capas

    ''' <summary>
    ''' Current map tool set by cambiaCursor from the option buttons: 0 select, 1 zoom in, 2 zoom
    ''' out, 3 info, 4 pan; picMapa_MouseDown and MouseUp branch on it.
    ''' </summary>
    Private nOpcion As Integer

    '''''''''''''''''''''  control del splitter en el formulario '''''''''''
    Const tMinWidth As Integer = 125
    ''' <summary>
    ''' Bounds in pixels for the legend width, applied in SizeControls and to the splitter preview
    ''' line while it is dragged.
    ''' </summary>
    Const tMaxWidth As Integer = 350

    ''' <summary>
    ''' Mode 0: shares the given view's project and makes picMapa the view's drawing canvas, so the
    ''' view's drawing events land on this form.
    ''' </summary>
    Public Sub New(ByVal _miVista As clsVista)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        nOpcionVista = 0
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        miVista = _miVista
        ElProyecto = miVista.MiProyecto
        miVista.Lienzo = picMapa

    End Sub

    ''' <summary>
    ''' Mode 1: builds a new project from the executing assembly, names it and a new view after the
    ''' layer, marks the layer active and adds it as the view's only layer before giving the view
    ''' picMapa as its canvas.
    ''' </summary>
    Public Sub New(ByVal _miCapa As clsCapa)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        nOpcionVista = 1
        Dim miproAux As New clsProyectoMisSapos(System.Reflection.Assembly.GetExecutingAssembly)
        miproAux.Nombre = _miCapa.Nombre
        miVista = New clsVista(miproAux)
        miVista.Nombre = _miCapa.Nombre
        ElProyecto = miVista.MiProyecto
        _miCapa.Activa = True
        miVista.Add(_miCapa)
        miVista.Lienzo = picMapa
    End Sub

    ''' <summary>
    ''' Removes the frame from the current active row (any error there, such as no active layer yet,
    ''' is swallowed), makes layer nnn active and frames its row; with 3 layers and nnn = 1 the row
    ''' is colCheks(2). The status panel 0 then shows the new layer name.
    ''' </summary>
    Private Sub activaCapa(ByRef nnn As Integer)

        Dim elControl As vControlPlus
        Try
            ' The row index comes from the layer's IDE, which actualizaMapa keeps in step with the
            ' layer order through reNumeraIDE.
            elControl = CType(colCheks(miVista.Count - miVista.capaActiva.IDE), vControlPlus)
            recuadraEleLeye(picLeyenda, elControl, 0)
        Catch exc As Exception

        End Try
        miVista.NumeroCapaActiva = nnn
        elControl = CType(colCheks(miVista.Count - nnn), vControlPlus)
        recuadraEleLeye(picLeyenda, elControl, 1)
        RefrescaPanel(0, "Capa Activa: " & miVista.capaActiva.Nombre)

    End Sub

    ''' <summary>
    ''' Enables the layers menu only while the view has layers.
    ''' </summary>
    Sub activaControles()
        mnuTem.Enabled = miVista.hayCapas
    End Sub

    ''' <summary>
    ''' Enables the toolbar, the zoom, info and pan buttons and the main menus only while a named
    ''' project is loaded.
    ''' </summary>
    Private Sub actualizaBarHer()
        Me.ToolStrip1.Enabled = bHayProyecto
        optBoton_1.Enabled = bHayProyecto
        optBoton_2.Enabled = bHayProyecto
        optBoton_3.Enabled = bHayProyecto
        optBoton_4.Enabled = bHayProyecto
        cmdBoton_12.Enabled = bHayProyecto
        cmdBoton_15.Enabled = bHayProyecto
        mnuVer.Enabled = bHayProyecto
        mnuVis.Enabled = bHayProyecto
        mnuTem.Enabled = bHayProyecto
    End Sub

    ''' <summary>
    ''' Writes the scale to status panel 2; a scale of 25000 shows as " Escala 1:25,000" with the
    ''' culture's group separator. It also hides the scale text box, so an open scale edit
    ''' disappears whenever the scale is redrawn.
    ''' </summary>
    Private Sub actualizaEscala(ByVal bCapas As Boolean, ByVal mapScale As Integer)

        Dim sVal As String

        If bCapas Then
            sVal = " Escala 1:" & Format(mapScale, "#,###,###")
        Else
            sVal = "Escala desconocida"
        End If
        RefrescaPanel(2, sVal)
        TextBox3.Visible = False
    End Sub

    ''' <summary>
    ''' Renumbers the layer IDs, always rebuilds the legend, and redraws the whole map only when
    ''' asked. bMeMeto is false in between, so the check boxes created during the rebuild do not
    ''' fire layer toggles.
    ''' </summary>
    Private Sub actualizaMapa(ByVal bDibujo As Boolean)
        'llamado cuando hay capas quitadas  o que han cambiado de propiedades (visibilidad)
        bMeMeto = False
        miVista.reNumeraIDE()
        preparaControles(True)
        If bDibujo Then
            dibujar(True, True)
        End If
        bMeMeto = True
    End Sub

    ''' <summary>
    ''' bSi_o_Si forces a redraw; otherwise, when bActualiza is set, afectaVisualizacion decides
    ''' whether the rectangle touches what is on screen. The legend is rebuilt in every case.
    ''' </summary>
    Private Sub actualizaMapa(ByVal miRect As clsGeoRectangulo, ByVal bActualiza As Boolean, Optional ByVal bSi_o_Si As Boolean = False)
        'llamado cuando sólo hay una capa puesta /quitada o cuando es a través de ella que se hacen algunas cosas
        Dim bDibu As Boolean = False
        If bSi_o_Si Then
            bDibu = True
        ElseIf bActualiza Then
            bDibu = afectaVisualizacion(miVista, miRect)
        End If
        actualizaMapa(bDibu)
    End Sub

    ''' <summary>
    ''' Works only when the active layer implements IConElementos: selItem gets the element and both
    ''' flags, an open table window re-marks its selected rows, and the map is fully redrawn.
    ''' </summary>
    Public Sub actualizaSelec(ByVal eseEle As clsGeoRectangulo, ByVal bAsel As Boolean, ByVal bSel As Boolean) Implements funDeclara.IFormuConVista.actualizaSelec
        If miVista.hayCapas Then
            If miVista.capaActiva Is Nothing Then Exit Sub
            If TypeOf (miVista.capaActiva) Is IConElementos Then
                Dim miCapaConElem As IConElementos = CType(miVista.capaActiva, IConElementos)
                miCapaConElem.selItem(eseEle, bAsel, bSel)
                If fTabla IsNot Nothing AndAlso Not fTabla.IsDisposed Then
                    fTabla.marcaSelect()
                End If
                refrescar(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing before Load ends or when the tool is unchanged. Tools 1 to 3 build their
    ''' cursors from resource bytes read through a memory stream; 0 gives the arrow and 4 the move
    ''' cursor; any other value leaves the default cursor.
    ''' </summary>
    Public Sub cambiaCursor(ByVal nnn As Integer)
        Dim bytes() As Byte
        Dim nombreRecurso As String = "brimeTec.Resources"
        Dim miMemoria As IO.MemoryStream
        Dim elCursor As Cursor = Cursors.Default
        If bMeMeto Then
            If Me.nOpcion = nnn Then Exit Sub
            Select Case nnn
                Case 0
                    elCursor = Cursors.Arrow
                Case 1
                    bytes = CType(funGene.funMisce.getRecurso(Me, nombreRecurso, "Cur_LupaMas"), Byte())
                    miMemoria = New IO.MemoryStream(bytes)
                    elCursor = New Cursor(miMemoria)
                Case 2
                    bytes = CType(funGene.funMisce.getRecurso(Me, nombreRecurso, "Cur_LupaMenos"), Byte())
                    miMemoria = New IO.MemoryStream(bytes)
                    elCursor = New Cursor(miMemoria)
                Case 3
                    bytes = CType(funGene.funMisce.getRecurso(Me, nombreRecurso, "Cur_Info"), Byte())
                    miMemoria = New IO.MemoryStream(bytes)
                    elCursor = New Cursor(miMemoria)
                Case 4
                    elCursor = Cursors.SizeAll
            End Select
            Dim elViejo As Cursor = Me.picMapa.Cursor
            Me.picMapa.Cursor = elCursor
            ' Only cursors for tools 1 to 3 were created here, so only those are disposed when
            ' replaced; the stock cursors are shared and are never disposed.
            If nOpcion >= 1 AndAlso nOpcion <= 3 AndAlso elViejo IsNot Nothing Then elViejo.Dispose()
            nOpcion = nnn
        End If
    End Sub

    ''' <summary>
    ''' Closes the info and table windows if they are still alive and drops the references, so the
    ''' next use creates them again.
    ''' </summary>
    Private Sub cerrarFormAux()
        If fTablaInfo IsNot Nothing AndAlso Not fTablaInfo.IsDisposed Then
            fTablaInfo.Close()
            fTablaInfo = Nothing
        End If
        If fTabla IsNot Nothing AndAlso Not fTabla.IsDisposed Then
            fTabla.Close()
            fTabla = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns the nID of the legend row whose span from nArri to nArri + nAlto contains nYY, as
    ''' judged by funMates.InterAbierto; when no row matches, the function keeps its default 0,
    ''' which callers treat as a miss.
    ''' </summary>
    Function devuelveNumControl(ByVal nYY As Integer) As Integer
        For Each elControl As vControlPlus In colCheks
            If funMates.InterAbierto(Of Integer)(elControl.nArri, nYY, elControl.nArri + elControl.nAlto) Then
                devuelveNumControl = elControl.nID
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Lets a caller draw the view onto any Graphics of the given size, followed by the extra
    ''' graphics, without touching picMapa.
    ''' </summary>
    Public Function dibuja(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As Boolean
        miVista.dibuja(G, nAncho, nAlto)
        dibujarResto(G)
        Return True
    End Function

    ''' <summary>
    ''' Returns False without drawing when there is no project, when the map area is under 10 square
    ''' pixels (for example 3 by 3), or while drawing is locked. Otherwise it shows the wait cursor,
    ''' draws, restores the cursor, updates the scale panel and unlocks.
    ''' </summary>
    Function dibujar(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean, _
                     Optional ByVal bMeCuelo As Boolean = False, Optional ByVal bResalte As Boolean = True) As Boolean

        Dim MiG As Graphics
        Dim elBMP As Bitmap = Nothing
        Dim elCursor As Cursor = Me.Cursor

        If bMeCuelo Then bSiDibujo = True
        If ElProyecto Is Nothing OrElse picMapa.Width * picMapa.Height < 10 OrElse Not bSiDibujo Then Return False
        bSiDibujo = False
        Me.Cursor = Cursors.WaitCursor

        If bDobleBuffer Then
            elBMP = New Bitmap(picMapa.Width, picMapa.Height)
            MiG = preparaLienzo(elBMP, bCalidadDibu)
        Else  'en el propio pic
            MiG = getGraphicsObject(picMapa)
            calidadDibujo(MiG, CByte(IIf(bCalidadDibu, 2, 0)))
        End If
        ' When bRedibujaVista is false the surface is not cleared, and dibujarClase receives false
        ' as well.
        If bRedibujaVista Then MiG.Clear(picMapa.BackColor)
        miVista.dibujarClase(MiG, New Rectangle(0, 0, picMapa.Width, picMapa.Height), bRedibujaVista, ElProyecto.ColorSeleccion, 1)
        If bRedibujaEleGr Then dibujarResto(MiG)
        ' In double-buffer mode nothing appears on picMapa until cierraLienzo hands over the
        ' finished bitmap.
        If bDobleBuffer Then cierraLienzo(picMapa, elBMP, True)
        Me.Cursor = elCursor

        actualizaEscala(miVista.HayCapas, miVista.EscalaVista)
        bHayQueDibujar = False
        bSiDibujo = True
        Return True

    End Function

    Private Sub dibujarResto(ByVal G As Graphics)

    End Sub

    ''' <summary>
    ''' Sets the current thread's UI culture to the library language, then loads the menu texts and
    ''' tooltips from this form's resources and the shared constants. If any step fails, idiomaError
    ''' reports it and the remaining texts keep their current values. The title becomes the view
    ''' name.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Dim recursos As New Resources.ResourceManager(GetType(frmVistaSimple))

            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(funGene.funDeclara.IdiomaDeLaLibreria)

            Me.Text = miVista.Nombre

            ' Carga del menu en el idioma seleccionado.
            mnuVis.Text = recursos.GetString("mnu_3")
            mnuVisMete_1.Text = recursos.GetString("mnu_31")
            mnuVisEdi_1.Text = recursos.GetString("mnu_32")
            mnuVisEdi_2.Text = recursos.GetString("mnu_33")
            mnuVisEdi_3.Text = recursos.GetString("mnu_34")
            mnuVisEdi_4.Text = recursos.GetString("mnu_35")
            mnuVisPro.Text = recursos.GetString("mnu_36")
            mnuVisExp.Text = recursos.GetString("mnu_19")
            mnuVisFin.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_VOLVER
            mnuVisSal_1.Text = funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            mnuVisSal_2.Text = funGene.funDeclara.APLI_GENE_ITEM_CANCELAR

            mnuTem.Text = recursos.GetString("mnu_4")
            mnuTemGua.Text = funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_GUARDAR)
            mnuTemPro.Text = recursos.GetString("mnu_41")
            mnuTemLeySiNo.Text = recursos.GetString("mnu_42")
            mnuTemTab.Text = "&" & funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_TABLA) & "..."
            mnuTemSQL.Text = recursos.GetString("mnu_43")
            mnuTemMov_1.Text = recursos.GetString("mnu_44")
            mnuTemMov_2.Text = recursos.GetString("mnu_45")
            mnuTemMov_3.Text = recursos.GetString("mnu_46")
            mnuTemMov_4.Text = recursos.GetString("mnu_47")

            mnuVer.Text = recursos.GetString("Ver")
            mnuVerAux_5.Text = recursos.GetString("mnuVerAux_5")
            mnuVerAux_6.Text = recursos.GetString("mnuVerAux_6")

            mnuPopModPro.Text = recursos.GetString("pop_3")
            mnuPopModPro_1.Text = recursos.GetString("Modificar")
            mnuPopModPro_2.Text = recursos.GetString("Consultar")

            'para los toolTyp de la tbarra de botones
            cmdBoton_0.ToolTipText = funGene.funDeclara.APLI_GENE_ITEM_VOLVER
            cmdBoton_1.ToolTipText = funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            cmdBoton_2.ToolTipText = funGene.funDeclara.APLI_GENE_ITEM_CANCELAR
            cmdBoton_11.ToolTipText = recursos.GetString("cmd_11")
            cmdBoton_12.ToolTipText = recursos.GetString("cmd_12")
            cmdBoton_14.ToolTipText = recursos.GetString("cmd_14")
            cmdBoton_15.ToolTipText = recursos.GetString("cmd_15")
            cmdBoton_31.ToolTipText = recursos.GetString("cmd_31")
            optBoton_0.ToolTipText = funGene.funDeclara.APLI_GENE_ITEM_SELECCIONAR
            optBoton_1.ToolTipText = funGene.funDeclara.APLI_GENE_ITEM_ZOOMMAX
            optBoton_2.ToolTipText = funGene.funDeclara.APLI_GENE_ITEM_ZOOMMIN
            optBoton_3.ToolTipText = funGene.funDeclara.APLI_GENE_ITEM_INFO
            optBoton_4.ToolTipText = funGene.funDeclara.APLI_GENE_ITEM_PAN
        Catch
            funGene.funDeclara.idiomaError(funGene.funDeclara.IdiomaDeLaLibreria)
        End Try

    End Sub

    ''' <summary>
    ''' Forces a draw first (bMeCuelo ignores the lock) so the view's image is current, then returns
    ''' the view's own image.
    ''' </summary>
    Function generaImagen(ByVal nPintaEscala As Byte) As Image
        dibujar(True, True, True)
        Return miVista.generaImagen(False, nPintaEscala)
    End Function

    ''' <summary>
    ''' Turns a pixel into UTM and formats both axes as rounded integers with group separators; a
    ''' point at 431250.6, 4512300.2 gives "431,251 - 4,512,300" under a comma-grouping culture.
    ''' </summary>
    Public Function informacion(ByVal nX As Integer, ByVal nY As Integer) As String Implements funDeclara.IFormuConVista.informacion
        'esto se usa para remolcar informacion de coodenadas , en el picMapa_mouseMove
        Dim puntUTM As PointF = miVista.fPunto2UTM(CDbl(nX), CDbl(nY))
        Return Format(puntUTM.X, "###,##0") & " - " & Format(puntUTM.Y, "#,###,##0")
    End Function

    ''' <summary>
    ''' nnn is a step relative to the active layer's position, and the target is clamped to 0 to
    ''' Count - 1: with 5 layers and layer 2 active (index 1), +999 goes to index 4 and -999 to
    ''' index 0. cambiaCapa moves the layer, the active number follows it when asked, the legend is
    ''' rebuilt and the map is redrawn if the layer is visible.
    ''' </summary>
    Public Sub mueveCapa(ByVal nnn As Integer, Optional ByVal bCapaActiva As Boolean = True)
        Dim viejo As Integer = miVista.NumeroCapaActiva - 1
        Dim nuevo As Integer = fMax(0, fMin(viejo + nnn, miVista.Count - 1))
        If nuevo <> viejo Then
            miVista.cambiaCapa(viejo, nuevo)
            If bCapaActiva Then
                miVista.NumeroCapaActiva = nuevo + 1
            End If
            actualizaMapa(miVista.capaActiva, miVista.capaActiva.Visible)
            miVista.HayCambios = True
            ElProyecto.HayCambios = True
        End If
    End Sub

    ''' <summary>
    ''' Draws both rulers, and only when the rulers menu item is checked. For each axis the extent
    ''' goes through normalizaUTM_defecto and normalizaUTM_exceso with 100, then escalar returns the
    ''' first division, the step and the count. Each division is mapped to a pixel; labelled ticks
    ''' are 4 pixels long and the others 6.
    ''' </summary>
    Private Sub pintaRegletas()
        'calcula las reglas de los lados
        If mnuVerAux_6.Checked Then
            Dim nIzda As Integer
            Dim elRecu As clsGeoRectangulo
            Dim nPint As Integer
            Dim nSali As Integer
            Dim nPosi As Integer
            Dim bm2 As Bitmap = Nothing
            Dim bm1 As Bitmap = Nothing
            Dim pen1 As Pen
            Dim G2 As Graphics
            Dim G1 As Graphics

            Dim divisiones() As Single
            Dim UTM_a_pix As Single
            Dim pix_porUTM As Single
            Dim nNum As Integer
            Dim nKeNumerosX As Byte '/' en el eje x (pan_abajo), cuantos numeritos pongo
            Dim aux1 As Integer
            Dim aux2 As Integer
            Dim nRaya As Integer
            Dim texto As clsTexto
            Dim pseudoAncho As Single
            Dim numAnterior As Single
            Dim unophpt As Single
            Dim mitadTexto As Single
            Dim ne As Single
            Dim textWdt As Single
            Dim zz As Integer

            elRecu = miVista.RecuadroActual
            pen1 = New Pen(Color.DarkBlue, 1)
            texto = New clsTexto(0, 0, "", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Color.DarkBlue, AlineacionesTexto.UC, 0)

            bm2 = New Bitmap(pan_abajo.Width, pan_abajo.Height)
            bm1 = New Bitmap(pan_izda.Width, pan_izda.Height)

            G2 = preparaLienzo(bm2, bCalidadDibu)
            G1 = preparaLienzo(bm1, Me.bCalidadDibu)
            G2.Clear(pan_abajo.BackColor)
            G1.Clear(pan_izda.BackColor)

            nPint = picMapa.Width
            nSali = pan_izda.Width
            nIzda = 0

            aux1 = CType(funMDT.normalizaUTM_defecto(elRecu.xMin, 100), Integer)
            aux2 = CType(funMDT.normalizaUTM_exceso(elRecu.xMax, 100), Integer)

            'para que las divisiones sean en multiplos de 5 y entre 5 numeros de unidades

            funTrasero.funGraficos.escalar(aux1, aux2, UTM_a_pix, pix_porUTM, nNum)
            ReDim divisiones(nNum)
            For zz = 0 To nNum
                divisiones(zz) = UTM_a_pix + zz * pix_porUTM
            Next
            aux1 = CType(divisiones(0), Integer)
            aux2 = CType(divisiones(nNum), Integer)

            ' textWdt first holds the pixel width of a sample label, then how many such widths fit
            ' in the span between the first and last division values; nKeNumerosX labels every
            ' n-th tick, at least 1. With a span of 2000, a width of 50 (40 fit) and 10 divisions,
            ' ceil(10/40) = 1, so every tick is labelled.
            textWdt = texto.TextWidth(G2, "->000<-")
            textWdt = CType(Math.Abs(aux2 - aux1) / textWdt, Integer)
            'aka hay un número entero de ceros en el rango
            nKeNumerosX = CType(fMax(1, Math.Ceiling(nNum / textWdt)), Byte)

            textWdt = 0
            numAnterior = 0
            For zz = 0 To UBound(divisiones)
                unophpt = divisiones(zz)
                ' Maps a value across the map width and then shifts it by the left ruler's width,
                ' because pan_abajo also spans under pan_izda. With a width of 800, x from 400000
                ' to 408000, a ruler width of 70 and a value of 402000: 800/8000*2000 + 70 = 270.
                ' Ticks outside the part under the map are skipped.
                nPosi = CType(nPint / (elRecu.xMax - elRecu.xMin) * (unophpt - elRecu.xMin) + nSali, Integer)
                If InterCerrado(Of Integer)(Me.pan_abajo.Width - Me.picMapa.Width, nPosi, Me.pan_abajo.Width) Then
                    ' Labels go on every nKeNumerosX-th tick, on the last division and on zero.
                    If zz Mod nKeNumerosX = 0 Or unophpt = aux2 Or unophpt = 0 Then
                        texto.Texto = Format(unophpt, "#,###,##0")
                        mitadTexto = CType(texto.TextWidth(G2) / 2 * 1.1, Single)
                        Dim queViso As Boolean = True
                        pseudoAncho = (nPosi - numAnterior)
                        numAnterior = nPosi
                        ' textWdt now holds the right edge of the previous label. If the new label
                        ' starts past it, the label goes on the first line. Otherwise it drops to
                        ' a second line, mitadTexto becomes minus the gap so the next edge is
                        ' pulled back, and it is hidden when it is the first or second division.
                        If numAnterior - mitadTexto > textWdt Then
                            ne = nIzda + texto.TextHeight(G2)
                        Else
                            ne = nIzda + 2 * texto.TextHeight(G2)
                            mitadTexto = -pseudoAncho
                            queViso = (zz > 1)
                        End If
                        If queViso Then texto.escribeMe(G2, numAnterior, ne)
                        textWdt = nPosi + mitadTexto
                        nRaya = 4
                    Else
                        nRaya = 6
                    End If
                    G2.DrawLine(pen1, nPosi, 0, nPosi, 0 + nRaya)
                End If
            Next
            cierraLienzo(pan_abajo, bm2, True)

            ' The vertical axis is inverted: -height/(yMax - yMin)*(value - yMin) + height puts
            ' yMin at the bottom edge and yMax at the top. Every second tick, the last division
            ' and zero are labelled, right-aligned 6 pixels inside the ruler.
            nPint = picMapa.Height
            nSali = picMapa.Height

            nIzda = pan_izda.Width
            aux1 = CType(funMDT.normalizaUTM_defecto(elRecu.yMin, 100), Integer)
            aux2 = CType(funMDT.normalizaUTM_exceso(elRecu.yMax, 100), Integer)

            'para que las divisiones sean en multiplos de 5 y entre 5 numeros de unidades

            funTrasero.funGraficos.escalar(aux1, aux2, UTM_a_pix, pix_porUTM, nNum)
            ReDim divisiones(nNum)
            For zz = 0 To nNum
                divisiones(zz) = UTM_a_pix + zz * pix_porUTM
            Next
            aux1 = CType(divisiones(0), Integer)
            aux2 = CType(divisiones(nNum), Integer)

            nKeNumerosX = 2
            textWdt = 0
            texto.Alineacion = AlineacionesTexto.UR
            For zz = 0 To UBound(divisiones)
                unophpt = divisiones(zz)
                nPosi = CType((-nPint) / (elRecu.yMax - elRecu.yMin) * (unophpt - elRecu.yMin) + nSali, Integer)
                If InterCerrado(Of Integer)(0, nPosi, pan_izda.Height) Then
                    If zz Mod nKeNumerosX = 0 Or unophpt = aux2 Or unophpt = 0 Then
                        texto.Texto = Format(unophpt, "#,###,##0")
                        pseudoAncho = nIzda - 6
                        ne = nPosi
                        texto.escribeMe(G1, pseudoAncho, ne)
                        nRaya = 4
                    Else
                        nRaya = 6
                    End If
                    G1.DrawLine(pen1, nIzda - nRaya, nPosi, nIzda, nPosi)
                End If
            Next
            cierraLienzo(pan_izda, bm1, True)
            pen1.Dispose()

        End If
    End Sub

    ''' <summary>
    ''' Adds the Left and Top of the form, Panel4, pan_FondoMapa and picMapa to give the point where
    ''' the map starts.
    ''' </summary>
    Public Function posicion() As Point Implements funDeclara.IFormuConVista.posicion
        Dim X As Integer = Me.Left + Panel4.Left + pan_FondoMapa.Left + picMapa.Left
        Dim Y As Integer = Me.Top + Panel4.Top + pan_FondoMapa.Top + picMapa.Top
        Dim punt As New Point(X, Y)
        Return punt
    End Function

    ''' <summary>
    ''' Redraws all five status panels.
    ''' </summary>
    Public Sub RefresBarEstado()
        For i As Integer = 0 To apicPanel.Length - 1
            apicPanel(i).dibujaMe()
        Next
    End Sub

    ''' <summary>
    ''' Sets the panel text, the alignment code upper-cased when one is given, and the tooltip (an
    ''' empty tooltip clears it), then redraws the panel.
    ''' </summary>
    Public Sub RefrescaPanel(ByVal nPanel As Integer, ByVal sValor As String, _
                             Optional ByVal _alin As String = "", Optional ByVal sToolTip As String = "")
        apicPanel(nPanel).miTexto = sValor
        If _alin <> "" Then
            apicPanel(nPanel).miAlineacion = _alin.ToUpper
        End If
        elToolTip.SetToolTip(apicPanel(nPanel).miPanel, sToolTip)
        apicPanel(nPanel).dibujaMe()
    End Sub

    ''' <summary>
    ''' Redraws the map when asked, then repaints the control, the extras and the rulers. Both
    ''' dibujar flags take bRedibujaVista; bRedibujaEleGr only reaches refresEleGraf.
    ''' </summary>
    Function refrescar(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean
        If bRedibujaVista Then dibujar(bRedibujaVista, bRedibujaVista)
        picMapa.Refresh()
        refresEleGraf(0, bRedibujaEleGr)
        pintaRegletas()
        Return True
    End Function

    ''' <summary>
    ''' Like refrescar but without repainting the control or the rulers.
    ''' </summary>
    Function refrescarVista(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean

        If bRedibujaVista Then dibujar(bRedibujaVista, bRedibujaVista)
        refresEleGraf(0, bRedibujaEleGr)
        Return True

    End Function

    Sub refresEleGraf(Optional ByVal nQue As Integer = 0, Optional ByVal bRedibuja As Boolean = True)

    End Sub

    ''' <summary>
    ''' Clamps the legend width, so 100 becomes 125 and 500 becomes 350. The legend and splitter
    ''' hide when the legend is off, and Panel4 then takes the full client width from x = 0. Heights
    ''' and tops follow picFondo_0, then the map is fully refreshed. It does nothing until bMeMeto
    ''' is set.
    ''' </summary>
    Sub SizeControls(ByVal X As Integer)
        If Not bMeMeto Then Exit Sub
        X = fMax(tMinWidth, fMin(X, tMaxWidth))

        picFondo_0.Visible = bVerLeyenda
        imgSplitter.Visible = bVerLeyenda

        picFondo_0.Width = X
        imgSplitter.Left = X

        Panel4.Left = If(bVerLeyenda, X + imgSplitter.Width, 0)
        Panel4.Width = Me.ClientRectangle.Width - If(bVerLeyenda, picFondo_0.Width + imgSplitter.Width, 0)

        Panel4.Top = picFondo_0.Top
        Panel4.Height = picFondo_0.Height
        imgSplitter.Top = picFondo_0.Top
        imgSplitter.Height = picFondo_0.Height
        refrescar()

    End Sub

    ''' <summary>
    ''' Rebuilds the legend only when the legend's area has changed since the last call (the Static
    ''' value is kept per form) or when forced. Old check boxes and icons are removed with their
    ''' handlers. picLeyenda gets the sum of the row heights plus 10, and rows are drawn from the
    ''' last layer to the first.
    ''' </summary>
    Private Sub preparaControles(Optional ByVal bEntroDeTodas As Boolean = False)
        Static nAreaLeyenda As Integer
        Dim sTooltip As String = ""

        Dim elG As Graphics = picLeyenda.CreateGraphics
        Dim elGrafico As Graphics
        Dim Sw As Integer
        Dim miBrocha As Brush
        Dim miCapa As clsCapa
        Dim miLapiz As Pen

        Dim miSimbolo As clsSimbolo
        Dim I, nAlto, nTotal As Integer
        Dim puntitos As Single
        Dim nSize As Integer
        Dim ancho As Single
        Dim alto As Single
        Dim texto As String
        elG.Dispose()

        If nAreaLeyenda = picLeyenda.Height * picLeyenda.Width And Not bEntroDeTodas Then Exit Sub

        nAreaLeyenda = picLeyenda.Height * picLeyenda.Width

        For I = picLeyenda.Controls.Count - 1 To 0 Step -1
            If TypeOf picLeyenda.Controls(I) Is CheckBox Or TypeOf picLeyenda.Controls(I) Is PictureBox Then
                Dim elCtl As Control = picLeyenda.Controls(I)
                picLeyenda.Controls.Remove(elCtl)
                If TypeOf elCtl Is CheckBox Then RemoveHandler CType(elCtl, CheckBox).CheckedChanged, AddressOf chkCapasClick
                elCtl.Dispose()
            End If
        Next
        If miVista Is Nothing Then Exit Sub

        colCheks.Clear()
        nTotal = 0
        For I = 1 To miVista.Count
            miCapa = miVista.Item(I - 1)
            If miCapa.LeyendaVisible Then
                ' A row is 40 pixels, plus 20 per visible symbol when the layer's legend is shown;
                ' layers with 3 shown symbols and with a hidden legend give 100 + 40 + 10 = 150
                ' pixels.
                nAlto = 40 + miCapa.MiLeyendaElementosVisibles * 20  'El alto mínimo son 6 puntos más el texto
            Else
                nAlto = 40
            End If
            nTotal = nTotal + nAlto
        Next
        ' Changing the height raises picLeyenda.Resize, which would call this method again;
        ' clearing bMeMeto makes that handler return.
        bMeMeto = False
        picLeyenda.Height = nTotal + 10
        elGrafico = getGraphicsObject(picLeyenda)
        elGrafico.Clear(picFondo_0.BackColor)
        bMeMeto = True
        nTotal = 0
        Dim miChek As CheckBox
        Dim elCheko As vControlPlus
        For I = miVista.Count To 1 Step -1
            miChek = New CheckBox
            miCapa = miVista.Item(I - 1)
            miChek.Text = ""
            ' The check box sits at x = 4, 4 pixels below the row top, and the layer name is drawn
            ' just to its right.
            miChek.SetBounds(4, nTotal + 4, 13, 16)
            '----------------
            If miCapa.Visible Then
                miChek.CheckState = CheckState.Checked
            Else
                miChek.CheckState = CheckState.Unchecked
            End If
            '----------------
            miChek.Visible = True
            miChek.TabStop = True
            ancho = miChek.Left + miChek.Width + 1
            alto = miChek.Top + 1
            texto = Trim(miCapa.Nombre)
            textoEnPicPic(elGrafico, picLeyenda.Font, Color.Black, ancho, alto, texto, picLeyenda.Width - ancho, 2, puntitos)

            If miCapa.LeyendaVisible Then
                nAlto = 40 + miCapa.MiLeyendaElementosVisibles() * 20
                ' Point layers use half of the first visible symbol's size; line and polygon
                ' layers use a fixed 12 with the LIN or REC code passed to pintaPunto.
                Select Case miCapa.Tipo_Elemento
                    Case funCapas.TipoFormas.Puntos
                        sTooltip = ""
                        nSize = 0
                    Case funCapas.TipoFormas.Lineas
                        sTooltip = "LIN"
                        nSize = 12
                    Case funCapas.TipoFormas.Poligonos
                        sTooltip = "REC"
                        nSize = 12
                End Select
                For Sw = 0 To miCapa.MiLeyenda.Count - 1
                    miSimbolo = CType(miCapa.MiLeyenda.Item(Sw), clsSimbolo)
                    If miSimbolo.Visible Then
                        If nSize = 0 Then nSize = CType(miSimbolo.nSize / 2, Integer)
                        ancho = miChek.Left + miChek.Width + 15
                        ' Each visible symbol moves down 20 plus half its size, is drawn, then
                        ' alto moves back half its size so its label lines up; the label starts 2
                        ' pixels past the symbol.
                        alto = alto + 20 + nSize / 2
                        miLapiz = funVarios.defineLapiz(miSimbolo, miCapa.Tipo_Elemento, False, 0)
                        miBrocha = funVarios.defineBrocha(miSimbolo, miCapa.Tipo_Elemento, False, 0)
                        funGDI.funGDI.pintaPunto(elGrafico, ancho, alto, miLapiz, miBrocha, sTooltip, nSize)
                        alto = alto - nSize / 2
                        ancho = ancho + nSize + 2
                        textoEnPicPic(elGrafico, picLeyenda.Font, Color.Black, ancho, alto, miSimbolo.sIde, picLeyenda.Width - ancho, 1, puntitos)
                    End If
                Next
            Else
                nAlto = 40
            End If
            ' The Tag holds the 1-based layer number, which chkCapasClick uses to find both the
            ' layer and its row.
            miChek.Tag = CStr(I)
            miChek.Name = "chkCapas_" & CStr(I)
            AddHandler miChek.CheckedChanged, AddressOf chkCapasClick

            picLeyenda.Controls.Add(miChek)

            ' The row rectangle spans the full legend width from nTotal with height nAlto;
            ' devuelveNumControl hit-tests against it.
            elCheko = New vControlPlus(I, New Rectangle(0, nTotal, picLeyenda.Width, nAlto), miCapa.Nombre, miChek)
            colCheks.Add(elCheko)

            ' A 16 by 16 layer icon is placed under the check box.
            Dim miImg As New PictureBox
            miImg.SetBounds(miChek.Left - 2, nTotal + 4 + miChek.Height, 16, 16)

            miImg.BackgroundImageLayout = ImageLayout.Stretch
            miImg.BackgroundImage = imagenCapa24(miCapa)

            miImg.Visible = True
            miImg.Tag = I.ToString
            miImg.Name = "imgCapas_" & I.ToString
            picLeyenda.Controls.Add(miImg)

            miChek = Nothing
            elCheko = Nothing
            miImg = Nothing

            nTotal = nTotal + nAlto
        Next
        elGrafico.Dispose()
        picLeyenda.Refresh()
        ' Frames the active layer's row, again at index Count - active number.
        If miVista.NumeroCapaActiva > 0 And colCheks.Count > 0 Then
            recuadraEleLeye(picLeyenda, CType(colCheks(miVista.Count - miVista.NumeroCapaActiva), vControlPlus), 1)
        End If
        Dim sTitulo As String
        If miVista.hayCapas Then
            sTitulo = "Capa Activa: " & miVista.capaActiva.Nombre
        Else
            sTitulo = ""
        End If
        RefrescaPanel(0, sTitulo)

    End Sub

    ''' <summary>
    ''' Sets bHayProyecto from the project name; with no name it also blanks the title and resets
    ''' the four text panels with their alignment codes.
    ''' </summary>
    Private Sub TituloForm()

        If ElProyecto Is Nothing OrElse ElProyecto.Nombre = "" Then
            Me.Text = ""
            RefrescaPanel(0, "", "CL")
            RefrescaPanel(1, "", "CL")
            RefrescaPanel(2, "", "CC")
            RefrescaPanel(3, "", "CC")
            bHayProyecto = False
        Else
            bHayProyecto = True
        End If

    End Sub

    Public ReadOnly Property Formu() As System.Windows.Forms.Form Implements funDeclara.IFormuConVista.Formu
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property Vista() As clsVista Implements funDeclara.IFormuConVista.Vista
        Get
            Return miVista
        End Get
    End Property

#Region " << Eventos >> "

    ''' <summary>
    ''' Ignored while bMeMeto is false, since setting CheckState during a legend rebuild raises
    ''' CheckedChanged. The layer and row come from the Tag, visibility follows the row's check
    ''' state, the map is redrawn only when afectaVisualizacion says the layer shows, and the
    ''' changes are marked in every case.
    ''' </summary>
    Private Sub chkCapasClick(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not bMeMeto Then Exit Sub

        Dim nIDE As Integer
        Dim auxCapa As clsCapa

        Dim miCheck As CheckBox = CType(sender, CheckBox)
        nIDE = CInt(miCheck.Tag)
        auxCapa = miVista.Item(nIDE - 1)
        Dim elCheko As vControlPlus = CType(colCheks(miVista.Count - nIDE), vControlPlus)

        elCheko.oCheque = miCheck
        auxCapa.Visible = elCheko.ToyChequeao
        If afectaVisualizacion(miVista, auxCapa) Then
            refrescar()
        End If
        miVista.HayCambios = True
        ElProyecto.HayCambios = True

    End Sub

    ''' <summary>
    ''' The button index comes from its name through getIndex. Nothing runs when the view has no
    ''' layers, including the return, accept and cancel buttons. Buttons 11 to 15 set the extent to
    ''' the maximum, the active layer, the selected element or the previous extent.
    ''' </summary>
    Private Sub cmdBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBoton_0.Click, cmdBoton_1.Click, cmdBoton_2.Click, _
         cmdBoton_11.Click, cmdBoton_12.Click, cmdBoton_14.Click, cmdBoton_15.Click, cmdBoton_31.Click

        Dim cualCmd As Integer
        Dim cmdCmd As ToolStripButton = CType(sender, ToolStripButton)

        cualCmd = funGene.funMisce.getIndex(cmdCmd.Name)

        If miVista.hayCapas Then
            Select Case cualCmd
                Case 0
                    'volver:
                    mnuProFin_Click(sender, e)
                Case 1
                    mnuVisSal_Click(mnuVisSal_1, e)
                Case 2
                    mnuVisSal_Click(mnuVisSal_2, e)
                Case 11
                    ':' maximo
                    miVista.SetRecuadroMapa(miVista.GetRecuadroMapa(picMapa, TipoRecuadroVista.Maximo), True, True, True, False)
                Case 12
                    ':' capa activa
                    miVista.SetRecuadroMapa(miVista.GetRecuadroMapa(picMapa, TipoRecuadroVista.CapaActiva), True, True, True, False)
                Case 14
                    ':' Elem.Sel
                    miVista.SetRecuadroMapa(miVista.GetRecuadroMapa(picMapa, TipoRecuadroVista.ElementoSel), True, True, True, False)
                Case 15
                    ':' Anterior
                    miVista.SetRecuadroMapa(miVista.GetRecuadroMapa(picMapa, TipoRecuadroVista.Anterior), False, False, True, False)
                Case 31
                    'caja de texto para la escala
                    mnuVisMete_1_Click(sender, e)

            End Select
        End If
    End Sub

    ''' <summary>
    ''' If the user closed the window without using a menu exit, it runs that exit first: mode 0
    ''' returns OK, mode 1 cancels. Child windows are then closed.
    ''' </summary>
    Private Sub frmVista_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then
            If nOpcionVista = 0 Then
                mnuProFin_Click(sender, e)
            Else
                mnuVisSal_Click(mnuVisSal_2, e)
            End If
        End If
        cerrarFormAux()
        ' Closed, the window no longer draws the view: the view draws itself, on a canvas of its
        ' own that keeps the window's last picture.
        RemoveHandler miVista.dibujaLienzo, AddressOf miVista_DibujaLienzo
        miVista.Lienzo = New PictureBox With {.Image = picMapa.Image}

    End Sub

    Private Sub frmVista_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Convert.ToChar(27) Then
        End If
    End Sub

    ''' <summary>
    ''' Locks drawing and sets up the layout by mode. Rulers start hidden at 70 and 25 pixels. It
    ''' builds the status panels, sets the title state and tooltip, centres a 910 by 600 window and
    ''' then maximises it. In mode 1 the map zooms to the layer.
    ''' </summary>
    Private Sub frmVista_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim toTooliTo As ToolTip

        bSiDibujo = False

        Me.MinimumSize = New Size(775, 575)

        imgSplitter.Left = 150

        'condicionamiento de la parte visual ' si en el futuro, el caso verMIS... no depende de 1 hay que quitarlo
        cmdBoton_0.Visible = (nOpcionVista = 0)
        cmdBoton_1.Visible = (nOpcionVista = 1)
        cmdBoton_2.Visible = (nOpcionVista = 1)
        cmdBoton_31.Visible = (nOpcionVista = 0)
        ToolStripSeparator14.Visible = (nOpcionVista = 0)

        mnuVisEdi_4.Enabled = False

        mnuVisPro.Visible = (nOpcionVista = 0)
        ToolStripSeparator2.Visible = (nOpcionVista = 0)
        mnuVisMete_1.Visible = (nOpcionVista = 0)
        ToolStripSeparator4.Visible = False
        mnuVisEdi_1.Visible = False
        mnuVisEdi_2.Visible = False
        mnuVisEdi_3.Visible = (nOpcionVista = 0)
        ToolStripSeparator5.Visible = False
        mnuVisEdi_4.Visible = False
        ToolStripSeparator1.Visible = (nOpcionVista = 0)
        mnuVisFin.Visible = (nOpcionVista = 0)
        mnuVisSal_1.Visible = (nOpcionVista = 1)
        mnuVisSal_2.Visible = (nOpcionVista = 1)

        mnuTemGua.Visible = (nOpcionVista = 0)
        ToolStripSeparator18.Visible = (nOpcionVista = 0)
        mnuTemMov_1.Visible = (nOpcionVista = 0)
        mnuTemMov_2.Visible = (nOpcionVista = 0)
        mnuTemMov_3.Visible = (nOpcionVista = 0)
        mnuTemMov_4.Visible = (nOpcionVista = 0)

        mnuVerAux_5.Checked = True
        bVerLeyenda = True
        mnuVerAux_6.Checked = False
        pan_izda.Visible = mnuVerAux_6.Checked
        pan_izda.Width = 70
        pan_abajo.Visible = mnuVerAux_6.Checked
        pan_abajo.Height = 25

        picResalte.BackColor = Color.Transparent
        picResalte.ForeColor = Color.LightYellow
        picResalte.Visible = False

        optBoton_0.Checked = True

        Establecer_Idioma()

        picMapa.ContextMenuStrip = ContextMenuStrip1
        AddHandler picMapa.ContextMenuStrip.Opening, AddressOf mnuPop_DropDownOpening

        ''''''''''''''' pal control de los paneles en el estado del formulario

        picPanel_0.BackColor = Color.FromArgb(255, 129, 169, 226)
        picPanel_0.BackgroundImageLayout = ImageLayout.None
        apicPanel(0) = New PanelEx(picPanel_0, "", "CC", True, True)

        picPanel_1.BackColor = Color.FromArgb(255, 129, 169, 226)
        picPanel_1.BackgroundImageLayout = ImageLayout.None
        apicPanel(1) = New PanelEx(picPanel_1, "", "CC", True, True)

        picPanel_2.BackColor = Color.FromArgb(255, 129, 169, 226)
        picPanel_2.BackgroundImageLayout = ImageLayout.None
        apicPanel(2) = New PanelEx(picPanel_2, "", "CC", True, True)

        picPanel_3.BackColor = Color.FromArgb(255, 129, 169, 226)
        picPanel_3.BackgroundImageLayout = ImageLayout.None
        apicPanel(3) = New PanelEx(picPanel_3, "", "CC", True, True)

        picPanel_4.BackColor = Color.Blue
        picPanel_4.ForeColor = Color.AliceBlue
        Try
            ' Uses the first family of funSuiteCH.funDeclara.MisFuentes; if that fails the panel
            ' keeps its default font.
            picPanel_4.Font = New Font(funSuiteCH.funDeclara.MisFuentes().Families(0), 25, FontStyle.Bold)
            'Solo funciona con XP
        Catch ex As Exception

        End Try
        picPanel_4.BackgroundImageLayout = ImageLayout.None
        apicPanel(4) = New PanelEx(picPanel_4, "@", "4C", True, True)

        TituloForm()

        ''' para los tooltips
        toTooliTo = New ToolTip
        With toTooliTo
            .ToolTipIcon = ToolTipIcon.Info
            .ToolTipTitle = "Para más Info"
            .UseFading = True
            .UseAnimation = True
            .IsBalloon = True
            .ShowAlways = True
            .AutoPopDelay = 5000
            .InitialDelay = 100
            .ReshowDelay = 500
        End With

        toTooliTo.SetToolTip(picPanel_4, "Con la colaboración de" & ChrW(13) & ChrW(10) & "    Consultora Ejemplo")

        Size = New Size(910, 600)
        ' Centres with integer division: on a 1920 by 1080 screen the window goes to (505, 240).
        SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        ' Both flags must be set before SizeControls, which returns early without bMeMeto and
        ' would otherwise reach a dibujar that refuses to draw.
        bMeMeto = True
        bSiDibujo = True

        Me.WindowState = FormWindowState.Maximized
        SizeControls(imgSplitter.Left)  'para que me calcule también el ancho de la leyenda previo a hacer la presentación
        RefresBarEstado()
        If nOpcionVista = 1 Then
            miVista.SetRecuadroMapa(miVista.GetRecuadroMapa(picMapa, TipoRecuadroVista.CapaActiva), True, True, True, False)
        End If

    End Sub

    ''' <summary>
    ''' Repaints the map picture and extras only once Load has finished and while the window is not
    ''' minimised.
    ''' </summary>
    Private Sub frmVista_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        If Not bMeMeto Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        If bMeMeto Then
            Me.picMapa.Refresh()
            refresEleGraf(6)
        End If

    End Sub

    Private Sub frmVista_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        If Not bMeMeto Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        SizeControls(imgSplitter.Left)

    End Sub

    ''' <summary>
    ''' The table's row numbers are 1-based, so row nFila maps to element nFila - 1 of the active
    ''' layer, which is then selected.
    ''' </summary>
    Private Sub fTabla_CambioEnTabla(ByVal nFila As Integer) Handles fTabla.CambioEnTabla

        If TypeOf (miVista.capaActiva) Is IConElementos Then
            Dim eseEle As clsGeoRectangulo = CType(miVista.capaActiva, IConElementos).Item(nFila - 1)
            If eseEle IsNot Nothing Then
                actualizaSelec(eseEle, bAsel, True)
            End If
        End If

    End Sub

    Private Sub fTabla_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles fTabla.FormClosing
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Shows a 2-pixel preview line over the splitter; the real resize waits for the mouse release.
    ''' </summary>
    Private Sub imgSplitter_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgSplitter.MouseDown, imgSp_D.MouseDown, imgSp_I.MouseDown

        With imgSplitter
            picSplitter.SetBounds(.Left + 1, .Top, 2, .Height)
        End With

        picSplitter.Visible = True
        picSplitter.BringToFront()
        moviendo = True

    End Sub

    Private Sub imgSplitter_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgSplitter.MouseMove, imgSp_D.MouseMove, imgSp_I.MouseMove

        If moviendo Then

            ' e.X is relative to the splitter, so its Left is added; the preview is then held
            ' between 125 and 350.
            Dim nX As Integer = e.X + imgSplitter.Left

            If nX < tMinWidth Then
                picSplitter.Left = tMinWidth
            ElseIf nX > tMaxWidth Then
                picSplitter.Left = tMaxWidth
            Else
                picSplitter.Left = nX
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies the preview position through SizeControls, which clamps it again, then hides the
    ''' preview.
    ''' </summary>
    Private Sub imgSplitter_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgSplitter.MouseUp, imgSp_D.MouseUp, imgSp_I.MouseUp
        SizeControls(picSplitter.Left)
        picSplitter.Visible = False
        moviendo = False
    End Sub

    ''' <summary>
    ''' Fills the splitter with a grey gradient brush; a zero-area splitter is skipped.
    ''' </summary>
    Private Sub imgSplitter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgSplitter.Resize

        Dim G As Graphics
        Dim miBrush As Brush

        If imgSplitter.Height * imgSplitter.Width <= 0 Then Exit Sub

        G = getGraphicsObject(imgSplitter)
        G.Clear(imgSplitter.BackColor)

        miBrush = devuelveBrocha(imgSplitter.ClientRectangle, 0, Color.FromArgb(192, 192, 192), Color.FromArgb(64, 64, 64), False, 20)
        G.FillRectangle(miBrush, imgSplitter.ClientRectangle)
        G.Dispose()

    End Sub

    ''' <summary>
    ''' The view reports a changed rectangle; the legend is rebuilt and the map redrawn if the
    ''' rectangle shows.
    ''' </summary>
    Private Sub miVista_actualizaLienzo(ByVal miRect As clsGeoRectangulo) Handles miVista.actualizaLienzo
        actualizaMapa(miRect, True)
    End Sub

    Private Sub miVista_DibujaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaResto As Boolean) Handles miVista.dibujaLienzo
        dibujar(bRedibujaVista, bRedibujaResto)
    End Sub

    Private Sub miVista_refrescaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miVista.refrescaLienzo
        refrescar(bRedibujaVista, bRedibujaEleGr)
    End Sub

    ''' <summary>
    ''' Behaves as a radio group: every option is unchecked, the pressed one is checked, and its
    ''' name index becomes the tool and cursor.
    ''' </summary>
    Public Sub optBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBoton_0.Click, optBoton_1.Click, optBoton_2.Click, _
         optBoton_3.Click, optBoton_4.Click

        Dim tBoton As ToolStripButton = CType(sender, ToolStripButton)
        If tBoton.Name = "" Then Exit Sub


        Dim cualOpt As Integer
        cualOpt = funGene.funMisce.getIndex(tBoton.Name)
        optBoton_0.Checked = False
        optBoton_1.Checked = False
        optBoton_2.Checked = False
        optBoton_3.Checked = False
        optBoton_4.Checked = False
        tBoton.Checked = True
        cambiaCursor(cualOpt)

    End Sub

    ''' <summary>
    ''' Panels 1 and 2 get 133 pixels, panel 4 gets 55, and panels 0 and 3 split the rest, never
    ''' below 0. A client width of 1002 gives (1000 - 321) \ 2 = 339 each. Panels are laid out left
    ''' to right from x = 1.
    ''' </summary>
    Private Sub picEstado_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picEstado.Resize

        Dim nL As Single
        Dim I As Integer
        Dim miW As Single
        Dim nPos As Integer
        Dim AnchUnit(4) As Integer

        If Not bMeMeto Then Exit Sub

        With picEstado
            nL = .ClientRectangle.Height - 2
            miW = .ClientRectangle.Width - 2
        End With

        'pongo el idioma y el icono
        AnchUnit(4) = 55
        AnchUnit(2) = 133
        AnchUnit(1) = 133
        AnchUnit(0) = fMax(0, CInt(miW - AnchUnit(1) - AnchUnit(2) - AnchUnit(4)) \ 2)
        AnchUnit(3) = AnchUnit(0)
        nPos = 1
        For I = 0 To UBound(AnchUnit)
            apicPanel(I).miPanel.Width = AnchUnit(I)
            apicPanel(I).miPanel.SetBounds(nPos, 1, AnchUnit(I), CInt(nL))
            nPos = nPos + AnchUnit(I)
        Next I

    End Sub

    ''' <summary>
    ''' The legend is 25 pixels narrower than its container; if the width would not change it grows
    ''' by 1, so the width changes either way and picLeyenda.Resize runs.
    ''' </summary>
    Private Sub picFondo_0_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picFondo_0.Resize
        Dim nAncho As Integer = picFondo_0.Width - 25
        If picLeyenda.Width = nAncho Then
            picLeyenda.Width += 1
        Else
            picLeyenda.Width = nAncho
        End If
    End Sub

    ''' <summary>
    ''' A left double-click on a row makes that layer active and opens its properties.
    ''' </summary>
    Private Sub picLeyenda_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseDoubleClick

        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        Dim nnn As Integer = devuelveNumControl(e.Y)

        If nnn > 0 Then
            activaCapa(nnn)
            mnuTemPro_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' A left press on a row makes that layer active and starts a drag: the highlight box is placed
    ''' over the row with a yellow frame and the layer name, and stays hidden until the mouse moves.
    ''' </summary>
    Private Sub picLeyenda_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If bMuevePanta Then
                Stop
            End If
            Dim nFila As Integer = devuelveNumControl(e.Y)
            If nFila > 0 Then
                Dim miLapiz As New Pen(Color.LightYellow, 3)
                Dim miG As Graphics
                Dim elCheko As vControlPlus
                activaCapa(nFila)
                bMuevePanta = True
                elCheko = CType(colCheks(miVista.Count - miVista.capaActiva.IDE), vControlPlus)
                picResalte.SetBounds(elCheko.nIzda - 1, elCheko.nArri - 1, elCheko.nAncho + 1, elCheko.nAlto + 1)
                eY = e.Y
                nRatonY = e.Y - elCheko.nArri
                miG = getGraphicsObject(picResalte)
                miG.Clear(picResalte.BackColor)
                miG.DrawRectangle(miLapiz, New Rectangle(2, 2, elCheko.nAncho - 4, elCheko.nAlto - 4))
                textoEnPicPic(miG, picResalte.Font, picResalte.ForeColor, 18, 6, elCheko.sTexto, elCheko.nAncho, 2, 0)
                miLapiz.Dispose()
                miG.Dispose()
            End If
        End If

    End Sub

    Private Sub picLeyenda_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseMove

        If bMuevePanta Then
            Dim nY As Integer = e.Y
            ' The box appears after more than 1 pixel of movement; after that its top follows the
            ' pointer minus the grip offset, held between 0 and the legend height.
            If Not picResalte.Visible Then  'he movido el raton pero aún no está visible la tapa
                If Math.Abs(eY - nY) > 1 Then  'la tapa apareceria estáticamente con 5 pixeles, con más de 1 ya me vale
                    picResalte.Visible = True
                End If
            Else
                Dim nYY As Integer = fMax(0, fMin(nY - nRatonY, picLeyenda.Height))
                picResalte.Location = New Point(picResalte.Left, nYY)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Drops the dragged active layer on the row under the pointer (made 0-based); a release over
    ''' no row gives -1, and then nothing moves. The active number follows the moved layer.
    ''' </summary>
    Private Sub picLeyenda_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeyenda.MouseUp

        Dim nIDEviejo As Integer = miVista.NumeroCapaActiva - 1
        Dim nFila As Integer
        If bMuevePanta Then
            bMuevePanta = False
            picResalte.Visible = False
            nFila = devuelveNumControl(e.Y) - 1
            If nFila >= 0 Then
                If nIDEviejo <> nFila Then
                    miVista.cambiaCapa(nIDEviejo, nFila)
                    miVista.NumeroCapaActiva = nFila + 1
                    actualizaMapa(miVista.capaActiva, miVista.capaActiva.Visible)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Redraws the frame around the active row whenever the legend repaints.
    ''' </summary>
    Private Sub picLeyenda_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picLeyenda.Paint
        If miVista IsNot Nothing AndAlso miVista.Count > 0 AndAlso (miVista.NumeroCapaActiva > 0 And colCheks.Count > 0) Then
            recuadraEleLeye(picLeyenda, CType(colCheks(miVista.Count - miVista.NumeroCapaActiva), vControlPlus), 1)

        End If
    End Sub

    Private Sub picLeyenda_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeyenda.Resize

        If Not bMeMeto Then Exit Sub

        preparaControles()

    End Sub

    Private Sub picMapa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMapa.Click

    End Sub

    Private Sub picMapa_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseClick

        If miVista Is Nothing OrElse miVista.Count <= 0 Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.Left Then

        End If

    End Sub

    Private Sub picMapa_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDoubleClick

        If Not bHayProyecto Then Exit Sub
        If miVista Is Nothing OrElse miVista.Count <= 0 Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.Left Then

        End If

    End Sub

    ''' <summary>
    ''' Records the press point, creates the pan helper for tool 4 and starts tracking for zoom and
    ''' pan; the right button and tools 0 and 3 only record the point.
    ''' </summary>
    Private Sub picMapa_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseDown

        Dim miPunto As PointF

        pPunto1.X = e.X
        pPunto1.Y = e.Y
        pPunto2 = pPunto1
        bTracking = False

        If Not bHayProyecto Then Exit Sub
        If miVista Is Nothing OrElse miVista.Count <= 0 Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.Left Then
            miPunto = miVista.fPunto2UTM(CType(pPunto1, PointF))

            If nOpcion = 4 Then
                oGrafico = New funGDI.clsGrafico(picMapa)
            End If

            bTracking = bTracking Or (nOpcion = 1) Or (nOpcion = 2) Or (nOpcion = 4)

        End If
    End Sub

    ''' <summary>
    ''' Every move writes the UTM coordinates to panel 1. While tracking, pan draws the last map
    ''' image shifted by the drag, and zoom draws a rectangle from the two corners: a press at
    ''' (100,80) with the pointer at (40,120) gives x 40, y 80, width 60, height 40. Refreshing
    ''' picMapa first erases the previous rectangle.
    ''' </summary>
    Private Sub picMapa_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseMove

        Dim G As Graphics
        Dim miLapiz As Pen
        Dim anchito As Single
        Dim alto As Single
        Dim nX As Integer
        Dim nY As Integer
        Dim elPunto As PointF
        Dim sTexto As String = ""

        miLapiz = New Pen(Color.DarkGray)

        If Not bHayProyecto Then Exit Sub
        If miVista Is Nothing OrElse miVista.Count <= 0 Then Exit Sub

        elPunto = miVista.fPunto2UTM(e)

        If miVista.Count > 0 Then
            sTexto = " " & Format(elPunto.X, "###,##0")
            sTexto = sTexto & " - " & Format(elPunto.Y, "#,###,##0")

        End If
        RefrescaPanel(1, sTexto)

        If e.Button = Windows.Forms.MouseButtons.None Then
        End If

        If bTracking AndAlso e.Button = Windows.Forms.MouseButtons.Left Then

            pPunto2.X = e.X
            pPunto2.Y = e.Y

            anchito = pPunto2.X - pPunto1.X
            alto = pPunto2.Y - pPunto1.Y

            Select Case nOpcion
                Case 4
                    nX = Me.picMapa.ClientRectangle.X + CInt(anchito)
                    nY = Me.picMapa.ClientRectangle.Y + CInt(alto)
                    oGrafico.Borrar()
                    oGrafico.DibujarImagen(nX, nY, picMapa.Image)
                    oGrafico.Actualizar()

                Case 1, 2
                    nX = fMin(pPunto1.X, pPunto2.X)
                    nY = fMin(pPunto1.Y, pPunto2.Y)
                    anchito = Math.Abs(anchito)
                    alto = Math.Abs(alto)

                    G = picMapa.CreateGraphics
                    picMapa.Refresh()
                    refresEleGraf(6)
                    G.DrawRectangle(miLapiz, nX, nY, anchito, alto)
                    G.Dispose()

            End Select

        End If

        miLapiz.Dispose()

    End Sub

    Private Sub picMapa_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseUp

        Dim bActualizar As Boolean
        Dim clvista As clsGeoRectangulo = Nothing
        Dim misDatos As DataRow = Nothing
        Dim resolucion As Single
        Dim Selec As Integer
        Dim PInicio As PointF
        Dim PFin As PointF
        Dim elTexto As String = ""

        ' The search tolerance is the view scale over 1000, but at least 5: 1:25000 gives 25 and
        ' 1:2000 gives 5.
        resolucion = fMax(5.0F, CSng(miVista.EscalaVista / 1000))
        Selec = 0
        pPunto2.X = e.X
        pPunto2.Y = e.Y

        If Not bHayProyecto Then Exit Sub
        If miVista Is Nothing OrElse miVista.Count <= 0 Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.Left Then
            PInicio = miVista.fPunto2UTM(CType(pPunto1, PointF))
            ' A release within 2 pixels on both axes counts as a click, so the end point equals
            ' the start point.
            If Math.Abs(pPunto2.X - pPunto1.X) < 2 And Math.Abs(pPunto2.Y - pPunto1.Y) < 2 Then
                PFin = PInicio
            Else
                PFin = miVista.fPunto2UTM(CType(pPunto2, PointF))
            End If

            ' doAccion carries out the current tool and returns whether something was found, along
            ' with the element, the table row and the text for panel 3.
            bActualizar = doAccion(miVista, nOpcion, PInicio, PFin, resolucion, Selec, clvista, misDatos, elTexto)

            Select Case nOpcion
                Case 0
                    ':' busco elementos en el punto
                    If Not bActualizar Then Exit Select
                    ' Toggles the selection of the element found under the point and shows the
                    ' returned text.
                    actualizaSelec(clvista, bAsel, Not clvista.Seleccionado)
                    RefrescaPanel(3, elTexto)

                Case 3
                    ':' Hago un info
                    If Not miVista.capaActiva.HayTabla Then Exit Select

                    ' The info window is a shared instance owned by this form; it is shown when a
                    ' row was found and hidden otherwise, and only for layers with a table.
                    If fTablaInfo Is Nothing OrElse fTablaInfo.IsDisposed Then
                        fTablaInfo = frmTablaInfo_2.Instance
                        Me.AddOwnedForm(fTablaInfo)
                    End If
                    fTablaInfo.MiCapa = miVista.capaActiva
                    fTablaInfo.infoValores = misDatos
                    If misDatos IsNot Nothing Then
                        fTablaInfo.Show()
                    Else
                        fTablaInfo.Hide()
                    End If

                Case 1, 2, 4
            End Select

        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then

        End If
        bTracking = False

    End Sub

    Private Sub picPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPanel_0.Click, picPanel_1.Click, _
         picPanel_2.Click, picPanel_3.Click, picPanel_4.Click

        Dim I As Integer
        Dim elpanel As Panel = CType(sender, Panel)

        I = funGene.funMisce.getIndex(elpanel.Name)
        Select Case I
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' A double-click on the scale panel (index 2) opens the scale text box with the current scale,
    ''' when the view is visible and has layers.
    ''' </summary>
    Private Sub picPanel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPanel_0.DoubleClick, picPanel_1.DoubleClick, _
         picPanel_2.DoubleClick, picPanel_3.DoubleClick, picPanel_4.DoubleClick

        Dim I As Integer
        Dim elpanel As Panel = CType(sender, Panel)

        I = funGene.funMisce.getIndex(elpanel.Name)
        Select Case I
            Case 2
                If miVista.Visible And miVista.Count > 0 Then
                    TextBox3.Text = CType(miVista.EscalaVista, String)
                    TextBox3.Visible = True
                End If
        End Select

    End Sub

    Private Sub TextBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.GotFocus

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                '':' antes de machacar, procedo en el caso de ser positivo:
                Dim miEscala As Integer = CType(Val(TextBox3.Text), Integer)
                miEscala = fMax(100, fMin(1000000, miEscala))
                TextBox3.Text = miEscala.ToString
                TextBox3.Visible = False
                '':' pongo zoom acorde y luego actualizo leyenda
                miVista.EscalaVista = miEscala
                actualizaEscala(miVista.HayCapas, miVista.EscalaVista)

        End Select

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Only digits are accepted, through limitaTeclas.
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
    End Sub

    Private Sub TextBox3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.LostFocus
        TextBox3.Visible = False
    End Sub

    Private Sub mnuVer_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVer.DropDownOpening

    End Sub

    ''' <summary>
    ''' Toggles the legend, then sets bMeMeto so that SizeControls does not return early when it
    ''' relays the form out.
    ''' </summary>
    Private Sub mnuVerAux_5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVerAux_5.Click
        mnuVerAux_5.Checked = Not mnuVerAux_5.Checked
        bVerLeyenda = mnuVerAux_5.Checked
        bMeMeto = True
        SizeControls(imgSplitter.Left)
    End Sub

    ''' <summary>
    ''' Toggles both rulers and redraws, which paints them when they are on.
    ''' </summary>
    Private Sub mnuVerAux_6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVerAux_6.Click
        mnuVerAux_6.Checked = Not mnuVerAux_6.Checked
        pan_izda.Visible = mnuVerAux_6.Checked
        pan_abajo.Visible = mnuVerAux_6.Checked
        refrescar()
    End Sub

    Private Sub mnuVis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVis.Click

    End Sub

    ''' <summary>
    ''' Export needs a named project; adding layers is offered only while the legend shows.
    ''' </summary>
    Private Sub mnuVis_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVis.DropDownOpening

        mnuVisExp.Enabled = bHayProyecto
        mnuVisMete_1.Enabled = bVerLeyenda

    End Sub

    ''' <summary>
    ''' On OK the title follows the view name and the changes are marked; the dialog is disposed
    ''' either way.
    ''' </summary>
    Private Sub mnuVisPro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVisPro.Click
        Dim miFrmCapa As frmProVista
        miFrmCapa = New frmProVista(miVista)
        If miFrmCapa.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.Text = miVista.Nombre
            miVista.HayCambios = True
            ElProyecto.HayCambios = True
        End If
        miFrmCapa.Close()
        miFrmCapa.Dispose()
    End Sub

    ''' <summary>
    ''' When layers are added to a view that was empty, it zooms to the active layer; the legend is
    ''' rebuilt without a redraw.
    ''' </summary>
    Private Sub mnuVisMete_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVisMete_1.Click
        Dim VistaNoVacia As Boolean = miVista.hayCapas
        If meteCapasEnVista(miVista) Then
            If Not VistaNoVacia Then
                miVista.SetRecuadroMapa(miVista.GetRecuadroMapa(TipoRecuadroVista.CapaActiva), True, True, False, False)
            End If
            actualizaMapa(False)
            activaControles()
            miVista.HayCambios = True
            ElProyecto.HayCambios = True
        End If
    End Sub

    ''' <summary>
    ''' Index 1 cuts (keeps a copy and removes without asking), 3 removes after confirmation, 2
    ''' copies and 4 pastes. After a removal the active number is clamped to 0 to Count, so removing
    ''' layer 3 of 3 leaves layer 2 active. A failed removal drops the copy.
    ''' </summary>
    Private Sub mnuVisEdi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVisEdi_1.Click, mnuVisEdi_4.Click, mnuVisEdi_3.Click, mnuVisEdi_2.Click

        Dim bVisi As Boolean
        Dim nAux As Integer
        Dim mntVista As Integer
        Dim sMsg As String
        Dim miResp As MsgBoxResult

        Dim miItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If miItem.Name = "" Then Exit Sub
        nAux = funGene.funMisce.getIndex(miItem.Name)

        Static bEstoyPinchandoSobreCopiar As Boolean = False

        mntVista = miVista.NumeroCapaActiva
        Select Case nAux
            Case 1, 3 'QUITAR
                If mntVista > 0 Then
                    If nAux = 1 Then
                        miResp = MsgBoxResult.Yes
                    Else
                        'preguntar si esta seguro de quitar
                        sMsg = "¿Se elimina la capa " & miVista.capaActiva.Nombre & " de la leyenda?"
                        miResp = MsgBox(sMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "Confirmación")
                    End If
                    If miResp = MsgBoxResult.Yes Then
                        If nAux = 1 Then
                            miCapaCopia = funCapas.nuevaCapa(miVista.capaActiva, True)
                        Else
                            miCapaCopia = Nothing
                        End If
                        bVisi = miVista.capaActiva.Visible

                        If miVista.Remove(miVista.capaActiva) Then
                            mntVista = fMax(0, fMin(mntVista, miVista.Count))
                            miVista.NumeroCapaActiva = mntVista
                            miVista.ReBound(False)
                            actualizaMapa(bVisi)
                        Else
                            miCapaCopia = Nothing
                        End If

                        ' Paste stays enabled only when a cut left a copy behind.
                        bEstoyPinchandoSobreCopiar = Not miCapaCopia Is Nothing

                    End If
                End If
            Case 2 'copiar, hago una copia de la capa en el vector interno de capativas
                If miVista.NumeroCapaActiva > 0 Then
                    miCapaCopia = funCapas.nuevaCapa(miVista.capaActiva, True)
                    bEstoyPinchandoSobreCopiar = True
                End If
            ' The copy is added hidden, so the map is not redrawn for it, and the held copy is
            ' released.
            Case 4 'pegar
                If miCapaCopia IsNot Nothing Then
                    miCapaCopia.Visible = False
                    miVista.Add(miCapaCopia)
                    actualizaMapa(miCapaCopia, miCapaCopia.Visible)
                    miCapaCopia = Nothing
                    bEstoyPinchandoSobreCopiar = False
                End If


        End Select
        mnuTem.Enabled = miVista.HayCapas
        mnuVisEdi_4.Enabled = bEstoyPinchandoSobreCopiar
    End Sub

    ''' <summary>
    ''' Forces a fresh draw, asks for a file with the format filter, and saves the view image in the
    ''' format whose position in the extension list matches the chosen extension. The Static folder
    ''' reopens the dialog where the last export went.
    ''' </summary>
    Private Sub mnuVisExp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVisExp.Click
        Dim elArch As New clsArchivo
        Dim cadena As String = ""
        Static ruta As String = ""

        dibujar(True, True, True)

        cadena = cadena & APLI_GENE_AVISO61 & " (*.bmp)|*.bmp|"                 ' "Imágenes BMP (*.bmp)|*.bmp|"
        cadena = cadena & "JPEG (*.jpg)|*.jpg|"
        cadena = cadena & "GIF (*.gif)|*.gif|"
        cadena = cadena & "TIFF (*.tif)|*.tif|"
        cadena = cadena & APLI_GENE_AVISO62 & " (*.wmf)|*.wmf|"                 ' "Metafile de Windows(*.wmf)|*.wmf|"
        cadena = cadena & "Windows Enhanced Metafile (*.emf)|*.emf|"
        cadena = cadena & APLI_GENE_AVISO63 & " (*.bmp,*.jpg,*.gif,*.tif,*.wmf,*.emf)" & _
            "|*.bmp;*.jpg;*.gif;*.tif;*.wmf;*.emf"                               ' "Todos (*.bmp,*.jpg,*.gif,*.tif,*.wmf,*.emf)|*.bmp;*.jpg;*.gif;*.tif;*.wmf;*.emf"

        elArch = CType(buscaArchivo(False, APLI_GENE_AVISO60, ruta, "", "", cadena, 0, False)(0), clsArchivo)  ' "Imagen que quiere guardar"
        If elArch.NombreCompleto <> "" Then
            Dim miimagen As Image = miVista.generaImagen(False, 0)
            miimagen.Save(elArch.NombreCompleto, num2Formato(EnMatriz(New String() {"bmp", "jpg", "gif", "tif", "wmf", "emf"}, elArch.ExtensionArchivo.ToLower)))
            ruta = elArch.PathArchivo()
        End If

    End Sub

    Private Sub mnuProFin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVisFin.Click
        ' Set before DialogResult so that FormClosing does not repeat the exit handling.
        bCerrarForm = True
        ' Mode 0 exit: returns OK and hides the form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Mode 1 exit: item 1 returns OK and item 2 returns Cancel; bCerrarForm stops FormClosing from
    ''' repeating this.
    ''' </summary>
    Private Sub mnuVisSal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVisSal_1.Click, mnuVisSal_2.Click

        Dim mnuSave As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If mnuSave.Name = "" Then Exit Sub
        Dim bActualiza As Boolean = True

        Dim I As Integer = funGene.funMisce.getIndex(mnuSave.Name)

        bCerrarForm = True
        If I = 1 Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Wrapper layers cannot open properties or toggle their legend, and SQL needs a table. Move
    ''' items 1 and 2 need the active number below Count, items 3 and 4 need it above 1, and all
    ''' four need the legend shown.
    ''' </summary>
    Private Sub mnuTem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTem.DropDownOpening
        Dim mntVista As Integer = miVista.NumeroCapaActiva
        'hay que ver la capa activa

        mnuTemGua.Visible = False 'solo si elegimos crear nuevo proyecto       
        mnuTemPro.Enabled = Not (miVista.capaActiva.Tipo_Capa = TipoCapa.tipoWrapper)
        mnuTemLeySiNo.Enabled = Not (miVista.capaActiva.Tipo_Capa = TipoCapa.tipoWrapper)
        mnuTemLeySiNo.Checked = miVista.capaActiva.LeyendaVisible
        mnuTemSQL.Enabled = miVista.capaActiva.HayTabla

        mnuTemMov_1.Enabled = bVerLeyenda And mntVista < miVista.Count
        mnuTemMov_2.Enabled = bVerLeyenda And mntVista < miVista.Count
        mnuTemMov_3.Enabled = bVerLeyenda And mntVista > 1
        mnuTemMov_4.Enabled = bVerLeyenda And mntVista > 1
    End Sub

    ''' <summary>
    ''' Saves the active layer through grabaCapa.
    ''' </summary>
    Private Sub mnuTemGua_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTemGua.Click

        Dim elGuacho As clsCapa = miVista.capaActiva
        grabaCapa(elGuacho)

    End Sub

    ''' <summary>
    ''' For layers other than wrappers, an accepted properties dialog marks the layer active,
    ''' rebuilds the legend, forces a redraw and marks the changes; in mode 1 the title follows the
    ''' layer name.
    ''' </summary>
    Private Sub mnuTemPro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTemPro.Click
        Dim miElemento As clsCapa = miVista.capaActiva
        If miElemento.Tipo_Capa <> funCapas.TipoCapa.tipoWrapper AndAlso cambiaPropiedadesCapa(Me, miElemento) Then
            miElemento.Activa = True
            actualizaMapa(miElemento, miElemento.Visible, True)
            miElemento.HayCambios = True
            miVista.HayCambios = True
            ElProyecto.HayCambios = True
            If nOpcionVista = 1 Then Me.Text = miElemento.Nombre
        End If
    End Sub

    ''' <summary>
    ''' Flips the active layer's legend flag and grows the legend by a pixel, so its Resize handler
    ''' rebuilds it with the new row height.
    ''' </summary>
    Private Sub mnuTemLeySiNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTemLeySiNo.Click
        mnuTemLeySiNo.Checked = Not mnuTemLeySiNo.Checked
        miVista.capaActiva.LeyendaVisible = mnuTemLeySiNo.Checked
        picLeyenda.Height += 1
    End Sub

    ''' <summary>
    ''' Shows the shared table window for the active layer only when it has a table marked visible.
    ''' </summary>
    Private Sub mnuTemTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTemTab.Click

        Dim elaCapa As clsCapa

        If miVista.hayCapas Then
            If miVista.capaActiva Is Nothing Then Exit Sub
            elaCapa = miVista.capaActiva
            If elaCapa.HayTabla And elaCapa.TablaVisible Then
                If fTabla Is Nothing OrElse fTabla.IsDisposed Then
                    fTabla = frmTabla_2.Instance
                    Me.AddOwnedForm(fTabla)
                End If
                Me.AddOwnedForm(fTabla)
                fTabla.LaCapa = elaCapa
                fTabla.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only shape layers get the query dialog; on OK the filter text becomes the layer's selection
    ''' filter and the view is refreshed.
    ''' </summary>
    Private Sub mnuTemSQL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTemSQL.Click

        If miVista.capaActiva.Tipo_Capa = TipoCapa.tipoShape Then

            Dim frmSQL As New frmConsulta_2(miVista.capaActiva, 1)
            If frmSQL.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                CType(miVista.capaActiva, clsCapaShape).FiltroSeleccion = frmSQL.TextoFiltro
                miVista.RefrescaEstaVista(True, True)
                miVista.HayCambios = True
                ElProyecto.HayCambios = True
            End If
            frmSQL.Close()
            frmSQL.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Items 1 to 4 become steps of +999 (to the last position), +1, -1 and -999 (to the first),
    ''' which mueveCapa clamps; any other index leaves the step at 0 and nothing moves.
    ''' </summary>
    Private Sub mnuTemMov_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTemMov_1.Click, mnuTemMov_2.Click, mnuTemMov_3.Click, mnuTemMov_4.Click
        Dim miItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If miItem.Name = "" Then Exit Sub

        Dim nAux As Integer = funGene.funMisce.getIndex(miItem.Name)
        Dim i As Integer

        Select Case nAux
            Case 1
                i = 999
            Case 2
                i = 1
            Case 3
                i = -1
            Case 4
                i = -999
        End Select
        mueveCapa(i)
    End Sub

    Private Sub mnuPop_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPop.DropDownOpening

    End Sub

#End Region


End Class
