' Project handling and data navigation for the main slug-test form. fIniProyecto builds
' ProyectoActual, either a new project or one loaded from a file. It then points the chained data
' forms at the first well, test and interpretation, adds the wells point layer when the view lacks
' it, and rebuilds the tree. Events raised by fDatProyec, fDatPozo and fDatEnsayo pass each
' selection one level down: project to well, well to test, test to interpretation. The same events
' add tree nodes and glass buttons or rebuild them, and keep labels, status panels and tooltips in
' step. Shared state includes ProyectoActual, misFormus, the reusable fGrafi and fNotas windows,
' and the bMeMeto guard used while resizing.
Imports funGDI.funCTablaNew.TipoDato
Imports funGDI.funCTablaNew
Imports brimeTec.clsTablaInMemory
Imports funGene.clsMathParser
Imports funGene.clsRegEx
Imports funGene.funConstantes
Imports funGene.funDeclara
Imports funSuiteCH.funPaises

Imports brimeTec.clsCapa
Imports brimeTec.clsCapaABD

Imports funSLUG.funDeclara.metodo_interpreta
Imports funTrasero.funDeclara

Imports System.Reflection.Assembly
Imports System.Runtime
Imports System.Text

Imports Microsoft.VisualBasic.FileIO
Imports System.Threading


Imports funGene.funNumeros
Imports funTrasero
Imports braraZo
Imports funGene
Imports funGDI

Partial Public Class frmSlug
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Texts come from two places: shared funGene/funSLUG constants, and this form's own resources
    ''' read in the culture set just below. If anything throws, the texts already assigned keep the
    ''' new language and the rest keep their old ones, and idiomaError is given the language code.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Dim oResourceManager As New System.Resources.ResourceManager(GetType(frmSlug))

            ' This must come before any GetString call. GetString without a culture argument uses
            ' CurrentUICulture of the calling thread to choose which localized resources to read.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(funDeclara.idiomaAplicacion)

            Me.Text = oResourceManager.GetString("titulo")

            'Textos de los menús propios de este formulario
            mnuPro.Text = "&" & funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_PROYECTO)

            ' The leading "&" makes the first letter the menu's access key. ToUpperFirst
            ' capitalizes the shared constant so it reads as a menu caption.
            mnuProOpen_0.Text = "&" & funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_NUEVO)
            mnuProOpen_1.Text = "&" & funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_ABRIR) & "..."
            mnuProCerrar.Text = "&" & funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_CERRAR)
            mnuProGuardar.Text = "&" & funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_GUARDAR)
            ' Unlike the items above, Save As gets no "&" prefix, so it has no access key. The
            ' trailing "..." matches the Open item.
            mnuProComo.Text = funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_GUARDARCOMO) & "..."
            mnuProPropis.Text = oResourceManager.GetString("mnu_08")
            mnuProPropis_2.Text = oResourceManager.GetString("mnu_09")
            mnuProConfig.Text = oResourceManager.GetString("mnu_1A")
            mnuProConfigPag.Text = oResourceManager.GetString("mnu_1A1")
            mnuProConfigImp.Text = oResourceManager.GetString("mnu_1A2")

            mnuProPrint.Text = oResourceManager.GetString("mnu_1B")
            mnuProWord.Text = oResourceManager.GetString("mnu_1D")
            mnuProFin.Text = oResourceManager.GetString("mnu_1C")

            mnuVer.Text = oResourceManager.GetString("mnu_2")
            mnuVerLey.Text = oResourceManager.GetString("mnu_21")
            mnuVerLey_1.Text = oResourceManager.GetString("mnu_211")
            mnuVerLey_2.Text = oResourceManager.GetString("mnu_212")

            mnuHer.Text = oResourceManager.GetString("mnu_5")
            mnuHerOpti.Text = oResourceManager.GetString("mnu_51")
            mnuHerCurva.Text = oResourceManager.GetString("mnu_52")
            mnuHerIdioma.Text = oResourceManager.GetString("mnu_53")
            mnuHerIdioma_1.Text = oResourceManager.GetString("mnu_531")
            mnuHerIdioma_2.Text = oResourceManager.GetString("mnu_532")

            mnuVen.Text = oResourceManager.GetString("mnu_6")
            mnuVenInd.Text = oResourceManager.GetString("mnu_61")
            mnuVenInd_0.Text = oResourceManager.GetString("mnu_611")
            mnuVenInd_1.Text = oResourceManager.GetString("mnu_612")
            mnuVenInd_2.Text = oResourceManager.GetString("mnu_613")
            mnuVenHijo_1.Text = oResourceManager.GetString("mnu_62")
            mnuVenHijo_2.Text = oResourceManager.GetString("mnu_63")
            mnuVenHijo_3.Text = oResourceManager.GetString("mnu_64")
            mnuVenHijo_4.Text = oResourceManager.GetString("mnu_65")
            mnuVenHijo_5.Text = oResourceManager.GetString("mnu_66")
            mnuVenHijo_6.Text = oResourceManager.GetString("mnu_67")
            mnuVenHijo_10.Text = oResourceManager.GetString("mnu_68")
            mnuVenHijo_11.Text = oResourceManager.GetString("mnu_69")

            mnuAyu.Text = oResourceManager.GetString("mnu_7")
            mnuAyuMan.Text = oResourceManager.GetString("mnu_71")
            mnuAyuAce.Text = oResourceManager.GetString("mnu_72")


            ' Popup items take the shared constants unchanged, with no capitalization and no
            ' access key.
            mnuPop_1.Text = funGene.funDeclara.APLI_GENE_ITEM_ANADIR
            mnuPop_2.Text = funGene.funDeclara.APLI_GENE_ITEM_EDITAR
            mnuPop_3.Text = funGene.funDeclara.APLI_GENE_ITEM_BORRAR

            cmdBoton_0.ToolTipText = funGene.funDeclara.APLI_GENE_ITEM_SALIR
            cmdBoton_1.ToolTipText = funGene.funDeclara.APLI_GENE_AVISO77
            cmdBoton_2.ToolTipText = oResourceManager.GetString("ttt_02")

            cmdBoton_11.ToolTipText = funGene.funDeclara.APLI_GENE_NUEVOPROYECTO
            cmdBoton_12.ToolTipText = funGene.funDeclara.APLI_GENE_ABRIRPROYECTO
            cmdBoton_13.ToolTipText = funGene.funDeclara.APLI_GENE_GUARDARPROYECTO
            cmdBoton_14.ToolTipText = funPibe.funDeclara.APLI_PIBE_IMPORTAENSAYO

            cmdBoton_21.ToolTipText = funGene.funDeclara.APLI_GENE_ROTU_ENTORNO
            cmdBoton_22.ToolTipText = funGene.funExtensiones.ToUpperFirst(funSLUG.funDeclara.APLI_SLUG_ITEM_INTERPRETA)
            cmdBoton_23.ToolTipText = funTrasero.funDeclara.APLI_TRASERO_VER_GRAFICO
            cmdBoton_24.ToolTipText = oResourceManager.GetString("ttt_24")

            cmdBoton_91.ToolTipText = funGene.funDeclara.APLI_GENE_ROTU_MANUAL
            cmdBoton_92.ToolTipText = funSLUG.funDeclara.APLI_SLUG_ROTU_ACERCA

            lbl_1.Text = funGene.funDeclara.APLI_GENE_ITEM_PROYECTO.ToUpper
            ' The rotu texts are stored in shared funDeclara fields so other code can read them.
            ' The tree builders below, for example, label every measurements node with sRotu4, so
            ' this method must have run before any tree is built.
            funDeclara.sRotu1 = oResourceManager.GetString("rotu_1")
            funDeclara.sRotu2 = oResourceManager.GetString("rotu_2")
            funDeclara.sRotu3 = oResourceManager.GetString("rotu_3")
            funDeclara.sRotu4 = oResourceManager.GetString("rotu_4")
            sTituloVista = oResourceManager.GetString("tituloVista")

        Catch ex As Exception
            funGene.funDeclara.idiomaError(funDeclara.idiomaAplicacion)
        End Try

    End Sub

    ''' <summary>
    ''' With bConfirmar False the project is closed without asking. With True, mePuedoCerrar
    ''' decides, and OrElse ensures it runs only in that case. Closing never leaves the form without
    ''' a project: fIniProyecto is called with a fresh clsArchivo and the form is rebuilt around the
    ''' replacement project. Returns whether the close happened.
    ''' </summary>
    Public Function fFinProyecto(ByVal bConfirmar As Boolean) As Boolean


        If Not (bConfirmar) OrElse (bConfirmar AndAlso mePuedoCerrar) Then
            fIniProyecto(New clsArchivo, False)
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Returns True on every path. The order matters: the project first, then the child forms'
    ''' items, then the layer check, tree, project switch and change reset.
    ''' </summary>
    Private Function fIniProyecto(ByVal oArchivo As funGene.clsArchivo, ByVal bCoNuevo As Boolean) As Boolean

        Dim oCapa As brimeTec.clsCapa

        ' An empty full name means there is no file to read, so a new project is created.
        ' Otherwise the project is built from the given file.
        If oArchivo.NombreCompleto = "" Then  ' creacion de Proyecto nuevo: no arhivo
            ProyectoActual = New funSLUG.clsProyectoSlugTest(eseExe)
        Else ' es abrir proyecto existente: se carga su archivo
            ProyectoActual = New funSLUG.clsProyectoSlugTest(oArchivo, eseExe)
            If ProyectoActual.Archivo.NombreCompleto <> "" Then
            End If
            ' A loaded project without wells is thrown away and replaced by a new one before the
            ' child forms below index LosPozos(0).
            If Not (ProyectoActual.HayPozos) Then ProyectoActual = New funSLUG.clsProyectoSlugTest(eseExe)
        End If

        actualizaPestas(-1, False)
        ' Each child form takes item 0 of the object held by the form above it. The assignments
        ' therefore have to run top-down: fDatEnsayo reads fDatPozo.Pozo, and fDatInter reads
        ' fDatEnsayo.Ensayo.
        fDatPozo.Pozo = ProyectoActual.LosPozos(0)
        fDatEnsayo.Ensayo = fDatPozo.Pozo.LosEnsayos(0)
        fDatInter.Interpretacion = fDatEnsayo.Ensayo.LasInterpretaciones(0) ' 21-SEPTIEMBRE-2015
        sNombreOri = ProyectoActual.Nombre

        ' The InfoEle tag "_capaSlug_puntos_" is the one meteCapasPIBE stamps on its layer.
        ' Searching for it first stops a second copy being added when the loaded project already
        ' holds the layer.
        oCapa = ProyectoActual.Vista.buscaPorInfoEle("_capaSlug_puntos_")
        If oCapa Is Nothing Then meteCapasPIBE()

        creaTreeView()

        cambiaProyecto()

        descartaCambios()

        Return True

    End Function
    ''' <summary>
    ''' Returns True at once when there is no project or bNoseGrabaProyecto is set. Otherwise it
    ''' merges every child form's change flag into the project, asks compruebaCambios, refreshes
    ''' dirTrabajo, and lets sePuedeCerrar give the answer.
    ''' </summary>
    Public Function mePuedoCerrar() As Boolean

        Dim fChild As funGene.funDeclara.IFormuChild
        Dim bSal As Boolean

        If ProyectoActual Is Nothing OrElse bNoseGrabaProyecto Then Return True

        For Each fChild In misFormus
            ' The flags are combined with Or, so one changed child marks the project as changed,
            ' and a flag the project already had is never cleared here.
            ProyectoActual.HayCambios = ProyectoActual.HayCambios Or fChild.HayCambios
        Next

        bSal = ProyectoActual.compruebaCambios

        ' The working folder follows the project file's folder. An unsaved project keeps the
        ' previous dirTrabajo, and if that is empty too, the examples folder is used.
        If ProyectoActual.Archivo.NombreCompleto <> "" Then
            dirTrabajo = ProyectoActual.Archivo.PathBarra
        End If
        If dirTrabajo = "" Then dirTrabajo = dirEjemplos

        If ProyectoActual.sePuedeCerrar Then
            ' si se ha cerrado el proyecto sin hacer grandes cambios
            ' lo anotamos en el Registro, por si acaso lo abriera mas tarde
            If bSal And Not (ProyectoActual.HayCambios) Then registraAcceso()

            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Builds an in-memory point layer named PozosProyecto with fields ID, TIPO, NOMBRE and COTA
    ''' and a single legend symbol. It adds one placeholder point, tries to write the layer as a
    ''' shapefile in the TEMP folder, and adds it to the project view. Returns True in every case.
    ''' </summary>
    Private Function meteCapasPIBE() As Boolean

        ' 8-FEBRERO-2014
        ' memoria: porq herramientas de RTE usen piezometros, almenos 
        Dim oFC As clsArchivo
        Dim oCampos, oLeyenda As ArrayList
        Dim oFila() As Object
        Dim oCapaPun As brimeTec.clsCapaShape
        Dim nCampo As Integer = 0
        Dim oPunto As brimeTec.clsShapePunto
        Dim oSim As clsSimbolo

        oCampos = New ArrayList

        ' These field definitions fix the column order of the row added below: ID 1, TIPO "P1",
        ' and empty NOMBRE and COTA.
        oCampos.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))
        oCampos.Add(New clsCampo("TIPO", "System.String", 11, 0, "", False, False, ""))
        oCampos.Add(New clsCampo("NOMBRE", "System.String", 30, 0, "", False, False, ""))
        oCampos.Add(New clsCampo("COTA", "System.String", 11, 0, "", False, False, ""))

        oCapaPun = New brimeTec.clsCapaShape("PozosProyecto", brimeTec.funCapas.TipoFormas.PUNTOS, oCampos)
        oCapaPun.Visible = True
        oCapaPun.InfoEle = "_capaSlug_puntos_"
        ' The legend symbol below carries the key "P1", the same text the single row stores in
        ' TIPO, the field named here.
        oCapaPun.CAMPO = "TIPO"
        ' meto la leyenda
        oLeyenda = New ArrayList

        nCampo = 1 ' en capaICGC, el indice empieza en 1
        ' The colours are passed as packed ARGB integers through ToArgb, both fully opaque.
        oSim = New clsSimbolo(nCampo, "P1", 11, Color.FromArgb(255, 0, 0, 192).ToArgb, 12,
                              True, Color.FromArgb(255, 0, 0, 255).ToArgb, -1)
        oSim.sTexto = "Pozo"
        oLeyenda.Add(oSim)
        oSim = Nothing

        oCapaPun.MiLeyenda = oLeyenda
        oLeyenda = Nothing

        ' el archivo lo creamos para la tabla de ENSAYOS
        oFC = New clsArchivo(System.Environment.GetEnvironmentVariable("TEMP") & "\SLUG_Puntos.shp", "", "", "")

        ' Points are added with ModoEdicion True, and the mode is turned off again before the
        ' layer is written.
        oCapaPun.ModoEdicion = True
        ' One placeholder point at (1000, 1000) is enough for the layer to hold a feature.
        oPunto = New brimeTec.clsShapePunto(1000, 1000)
        oFila = New Object() {1, "P1", "", ""}
        oCapaPun.Add(oPunto, oFila)
        oPunto = Nothing
        oCapaPun.BND.ExtentPlus(1000)

        ' como cambia la ruta del archivo-capa, se cambia el NOmbre interno de la capa
        oCapaPun.ModoEdicion = False
        ' If writing fails the layer is still added to the view, only without Archivo,
        ' bParaBorrar and the cleared change flag.
        If oCapaPun.ficheroCapaEscribe(oFC) Then
            oFC.Nombre = oCapaPun.Nombre
            oFC.Descripcion = oCapaPun.Descripcion
            oFC.Filtro = oCapaPun.Filtro
            oFC.Fecha = Now
            oCapaPun.Archivo = oFC
            oCapaPun.bParaBorrar = True
            oCapaPun.HayCambios = False
        End If

        ' The layer goes into the view whether or not the write above succeeded.
        ProyectoActual.Vista.Add(oCapaPun)
        oCapaPun = Nothing

        Return True

    End Function
    ''' <summary>
    ''' The graph is built first. When creaGrafico returns Nothing or an empty graph, no window is
    ''' opened or changed. An open graph window is reused by swapping its data; a missing or
    ''' disposed one is obtained from frmGraficoSlug.Instance.
    ''' </summary>
    Private Sub muestraGrafico(ByVal esaInterpretacion As funSLUG.clsInterpretaSlug)
        Dim oGrafico As funTrasero.clsGrafico

        ' creamos el grafico del tipo que calcula el modelo
        oGrafico = creaGrafico(esaInterpretacion, False)

        If oGrafico Is Nothing OrElse oGrafico.Count <= 0 Then Exit Sub

        ' A closed form is disposed and cannot be shown again, so IsDisposed sends this path to a
        ' new instance.
        If fGrafi Is Nothing OrElse fGrafi.IsDisposed Then
            fGrafi = funSLUG.frmGraficoSlug.Instance(oGrafico, esaInterpretacion)
        Else
            ' ya esta abierto, simplemente cambiado los datos
            fGrafi.ElGrafico = oGrafico
            fGrafi.Interpretacion = esaInterpretacion
        End If

        fGrafi.Show()
        ' Show alone does not restore a minimized window, so its state is reset before
        ' BringToFront.
        If fGrafi.WindowState = FormWindowState.Minimized Then
            fGrafi.WindowState = FormWindowState.Normal
        End If
        fGrafi.BringToFront()

    End Sub
    ''' <summary>
    ''' The IsNot test compares references. Picking a different interpretation object, even one with
    ''' the same data, rebuilds the graph through muestraGrafico. Editing the one already shown
    ''' tries funSlug.refrescaGrafico on the existing graph, and only redraws in place when that
    ''' returns True.
    ''' </summary>
    Private Sub refrescaGrafico(ByVal esaInterpretacion As funSLUG.clsInterpretaSlug)
        Dim oG As funTrasero.clsGrafico

        ' 12/03/2014
        ' si es alase, variante de Un Pote, MUESTRA el grafico de la Slug, pero RECALCULA el grafico del modelo (y cambia su tipo)
        ' llamada al Fx que calcula el grafico (de SLug) y lo pasa al grafico de fGrafi
        ' si esta cerrada, la abre y le mete los datos
        If fGrafi Is Nothing OrElse fGrafi.IsDisposed OrElse fGrafi.Interpretacion IsNot esaInterpretacion Then
            muestraGrafico(esaInterpretacion)
        Else
            oG = fGrafi.ElGrafico
            If funSLUG.funSlug.refrescaGrafico(esaInterpretacion.MiEnsayo, esaInterpretacion, oG) Then
                fGrafi.Interpretacion = esaInterpretacion
                fGrafi.refrescar(True, True)
            Else
                ' When the in-place update reports failure, the graph is rebuilt from scratch
                ' instead.
                muestraGrafico(esaInterpretacion)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The notes window is reused while it is alive and recreated once closed. It is owned by this
    ''' form, so it stays above it. Its size and margin depend on the MODO of fDatInter's current
    ''' interpretation, not on elTexto, so callers should pass text for that interpretation.
    ''' </summary>
    Private Sub muestraNotas(ByVal elTexto As String)

        ' el frmis esta abierto, le damos refresh
        If fNotas Is Nothing OrElse fNotas.IsDisposed Then fNotas = New braraZo.frmNotas
        AddOwnedForm(fNotas)
        fNotas.Titulo = funPibe.funDeclara.APLI_PIBE_AVISO155

        fNotas.Texto = elTexto

        ' Cooper gets a 675x500 window, AltaConduc 650x350, both with margin 2. Every other method
        ' gets 400x175 with margin 25.
        If fDatInter.Interpretacion.MODO = funSLUG.funDeclara.metodo_interpreta.Cooper Then
            ' Cooper and high-conductivity reports list their iterations: larger windows, small margin
            fNotas.MargenIzda = 2
            fNotas.Ventana = New Rectangle(10, 10, 675, 500)
        ElseIf fDatInter.Interpretacion.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc Then
            fNotas.MargenIzda = 2
            fNotas.Ventana = New Rectangle(10, 10, 650, 350)
        Else
            ' para la compresion del fRTF
            fNotas.MargenIzda = 25

            fNotas.Ventana = New Rectangle(10, 10, 400, 175)
        End If

        fNotas.Show()
        fNotas.BringToFront()

    End Sub
    ''' <summary>
    ''' The loop runs backwards because RemoveAt shifts the later controls down. With glass buttons
    ''' at 3 and 4, a forward loop would remove 3, move the other button into slot 3, then test slot
    ''' 4 and skip it. Controls of other types in panBotones are left alone.
    ''' </summary>
    Private Sub quitarBotonesGlass()
        Dim idx As Integer

        ' de momento, quitar todos los que hay

        For idx = panBotones.Controls.Count - 1 To 0 Step -1
            If TypeOf (panBotones.Controls(idx)) Is GlassButton Then
                panBotones.Controls.RemoveAt(idx)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Redraws every panel in apicPanel. RefrescaPanel calls it after each change.
    ''' </summary>
    Public Sub RefresBarEstado()
        Dim idx As Integer

        For idx = 0 To apicPanel.Length - 1
            apicPanel(idx).dibujaMe()
        Next

    End Sub
    ''' <summary>
    ''' nPanel indexes apicPanel directly, so a value outside its bounds throws. Alignment changes
    ''' only when _alin is given, and is upper-cased, so "cl" becomes "CL". The tooltip is always
    ''' replaced, so a call without sToolTip overwrites any earlier tooltip with an empty string.
    ''' </summary>
    Public Sub RefrescaPanel(ByVal nPanel As Integer, ByVal sValor As String,
                             Optional ByVal _alin As String = "", Optional ByVal sToolTip As String = "")

        ' manejar todo lo que tenga que ver con los 4 paneles que relatan el
        ' estado de la app

        ' valor del panel
        apicPanel(nPanel).miTexto = sValor

        If _alin <> "" Then
            apicPanel(nPanel).miAlineacion = _alin.ToUpper
        End If
        elToolTip.SetToolTip(apicPanel(nPanel).miPanel, sToolTip) ' pasamos el ToolTip

        RefresBarEstado()

    End Sub
    ''' <summary>
    ''' The recent-files menu is rebuilt only when EscribeUltimoAcceso reports that it wrote the
    ''' current file name under this product's name.
    ''' </summary>
    Public Sub registraAcceso()

        If funMisce.EscribeUltimoAcceso(System.Windows.Forms.Application.ProductName,
           ProyectoActual.Archivo.NombreCompleto, 5) Then
            actualizaMenuLista()
        End If

    End Sub
    ''' <summary>
    ''' Assigns IDE values 1..n in list order. The tree handlers find a well's node at IDE - 1, so
    ''' IDE has to match position; wells with IDE 1, 3, 4 become 1, 2, 3.
    ''' </summary>
    Private Sub renumeraPuntos()

        Dim ordP As Integer = 0
        Dim oPozo As funSLUG.clsPozoEnsayo

        For Each oPozo In ProyectoActual.LosPozos

            ordP += 1

            oPozo.IDE = ordP

        Next

    End Sub
    ''' <summary>
    ''' Calls sacaDatos on every child form in misFormus, in list order.
    ''' </summary>
    Private Sub sacaDatos()

        Dim fChild As funGene.funDeclara.IFormuChild

        For Each fChild In misFormus
            fChild.sacaDatos()
        Next

    End Sub
    ''' <summary>
    ''' X is clamped to the tMinWidth..tMaxWidth range; with limits 150 and 400, X = 500 becomes
    ''' 400. The call returns at once while bMeMeto is False, which is the state during the width
    ''' change below, so any nested call made then does nothing.
    ''' </summary>
    Public Sub SizeControls(ByVal X As Integer)

        ' ahora no valen los Anclajes. Lanzaremos control a control
        Dim W As Integer

        If Not bMeMeto Then Exit Sub

        X = funMates.fMax(tMinWidth, funMates.fMin(X, tMaxWidth))

        If bVerLeyenda Then

            objIzq.Visible = True
            imgSplitter.Visible = True

            objIzq.Width = X
            imgSplitter.Left = X
            imgSplitter.Top = objIzq.Top
            imgSplitter.Height = objIzq.Height

            ' si esta ordinaria, pues le miro el ancho de los botones y lo paso a la form
            ' el nuevo tamanyo de la form sera la suma de todos los anchos
            If WindowState = FormWindowState.Normal Then
                ' W starts as the width of the window frame. Example: Width 1000 with a client
                ' width of 984 gives 16. With panPestas 200 and splitter 5, W = 200 + 5 + 450 + 16
                ' + 12 = 683.
                W = Width - ClientRectangle.Width
                ' la suma: Width es el ancho de toda la form, y ClientRectangle.Width el del marco
                ' asi q la diferencia es el margen por donde cogemos la form para arrastrarla
                ' y que no tiene nada que ver con el interior
                ' luego al ClientRect le restamos los margenesde la izq,donde estan los botones,
                ' y los de la derecha, donde dejo 450
                ' 26-04-2010: aumento 12 pixels extras de tolerancia (por abajo o por arriba)
                W = panPestas.Width + imgSplitter.Width + 450 + W + 12

                bMeMeto = False
                ' The form only ever grows here, never shrinks, and MinimumSize keeps its height
                ' while its width becomes W.
                If Width < W Then Width = W
                MinimumSize = New Size(W, MinimumSize.Height)
                bMeMeto = True
                ' The status bar layout is redone by calling its Resize handler directly.
                picEstado_Resize(picEstado, New EventArgs)
            End If

        Else
            objIzq.Visible = False
            imgSplitter.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' With no project, the title and the four status panels are cleared, the first three aligned
    ''' "CL" and the last "CC", and bHayProyecto is set to False. Otherwise the title is built from
    ''' the project and the panels are refreshed.
    ''' </summary>
    Private Sub TituloForm()
        If ProyectoActual Is Nothing Then
            Text = ""

            RefrescaPanel(0, "", "CL")
            RefrescaPanel(1, "", "CL")
            RefrescaPanel(2, "", "CL")
            RefrescaPanel(3, "", "CC")

            bHayProyecto = False

            Exit Sub
        End If

        Text = ProyectoActual.Archivo.NombreArchivo()

        ' Example: a project named "Obra" with a saved file shows "Obra (" plus
        ' NombreArchivoExtension plus ")". An unsaved one shows just "Obra".
        Text = ProyectoActual.Nombre & If(ProyectoActual.Archivo.NombreCompleto <> "",
                " (" & ProyectoActual.Archivo.NombreArchivoExtension & ")", "")

        actualizaPanel()

        bHayProyecto = True

    End Sub
    ''' <summary>
    ''' Leaves only this data panel shown; under Mono, BringToFront alone does not change which docked
    ''' MDI child is on top.
    ''' </summary>
    Private Sub soloVisible(ByVal esaForm As Form)
        esaForm.Visible = True
        ' The test compares references, so only that exact instance stays visible. Forms outside
        ' misFormus are not touched.
        For Each oForm As Form In misFormus
            If Not oForm Is esaForm Then oForm.Visible = False
        Next
    End Sub
    ''' <summary>
    ''' verPozo, verEnsayo and verInterpreta show whatever item their form already holds. Only
    ''' verMedidas assigns its item before showing.
    ''' </summary>
    Private Sub verPozo(ByVal esePozo As funSLUG.clsPozoEnsayo)

        fDatPozo.Visible = True
        fDatPozo.BringToFront()
        soloVisible(fDatPozo)
        fDatPozo.Activate()

    End Sub
    Private Sub verEnsayo(ByVal eseEnsayo As funSLUG.clsEnsayoSlug)

        fDatEnsayo.Visible = True
        fDatEnsayo.BringToFront()
        soloVisible(fDatEnsayo)
        fDatEnsayo.Activate()

    End Sub
    Private Sub verMedidas(ByVal eseEnsayo As funSLUG.clsEnsayoSlug)
        ' The test is assigned before the form is shown, so the measurement form opens on the test
        ' that was passed in.
        fDatMedida.Ensayo = eseEnsayo
        fDatMedida.Visible = True
        fDatMedida.BringToFront()
        soloVisible(fDatMedida)
        fDatMedida.Activate()
    End Sub
    Private Sub verInterpreta(ByVal esaInterpreta As funSLUG.clsInterpretaSlug)

        fDatInter.Visible = True
        fDatInter.BringToFront()
        soloVisible(fDatInter)
        fDatInter.Activate()

    End Sub
    ''' <summary>
    ''' The case number comes from the button's name through getIndex, so cmdBoton_13 gives 13 and
    ''' saves. Most cases reuse the menu handlers, and indexes without a case do nothing. The
    ''' Handles list and the name suffixes must stay in agreement.
    ''' </summary>
    Public Sub cmdBoton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdBoton_0.Click, cmdBoton_11.Click, cmdBoton_12.Click, cmdBoton_13.Click,
                cmdBoton_22.Click, cmdBoton_23.Click, cmdBoton_21.Click, cmdBoton_91.Click,
                cmdBoton_92.Click, cmdBoton_1.Click, cmdBoton_24.Click, cmdBoton_14.Click,
                cmdBoton_2.Click

        ' con este procedimiento, controlamos los click's en todos los toolbutton.
        Dim oBoton As System.Windows.Forms.ToolStripButton
        Dim nIndex As Integer

        ' The assignment converts the sender implicitly, so a sender that is not a ToolStripButton
        ' throws InvalidCastException.
        oBoton = sender
        nIndex = funMisce.getIndex(oBoton.Name)

        Select Case nIndex

            ' proyecto
            Case 0 : cerrarAplicacion()
            Case 1
            Case 2 : mnuProWord_Click(sender, e)
            ' The menu item, not the button, is passed as sender, so mnuProOpen_Click receives the
            ' same sender a menu click would give.
            Case 11 : mnuProOpen_Click(mnuProOpen_0, e) ' nuevo
            Case 12 : mnuProOpen_Click(mnuProOpen_1, e)
            Case 13 : mnuProGuardar_Click(sender, e)
            Case 14

            Case 21 : mnuProPropis_Click(sender, e)
            Case 22 : mnuHerOpti_Click(sender, e)
            Case 23 : mnuVenHijo_Click(mnuVenHijo_10, e)
            Case 24 : mnuVenHijo_Click(mnuVenHijo_11, e)

            ' ayuda
            Case 91 : funPropis.muestraAyuda()
            Case 92 : funPropis.muestraAcercaDe(False)

        End Select


    End Sub
    ''' <summary>
    ''' This is the first link of the selection chain: a well picked in the project form becomes
    ''' fDatPozo's well. fDatPozo_ActualItem and fDatEnsayo_ActualItem carry the selection on down.
    ''' </summary>
    Private Sub fDatProyec_ActualItem(esePozo As funSLUG.clsPozoEnsayo) _
        Handles fDatProyec.ActualItem

        fDatPozo.Pozo = esePozo

    End Sub
    ''' <summary>
    ''' A project rename updates the window title, the lbl_1 tooltip and status panel 1.
    ''' </summary>
    Private Sub fDatProyec_CambiaNombre() _
        Handles fDatProyec.CambiaNombre

        TituloForm()

        elToolTip.SetToolTip(lbl_1, ProyectoActual.Nombre)

        actualizaPanel(1)

    End Sub
    ''' <summary>
    ''' Edited values are pulled from the form before the toolbar is refreshed, so the toolbar sees
    ''' the new data.
    ''' </summary>
    Private Sub fDatProyec_HeCambiado() Handles fDatProyec.HeCambiado

        fDatProyec.sacaDatos()

        actualizaBarHer()

    End Sub
    ''' <summary>
    ''' Adds a well node with the same shape the other handlers expect: well, then its first test,
    ''' then under the test a measurements node and the test's first interpretation. This assumes
    ''' the well has a test and the test an interpretation, or indexing throws. The node for a well
    ''' with IDE 3 is named "pozo_3".
    ''' </summary>
    Private Sub fDatProyec_NuevoPozo(esePozo As funSLUG.clsPozoEnsayo, bVerPozo As Boolean) _
        Handles fDatProyec.NuevoPozo

        Dim nId As Integer = ProyectoActual.LosPozos.Count
        Dim nodo0, nodo1, nodo2 As TreeNode

        nodo0 = treeV_1.Nodes.Add(funHidro.funDeclara.APLI_HIDRO_ITEM_POZO.ToUpper & ": " & esePozo.Nombre)
        nodo0.Name = "pozo_" & esePozo.IDE.ToString
        nodo0.Tag = esePozo

        nodo1 = nodo0.Nodes.Add(funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO.ToUpper & ": " & CType(esePozo.LosEnsayos(0), funSLUG.clsEnsayoSlug).Nombre)
        nodo1.Name = "ensayo_" & CType(esePozo.LosEnsayos(0), funSLUG.clsEnsayoSlug).IDE.ToString
        nodo1.Tag = CType(esePozo.LosEnsayos(0), funSLUG.clsEnsayoSlug)

        ' el nodo de medidas
        nodo2 = nodo1.Nodes.Add(funDeclara.sRotu4)
        nodo2.Name = "medidas"
        ' The measurements node carries the test itself as Tag, so whatever handles its click
        ' receives a test.
        nodo2.Tag = CType(esePozo.LosEnsayos(0), funSLUG.clsEnsayoSlug)

        nodo2 = nodo1.Nodes.Add(funSLUG.funDeclara.APLI_SLUG_ITEM_INTERPRETA.ToUpper & ": " & CType(esePozo.LosEnsayos(0), funSLUG.clsEnsayoSlug).LasInterpretaciones(0).Nombre)
        nodo2.Name = "interpreta_" & CType(esePozo.LosEnsayos(0), funSLUG.clsEnsayoSlug).LasInterpretaciones(0).IDE.ToString
        nodo2.Tag = CType(esePozo.LosEnsayos(0), funSLUG.clsEnsayoSlug).LasInterpretaciones(0)

        Dim oB As GlassButton

        ' nId is the well count read when the event fired. The new button is then selected by
        ' calling its click handler directly, as if the user had clicked it.
        oB = creaBotonGlassParaNombre(nId, esePozo)
        glBoton_Click(oB, New EventArgs)

    End Sub
    ''' <summary>
    ''' The tree is rebuilt and the well buttons are recreated, instead of removing just one node.
    ''' When the legend is shown, the tree's visibility follows mnuVerLey_2 and tab 0 is selected.
    ''' </summary>
    Private Sub fDatProyec_QuitarPozo(esePozo As funSLUG.clsPozoEnsayo) _
        Handles fDatProyec.QuitarPozo

        ' 1. quitar todos los pozos de la lista
        ' 2. meterlos todos, reemryando la lista

        ' quito todos los nodos
        creaTreeView()

        creaBotonesGlass(1)
        If bVerLeyenda Then
            treeV_1.Visible = mnuVerLey_2.Checked
            actualizaPestas(0, mnuVerLey_2.Checked)
        End If

    End Sub
    ''' <summary>
    ''' Removing all wells clears the buttons without recreating any, then rebuilds the tree.
    ''' </summary>
    Private Sub fDatProyec_QuitarTodos() _
        Handles fDatProyec.QuitarTodos

        ' quito todos los botones de pozo
        quitarBotonesGlass()
        creaTreeView()

    End Sub
    ''' <summary>
    ''' The well is assigned before switching to tab 2, so the tab opens on that well.
    ''' </summary>
    Private Sub fDatProyec_VerPozo(esePozo As funSLUG.clsPozoEnsayo) _
        Handles fDatProyec.VerPozo

        fDatPozo.Pozo = esePozo ' pongo ese dato
        actualizaPestas(2, mnuVerLey_2.Checked)

    End Sub
    Private Sub fDatPozo_ActualItem(eseItem As funSLUG.clsEnsayoSlug) _
        Handles fDatPozo.ActualItem

        fDatEnsayo.Ensayo = eseItem

    End Sub
    ''' <summary>
    ''' A well rename updates lbl_2 and its tooltip and status panel 2, and also the entry for that
    ''' well in the project form's list.
    ''' </summary>
    Private Sub fDatPozo_CambiaNombre() _
        Handles fDatPozo.CambiaNombre

        elToolTip.SetToolTip(lbl_2, fDatPozo.Pozo.Nombre)
        lbl_2.Text = funHidro.funDeclara.APLI_HIDRO_ITEM_POZO.ToUpper & ": " & fDatPozo.Pozo.Nombre
        actualizaPanel(2)

        fDatProyec.cambiaItemLista(fDatPozo.Pozo)

    End Sub
    Private Sub fDatPozo_CambiaPesta(nIndex As Integer) _
        Handles fDatPozo.CambiaPesta

        actualizaPestas(nIndex, mnuVerLey_2.Checked)

    End Sub
    Private Sub fDatPozo_CambiaTabla(eseItem As funSLUG.clsPozoEnsayo) _
        Handles fDatPozo.CambiaTabla

        fDatProyec.cambiaItemLista(eseItem)

    End Sub
    Private Sub fDatPozo_HeCambiado() Handles fDatPozo.HeCambiado

        fDatPozo.sacaDatos()

        actualizaBarHer()

    End Sub
    ''' <summary>
    ''' The well's node is found by position, Pozo.IDE - 1, which relies on IDE being 1-based and in
    ''' list order as renumeraPuntos leaves it. IDE 2 gives Nodes(1); a stale IDE selects the wrong
    ''' node or throws.
    ''' </summary>
    Private Sub fDatPozo_MeterItem(eseItem As funSLUG.clsEnsayoSlug, bVerItem As Boolean) _
        Handles fDatPozo.MeterItem

        Dim nId As Integer = fDatPozo.Pozo.LosEnsayos.Count

        Dim nodo0, nodo1, nodo2 As TreeNode
        Dim oB As GlassButton

        nodo0 = treeV_1.Nodes(fDatPozo.Pozo.IDE - 1)

        nodo1 = nodo0.Nodes.Add(funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO.ToUpper & ": " & eseItem.Nombre)
        nodo1.Name = "ensayo_" & eseItem.IDE.ToString
        nodo1.Tag = eseItem

        ' el nodo de medidas
        nodo2 = nodo1.Nodes.Add(funDeclara.sRotu4)
        nodo2.Name = "medidas"
        nodo2.Tag = eseItem

        nodo2 = nodo1.Nodes.Add(funSLUG.funDeclara.APLI_SLUG_ITEM_INTERPRETA.ToUpper & ": " & eseItem.LasInterpretaciones(0).Nombre)
        nodo2.Name = "interpreta_" & eseItem.LasInterpretaciones(0).IDE.ToString
        nodo2.Tag = eseItem.LasInterpretaciones(0)

        ' nId is the well's test count, passed to the new button. The button is then selected by
        ' calling its click handler directly.
        oB = creaBotonGlassParaNombre(nId, eseItem)
        glBoton_Click(oB, New EventArgs)

    End Sub
    ''' <summary>
    ''' Same rebuild as for wells, but the buttons are recreated with argument 2 instead of 1.
    ''' </summary>
    Private Sub fDatPozo_QuitarItem(eseItem As funSLUG.clsEnsayoSlug) _
        Handles fDatPozo.QuitarItem

        creaTreeView()

        creaBotonesGlass(2)
        If bVerLeyenda Then
            treeV_1.Visible = mnuVerLey_2.Checked
            actualizaPestas(0, mnuVerLey_2.Checked)
        End If

    End Sub
    Private Sub fDatPozo_QuitarTodos() _
        Handles fDatPozo.QuitarTodos

        quitarBotonesGlass()
        creaTreeView()

    End Sub
    Private Sub fDatPozo_VerItem(eseItem As funSLUG.clsEnsayoSlug) _
        Handles fDatPozo.VerItem

        fDatEnsayo.Ensayo = eseItem
        ' The test is assigned before switching to tab 3, so the tab opens on that test.
        actualizaPestas(3, mnuVerLey_2.Checked)

    End Sub
    Private Sub fDatEnsayo_ActualItem(eseItem As funSLUG.clsInterpretaSlug) _
        Handles fDatEnsayo.ActualItem

        fDatInter.Interpretacion = eseItem

    End Sub
    ''' <summary>
    ''' A change of level on the test form is passed on to the measurement form through
    ''' cambiaNivelInicial.
    ''' </summary>
    Private Sub fDatEnsayo_CambiaNivel(eseEnsayo As funSLUG.clsEnsayoSlug) _
        Handles fDatEnsayo.CambiaNivel

        fDatMedida.cambiaNivelInicial()

    End Sub
    ''' <summary>
    ''' A test rename updates lbl_3 and its tooltip and status panel 3, and also the test's entry in
    ''' the well form's list.
    ''' </summary>
    Private Sub fDatEnsayo_CambiaNombre() _
        Handles fDatEnsayo.CambiaNombre

        elToolTip.SetToolTip(lbl_3, fDatEnsayo.Ensayo.Nombre)
        lbl_3.Text = funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO.ToUpper & ": " & fDatEnsayo.Ensayo.Nombre
        actualizaPanel(3)

        fDatPozo.cambiaItemLista(fDatEnsayo.Ensayo)

    End Sub
    Private Sub fDatEnsayo_CambiaPesta(nIndex As Integer) _
        Handles fDatEnsayo.CambiaPesta

        actualizaPestas(nIndex, mnuVerLey_2.Checked)

    End Sub
    ''' <summary>
    ''' A change of test type rebuilds only the tree; the glass buttons are not touched.
    ''' </summary>
    Private Sub fDatEnsayo_CambiaTipoEnsayo() _
        Handles fDatEnsayo.CambiaTipoEnsayo

        creaTreeView()

        If bVerLeyenda Then
            treeV_1.Visible = mnuVerLey_2.Checked
            actualizaPestas(0, mnuVerLey_2.Checked)
        End If

    End Sub
    Private Sub fDatEnsayo_HeCambiado() Handles fDatEnsayo.HeCambiado

        fDatEnsayo.sacaDatos()

        actualizaBarHer()

    End Sub
    ''' <summary>
    ''' The test's node is reached as Nodes(Pozo.IDE - 1).Nodes(Ensayo.IDE - 1), so tests must be
    ''' the leading children of their well node, in IDE order. Pozo.IDE 1 with Ensayo.IDE 2 gives
    ''' Nodes(0).Nodes(1). The new interpretation node is appended after the test's existing
    ''' children.
    ''' </summary>
    Private Sub fDatEnsayo_MeterItem(eseItem As funSLUG.clsInterpretaSlug, bVerItem As Boolean) _
        Handles fDatEnsayo.MeterItem

        Dim nId As Integer = fDatEnsayo.Ensayo.LasInterpretaciones.Count
        Dim nodo0 As TreeNode
        Dim oB As GlassButton

        nodo0 = treeV_1.Nodes(fDatPozo.Pozo.IDE - 1).Nodes(fDatEnsayo.Ensayo.IDE - 1)

        nodo0 = nodo0.Nodes.Add(funGene.funExtensiones.ToUpperFirst(funSLUG.funDeclara.APLI_SLUG_ITEM_INTERPRETA) & ": " & eseItem.Nombre)
        nodo0.Name = "interpreta_" & eseItem.IDE.ToString
        nodo0.Tag = eseItem

        oB = creaBotonGlassParaNombre(nId, eseItem)
        glBoton_Click(oB, New EventArgs)

    End Sub

End Class
