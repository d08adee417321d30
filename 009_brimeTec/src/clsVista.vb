Imports funGene
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funTopo
Imports funGDI
Imports funGDI.funGDI
Imports funGDI.funRelleno
Imports braraZo.funVarios
Imports funCapas

Imports funVistas
Imports funGene.clsGlobal
Imports funTrasero.clsConsultas
Imports funHidro.clsHRestitucion
Imports SC = System.Convert
Imports System.Xml.Serialization

''' <summary>
''' This is one map view. It holds its layers in drawing order, a current map rectangle (the
''' base rectangle), a study area, a maximum extent and a history of earlier rectangles.
''' </summary>
<Serializable()> Public Class clsVista : Inherits clsGeoRectangulo : Implements IDibujable, funGene.funDeclara.IEnumerable

    Private sAli As String
    Private nOrden As Integer
    Private nIndice As Integer
    Private bHeCambiado As Boolean
    Private bToyBorrao As Boolean
    Private bMapexLimitado As Boolean
    Private miRectReal As Rectangle

    Private recuMax As clsGeoRectangulo
    Private recuAli As clsGeoRectangulo
    Private recuElemento As clsGeoRectangulo
    Private aRecuAnt() As clsGeoRectangulo
    Private nAnt As Integer

    <XmlArray("CapasVista"), XmlArrayItem("Capa", GetType(clsCapa))> Public misCapas As ArrayList
    Private miCapaActiva As clsCapa
    Private nCapaAct As Integer = 0
    Private sObserva As String
    Private _Proyecto As clsProyectoMisSapos
    Private picVista As PictureBox
    Const MargenRect As Single = 1.02

#Region " Propiedades de la Vista "

    Public Property Borra As Boolean Implements IDibujable.Borra
        Get
            Borra = bToyBorrao
        End Get
        Set(ByVal value As Boolean)
            bToyBorrao = value
        End Set
    End Property
    Public Property HayCambios As Boolean Implements IDibujable.HayCambios
        Get
            HayCambios = bHeCambiado
        End Get
        Set(ByVal value As Boolean)
            bHeCambiado = value
        End Set
    End Property
    Public Property Height As Integer Implements IDibujable.Height
        Get
            ' Left, Top, Width and Height describe the stored window rectangle saved under
            ' DocWin, not the size of the canvas.
            Height = miRectReal.Height
        End Get
        Set(ByVal value As Integer)
            miRectReal.Height = value
        End Set
    End Property
    Public Property Index As Integer Implements IDibujable.Index
        Get
            Return nIndice
        End Get
        Set(ByVal Value As Integer)
            nIndice = Value
        End Set
    End Property
    Public Property Left As Integer Implements IDibujable.Left
        Get
            Left = miRectReal.Left
        End Get
        Set(ByVal value As Integer)
            miRectReal.X = value
        End Set
    End Property
    ''' <summary>
    ''' Si el ProyectoMisSapos tiene definido un area de estudio de actuacion
    ''' (xMin, yMin, xMax, yMax), al hacer muchos zooms in en la ultima capa
    ''' de la vista activa se puede acabar con un area de pantalla tan pequeña
    ''' que pida cargar imagenes de resolucion muy alta, con lo que la
    ''' paraliza, la colapsa y no albergaria esperanzas en su futuro.
    ''' Con esta propiedad activada, cuando la VISTAACTIVA se acerca (zoom in
    ''' en la capa activa) a su ultima capa activa por encima de la escala
    ''' maxima que contempla funPNOA (vamos, que clsCapaImagen no tiene mas
    ''' imagenes que la ultima), en la auto-limitacion a que no salga el area
    ''' de la vista activa del area de estudio y de entrada a la limitacion a
    ''' que la escala de la vista no baje mas alla de la escala maxima
    ''' Entonces, el MapexLimitado debe valer TRUE SOLO PARA LOS CAMBIOS DE VISTA,
    ''' por ejemplo en la herramienta zoom In/Out.
    ''' En el lienzo, el limite de la vista que centra un area en cuadrado de
    ''' lado igual al mayor lado del rectangulo del area de estudio las ZONAS
    ''' EXTERNAS A ESTE CUADRADO SE PINTAN CON EL COLOR DE FONDO DEL LIENZO,
    ''' pero sin dibujar capas exteriores al area de estudio
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MapexLimitado() As Boolean
        Get
            ' This setting only takes effect in SetRecuadroMapa, where it limits new
            ' rectangles against the project's RecuadroMaxVista.
            Return bMapexLimitado
        End Get
        Set(ByVal value As Boolean)
            bMapexLimitado = value
        End Set
    End Property
    Public Property Nombre As String Implements IDibujable.Nombre
        Get
            Nombre = sAli
        End Get
        Set(ByVal value As String)
            sAli = value
        End Set
    End Property
    Public Property Orden As Integer Implements IDibujable.Orden
        Get
            Return nOrden
        End Get
        Set(ByVal Value As Integer)
            nOrden = Value
        End Set
    End Property
    Public ReadOnly Property Tipo As eTiposForm Implements IDibujable.Tipo
        Get
            ' The type is always Vista.
            Tipo = eTiposForm.Vista
        End Get
    End Property
    Public Property Top As Integer Implements IDibujable.Top
        Get
            Top = miRectReal.Top
        End Get
        Set(ByVal value As Integer)
            miRectReal.Y = value
        End Set
    End Property
    Public Property Visible As Boolean Implements IDibujable.Visible
        Get
            Visible = MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property
    Public Property Width As Integer Implements IDibujable.Width
        Get
            Width = miRectReal.Width
        End Get
        Set(ByVal value As Integer)
            miRectReal.Width = value
        End Set
    End Property


    ''' <summary>
    ''' Esta propiedad no se lleva al XML de trabajo de las Vistas
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <XmlIgnore()> Public Property capaActiva() As clsCapa
        Get
            ' This property is skipped in the XML, while the active layer number is saved as
            ' Capas/capaActiva.
            capaActiva = miCapaActiva
        End Get
        Set(ByVal value As clsCapa)
            Dim n As Integer
            ' IndexOf gives -1 for a layer not in the list, which turns into active number 0.
            n = misCapas.IndexOf(value)
            NumeroCapaActiva = (n + 1)
        End Set
    End Property
    Public Property NumeroCapaActiva() As Integer
        Get
            Return nCapaAct
        End Get
        Set(ByVal value As Integer)
            Dim X As clsCapa

            ' Active numbers are 1-based, and 0 means no active layer. A value that
            ' InterCerrado rejects for the range 1..Count leaves the current state untouched.
            If InterCerrado(1, value, misCapas.Count) Then
                ' Every layer's Activa flag is cleared first, so at most one layer ends up
                ' flagged as active.
                For Each X In misCapas
                    X.Activa = False
                Next
                nCapaAct = value
                If nCapaAct > 0 Then
                    miCapaActiva = Item(nCapaAct - 1)
                    miCapaActiva.Activa = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property MiProyecto() As clsProyectoMisSapos
        Get
            MiProyecto = _Proyecto
        End Get
    End Property

    <XmlIgnore()> Public Property EscalaVista() As Integer
        Get
            Dim recuActual As clsGeoRectangulo
            recuActual = RecuadroActual
            ' The scale comes from the canvas width in pixels and the current rectangle's
            ' width in map units.
            EscalaVista = calculaEscala(Lienzo.Width, recuActual.Ancho)
        End Get
        Set(ByVal value As Integer)
            Me.cambiaEscalaVista(value)
        End Set
    End Property
    Public Property Lienzo As PictureBox Implements IDibujable.Lienzo
        Get
            Lienzo = picVista
        End Get
        Set(ByVal value As PictureBox)
            picVista = value
        End Set
    End Property
    ''' <summary>
    ''' Margen de metros que añadir al rectangulo exterior de la vista que
    ''' albergara la herramienta zoom IN/out, para evitar que al ir haciendo
    ''' ZooomIn pueda salir de la pantalla
    ''' </summary>
    Friend Shared nMargenVista As Integer = 500
    ''' <summary>
    ''' This reads and writes the Shared field, so a change applies to every view.
    ''' </summary>
    Public Property MargenVista() As Integer
        Get
            Return nMargenVista
        End Get
        Set(ByVal value As Integer)
            nMargenVista = value
        End Set
    End Property

    Public Property Observaciones() As String
        Get
            Return sObserva
        End Get
        Set(ByVal value As String)
            sObserva = value
        End Set
    End Property
    Public Property RecuadroActual() As clsGeoRectangulo
        Get
            ' The getter returns MyBase.clonaClase, and the setter goes through MyBase.Make.
            Return MyBase.clonaClase
        End Get
        Set(ByVal value As clsGeoRectangulo)
            MyBase.Make(value)
        End Set
    End Property
    <XmlIgnore()> Public Property RecuadroAnterior() As clsGeoRectangulo
        Get
            Dim rrAnt As clsGeoRectangulo
            If nAnt > 0 Then
                ' Reading this property pops the history. It returns the top entry and shrinks
                ' the array, so each read gives an older rectangle. Slot 0 is never returned,
                ' and with nAnt = 0 the result is Nothing.
                rrAnt = aRecuAnt(nAnt)
                nAnt -= 1
                ReDim Preserve aRecuAnt(nAnt)
            Else
                rrAnt = Nothing
            End If
            Return rrAnt
        End Get
        Set(ByVal value As clsGeoRectangulo)
            ' A rectangle is pushed only if it differs from the current top and the view scale
            ' is above 100. Repeated or very close-up rectangles do not grow the history.
            If Not value.compara(aRecuAnt(nAnt)) And Me.EscalaVista > 100 Then
                nAnt += 1
                ReDim Preserve aRecuAnt(nAnt)
                aRecuAnt(nAnt) = value
            End If
        End Set
    End Property
    Public Function RecuadroCapaActiva() As clsGeoRectangulo
        ' This needs an active layer, because miCapaActiva is dereferenced with no check.
        Return miCapaActiva.BND.EscalaRectangulo(MargenRect)
    End Function
    <XmlIgnore()> Public Property RecuadroElemento() As clsGeoRectangulo
        Get
            ' Each read recomputes the rectangle from the active layer's selection, so any
            ' value assigned to the property is replaced here.
            recuElemento = calculaRecuadroSelec()
            Return recuElemento
        End Get
        Set(ByVal value As clsGeoRectangulo)
            recuElemento = value
        End Set
    End Property
    Public Property RecuadroEstudio() As clsGeoRectangulo
        Get
            Return recuAli
        End Get
        Set(ByVal value As clsGeoRectangulo)
            recuAli = value
        End Set
    End Property
    Public Function RecuadroMaximo() As clsGeoRectangulo
        RecuadroMaximo = recuMax
    End Function
#End Region

    Sub New(ByVal eseProyecto As clsProyectoMisSapos)
        MyBase.New()
        iniciaClase()
        _Proyecto = eseProyecto
    End Sub
    Sub New(ByVal eseProyecto As clsProyectoMisSapos, ByVal nnn As Integer, ByVal xMin As Single, ByVal yMin As Single, ByVal xMax As Single, ByVal yMax As Single)
        Me.New(eseProyecto)
        ' The view starts showing the study area, and RecuadroMaximo starts as a copy of it until
        ' layers are added.
        recuAli = New clsGeoRectangulo(xMin, yMin, xMax, yMax)
        recuMax = recuAli.clonaClase
        RecuadroActual = recuAli
        nIndice = nnn
    End Sub
    Public Function clonaClase() As clsVista
        Dim NOM As New clsVista(_Proyecto)
        NOM.copiaClase(Me)
        clonaClase = NOM
    End Function
    Public Sub copiaClase(ByVal oClaseOri As clsVista)
        MyBase.IDE = oClaseOri.IDE
        MyBase.xMin = oClaseOri.xMin
        MyBase.yMin = oClaseOri.yMin
        MyBase.xMax = oClaseOri.xMax
        MyBase.yMax = oClaseOri.yMax
        MyBase.Seleccionado = oClaseOri.Seleccionado
        MyBase.Visible = oClaseOri.Visible

        sAli = oClaseOri.sAli
        nOrden = oClaseOri.nOrden
        nIndice = oClaseOri.nIndice
        bHeCambiado = oClaseOri.bHeCambiado
        bToyBorrao = oClaseOri.bToyBorrao
        bMapexLimitado = oClaseOri.bMapexLimitado
        miRectReal = oClaseOri.miRectReal

        ' The rectangles and layers are copied, not shared. The active number is set after the
        ' new layer list exists, so it points into the copy.
        recuMax = oClaseOri.recuMax.clonaClase
        recuAli = oClaseOri.recuAli.clonaClase
        recuElemento = oClaseOri.recuElemento.clonaClase
        misCapas = New ArrayList
        Dim X As clsCapa
        For Each X In oClaseOri.misCapas
            misCapas.Add(X.clonaClase(True))
        Next
        NumeroCapaActiva = oClaseOri.NumeroCapaActiva

        sObserva = oClaseOri.sObserva
        ' The picture box is not copied. The copy keeps the placeholder created by its own
        ' iniciaClase.
        _Proyecto = oClaseOri._Proyecto
    End Sub
    Protected Sub iniciaClase()
        Dim GR As Graphics
        Dim Br As Brush
        MyBase.iniciaClase()

        sAli = "Nueva Vista"
        nOrden = 0
        nIndice = 0
        bHeCambiado = False
        bToyBorrao = False
        bMapexLimitado = False

        miRectReal = Nothing
        recuMax = New clsGeoRectangulo
        ' The study area starts from xAlimin, yAlimin, xAlimax and yAlimax.
        recuAli = New clsGeoRectangulo(xAlimin, yAlimin, xAlimax, yAlimax)
        recuElemento = New clsGeoRectangulo
        nAnt = 0
        ReDim aRecuAnt(0)

        misCapas = New ArrayList
        miCapaActiva = Nothing
        nCapaAct = 0

        sObserva = ""
        ' nMargenVista is Shared, so it keeps its value across every view.
        _Proyecto = Nothing
        ' This is a 100 x 100 placeholder canvas painted WhiteSmoke. A window gives its own
        ' canvas through Lienzo; a view in no window draws on this one (RefrescaEstaVista).
        picVista = New PictureBox
        picVista.Image = New Bitmap(100, 100)
        GR = getGraphicsObject(picVista)
        GR.Clear(picVista.BackColor)
        Br = devuelveBrocha(-1, Color.WhiteSmoke, Color.WhiteSmoke, 0)
        GR.FillRectangle(Br, picVista.ClientRectangle)
        Br.Dispose()
        GR.Dispose()
    End Sub

    Public Event actualizaLienzo(ByVal miRect As clsGeoRectangulo) Implements IDibujable.actualizaLienzo
    Public Event dibujaLienzo(ByVal bRedibuja As Boolean, ByVal bRedibujaEleGr As Boolean) Implements IDibujable.dibujaLienzo
    Public Event refrescaLienzo(ByVal bRedibuja As Boolean, ByVal bRedibujaEleGr As Boolean) Implements IDibujable.refrescaLienzo

    ''' <summary>Añade una capa a la vista, que puede ser un dxf, un shape 
    ''' o un grafo o ... </summary>
    ''' <param name="esaCapa">Capa a AGREGAR</param>
    ''' <returns>True si la incluyo o false en caso contrario.</returns>
    ''' <remarks>Si no se pudo aniadir, devuelve false y la dejamos en NOTHING</remarks>
    Public Function Add(ByVal esaCapa As clsCapa) As Boolean
        Dim nVar As Integer
        Dim recuAnt As clsGeoRectangulo = recuMax.clonaClase

        nVar = Count
        Try
            ' IDE is set to the 1-based position the layer is about to take. reNumeraIDE
            ' restores this rule after removals or moves.
            esaCapa.IDE = nVar + 1
            ' The first layer sets RecuadroMaximo outright. Later layers can only enlarge it,
            ' and removing a layer never shrinks it until ReBound runs.
            If nVar = 0 Then
                recuMax.xMin = esaCapa.xMin
                recuMax.yMin = esaCapa.yMin
                recuMax.xMax = esaCapa.xMax
                recuMax.yMax = esaCapa.yMax
            Else
                If esaCapa.xMin < recuMax.xMin Then recuMax.xMin = esaCapa.xMin
                If esaCapa.yMin < recuMax.yMin Then recuMax.yMin = esaCapa.yMin
                If esaCapa.xMax > recuMax.xMax Then recuMax.xMax = esaCapa.xMax
                If esaCapa.yMax > recuMax.yMax Then recuMax.yMax = esaCapa.yMax
            End If

            If esaCapa.Tipo_Capa = TipoCapa.tipoShape Then
                Dim sFiltro As String
                sFiltro = CType(esaCapa, clsCapaShape).FiltroTabla
                ' A shape layer with a filter other than blank or "*" has its DBF table
                ' reloaded, filtered and then unloaded again before the layer joins the view.
                If sFiltro.Trim <> "" And sFiltro.Trim <> "*" Then
                    CType(esaCapa.TablaCapa, clsTablaDBF).DBFrecarga()
                    CType(esaCapa, clsCapaShape).filtraTabla()
                    CType(esaCapa.TablaCapa, clsTablaDBF).DBFdescarga()
                End If
            End If
            misCapas.Add(esaCapa)
            ' The first layer added while no layer is active becomes the active layer.
            If nCapaAct = 0 And HayCapas() Then
                Me.capaActiva = esaCapa
            End If

            esaCapa = Nothing
            Return True
        Catch ex As Exception
            ' The layer did not join the view, so RecuadroMaximo goes back to what it was.
            recuMax.copiaClase(recuAnt)
        End Try
Leave_Function:
        Return False
    End Function
    ''' <summary>Añade una capa a la vista, que puede ser un dxf, un shape
    ''' o un grafo o ...</summary>
    ''' <param name="nTipoCapa">Tipo de Capa (DXF,SHP,JET,...)</param>
    ''' <param name="oArchivo">Archivo completo de la capa</param>
    ''' <param name="miCapaExt">Capa ... externa, desde fuera</param>
    ''' <returns> True si la incluyo o false en caso contrario. 
    ''' Si no, la deja en NOTHING.</returns>
    ''' <remarks>Dependiendo de la Extension del Archivo, llamamos a uno de los
    ''' metodos "FACTORIA" cargaCapaDXF(Archi), cargaCapaGrafo(Archi),cargaCapaShape(archi)</remarks>
    Public Function AddCapa(ByVal nTipoCapa As TipoCapa, ByVal oArchivo As clsArchivo, Optional ByVal miCapaExt As clsCapa = Nothing, Optional ByVal misCampos As ArrayList = Nothing) As Boolean
        Dim miCapa As clsCapa
        Dim originalCursor As Cursor = Cursor.Current
        Dim DirCapas As String = ""

        On Error GoTo Leave_Function

        If _Proyecto IsNot Nothing Then
            DirCapas = _Proyecto.DirCapas
        End If

        ' Any error jumps to Leave_Function and returns False. True means that
        ' cargaCapaDesdeArchi produced a layer and Add took it into the view.
        miCapa = cargaCapaDesdeArchi(nTipoCapa, oArchivo, DirCapas, miCapaExt, misCampos)
        If miCapa IsNot Nothing Then
            Return Add(miCapa)
        End If
Leave_Function:
        Return False
    End Function

    ''' <summary>Busca en la coleccion una capa que contenga en el ese InfoElemento.
    ''' ESTA FUNCION SE USA PARA LA CARGA DE LAS CAPAS, con el fin de asignar
    ''' a los elementos CAPA (TIODO de la misma) de anteiores activaciones del
    ''' Proyecto Cargado, que estan Activos y a veces no se ven, aparecen blancos...
    ''' Esta nueva funcion fuerza el que estas capas ACTIVAS ("A" en la cadena)
    ''' vayan a la cadena del grafo CASI RAIZ (CAPASUPERIOR("Z")).</summary>
    ''' <param name="InfoElemento"></param>
    ''' <returns>clsCapa buscada</returns>
    ''' <remarks></remarks>
    Public Function buscaPorInfoEle(ByVal InfoElemento As String) As clsCapa
        ' The first layer whose sInfoEle matches is returned. Later duplicates are never
        ' reached.
        If misCapas.Count > 0 Then
            For Each X As clsCapa In misCapas
                If X.sInfoEle = InfoElemento Then
                    Return X
                End If
            Next
        End If
        Return Nothing
    End Function
    ''' <summary> Devuelve una capa que tenga de NOMBRE el que le mandamos
    ''' </summary>
    ''' <param name="eseNombre">.Nombre pedido</param>
    ''' <returns> clsCapa buscada</returns>
    ''' <remarks>No se mira la extension de la capa</remarks>
    Public Function buscaPorNombre(ByVal eseNombre As String) As clsCapa
        ' The first layer with that Nombre wins.
        If misCapas.Count > 0 Then
            For Each X As clsCapa In misCapas
                If X.Nombre = eseNombre Then
                    Return X
                End If
            Next
        End If
        Return Nothing
    End Function
    Public Function buscaPorNombreIdentificador(ByVal eseIdentificador As String) As clsCapa
        ' The first layer with that NombreIdentificador wins.
        If misCapas.Count > 0 Then
            For Each X As clsCapa In misCapas
                If X.NombreIdentificador = eseIdentificador Then
                    Return X
                End If
            Next
        End If
        Return Nothing
    End Function
    ''' <summary>Nos devuelve el numero de Elementos CLsCapa que contiene una vista</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Count() As Integer Implements funGene.funDeclara.IEnumerable.Count
        Get
            Count = misCapas.Count
        End Get
    End Property

    Public Function devuelveOrdenEnVista(ByVal laCapa As clsCapa) As Integer
        Dim nResp As Integer = -1

        Dim i As Integer = 0
        If misCapas.Count > 0 Then
            For Each X As clsCapa In misCapas
                ' Layers match by file name with extension plus Nombre, not by reference. The
                ' result is the 0-based position, or -1 when no layer matches.
                If X.Archivo.NombreArchivoExtension = laCapa.Archivo.NombreArchivoExtension And X.Nombre = laCapa.Nombre Then
                    nResp = i
                    Exit For
                End If
                i += 1
            Next
        End If
        Return nResp
    End Function
    Public ReadOnly Property Enumera() As ArrayList Implements funGene.funDeclara.IEnumerable.Enumera
        Get
            Return misCapas
        End Get
    End Property

    ''' <summary>Devuelve un elemento Capa depedniendo de su Indice</summary>
    ''' <param name="Index">Indice buscado</param>
    ''' <returns>clsCapa</returns>
    ''' <remarks>Si no existe devuelve Nothinmg</remarks>
    Public Function Item(ByVal Index As Integer) As clsCapa
        ' Index is 0-based, and an out-of-range value gives Nothing instead of an exception.
        Return If(misCapas.Count > 0 And 0 <= Index And Index < misCapas.Count, misCapas(Index), Nothing)
    End Function
    ''' <summary>Elimina una capa</summary>
    ''' <param name="esaCapa">.Nombre </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Remove(ByVal esaCapa As clsCapa) As Boolean
        ' A null layer or an empty list gives False. A layer that is not in the list still
        ' gives True.
        Try
            If misCapas.Count > 0 And Not esaCapa Is Nothing Then
                misCapas.Remove(esaCapa)
                Return True
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function
    ''' <summary>Elimina una capa</summary>
    ''' <param name="Index">.Indice de la capa</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Remove(ByVal Index As Integer) As Boolean
        ' The index is 0-based. Remaining layers keep their IDE until reNumeraIDE is called.
        Try
            If misCapas.Count > 0 And 0 <= Index And Index < misCapas.Count Then
                misCapas.RemoveAt(Index)
                Return True
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function
    Public Sub reNumeraIDE()
        Dim nDx As Integer = 0
        For Each X As clsCapa In misCapas
            nDx += 1
            X.IDE = nDx
        Next
    End Sub
    Public Function SustituyeCapa(ByVal nIndex As Integer, ByVal laCapa As clsCapa) As Boolean
        ' This keeps the layer's position, and nIndex is 0-based. The incoming layer's IDE is
        ' not changed here.
        misCapas.RemoveAt(nIndex)
        misCapas.Insert(nIndex, laCapa)
        Return True
    End Function
    Public Sub actualizaMapa(ByVal miRect As clsGeoRectangulo)
        RaiseEvent actualizaLienzo(miRect)
    End Sub
    Public Function cambiaCapa(ByVal nOri As Integer, ByVal nDes As Integer) As Boolean
        Dim auxCapa As clsCapa
        Dim auxCapa2 As clsCapa
        Dim nn As Integer
        ' The layer at nOri moves to nDes, and the layers in between shift one place toward
        ' nOri. For A B C D, moving 0 to 2 gives B C A D. Both indexes are 0-based.
        auxCapa = CType(misCapas(nOri), clsCapa)
        If nDes > nOri Then
            For nn = nOri To nDes - 1
                auxCapa2 = CType(misCapas(nn + 1), clsCapa)
                misCapas(nn) = auxCapa2
            Next
        Else
            For nn = nOri To nDes + 1 Step -1
                auxCapa2 = CType(misCapas(nn - 1), clsCapa)
                misCapas(nn) = auxCapa2
            Next
        End If
        misCapas(nDes) = auxCapa
        ' The active number stays, and the active layer becomes the one now at that number.
        Me.NumeroCapaActiva = nCapaAct
        ' IDE values are renumbered so that they again match the new positions.
        Call reNumeraIDE()
    End Function
    ''' <summary>
    ''' </summary>
    ''' <param name="mapScaleFin"></param>
    ''' <param name="bCambiaPro">Indica que hay cambios en el proyecto</param>
    ''' <param name="bGuardaRec">Indica si guardamos en la coleccion de recuadros
    ''' anteriores</param>
    ''' <param name="bRedibuja">Torna a Calcular los elementos de la capa,
    ''' cargando en el contenedor de elementos graficos (vease picVista.Image)
    ''' </param>
    ''' <param name="bRefresca">Indica si el mapa al final tiene que
    ''' dibujar el contenedor de elementos graficos (vease picVista.Image)</param>
    ''' <remarks>Si solo camba el recuadro, puede que hayan dibujado NO
    ''' el contenedo de capacArriba y al regresar compruebe si cumple las
    ''' condiciones ni nra, y nada, vuelve a crear el capaArriba</remarks>
    Public Sub cambiaEscalaVista(ByVal mapScaleFin As Integer, Optional ByVal bCambiaPro As Boolean = True, Optional ByVal bGuardaRec As Boolean = True, Optional ByVal bRedibuja As Boolean = True, Optional ByVal bRefresca As Boolean = True)
        Dim ff As Single
        Dim rr1 As clsGeoRectangulo
        Dim rr2 As clsGeoRectangulo
        Dim nEsc As Integer
        nEsc = Me.EscalaVista
        If nEsc <> mapScaleFin Then
            rr1 = Me.RecuadroActual
            ' The rectangle is scaled by the ratio of new to current scale. Going from 5000 to
            ' 10000 gives ff = 2, which widens the view to show twice the ground.
            ff = mapScaleFin / nEsc
            rr2 = rr1.EscalaRectangulo(ff)
            Me.SetRecuadroMapa(rr2, bCambiaPro, bGuardaRec, bRedibuja, bRefresca)
        End If
    End Sub
    Public Function calculaRecuadroSelec() As clsGeoRectangulo
        Dim rr As clsGeoRectangulo
        If Not Me.capaActiva Is Nothing Then
            If TypeOf (Me.capaActiva) Is IConElementos Then
                Dim iElementoCapa As IConElementos = Me.capaActiva
                If iElementoCapa.HaySeleccion Then
                    rr = iElementoCapa.RecuadroSelec
                    If Not IsNothing(rr) Then
                        ' A selection larger than 100 units in either direction gets the
                        ' MargenRect factor. Anything smaller is replaced by a 100 x 100
                        ' square on its centre, so a point selected at (1000, 2000) gives 950,
                        ' 1950, 1050, 2050.
                        If Math.Abs(rr.Ancho) > 100 Or Math.Abs(rr.Alto) > 100 Then
                            rr = rr.EscalaRectangulo(MargenRect)
                        Else
                            Dim nMargen As Integer
                            Dim Pto As PointF
                            nMargen = 50
                            Pto = New PointF((rr.xMin + rr.xMax) / 2, (rr.yMin + rr.yMax) / 2)
                            rr = New clsGeoRectangulo(Pto.X - nMargen, Pto.Y - nMargen, Pto.X + nMargen, Pto.Y + nMargen)
                        End If
                        Return rr
                    Else
                        ' If the active layer reports a selection but no rectangle, or there
                        ' is no usable selection at all, the current view rectangle is
                        ' returned.
                        Return Me.RecuadroActual
                    End If
                End If
            End If
        End If
ep_Leave:
        Return Me.RecuadroActual
    End Function
    Public Sub centroVista(ByVal nXX As Double, ByVal nYY As Double)
        Dim nX1 As Double
        Dim nY1 As Double
        Dim nX3 As Double
        Dim nY3 As Double
        Dim nX2 As Double
        Dim nY2 As Double
        Dim nDesplazaX As Double
        Dim nDesplazaY As Double
        Dim rr As clsGeoRectangulo
        Dim rra As clsGeoRectangulo
        rr = GetRecuadroMapa(TipoRecuadroVista.Actual)

        nX1 = rr.xMin
        nY1 = rr.yMin
        nX3 = rr.xMax
        nY3 = rr.yMax
        nX2 = (nX3 + nX1) / 2
        nY2 = (nY3 + nY1) / 2
        ' This is a pure translation that keeps the view's size. A view of 0..100 centred on x
        ' = 200 becomes 150..250.
        nDesplazaX = nXX - nX2
        nDesplazaY = nYY - nY2
        rra = New clsGeoRectangulo(nX1 + nDesplazaX, nY1 + nDesplazaY, nX3 + nDesplazaX, nY3 + nDesplazaY)
        ' All flags are false here, so centring adds no history entry and does not mark the
        ' project as changed.
        SetRecuadroMapa(rra, False, False, False, False)
    End Sub
    Public Sub centroVista(ByVal nX1 As Double, ByVal nY1 As Double, ByVal nX3 As Double, ByVal nY3 As Double)
        Dim nX2 As Double
        Dim nY2 As Double
        nX2 = (nX3 + nX1) / 2
        nY2 = (nY3 + nY1) / 2
        Call centroVista(nX2, nY2)
    End Sub
    Public Function comparaME(ByVal rr2 As clsGeoRectangulo, ByVal nMargen As Double) As Boolean
        Dim rr3 As clsGeoRectangulo
        rr3 = Me.BND
        ' The result is True only when all four edges of BND lie within plus or minus nMargen
        ' of the matching edges of rr2.
        If rr2.xMin - nMargen <= rr3.xMin _
        And rr3.xMin <= rr2.xMin + nMargen _
        And rr2.yMin - nMargen <= rr3.yMin _
        And rr3.yMin <= rr2.yMin + nMargen _
        And rr2.xMax - nMargen <= rr3.xMax _
        And rr3.xMax <= rr2.xMax + nMargen _
        And rr2.yMax - nMargen <= rr3.yMax _
        And rr3.yMax <= rr2.yMax + nMargen Then
            comparaME = True
        Else
            comparaME = False
        End If
    End Function

    Public Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean
        Dim miNode As Xml.XmlNode
        Dim nOpc As TipoCapa = Nothing
        Dim nResp As Integer
        Dim rrXX As New clsGeoRectangulo
        Try
            'id de la VISTA
            miNode = doc.SelectSingleNode(cabecera + "id")
            If Not miNode Is Nothing Then
                Me.Index = miNode.InnerXml
            End If
            miNode = doc.SelectSingleNode(cabecera + "orden")
            If Not miNode Is Nothing Then
                Me.Orden = miNode.InnerXml
            End If
            miNode = doc.SelectSingleNode(cabecera + "nombre")
            If Not miNode Is Nothing Then
                Me.Nombre = miNode.InnerText
            End If

            '-------- Datos Visuales / ventana
            miNode = doc.SelectSingleNode(cabecera + "DocWin/visible")
            If Not miNode Is Nothing Then
                ' SerializaXML writes Boolean.ToString ("True"). The check also accepts "1"
                ' and any letter case of "true".
                Me.Visible = (miNode.InnerXml = "1" Or miNode.InnerXml.ToLower = "true")
            End If
            miNode = doc.SelectSingleNode(cabecera + "DocWin/X")
            If Not miNode Is Nothing Then
                Me.Left = CInt(miNode.InnerXml)
            End If
            miNode = doc.SelectSingleNode(cabecera + "DocWin/Y")
            If Not miNode Is Nothing Then
                Me.Top = CInt(miNode.InnerXml)
            End If
            miNode = doc.SelectSingleNode(cabecera + "DocWin/ancho")
            If Not miNode Is Nothing Then
                Me.Width = CInt(miNode.InnerXml)
            End If
            miNode = doc.SelectSingleNode(cabecera + "DocWin/alto")
            If Not miNode Is Nothing Then
                Me.Height = CInt(miNode.InnerXml)
            End If
            ' MapExtent stores top as yMax and bottom as yMin, the same way SerializaXML
            ' writes it.
            miNode = doc.SelectSingleNode(cabecera + "MapExtent/left")
            If Not miNode Is Nothing Then
                rrXX.xMin = CSng(miNode.InnerXml)
            End If
            miNode = doc.SelectSingleNode(cabecera + "MapExtent/top")
            If Not miNode Is Nothing Then
                rrXX.yMax = CSng(miNode.InnerXml)
            End If
            miNode = doc.SelectSingleNode(cabecera + "MapExtent/right")
            If Not miNode Is Nothing Then
                rrXX.xMax = CSng(miNode.InnerXml)
            End If
            miNode = doc.SelectSingleNode(cabecera + "MapExtent/bottom")
            If Not miNode Is Nothing Then
                rrXX.yMin = CSng(miNode.InnerXml)
            End If
            ' BND is filled from rrXX before rrXX is reused for the study frame. Any
            ' MarcoEstudio element that is missing keeps the MapExtent value read above.
            MyBase.BND.copiaClase(rrXX)
            '-------- PARA EL PROBLEMA GUARRILLA CON LOS 3D DE HIDROLOGIA
            miNode = doc.SelectSingleNode(cabecera + "MarcoEstudio/left")
            If Not miNode Is Nothing Then
                rrXX.xMin = CSng(miNode.InnerXml)
            End If
            miNode = doc.SelectSingleNode(cabecera + "MarcoEstudio/top")
            If Not miNode Is Nothing Then
                rrXX.yMax = CSng(miNode.InnerXml)
            End If
            miNode = doc.SelectSingleNode(cabecera + "MarcoEstudio/right")
            If Not miNode Is Nothing Then
                rrXX.xMax = CSng(miNode.InnerXml)
            End If
            miNode = doc.SelectSingleNode(cabecera + "MarcoEstudio/bottom")
            If Not miNode Is Nothing Then
                rrXX.yMin = CSng(miNode.InnerXml)
            End If
            ' RecuadroEstudio now holds the rrXX object itself.
            RecuadroEstudio = rrXX

            '-------- Datos de las CAPAS
            miNode = doc.SelectSingleNode(cabecera + "Capas/capaActiva")
            If Not miNode Is Nothing Then
                nResp = CInt(miNode.InnerXml)
            Else
                nResp = 0
            End If
            Dim nCapas As Integer
            miNode = doc.SelectSingleNode(cabecera + "Capas/numCapas")
            If Not miNode Is Nothing Then
                nCapas = CInt(miNode.InnerXml)
            Else
                nCapas = 0
            End If
            Dim cPathCapa As String
            Dim nDx As Integer
            Dim miCapa As clsCapa
            Dim miArchiDeCapa As clsArchivo
            Dim jEstado As Byte
            Dim jjj As ArrayList

            ' Layers are read from Capa_1 to Capa_n. nOpc is declared outside the loop, so a
            ' layer without tipoCapa takes the type of the previous layer.
            For nDx = 1 To nCapas
                cPathCapa = cabecera + "Capas/" + "Capa_" + nDx.ToString + "/"
                miNode = doc.SelectSingleNode(cPathCapa + "tipoCapa")
                If Not miNode Is Nothing Then
                    nOpc = CInt(miNode.InnerXml)
                End If
                Select Case nOpc
                    Case TipoCapa.tipoShape
                        miCapa = New clsCapaShape
                    Case TipoCapa.tipoDXF
                        miCapa = New clsCapaDxf
                    Case TipoCapa.tipoGrafo
                        miCapa = New clsCapaGrafo
                    Case TipoCapa.tipoDirectorio
                        miCapa = New clsCapaDir
                    Case TipoCapa.tipoRaster
                        miCapa = New clsCapaRaster
                    Case TipoCapa.tipoImagen
                        miCapa = New clsCapaImagen
                    Case TipoCapa.tipoWrapper
                        miCapa = New clsCapaWrapper
                    Case Else
                        ' An unknown layer type stops loading and returns False. Layers
                        ' already added stay in the view.
                        DeSerializaXML = False
                        GoTo fin_funcion
                End Select
                jjj = Nothing

                If Not miCapa.DeSerializaXML(nVersion, cPathCapa, doc, jjj) Then
                    Return False
                End If
                If Not miCapa Is Nothing Then
                    If miCapa.Tipo_Capa <> TipoCapa.tipoWrapper Then
                        miArchiDeCapa = miCapa.Archivo.clonaClase
                        ' A non-wrapper layer is added again through AddCapa only when
                        ' fExisteArchi returns 2. Otherwise it is skipped without any error.
                        jEstado = fExisteArchi(miArchiDeCapa, Me._Proyecto.Archivo.PathArchivo)
                        If jEstado = 2 Then
                            miArchiDeCapa.Nombre = miCapa.Nombre
                            AddCapa(miCapa.Tipo_Capa, miArchiDeCapa, miCapa, jjj)
                        End If
                    Else
                        Add(miCapa)
                    End If
                End If
            Next
            ' The active layer is set after every layer has been added, because
            ' NumeroCapaActiva checks the number against the current Count.
            If nResp > 0 Then
                NumeroCapaActiva = nResp
            End If
            miNode = doc.SelectSingleNode(cabecera + "observa")
            If Not miNode Is Nothing Then
                Me.Observaciones = miNode.InnerText
            End If
            DeSerializaXML = True
        Catch ex As Exception
            DeSerializaXML = False
        End Try
fin_funcion:
    End Function
    Public Sub desmarcaCambios()
        ' This clears the view's change flag and that of every layer.
        Me.HayCambios = False
        Dim oCapaX As clsCapa
        For Each oCapaX In misCapas
            oCapaX.HayCambios = False
        Next
    End Sub
    Public Function dibuja(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As RectangleF Implements IDibujable.dibuja
        Try
            ' On an exception this returns the default RectangleF, which is all zeros.
            Dim miAreaReal As New Rectangle(0, 0, Lienzo.Width, Lienzo.Height)
            Dim areaInveHor As New RectangleF(0, 0, nAncho, nAlto)
            Dim miAreaLienzo = ajustaAreaLienzo(miAreaReal, areaInveHor, 10)
            G.Clear(Lienzo.BackColor)
            dibujarClase(G, miAreaLienzo, True, Color.PaleGreen.ToArgb, 1)
            Return miAreaLienzo
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>Dibuja el PicureBox (el lienzo) del Vista.
    ''' Dentro de la misma, pinta contenidos de las CAPAS ACTIVAS</summary>
    ''' <remarks></remarks>
    Public Function dibujaVista(Optional ByVal bRedibuja As Boolean = True) As Boolean
        ' Drawing goes to a new bitmap sized to the canvas, which cierraLienzo then hands to
        ' the canvas.
        Dim bb As New Bitmap(Me.Lienzo.Width, Me.Lienzo.Height)
        Dim Gr As Graphics = preparaLienzo(bb, False)
        Gr.Clear(Lienzo.BackColor)
        Me.dibujarClase(Gr, New Rectangle(0, 0, Lienzo.Width, Lienzo.Height), bRedibuja, Color.PaleGreen.ToArgb, 1)
        Call cierraLienzo(Lienzo, bb, True)
    End Function
    Public Function dibujarClase(ByVal G As Graphics, ByVal miAreaL As RectangleF, ByVal bRedibuja As Boolean, ByVal miColorSeleccion As Integer, Optional ByVal nModo As Integer = 0) As Boolean Implements IDibujable.dibujarClase
        Dim miLapiz As Pen
        Dim miBrocha As Brush
        Dim miColor = Color.Black
        Dim rrAreaReal As clsGeoRectangulo
        miLapiz = New Pen(miColor, 1)
        miBrocha = New SolidBrush(Color.Aquamarine)
        ' The current rectangle is first fitted to the target area, then stored back without
        ' history, change flag or redraw, so later coordinate conversions match what gets
        ' drawn.
        rrAreaReal = GetRecuadroMapa(miAreaL, TipoRecuadroVista.Actual)
        If Not rrAreaReal Is Nothing Then
            Me.SetRecuadroMapa(rrAreaReal, False, False, False, False)
            If bRedibuja Then
                If Me.HayCapas Then
                    Call dibujar(G, miAreaL, rrAreaReal, Me.EscalaVista, miLapiz, miBrocha, miColorSeleccion, nModo)
                End If
            End If
        End If
ep_Salir:
        miLapiz.Dispose()
        miBrocha.Dispose()
    End Function
    Private Sub dibujar(ByRef draw As Graphics, ByVal areaLienzo As RectangleF, ByVal areaReal As clsGeoRectangulo, ByVal nEscalaVista As Integer, ByVal miLapiz As Pen, ByVal miBrocha As Brush, ByVal miColorSeleccion As Integer, Optional ByVal nModo As Integer = 0)
        Dim bEsLaActiva As Boolean
        Dim bVisible As Boolean
        Dim rrSobreAreaReal As clsGeoRectangulo
        For Each cCapa As clsCapa In misCapas
            ' A layer is drawn only when it is visible, the view scale lies within its
            ' EscalaMinima..EscalaMaxima range (both ends included), and its bounds intersect
            ' the area. List order is drawing order, so later layers paint over earlier ones.
            bVisible = cCapa.Visible And cCapa.EscalaMinima <= nEscalaVista And nEscalaVista <= cCapa.EscalaMaxima
            If bVisible Then
                rrSobreAreaReal = cCapa.BND
                If funGene.funTopo.interSect(rrSobreAreaReal, areaReal) Then
                    bEsLaActiva = cCapa Is miCapaActiva
                    cCapa.dibujar(draw, areaLienzo, areaReal, miLapiz, miBrocha, miColorSeleccion, nModo)
                End If
            End If
        Next
    End Sub

    ''' <summary> Busca un elemento grafico en la capa ACTIVA de la vista
    ''' En el caso de ser un fichero de SHAPe puede haber mas de un elemento
    ''' </summary>
    ''' <param name="nXX">Coordenada X del punto</param>
    ''' <param name="nYY">Coordenada Y del punto</param>
    ''' <param name="nDistancia">Rango de distancia que admitimos</param>
    ''' <param name="eseEle">rRectangulo que encierra el elemento que corta al rango de distancia
    ''' o del ELEMENTO MARCADO YA COMO ACTIVO --> #***# metodo --> "idenfitica_ordenado_2_..."</param>
    ''' <param name="nOpcion">Donde Buscar: ESC_ACTIVA, ESC_GLOBAL</param>
    ''' <returns>La Fila de la Tabla de Datos que corresponde a un registro INTERSECTADO de la capa
    ''' o NOTHING si no lo encontro.</returns>
    ''' <remarks></remarks>
    Public Function DoBusca(ByVal nXX As Double, ByVal nYY As Double, ByVal nDistancia As Single, ByRef eseEle As clsGeoRectangulo, ByVal nOpcion As Integer) As DataRow
        ' Only the active layer is searched, and only while it is visible. Otherwise the
        ' result is Nothing.
        If Me.NumeroCapaActiva > 0 Then
            If Me.capaActiva.Visible Then
                Return identifica(nXX, nYY, capaActiva, nDistancia, GetRecuadroMapa(TipoRecuadroVista.Actual), eseEle, nOpcion)
            End If
        End If
        Return Nothing
    End Function
    Public Function generaImagen(ByVal bReDibuja As Boolean, ByVal nPintaEscala As Byte) As Image Implements IDibujable.generaImagen
        Dim PICIN As New PictureBox
        If bReDibuja Then
            Call dibujaVista()
        End If
        ' The scale bar is drawn on a new Bitmap built from the canvas image, not on the
        ' canvas image itself.
        Dim bb As New Bitmap(Lienzo.Image)
        PICIN.Image = bb
        Dim G As Graphics = Graphics.FromImage(bb)
        If nPintaEscala > 0 Then
            Call pintaEscala(Me, G, nPintaEscala)
        End If
        G.Dispose()
        Return PICIN.Image
    End Function
    Public Function GetRecuadroMapa(ByVal miAreaL As RectangleF, ByVal nOpc As TipoRecuadroVista) As clsGeoRectangulo
        Dim rrber As clsGeoRectangulo
        Dim rr2 As clsGeoRectangulo
        Dim rrA As clsGeoRectangulo
        ' Anterior pops the view history, so asking for it changes state. A missing source
        ' rectangle, such as an empty history, gives Nothing.
        Select Case nOpc
            Case TipoRecuadroVista.CapaActiva
                rrA = Me.RecuadroCapaActiva
            Case TipoRecuadroVista.ZonaEstudio
                rrA = Me.RecuadroEstudio
            Case TipoRecuadroVista.Maximo
                rrA = Me.RecuadroMaximo()
            Case TipoRecuadroVista.ElementoSel
                rrA = Me.RecuadroElemento
            Case TipoRecuadroVista.Anterior
                rrA = Me.RecuadroAnterior
            Case Else
                rrA = Me.RecuadroActual  'ACTUAL
        End Select
        If Not IsNothing(rrA) Then
            ' The chosen rectangle is passed through ajustaAreaMapa for the given screen area,
            ' not returned as stored.
            rr2 = funVistas.ajustaAreaMapa(miAreaL, rrA)
            rrber = rr2
        Else
            rrber = Nothing
        End If
        Return rrber
    End Function

    Public Function GetRecuadroMapa(ByVal picPic As PictureBox, ByVal nOpc As TipoRecuadroVista) As clsGeoRectangulo
        Return GetRecuadroMapa(New Rectangle(0, 0, picPic.Width, picPic.Height), nOpc)
    End Function

    Public Function GetRecuadroMapa(ByVal nOpc As TipoRecuadroVista) As clsGeoRectangulo
        Return GetRecuadroMapa(Lienzo, nOpc)
    End Function

    Public Function HayCapas() As Boolean
        HayCapas = (misCapas.Count > 0)
    End Function
    Public Function identifica(ByVal nXX As Double, ByVal nYY As Double, _
                ByVal esaCapa As clsCapa, ByVal nDistancia As Single, ByVal areaReal As clsGeoRectangulo, _
                ByRef eseEle As clsGeoRectangulo, ByVal nOpcion As Integer) As DataRow
        identifica = esaCapa.identifica(nXX, nYY, nDistancia, areaReal, eseEle, nOpcion)
    End Function
    ''' <summary>Recupera los limites de (del) la vista</summary>
    Public Sub ReBound(ByVal bRefrescoBndCapas As Boolean)
        If Count > 0 Then
            ' Starting from extreme values lets the first layer set every edge. With no
            ' layers, RecuadroMaximo keeps its old value.
            recuMax.xMin = Single.MaxValue
            recuMax.yMin = Single.MaxValue
            recuMax.xMax = Single.MinValue
            recuMax.yMax = Single.MinValue
            For Each oCapaX As clsCapa In misCapas
                If bRefrescoBndCapas Then
                    oCapaX.ReBound()
                End If
                If oCapaX.xMin < recuMax.xMin Then recuMax.xMin = oCapaX.xMin
                If oCapaX.yMin < recuMax.yMin Then recuMax.yMin = oCapaX.yMin
                If oCapaX.xMax > recuMax.xMax Then recuMax.xMax = oCapaX.xMax
                If oCapaX.yMax > recuMax.yMax Then recuMax.yMax = oCapaX.yMax
            Next
        End If
    End Sub

    ''' <summary>Redibuja los contenidos de las capas (los elementos graficos
    ''' de la vista),solo los elementos de las capas, en su mayoria, estos estan
    ''' en un control ControlPic que tiene asociado --> Lienzo
    ''' -----
    ''' Recalcula &amp; Fuerza el Refresco de Capas de (la) la vista.
    ''' Actualiza, REDIBUJA la imagen del Lienzo de la vista (el PictureBox)</summary>
    Public Sub RefrescaEstaVista(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean)
        ' The window that shows the view draws it on dibujaLienzo; with no window handling
        ' that event, the view draws its own canvas.
        If dibujaLienzoEvent Is Nothing Then
            dibujaVista(bRedibujaVista)
        Else
            RaiseEvent dibujaLienzo(bRedibujaVista, bRedibujaEleGr)
        End If
    End Sub

    ''' <summary>Refresca las distintas capas de Sobrecarga que rodean el
    ''' Lienzo de la vista</summary>
    Public Sub RefrescaSobrecargas(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean)
        ' This only raises refrescaLienzo for the handlers.
        RaiseEvent refrescaLienzo(bRedibujaVista, bRedibujaEleGr)
    End Sub
    Public Function SerializaXML(ByRef writer As Xml.XmlTextWriter) As Boolean
        Dim i As Integer
        Dim oCapa As clsCapa
        Dim lae As clsGeoRectangulo
        Try
            'id
            writer.WriteElementString("id", Index.ToString)
            'orden
            writer.WriteElementString("orden", Orden.ToString)
            'nombre
            writer.WriteElementString("nombre", Nombre)

            'denfinicion dato archi
            writer.WriteStartElement("DocWin")
            'visible de la VISTA
            writer.WriteElementString("visible", Visible.ToString)
            writer.WriteElementString("X", Left.ToString)
            writer.WriteElementString("Y", Top.ToString)
            writer.WriteElementString("ancho", Width.ToString)
            writer.WriteElementString("alto", Height.ToString) 'Fin DefinicionDocumento
            writer.WriteEndElement()

            'el recuadro del rectangulo de la Vista
            lae = Me.RecuadroActual()
            writer.WriteStartElement("MapExtent")
            writer.WriteElementString("left", lae.xMin.ToString)
            writer.WriteElementString("top", lae.yMax.ToString)
            writer.WriteElementString("right", lae.xMax.ToString)
            writer.WriteElementString("bottom", lae.yMin.ToString) 'Fin DefinicionDocumento
            writer.WriteEndElement()

            '-------- PARA EL PROBLEMA GUARRILLA CON LOS 3D DE HIDROLOGIA
            lae = Me.RecuadroEstudio()
            writer.WriteStartElement("MarcoEstudio")
            writer.WriteElementString("left", lae.xMin.ToString)
            writer.WriteElementString("top", lae.yMax.ToString)
            writer.WriteElementString("right", lae.xMax.ToString)
            writer.WriteElementString("bottom", lae.yMin.ToString) 'Fin DefinicionDocumento
            writer.WriteEndElement()

            'datos de las capas
            writer.WriteStartElement("Capas")
            i = NumeroCapaActiva
            ' An out-of-range active number is written as 0, which DeSerializaXML treats as
            ' "no active layer".
            If Not InterCerrado(1, i, misCapas.Count) Then i = 0
            writer.WriteElementString("capaActiva", i.ToString)
            ' The element names and the 1-based Capa_n numbering must stay in step with
            ' DeSerializaXML.
            writer.WriteElementString("numCapas", Enumera.Count)
            For i = 0 To Enumera.Count - 1
                oCapa = Enumera(i)
                writer.WriteComment("Capa " + (i + 1).ToString + ": " + oCapa.Nombre) 'pueden haber aqui tildes y caracteres raros que alteran el parseo del XmlDoc()
                writer.WriteStartElement("Capa_" + (i + 1).ToString) ' Definimos un elemento y su contenido 
                ' If any layer fails to serialise, writing stops there and the function
                ' returns False.
                If Not oCapa.SerializaXML(writer) Then
                    SerializaXML = False
                    GoTo fin_fuction
                End If
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            writer.WriteElementString("observa", Observaciones)
        Catch ex As Exception
            SerializaXML = False
            GoTo fin_fuction
        End Try
        SerializaXML = True
fin_fuction:
    End Function
    ''' <summary>
    ''' Rutina General que cambia el recuadro de la VISTA
    ''' --->>> LO DEJO "COMO QUIERO", no veas que no funcione un entorno y ya
    ''' no me quedan colores para pintar...
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="bCambiaPro">Indica que hay cambios en el proyecto</param>
    ''' <param name="bGuardaRec">Indica si guardamos en la coleccion de recuadros
    ''' anteriores</param>
    ''' <param name="bRedibuja">Torna a Calcular los elementos de la capa,
    ''' cargando en el contenedor de elementos graficos (vease picVista.Image)
    ''' </param>
    ''' <param name="bRefresca">Indica si el mapa al final tiene que
    ''' dibujar el contenedor de elementos graficos (vease picVista.Image)</param>
    ''' <remarks></remarks>
    Public Sub SetRecuadroMapa(ByVal Value As clsGeoRectangulo, ByVal bCambiaPro As Boolean, ByVal bGuardaRec As Boolean, ByVal bRedibuja As Boolean, ByVal bRefresca As Boolean)

        If Not IsNothing(Value) Then
            ' The rectangle is applied only when a refresh is asked for or when it differs
            ' from the current one by more than EscalaVista / 2500 map units on some edge. At
            ' scale 25000 that tolerance is 10 units, so smaller moves without bRefresca are
            ' dropped, along with their events.
            If bRefresca Or Not comparaME(Value, EscalaVista / 2500) Then
                Dim bSigo As Boolean
                Dim nRelacion As Integer
                bSigo = True
                ' When MapexLimitado is on, relacionRectRect against the project's
                ' RecuadroMaxVista decides the outcome. 1 keeps Value, and 2 replaces it with
                ' RecuadroMaxVista. Any other result leaves the view unchanged, although the
                ' refresh event below is still raised.
                If bMapexLimitado Then
                    nRelacion = relacionRectRect(Value, _Proyecto.RecuadroMaxVista)
                    Select Case nRelacion
                        Case 1 'Actual esta dentro del MaxBound
                            GoTo Sigo_Verificando
                        Case 2 'El propio MaxBound esta dentro del Actual
                            Value = _Proyecto.RecuadroMaxVista
                            GoTo Sigo_Verificando
                    End Select
                    bSigo = False
                End If
Sigo_Verificando:
                If bSigo Then
                    If bCambiaPro Then
                        Me.HayCambios = True
                    End If
                    If bGuardaRec Then
                        ' This must run before RecuadroActual is overwritten, because the
                        ' history stores the rectangle being left, not the new one.
                        Me.RecuadroAnterior = Me.RecuadroActual
                    End If
                    Me.RecuadroActual = Value
                End If
                ' Both event arguments come from bRedibuja. bRefresca only affects the skip
                ' test above.
                RaiseEvent refrescaLienzo(bRedibuja, bRedibuja)
            End If
        End If
    End Sub

    ''' <summary>El punto de la Vista al que equivale Este Punto de la pantall
    ''' estando esa pantalla centrada en dichas ccordenadas
    ''' Pasa un punto en el lienzo del picturebox a coordenadas UTM.
    ''' Para ello utiliza un calculo con RUTINAS SIMPLES DE PRIMARIA
    ''' --->>>>>>>>>>>>> NO USA FUNCIONES DEL TIPO CALCOOR(x,xMin,...),
    ''' </summary>
    ''' <param name="e">Posicion X, Y del puntero en la vista en uso para archivos
    ''' de tipo .DXF</param>
    ''' <returns>Punto en metros de los x, y en uso.</returns>
    ''' <remarks>No utilizamos funciones CALCOORxxx linealizadoras de los calculos
    ''' de transformacion UTM &lt;--&gt; PANTALLA</remarks>
    Public Function fPunto2UTM(ByVal e As MouseEventArgs) As PointF
        Return fPunto2UTM(e.X, e.Y)
    End Function
    Public Function fPunto2UTM(ByVal pPunto As PointF) As PointF
        Return fPunto2UTM(pPunto.X, pPunto.Y)
    End Function
    Public Function fPunto2UTM(ByVal nX As Double, ByVal nY As Double) As PointF
        Dim au As Single
        Dim av As Single
        Dim rr As clsGeoRectangulo
        rr = RecuadroActual
        ' Screen X runs from 0 to Width - 1 across xMin..xMax. Screen Y is inverted, so row 0
        ' maps to yMax and row Height - 1 to yMin. CInt rounds the rectangle edges to whole
        ' units.
        au = funVistas.CalUtmXY(nX, 0, picVista.Width - 1, CInt(rr.xMin), CInt(rr.xMax))
        av = funVistas.CalUtmXY(nY, picVista.Height - 1, 0, CInt(rr.yMin), CInt(rr.yMax))
        Return New PointF(au, av)
    End Function
    ''' <summary>Calcula el Punto en PICTUREBOX asociado a los afrcordenadas X, Y
    ''' dadas que exiten en metros
    ''' NO USA PUNTOS, son como hastool, reales ABSOLUTOS
    ''' RELATIVO PUNTOS --> utilica las herramientas de la Clase
    ''' Punto ABSOLUTO ---> RUTINAS SIMPLES DE PRIMARIA
    ''' </summary>
    ''' <param name="p">Coordenadas reales exiten en metros donde sacar el punto
    ''' del lienzo</param>
    ''' <returns>Punto del lienzo en PIXELES</returns>
    ''' <remarks>No utilizamos funciones CALCOORxxx linealizadoras de los calculos
    ''' de transformacion UTM &lt;--&gt; PANTALLA</remarks>
    Public Function fUTM2Punto(ByVal p As PointF) As PointF
        Return fUTM2Punto(p.X, p.Y)
    End Function
    Public Function fUTM2Punto(ByVal nX As Double, ByVal nY As Double) As PointF
        Dim rr As clsGeoRectangulo
        Dim pp As PointF
        rr = RecuadroActual
        ' CInt also rounds the incoming coordinates, so positions finer than one map unit are
        ' lost in this direction.
        pp.X = funVistas.CalCoorXY(CInt(nX), 0, picVista.Width - 1, CInt(rr.xMin), CInt(rr.xMax))
        pp.Y = funVistas.CalCoorXY(CInt(nY), picVista.Height - 1, 0, CInt(rr.yMin), CInt(rr.yMax))
        Return pp
    End Function
End Class
