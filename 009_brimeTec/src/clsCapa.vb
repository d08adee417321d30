''' <summary>
''' Abstract base for a map layer. It holds the state that all concrete layer kinds share: file
''' identity, visibility and scale range, legend symbols, label font, overlay graphics and table
''' settings. Drawing, file I/O, element lookup and kind-specific XML are left to subclasses through
''' MustOverride members. Tipo_Capa drives dispatch: clonaClase builds the matching concrete class,
''' and SerializaXML and DeSerializaXML handle the common XML blocks before casting Me to the
''' concrete class for the Especificas block. Each constructor shown runs iniciaClase first, so
''' copiaClase and the legend code can rely on the lists and oArchivo already existing. cargaLeyenda
''' maps each element to a legend symbol index, using the CAMPO column when the legend has more than
''' one symbol.
''' </summary>
<System.Serializable()> _
Public MustInherit Class clsCapa
    Inherits funGene.clsGeoRectangulo
    Implements funGene.funDeclara.IConArchivo 'esto permite usar la prop archivo
    'variables 
    'elementos que se repiten en TODAS las elementos
    Private nOrden As Integer 'orden en el que aparece en el Sommario
    Private nTipoCapa As funCapas.TipoCapa 'tipo de la capa
    Private oArchivo As funGene.clsArchivo 'contiene path, nombre y descripcion de la capa
    Private sExtension As String 'extension que dejara por defecto para guardar (de un tipo de archivo posible)
    Private nTipoForma As funCapas.TipoFormas 'si es punto, poligono o linea
    ''' <summary>
    ''' Exposed through Activa; copiaClase always resets it to False on the receiving layer.
    ''' </summary>
    Private bActiva As Boolean
    Private bSeleccion As Boolean  'seleccionada o no
    ''' <summary>
    ''' Exposed through the overridable ModoEdicion; iniciaClase and copiaClase both start it as
    ''' False.
    ''' </summary>
    Private bEdicion As Boolean
    Private bHeCambiado As Boolean 'si es true es que hay elementos seleccionados.
    Private bAbierto As Boolean 'si el fichero de datos esta abierto true sino false.
    ''' <summary>
    ''' Gates every table access in cargaLeyenda, muestraInfoElemento and SerializaXML, so it must
    ''' be True only when TablaCapa returns a usable table.
    ''' </summary>
    Private bHayTabla As Boolean
    ''' <summary>
    ''' Protected so subclasses can set it; iniciaClase leaves it as Nothing, and the base class
    ''' only reaches the table through TablaCapa.
    ''' </summary>
    Protected miTabla As funGene.clsTabla 'table: DBF o SHP.DBF, RAS.VAT Tablas 

    Private bTablaVisible As Boolean 'muestra o no la tabla

    ''' <summary>
    ''' Template for muestraInfoElemento: literal text with column names in square brackets, such as
    ''' "Calle [NOMBRE]". An empty value makes that method fall back to CAMPO or the record-number
    ''' column.
    ''' </summary>
    Friend sInfoEle As String

    'Leyenda variable
    Private sCampo As String 'el sCampo en la BDD para realizar la leyenda por valores
    Private nEscSim As Integer ' Escala de los Símbolos
    ''' <summary>
    ''' Holds funGDI.clsSimbolo items; iniciaClase always seeds it with one default symbol, and
    ''' cargaLeyenda treats a list of one as a single-symbol legend.
    ''' </summary>
    Private aLeyen As ArrayList  'puntero a la libreria
    ''' <summary>
    ''' One legend index per element, filled by cargaLeyenda; entry i is the position in aLeyen of
    ''' the symbol for element i, and 0 when no value matches.
    ''' </summary>
    Protected misSimbols() As Integer
    ''' <summary>
    ''' iniciaClase sets this to 100 and nEscalaMax to 10000000; both are written to and read from
    ''' the escalaMin/escalaMax XML elements.
    ''' </summary>
    Private nEscalaMin As Integer
    Private nEscalaMax As Integer

    'Etiquetas etiquetas
    Private sLabel As String 'etiqueta a emplear
    Private miFuente As System.Drawing.Font 'fuente de la etiqueta de esta capa
    Private nEscala As Integer 'escala
    Private nColor As Integer 'color
    Private sCenter As funGDI.funGDI.AlineacionesTexto
    ''' <summary>
    ''' List of clsGrafiInfo overlays drawn by dibujarResto; iniciaClase creates it empty, and
    ''' copiaClase clears and refills it rather than replacing it.
    ''' </summary>
    Private lasSobrecargas As ArrayList
    Private bDibujarSobres As Boolean ' true false si se dibujan las sobrecargas o no

    ''' <summary>
    ''' iniciaClase sets this to " * " and sCriSelec to empty; copiaClase copies both, but neither
    ''' is written or read by the XML methods in this class.
    ''' </summary>
    Protected sCriTabla As String
    Protected sCriSelec As String

    Private bMasInfo As Boolean
    Private bLeyendaVis As Boolean
    Private bModificaciones As Boolean

    ''' <summary>
    ''' Public flag reset to False by iniciaClase; the class itself never reads it.
    ''' </summary>
    Public bParaBorrar As Boolean = False

    ''' <summary>
    ''' Copied by copiaClase, but not written or read by the XML methods here.
    ''' </summary>
    Public NombreIdentificador As String = ""

#Region "Metodos a implementar por cada tipo de capa"
    ''' <summary>
    ''' Each concrete layer kind supplies the members below; several are called from this base
    ''' class, so subclasses must answer them even on a freshly constructed layer.
    ''' </summary>
    Public MustOverride Function cambiaTabla(ByVal laTabla As funGene.clsTabla) As Boolean

    Public MustOverride Function deSerializaCapa(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean

    Public MustOverride Sub dibujar(ByRef draw As Graphics, ByVal areaLienzo As RectangleF, ByVal areaReal As funGene.clsGeoRectangulo, ByVal miLapiz As Pen, ByVal miBrocha As Brush, ByVal miColorSeleccion As Integer, Optional ByVal nModo As Integer = 0)

    Public MustOverride Function ficheroCapaEscribe(ByVal eseArchi As funGene.clsArchivo) As Boolean

    Public MustOverride Function ficheroCapaLee(ByVal eseArchi As funGene.clsArchivo) As Boolean

    ''' <summary>
    ''' Number of elements in the layer; cargaLeyenda sizes misSimbols from it.
    ''' </summary>
    Public MustOverride Function Count() As Integer

    Public MustOverride Function identifica(ByVal nXX As Double, ByVal nYY As Double, ByVal nDistancia As Single, ByVal areaReal As funGene.clsGeoRectangulo, ByRef eseEle As funGene.clsGeoRectangulo, ByVal nOpcion As Integer) As DataRow

    Public MustOverride Function identificaFilas(ByVal aPuntos() As PointF, ByVal nDistancia As Single, ByVal areaReal As funGene.clsGeoRectangulo) As DataRow()

    Public MustOverride Sub ReBound()

    Public MustOverride Function serializaCapa(ByRef writer As System.Xml.XmlTextWriter) As Boolean

    ''' <summary>
    ''' Table behind the layer; cargaLeyenda, muestraInfoElemento and SerializaXML call it only
    ''' after HayTabla is True.
    ''' </summary>
    Public MustOverride Function TablaCapa() As funGene.clsTabla
#End Region

#Region "propiedades que no requieren load save"
    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from emitting this runtime-only flag; the hand-written
    ''' SerializaXML does not write it either.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Abierto() As Boolean
        Get
            Return bAbierto
        End Get
        Set(ByVal value As Boolean)
            bAbierto = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Activa() As Boolean
        Get
            Return bActiva
        End Get
        Set(ByVal value As Boolean)
            bActiva = value
        End Set
    End Property
#End Region

#Region "Propiedades con load save"
    Public Property CAMPO() As String
        Get
            CAMPO = sCampo
        End Get
        Set(ByVal Value As String)
            sCampo = Value
        End Set
    End Property

    ''' <summary>
    ''' Descripcion, Fecha, Filtro and Nombre all delegate to oArchivo, so they need the oArchivo
    ''' that iniciaClase creates in every constructor.
    ''' </summary>
    Public Property Descripcion() As String Implements funGene.funDeclara.IConArchivo.Descripcion
        Get
            Return oArchivo.Descripcion
        End Get
        Set(ByVal value As String)
            oArchivo.Descripcion = value
        End Set
    End Property

    Public Property EscalaSimbolo() As Integer
        Get
            Return nEscSim
        End Get
        Set(ByVal value As Integer)
            nEscSim = value
        End Set
    End Property

    Public Property EscalaMaxima() As Integer
        Get
            Return nEscalaMax
        End Get
        Set(ByVal value As Integer)
            nEscalaMax = value
        End Set
    End Property

    Public Property EscalaMinima() As Integer
        Get
            Return nEscalaMin
        End Get
        Set(ByVal value As Integer)
            nEscalaMin = value
        End Set
    End Property


    Public Property ExtensionPorDefecto() As String
        Get
            Return sExtension
        End Get
        Set(ByVal value As String)
            sExtension = value
        End Set
    End Property


    Public Property Fecha() As Date Implements funGene.funDeclara.IConArchivo.Fecha
        Get
            Return oArchivo.Fecha
        End Get
        Set(ByVal value As Date)
            oArchivo.Fecha = value
        End Set
    End Property

    Public Property Filtro() As String Implements funGene.funDeclara.IConArchivo.Filtro
        Get
            Return oArchivo.Filtro
        End Get
        Set(ByVal value As String)
            oArchivo.Filtro = value
        End Set
    End Property

    'Seguro??
    Public Property Archivo() As funGene.clsArchivo Implements funGene.funDeclara.IConArchivo.Archivo
        Get
            Return oArchivo
        End Get
        Set(ByVal value As funGene.clsArchivo)
            ' Stores what value.clonaClase returns instead of the passed object; passing Nothing
            ' raises an exception here.
            oArchivo = value.clonaClase()
        End Set
    End Property

    Public Property HayCambios() As Boolean Implements funGene.funDeclara.IConArchivo.hayCambios
        Get
            Return bHeCambiado
        End Get
        Set(ByVal Value As Boolean)
            bHeCambiado = Value
        End Set
    End Property

    Public Property Modificaciones() As Boolean
        Get
            Return bModificaciones
        End Get
        Set(ByVal value As Boolean)
            bModificaciones = value
        End Set
    End Property

    Public Property IDE() As Integer Implements funGene.funDeclara.IConArchivo.IDE
        Get
            ' The interface IDE maps onto the base rectangle's IDE, so the layer and its geometric
            ' base share one identifier.
            Return MyBase.IDE
        End Get
        Set(ByVal Value As Integer)
            MyBase.IDE = Value
        End Set
    End Property

    Public Property InfoEle() As String
        Get
            Return sInfoEle
        End Get
        Set(ByVal value As String)
            sInfoEle = value
        End Set
    End Property

    Public Property LabelCampo() As String
        Get
            Return sLabel
        End Get
        Set(ByVal value As String)
            sLabel = value
        End Set
    End Property


    Public Property LabelAlineacion() As funGDI.funGDI.AlineacionesTexto
        Get
            Return sCenter
        End Get
        Set(ByVal value As funGDI.funGDI.AlineacionesTexto)
            sCenter = value
        End Set
    End Property

    Public Property LabelColor() As Integer
        Get
            Return nColor
        End Get
        Set(ByVal value As Integer)
            nColor = value
        End Set
    End Property

    Public Property LabelEscala() As Integer
        Get
            Return nEscala
        End Get
        Set(ByVal value As Integer)
            nEscala = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    Public Property LabelFuente() As System.Drawing.Font
        Get
            Return miFuente
        End Get
        Set(ByVal value As System.Drawing.Font)
            miFuente = value
        End Set
    End Property


    Public Property DibujoSobrecargas() As Boolean
        Get
            Return bDibujarSobres
        End Get
        Set(ByVal value As Boolean)
            bDibujarSobres = value
        End Set
    End Property


    Public Property MisSobrecargas() As ArrayList
        Get
            Return lasSobrecargas
        End Get
        Set(ByVal value As ArrayList)
            lasSobrecargas = value
        End Set
    End Property

    Public Property MasInfo() As Boolean
        Get
            Return bMasInfo
        End Get
        Set(ByVal value As Boolean)
            bMasInfo = value
        End Set
    End Property

    ''' <summary>
    ''' Overridable so a subclass can react when edit mode changes; XmlIgnore keeps it out of
    ''' XmlSerializer output.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overridable Property ModoEdicion() As Boolean
        Get
            Return bEdicion
        End Get
        Set(ByVal value As Boolean)
            bEdicion = value
        End Set
    End Property

    Public Property Nombre() As String Implements funGene.funDeclara.IConArchivo.Nombre
        Get
            Return oArchivo.Nombre
        End Get
        Set(ByVal value As String)
            ' Blank or whitespace-only names are ignored and the old name is kept; a Nothing value
            ' raises an exception at Trim.
            If value.Trim <> "" Then
                oArchivo.Nombre = value
            End If
        End Set
    End Property
    Public Property ORDEN() As Integer
        Get
            ORDEN = nOrden
        End Get
        Set(ByVal value As Integer)
            nOrden = value
        End Set
    End Property

    
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Seleccionada() As Boolean
        Get
            Return bSeleccion
        End Get
        Set(ByVal value As Boolean)
            bSeleccion = value
        End Set
    End Property

    Public Property Tipo_Capa() As funCapas.TipoCapa
        Get
            Return nTipoCapa
        End Get
        Set(ByVal Value As funCapas.TipoCapa)
            nTipoCapa = Value
        End Set
    End Property

    Public Property Tipo_Elemento() As funCapas.TipoFormas
        Get
            Return nTipoForma
        End Get
        Set(ByVal Value As funCapas.TipoFormas)
            nTipoForma = Value
        End Set
    End Property
#End Region

#Region "Declara y Clona"
    ''' <summary>
    ''' iniciaClase sets every field to its default and creates the lists and oArchivo that other
    ''' members assume exist.
    ''' </summary>
    Public Sub New()
        iniciaClase()
    End Sub

    Public Sub New(ByVal nombreCapa As String, ByVal miTipo As funCapas.TipoCapa, ByVal _tipoFormas As funCapas.TipoFormas)
        ' Me.New runs first so that the legend list and oArchivo exist before the name and types
        ' are assigned.
        Me.New()
        Nombre = nombreCapa
        nTipoCapa = miTipo
        nTipoForma = _tipoFormas
        ' Only slot 0 is replaced, so the legend still holds one symbol and cargaLeyenda will not
        ' attempt a legend by value until more symbols are added.
        aLeyen(0) = funCapas.nuevoSimboloDefecto(0, "", Tipo_Elemento)
    End Sub

    Public Sub New(ByVal miCapa As clsCapa)
        ' The defaults must exist before copying, because copiaClase clears lasSobrecargas and
        ' fills aLeyen in place.
        Me.New()
        Me.copiaClase(miCapa)
    End Sub

    ''' <summary>
    ''' Builds a new instance of the concrete class named by Tipo_Capa using its parameterless
    ''' constructor, then has it copy this layer through its two-argument copiaClase. For example, a
    ''' tipoShape layer yields a new clsCapaShape. A Tipo_Capa of ninguna, or any value not listed,
    ''' returns Nothing.
    ''' </summary>
    Public Function clonaClase(Optional ByVal bClonaElementos As Boolean = True) As clsCapa
        Select Case Tipo_Capa
            Case funCapas.TipoCapa.tipoDirectorio
                Dim unaCapa As New clsCapaDir()
                unaCapa.copiaClase(Me, bClonaElementos)
                Return unaCapa
            Case funCapas.TipoCapa.tipoShape
                Dim unaCapa As New clsCapaShape()
                unaCapa.copiaClase(Me, bClonaElementos)
                Return unaCapa
            Case funCapas.TipoCapa.tipoDXF
                Dim unaCapa As New clsCapaDxf()
                unaCapa.copiaClase(Me, bClonaElementos)
                Return unaCapa
            Case funCapas.TipoCapa.tipoRaster
                Dim unaCapa As New clsCapaRaster()
                unaCapa.copiaClase(Me, bClonaElementos)
                Return unaCapa
            Case funCapas.TipoCapa.tipoGrafo
                Dim unaCapa As New clsCapaGrafo()
                unaCapa.copiaClase(Me, bClonaElementos)
                Return unaCapa
            Case funCapas.TipoCapa.tipoImagen
                Dim unaCapa As New clsCapaImagen()
                unaCapa.copiaClase(Me, bClonaElementos)
                Return unaCapa
            Case funCapas.TipoCapa.tipoWrapper
                Dim unaCapa As New clsCapaWrapper()
                unaCapa.copiaClase(Me, bClonaElementos)
                Return unaCapa
        End Select

        ' Reached only when Tipo_Capa is outside the seven handled kinds.
        Return Nothing

    End Function

    ''' <summary>
    ''' Copies the common state of another layer into this one; the receiver must have been through
    ''' iniciaClase, because lasSobrecargas is cleared rather than recreated.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsCapa)
        IDE = oClaseOri.IDE
        xMin = oClaseOri.xMin
        yMin = oClaseOri.yMin
        xMax = oClaseOri.xMax
        yMax = oClaseOri.yMax
        Seleccionado = oClaseOri.Seleccionado
        Visible = oClaseOri.Visible
        nOrden = oClaseOri.nOrden
        nTipoCapa = oClaseOri.nTipoCapa
        nTipoForma = oClaseOri.nTipoForma
        ' Gives this layer the result of the source file's clonaClase, so renaming this layer
        ' through Nombre acts on that result and not on the source's oArchivo object.
        oArchivo = oClaseOri.oArchivo.clonaClase()

        bActiva = False 'toda nueva capa no puede ser activada (solo la capa estática THIS.myPRO.capaActiva tendra registrada esta condición.)
        bSeleccion = oClaseOri.bSeleccion
        ' Edit mode and the open state are not carried over: a copy always starts out of edit mode
        ' and with its data file marked closed.
        bEdicion = False
        bHeCambiado = oClaseOri.bHeCambiado
        bAbierto = False
        bHayTabla = oClaseOri.bHayTabla
        bTablaVisible = oClaseOri.bTablaVisible
        sInfoEle = oClaseOri.sInfoEle

        'escala
        nEscalaMin = oClaseOri.nEscalaMin
        nEscalaMax = oClaseOri.nEscalaMax

        bMasInfo = oClaseOri.bMasInfo

        bLeyendaVis = oClaseOri.bLeyendaVis
        sCampo = oClaseOri.sCampo
        nEscSim = oClaseOri.nEscSim
        ' A fresh list is created before copying, so the symbol list itself is not shared with the
        ' source, though the symbol objects added to it are the same ones.
        aLeyen = New ArrayList
        ' copiaLeyenda ends by calling cargaLeyenda on this layer, so misSimbols is sized from
        ' this layer's Count and table at this moment, not from the source's.
        copiaLeyenda(oClaseOri.aLeyen)

        sLabel = oClaseOri.sLabel
        ' Plain reference assignment: both layers point at the same Font object.
        miFuente = oClaseOri.miFuente
        nEscala = oClaseOri.nEscala
        nColor = oClaseOri.nColor
        sCenter = oClaseOri.sCenter
        ' Each source overlay is added through its clonaClase result rather than by reference.
        lasSobrecargas.Clear()
        For Each unGrafiInfo As clsGrafiInfo In oClaseOri.lasSobrecargas
            lasSobrecargas.Add(unGrafiInfo.clonaClase())
        Next
        bDibujarSobres = oClaseOri.bDibujarSobres

        sCriTabla = oClaseOri.sCriTabla
        sCriSelec = oClaseOri.sCriSelec

        bModificaciones = oClaseOri.bModificaciones
        NombreIdentificador = oClaseOri.NombreIdentificador
    End Sub

#End Region


#Region "Contruye y Destruye"
    ''' <summary>
    ''' Protected so that subclasses can reset the shared state; it calls the base first because the
    ''' base reset would otherwise run after the fields set here, which include Visible.
    ''' </summary>
    Protected Sub iniciaClase()
        MyBase.iniciaClase()

        nOrden = 0
        nTipoCapa = funCapas.TipoCapa.ninguna
        nTipoForma = funCapas.TipoFormas.Ninguna
        ' A new layer always has a file object named "Nueva capa" with empty path, description and
        ' filter, stamped with the current time.
        oArchivo = New funGene.clsArchivo("", "Nueva capa", "", "")
        oArchivo.Fecha = Now
        sExtension = ""
        bActiva = False
        bSeleccion = False
        bEdicion = False
        bHeCambiado = False
        bAbierto = False
        bHayTabla = False
        bTablaVisible = True
        sInfoEle = ""
        ' New layers start hidden; DeSerializaXML turns them on from the activada element.
        Visible = False
        nEscalaMin = 100
        nEscalaMax = 10000000
        bMasInfo = False

        bLeyendaVis = False
        sCampo = ""
        nEscSim = 0
        miTabla = Nothing
        aLeyen = New ArrayList
        ' nTipoForma was just reset to Ninguna, so this default symbol is built for Ninguna.
        ' The constructor that takes a shape type rebuilds it for that type.
        aLeyen.Add(funCapas.nuevoSimboloDefecto(0, "", Tipo_Elemento))
        ' One entry, matching the one default symbol, until cargaLeyenda resizes it to the element
        ' count.
        ReDim misSimbols(0)

        sLabel = ""

        ' Same font that DeSerializaXML falls back to when the stored font cannot be built.
        miFuente = New System.Drawing.Font("Arial", 11)
        nEscala = 0
        nColor = Color.Black.ToArgb
        sCenter = funGDI.funGDI.AlineacionesTexto.CC

        lasSobrecargas = New ArrayList
        bDibujarSobres = False

        sCriTabla = " * "
        sCriSelec = ""
        bModificaciones = False

        bParaBorrar = False
        NombreIdentificador = ""
    End Sub

#End Region

#Region "Metodos"
#Region "MisSimbolos"
    ''' <summary>
    ''' Assigns each element a symbol index in misSimbols. A legend by value is used only when
    ''' HayTabla is True, the legend has more than one symbol and the table contains the sCampo
    ''' column. In that case each row's sCampo value is compared with each symbol's sIde, and the
    ''' first match wins. For example, with sIde values "A", "B" and "C", a row value "B" gives
    ''' index 1. A value "Z" runs the loop to 3, which is then reset to 0. With Count 0, misSimbols
    ''' becomes an empty array and the loop does not run.
    ''' </summary>
    Public Sub cargaLeyenda()
        Dim nCambios As Integer
        Dim leNombre As Boolean
        Dim nClaves As Integer
        Dim eseValor As String
        Dim nSelectSimbol As Integer

        nClaves = Me.Count() 'nElementos
        Dim nSimbs As Integer = nClaves - 1
        ' ReDim with upper bound nClaves - 1 gives exactly one slot per element; Count 0 gives
        ' bound -1, which is an empty array.
        ReDim misSimbols(nSimbs)
        If HayTabla AndAlso aLeyen.Count > 1 AndAlso TablaCapa().existeCampo(sCampo) Then
            nCambios = 1
        Else
            nCambios = 0
        End If
        ' leNombre now means that the legend is by value; when it is False, every element gets
        ' symbol 0.
        leNombre = nCambios <> 0 'Solo en caso de leyenda por valor

        ' Shape layers must reload their DBF before rows can be read, and a failed reload turns
        ' the legend by value off; the plain And evaluates the type test even when leNombre is
        ' already False.
        If leNombre And TypeOf Me Is clsCapaShape Then leNombre = CType(Me.TablaCapa, clsTablaDBF).DBFrecarga()
        ' A table with no rows also disables the lookup, so valor is never called on an empty
        ' table.
        leNombre = leNombre AndAlso TablaCapa().Filas() > 0
        For nElemento As Integer = 0 To nSimbs
            nSelectSimbol = 0
            If leNombre Then
                ' Row nElemento is assumed to belong to element nElemento, so the table rows must
                ' follow the element order and there must be at least Count rows.
                eseValor = Me.TablaCapa().valor(nElemento, sCampo).ToString
                For nSelectSimbol = 0 To aLeyen.Count - 1
                    Dim unSimbolo As funGDI.clsSimbolo = aLeyen(nSelectSimbol)
                    If eseValor = unSimbolo.sIde Then Exit For
                Next nSelectSimbol
                ' After a loop with no match, nSelectSimbol equals aLeyen.Count; this maps an
                ' unmatched value to the first symbol.
                If nSelectSimbol >= aLeyen.Count Then nSelectSimbol = 0
            End If
            misSimbols(nElemento) = nSelectSimbol
        Next nElemento

        ' For shape layers with rows, the DBF is unloaded again after the pass, whether or not the
        ' reload above was attempted.
        If TypeOf Me Is clsCapaShape AndAlso Me.TablaCapa().Filas > 0 Then CType(TablaCapa, clsTablaDBF).DBFdescarga()
    End Sub

    ''' <summary>
    ''' Replaces the legend contents in place, keeping the same aLeyen list, with the same symbol
    ''' objects as otraLeyenda, and then recomputes misSimbols for this layer.
    ''' </summary>
    Private Sub copiaLeyenda(ByVal otraLeyenda As ArrayList)
        aLeyen.Clear()
        For Each simbol As funGDI.clsSimbolo In otraLeyenda
            aLeyen.Add(simbol)
        Next
        Call cargaLeyenda()
    End Sub

    Public Property LeyendaVisible() As Boolean
        Get
            Return bLeyendaVis
        End Get
        Set(ByVal value As Boolean)
            bLeyendaVis = value
        End Set
    End Property

    Public Property MiLeyenda() As ArrayList
        Get
            Return aLeyen
        End Get
        Set(ByVal value As ArrayList)
            ' Replaces the list reference without calling cargaLeyenda, so misSimbols keeps
            ' indexes computed for the previous legend until cargaLeyenda runs again.
            aLeyen = value
        End Set
    End Property

    ''' <summary>
    ''' Counts the symbols whose Visible is True; for example, three symbols with one hidden gives
    ''' 2.
    ''' </summary>
    Public Function MiLeyendaElementosVisibles() As Integer
        Dim nVisibles As Integer = 0
        For Each elSimbolo As funGDI.clsSimbolo In Me.aLeyen
            If elSimbolo.Visible Then nVisibles += 1
        Next
        Return nVisibles
    End Function
#End Region

    ''' <summary>
    ''' Reads the common layer block whose element paths start with cabecera, then hands cabecera
    ''' &amp; "Especificas/" to the concrete class. Each element is applied only when its node
    ''' exists, so missing elements keep the current values. A non-numeric value in a numeric
    ''' element throws, which is caught and returns False after the fields read so far have already
    ''' been changed. misCampos is replaced with the field list read from the Tabla block for the
    ''' caller to apply.
    ''' </summary>
    Public Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument, ByRef misCampos As ArrayList) As Boolean
#Region "Definicion de Variables"
        Dim leeApartadoAux As System.Xml.XmlNode
        Dim toleLaCapa As Boolean
        Dim nElementos As Integer

        Dim miSimbolo As funGDI.clsSimbolo
        Dim nSimbol As Integer

        Dim miCampo As funGene.clsCampo

        Dim miGrafico As clsGrafiInfo
        Dim tipoGrafi As clsMapa.TipoGrafico

        Dim cadenaBusqueda As String

        Dim nombreFuente As String = ""
        Dim estiloFuente As FontStyle
        Dim sizeFuente As Single

#End Region
        Try

            'XML ATRIBUTO
            '<id> numero </id>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "id")
            ' cabecera is used as a path prefix, so it must end with "/"; for example "capa/"
            ' makes this query "capa/id".
            If Not leeApartadoAux Is Nothing Then IDE = CType(leeApartadoAux.InnerXml, Integer)

            'XML ATRIBUTO 
            '<path> lo que sea </path>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "path")
            If Not leeApartadoAux Is Nothing Then Me.Archivo.NombreCompleto = funGene.funCadenas.leeCadenaXML(leeApartadoAux.InnerXml)

            'XML ATRIBUTO 
            '<nombre> lo que sea </nombre>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "nombre")
            If Not leeApartadoAux Is Nothing Then Nombre = funGene.funCadenas.leeCadenaXML(leeApartadoAux.InnerXml)

            'XML ATRIBUTO 
            '<tipoForma> numero </tipoForma>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "tipoForma")
            ' The numeric value is converted to the TipoFormas enum without any range check.
            If Not leeApartadoAux Is Nothing Then Tipo_Elemento = CType(leeApartadoAux.InnerXml, Integer)

            'XML ATRIBUTO 
            '<activada> lo que sea </activada>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "activada")
            ' Boolean elements count as True only for "1" or any casing of "true"; the
            ' "True"/"False" strings that SerializaXML writes round-trip this way, and any other
            ' text reads as False.
            If Not leeApartadoAux Is Nothing Then Visible = (leeApartadoAux.InnerXml = "1" Or leeApartadoAux.InnerXml.ToLower = "true")

            'XML ATRIBUTO 
            '<escalaMin> esstring </escalaMin>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "escalaMin")
            If Not leeApartadoAux Is Nothing Then EscalaMinima = CType(leeApartadoAux.InnerXml, Integer)

            'XML ATRIBUTO 
            '<escalaMax> esstring </escalaMax>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "escalaMax")
            If Not leeApartadoAux Is Nothing Then EscalaMaxima = CType(leeApartadoAux.InnerXml, Integer)

            'XML ATRIBUTO 
            '<masINfo> esstring </masInfo>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "masInfo")
            If Not leeApartadoAux Is Nothing Then Me.MasInfo = (leeApartadoAux.InnerXml = "1" Or leeApartadoAux.InnerXml.ToLower = "true")

            'XML ATRIBUTO
            '<infoEle> lo que sea </infoEle>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "infoEle")
            If Not leeApartadoAux Is Nothing Then sInfoEle = funGene.funCadenas.leeCadenaXML(leeApartadoAux.InnerXml)

            'XML ATRIBUTO
            '<campoLabel> lo que sea </campoLabel>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "campoLabel")
            If Not leeApartadoAux Is Nothing Then LabelCampo = leeApartadoAux.InnerXml

            'XML ATRIBUTO 
            '<labEscala> esstring </labEscala>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "labEscala")
            If Not leeApartadoAux Is Nothing Then LabelEscala = CType(leeApartadoAux.InnerXml, Integer)

            'XML ATRIBUTO 
            '<labAlinea> enumerado </labAlinea>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "labAlinea")
            If Not leeApartadoAux Is Nothing Then LabelAlineacion = CType(CInt(leeApartadoAux.InnerXml), funGDI.funGDI.AlineacionesTexto)

            'XML ATRIBUTO
            '<FontLabel>
            '  <nombre> lo que sea </nombre>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "FontLabel/nombre")
            ' The three font parts start as an empty name, style 0 and size 0, so a missing part
            ' keeps those values.
            If Not leeApartadoAux Is Nothing Then nombreFuente = leeApartadoAux.InnerXml

            '  <estilo> el estilo es un valor enero corresponde a valor de Tipo enumerado asociado </estilo>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "FontLabel/estilo")
            If Not leeApartadoAux Is Nothing Then estiloFuente = CType(CInt(leeApartadoAux.InnerXml), System.Drawing.FontStyle)

            '  <size> esstring </size>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "FontLabel/size")
            If Not leeApartadoAux Is Nothing Then sizeFuente = funGene.funExtensiones.ToNumber(leeApartadoAux.InnerXml.ToString)
            ' Building the Font throws when the size is 0 or negative, for example when the size
            ' element is missing; the catch then falls back to Arial 11.
            Try
                LabelFuente = New System.Drawing.Font(nombreFuente, sizeFuente, estiloFuente)
            Catch ex As Exception
                LabelFuente = New System.Drawing.Font("Arial", 11)
            End Try

            '  <Color>  A a esstring   </A>
            '          <R>  R a esstring   </R>
            '          <G>  G a esstring   </G>
            '          <B>  B a esstring   </B></color>
            Dim auxA As Integer = 0
            ' Channels whose node is missing stay at 0; a value above 255 makes Color.FromArgb
            ' throw, and the outer catch returns False.
            Dim auxB As Integer = 0
            Dim auxV As Integer = 0
            Dim auxR As Integer = 0
            leeApartadoAux = doc.SelectSingleNode(cabecera & "FontLabel/Color/A")
            If Not leeApartadoAux Is Nothing Then auxA = CType(leeApartadoAux.InnerXml, Integer)
            leeApartadoAux = doc.SelectSingleNode(cabecera & "FontLabel/Color/R")
            If Not leeApartadoAux Is Nothing Then auxB = CType(leeApartadoAux.InnerXml, Integer)
            leeApartadoAux = doc.SelectSingleNode(cabecera & "FontLabel/Color/G")
            If Not leeApartadoAux Is Nothing Then auxV = CType(leeApartadoAux.InnerXml, Integer)
            leeApartadoAux = doc.SelectSingleNode(cabecera & "FontLabel/Color/B")
            If Not leeApartadoAux Is Nothing Then auxR = CType(leeApartadoAux.InnerXml, Integer)
            ' The four reads go to FromArgb in alpha, red, green, blue order; for example A=255,
            ' R=255, G=0, B=0 stores opaque red as its packed ToArgb integer.
            LabelColor = Color.FromArgb(auxA, auxB, auxV, auxR).ToArgb

            'XML ATRIBUTO
            ' MAPEXTENT
            '  <left> algo </left>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "MapExtent/left")
            ' Mirrors the writer: left is xMin, top is yMax, right is xMax and bottom is yMin.
            If Not leeApartadoAux Is Nothing Then BND.xMin = funGene.funExtensiones.ToNumber(leeApartadoAux.InnerXml.ToString)
            '  <top> algo </top>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "MapExtent/top")
            If Not leeApartadoAux Is Nothing Then BND.yMax = funGene.funExtensiones.ToNumber(leeApartadoAux.InnerXml.ToString)
            '  <right> algo </right>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "MapExtent/right")
            If Not leeApartadoAux Is Nothing Then BND.xMax = funGene.funExtensiones.ToNumber(leeApartadoAux.InnerXml.ToString)
            '  <bottom> algo </bottom>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "MapExtent/bottom")
            If Not leeApartadoAux Is Nothing Then BND.yMin = funGene.funExtensiones.ToNumber(leeApartadoAux.InnerXml.ToString)


            'XML 
            '<Leyenda>
            '  <visible> lo qu sea </visible>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "Leyenda/visible")
            If Not leeApartadoAux Is Nothing Then Me.LeyendaVisible = (leeApartadoAux.InnerXml = "1" Or leeApartadoAux.InnerXml.ToLower = "true")

            '<campo> lo que seau </campo>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "Leyenda/campo")
            If Not leeApartadoAux Is Nothing Then Me.CAMPO = funGene.funCadenas.leeCadenaXML(leeApartadoAux.InnerXml)

            '<escalaSimbolos> algo </escalaSimbolos>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "Leyenda/escalaSimbolos")
            If Not leeApartadoAux Is Nothing Then Me.EscalaSimbolo = CType(leeApartadoAux.InnerXml, Integer)


            '<ListaSimbolos>
            '  <numSimbolos> algo </numSimbolos>
            '       <Simbolo_X> numero </Simbolo_X>
            '       <Simbolo_Y> numero </Simbolo_Y>
            '       <Simbolo_Z> numero </Simbolo_Z>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "Leyenda/ListaSimbolos/numSimbolos")
            nElementos = 0
            If Not leeApartadoAux Is Nothing Then
                nElementos = CType(leeApartadoAux.InnerXml, Integer)
            End If
            Dim desSerialize As New ArrayList()
            ' Symbols are numbered from 1 in the XML (Simbolo_1 to Simbolo_N), matching
            ' SerializaXML, and the first symbol that fails aborts the whole load.
            For nSimbol = 1 To nElementos
                miSimbolo = New funGDI.clsSimbolo(nSimbol)
                cadenaBusqueda = cabecera & "Leyenda/ListaSimbolos/Simbolo_" & nSimbol.ToString & "/"
                toleLaCapa = deSerializaSimbolo(nVersion, cadenaBusqueda, doc, miSimbolo)
                If Not toleLaCapa Then Return False
                desSerialize.Add(miSimbolo)
            Next
            ' The legend is replaced wholesale through MiLeyenda, so misSimbols is not recomputed
            ' here.
            Me.MiLeyenda = desSerialize

            'XML ATRIBUTO 
            '<Sobrecargas>
            '<visibleSobrecargas> lo que sea </visibleSobrecargas>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "Sobrecargas/visibleSobrecargas")
            If Not leeApartadoAux Is Nothing Then Me.DibujoSobrecargas = (leeApartadoAux.InnerXml = "1" Or leeApartadoAux.InnerXml.ToLower = "true")

            '    <ListaSobrecargas>
            '        <numSobrecargas>numero </numSOBRECARGAS>
            '        <Sobrecarga_X>
            '            <tipo>el tipo es un valor enero corresponde a valor de Tipo enumerado asociado </tipo>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "Sobrecargas/ListaSobrecargas/numSobrecargas")
            ' Same count-then-numbered-children pattern as the symbol list, with Sobrecarga_1 to
            ' Sobrecarga_N.
            nElementos = 0
            If Not leeApartadoAux Is Nothing Then nElementos = CType(leeApartadoAux.InnerXml, Integer)

            Dim loti As New ArrayList
            For nSimbol = 1 To nElementos

                cadenaBusqueda = cabecera & "Sobrecargas/ListaSobrecargas/Sobrecarga_" & nSimbol.ToString & "/"
                leeApartadoAux = doc.SelectSingleNode(cadenaBusqueda & "tipo")
                ' If an overlay has no tipo node, tipoGrafi keeps the type read for the previous
                ' overlay, or its default value 0 for the first one.
                If Not leeApartadoAux Is Nothing Then tipoGrafi = CType(leeApartadoAux.InnerXml, clsMapa.TipoGrafico)

                ' Only Texto, Vista and Escala overlays can be rebuilt; any other type fails the
                ' whole load.
                Select Case tipoGrafi
                    Case clsMapa.TipoGrafico.Texto
                        miGrafico = New clsGrafiTexto
                    Case clsMapa.TipoGrafico.Vista
                        miGrafico = New clsGrafiVista
                    Case clsMapa.TipoGrafico.Escala
                        miGrafico = New clsGrafiEscala
                    Case Else
                        Return False
                End Select
                toleLaCapa = miGrafico.DeSerializaXML(nVersion, cadenaBusqueda, doc)
                If Not toleLaCapa Then Return False
                loti.Add(miGrafico)
            Next
            Me.MisSobrecargas = loti

            'XML ATRIBUTO 
            '<Tabla>
            '  <visible> si o no </visible>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "Tabla/visible")
            If Not leeApartadoAux Is Nothing Then TablaVisible = (leeApartadoAux.InnerXml = "1" Or leeApartadoAux.InnerXml.ToLower = "true")

            '  <ListaCampos>
            '    <numCampos> numero </numCampos>
            '    <Campo_X>
            '      <nombre> algo </nombre>
            '      <alias> algo </alias>
            '      <visible> si o no </visible>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "Tabla/ListaCampos/numCampos")
            nElementos = 0
            If Not leeApartadoAux Is Nothing Then nElementos = CType(leeApartadoAux.InnerXml, Integer)

            ' Always a new list, even when there are no fields, so the caller never receives the
            ' list it passed in.
            misCampos = New ArrayList
            For nSimbol = 1 To nElementos
                miCampo = New funGene.clsCampo()
                cadenaBusqueda = cabecera & "Tabla/ListaCampos/Campo_" & nSimbol.ToString & "/"

                'nombre
                leeApartadoAux = doc.SelectSingleNode(cadenaBusqueda & "nombre")
                If Not leeApartadoAux Is Nothing Then miCampo.Nombre = funGene.funCadenas.leeCadenaXML(leeApartadoAux.InnerXml)

                'alias
                leeApartadoAux = doc.SelectSingleNode(cadenaBusqueda & "alias")
                If Not leeApartadoAux Is Nothing Then miCampo.MiAlias = funGene.funCadenas.leeCadenaXML(leeApartadoAux.InnerXml)

                'visible
                leeApartadoAux = doc.SelectSingleNode(cadenaBusqueda & "visible")
                If Not leeApartadoAux Is Nothing Then miCampo.Visible = (leeApartadoAux.InnerXml = "1" Or leeApartadoAux.InnerXml.ToLower = "true")

                misCampos.Add(miCampo)
            Next

            cadenaBusqueda = cabecera & "Especificas/"
            ' Tipo_Capa is not read from the XML here, so it must already match the concrete class
            ' of Me; a mismatched value makes the cast throw, which returns False, and ninguna
            ' returns False directly.
            Select Case Tipo_Capa
                Case funCapas.TipoCapa.tipoDirectorio
                    toleLaCapa = CType(Me, clsCapaDir).deSerializaCapa(nVersion, cadenaBusqueda, doc)
                Case funCapas.TipoCapa.tipoShape
                    toleLaCapa = CType(Me, clsCapaShape).deSerializaCapa(nVersion, cadenaBusqueda, doc)
                Case funCapas.TipoCapa.tipoDXF
                    toleLaCapa = CType(Me, clsCapaDxf).deSerializaCapa(nVersion, cadenaBusqueda, doc)
                Case funCapas.TipoCapa.tipoRaster
                    toleLaCapa = CType(Me, clsCapaRaster).deSerializaCapa(nVersion, cadenaBusqueda, doc)
                Case funCapas.TipoCapa.tipoGrafo
                    toleLaCapa = CType(Me, clsCapaGrafo).deSerializaCapa(nVersion, cadenaBusqueda, doc)
                Case funCapas.TipoCapa.tipoImagen
                    toleLaCapa = CType(Me, clsCapaImagen).deSerializaCapa(nVersion, cadenaBusqueda, doc)
                Case funCapas.TipoCapa.tipoWrapper
                    toleLaCapa = CType(Me, clsCapaWrapper).deSerializaCapa(nVersion, cadenaBusqueda, doc)
                Case Else
                    Return False
            End Select
            If Not toleLaCapa Then Return False

            '<modificaciones> algo </modificaciones>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "modificaciones")
            ' Read after the Especificas block, matching the position where SerializaXML writes
            ' it.
            If Not leeApartadoAux Is Nothing Then Me.Modificaciones = (leeApartadoAux.InnerXml = "1" Or leeApartadoAux.InnerXml.ToLower = "true")

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills miSimbolo from the children of one Simbolo_X element. The four tonalidad variables are
    ''' shared by the three colours. A channel missing from ColorContorno or ColorFondo therefore
    ''' keeps the value read for the previous colour: if Color has A=255 and ColorContorno lacks A,
    ''' the outline alpha is also 255. Any conversion failure returns False.
    ''' </summary>
    Private Function deSerializaSimbolo(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument, ByRef miSimbolo As funGDI.clsSimbolo) As Boolean
        Dim leeApartadoAux As System.Xml.XmlNode
        Dim nombreSeccion As String = ""

        Dim tonalidadA As Integer
        Dim tonalidadR As Integer
        Dim tonalidadG As Integer
        Dim tonalidadB As Integer

        Try
            'XML ATRIBUTO 
            '   <Simbolo_X>
            '      <id> lo que sea </id>
            '      <texto> lo que sea </texto>
            '      <visible> si o no </visible>
            '      <tipo> numero </tipo>
            '      <estilo> numero </estilo>
            '      <color>? </color?
            '      <size> numero </size>
            '      <fuente> lo que sea </fuente>                  
            '      <letra> numero </letra>
            '      <rotacion> numero </rotacion>
            '      <contorno> si o no </contorno>
            '      <ColorContorno>? </ColorContorno>
            '      <ColorFondo>? </ColorFondo>
            leeApartadoAux = doc.SelectSingleNode(cabecera & "id")  '--  nombre seccion
            ' id uses InnerText and texto is decoded with leeCadenaXML, while the numeric elements
            ' use InnerXml directly.
            If Not leeApartadoAux Is Nothing Then miSimbolo.sIde = leeApartadoAux.InnerText
            leeApartadoAux = doc.SelectSingleNode(cabecera & "texto")  '--  nombre seccion
            If Not leeApartadoAux Is Nothing Then miSimbolo.sTexto = funGene.funCadenas.leeCadenaXML(leeApartadoAux.InnerXml)

            leeApartadoAux = doc.SelectSingleNode(cabecera & "visible")  '--  nombre seccion
            If Not leeApartadoAux Is Nothing Then miSimbolo.Visible = (leeApartadoAux.InnerXml = "1" Or leeApartadoAux.InnerXml.ToLower = "true")

            leeApartadoAux = doc.SelectSingleNode(cabecera & "tipo")  '--  nombre seccion
            If Not leeApartadoAux Is Nothing Then miSimbolo.Tipo = CType(leeApartadoAux.InnerXml, Integer)

            leeApartadoAux = doc.SelectSingleNode(cabecera & "estilo")  '--  nombre seccion
            If Not leeApartadoAux Is Nothing Then miSimbolo.nStyle = CType(leeApartadoAux.InnerXml, Byte)

            leeApartadoAux = doc.SelectSingleNode(cabecera & "Color/A")  '--  el color simbolo color seleccion
            If Not leeApartadoAux Is Nothing Then tonalidadA = CType(leeApartadoAux.InnerXml, Integer)
            leeApartadoAux = doc.SelectSingleNode(cabecera & "Color/R")
            If Not leeApartadoAux Is Nothing Then tonalidadR = CType(leeApartadoAux.InnerXml, Integer)
            leeApartadoAux = doc.SelectSingleNode(cabecera & "Color/G")
            If Not leeApartadoAux Is Nothing Then tonalidadG = CType(leeApartadoAux.InnerXml, Integer)
            leeApartadoAux = doc.SelectSingleNode(cabecera & "Color/B")
            If Not leeApartadoAux Is Nothing Then tonalidadB = CType(leeApartadoAux.InnerXml, Integer)
            ' The symbol colour is always set, even with no Color node; missing channels make it
            ' 0,0,0,0.
            miSimbolo.ColorSimbolo = Color.FromArgb(tonalidadA, tonalidadR, tonalidadG, tonalidadB)

            leeApartadoAux = doc.SelectSingleNode(cabecera & "size")  '--  nombre seccion
            If Not leeApartadoAux Is Nothing Then miSimbolo.nSize = CType(leeApartadoAux.InnerXml, Integer)

            leeApartadoAux = doc.SelectSingleNode(cabecera & "fuente")  '--  nombre seccion
            If Not leeApartadoAux Is Nothing Then miSimbolo.sFuent = leeApartadoAux.InnerXml

            leeApartadoAux = doc.SelectSingleNode(cabecera & "letra")  '--  nombre seccion
            If Not leeApartadoAux Is Nothing Then miSimbolo.nLetra = CType(leeApartadoAux.InnerXml, Integer)

            leeApartadoAux = doc.SelectSingleNode(cabecera & "rotacion")  '--  nombre seccion
            If Not leeApartadoAux Is Nothing Then miSimbolo.nRota = CType(leeApartadoAux.InnerXml, Integer)

            leeApartadoAux = doc.SelectSingleNode(cabecera & "contorno")  '--  nombre seccion
            If Not leeApartadoAux Is Nothing Then miSimbolo.bOutLine = (leeApartadoAux.InnerXml = "1" Or leeApartadoAux.InnerXml.ToLower = "true")

            leeApartadoAux = doc.SelectSingleNode(cabecera & "ColorContorno/A")  '--  el color contorno
            If Not leeApartadoAux Is Nothing Then tonalidadA = CType(leeApartadoAux.InnerXml, Integer)
            leeApartadoAux = doc.SelectSingleNode(cabecera & "ColorContorno/R")
            If Not leeApartadoAux Is Nothing Then tonalidadR = CType(leeApartadoAux.InnerXml, Integer)
            leeApartadoAux = doc.SelectSingleNode(cabecera & "ColorContorno/G")
            If Not leeApartadoAux Is Nothing Then tonalidadG = CType(leeApartadoAux.InnerXml, Integer)
            leeApartadoAux = doc.SelectSingleNode(cabecera & "ColorContorno/B")
            If Not leeApartadoAux Is Nothing Then tonalidadB = CType(leeApartadoAux.InnerXml, Integer)
            miSimbolo.ColorContorno = Color.FromArgb(tonalidadA, tonalidadR, tonalidadG, tonalidadB)


            leeApartadoAux = doc.SelectSingleNode(cabecera & "ColorFondo/A")  '--  el color fondo
            If Not leeApartadoAux Is Nothing Then tonalidadA = CType(leeApartadoAux.InnerXml, Integer)
            leeApartadoAux = doc.SelectSingleNode(cabecera & "ColorFondo/R")
            If Not leeApartadoAux Is Nothing Then tonalidadR = CType(leeApartadoAux.InnerXml, Integer)
            leeApartadoAux = doc.SelectSingleNode(cabecera & "ColorFondo/G")
            If Not leeApartadoAux Is Nothing Then tonalidadG = CType(leeApartadoAux.InnerXml, Integer)
            leeApartadoAux = doc.SelectSingleNode(cabecera & "ColorFondo/B")
            If Not leeApartadoAux Is Nothing Then tonalidadB = CType(leeApartadoAux.InnerXml, Integer)
            miSimbolo.ColorFondo = Color.FromArgb(tonalidadA, tonalidadR, tonalidadG, tonalidadB)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Draws the overlay graphics after the layer itself, but only when DibujoSobrecargas is on and
    ''' the list is not empty; Nothing entries are skipped. Every entry must be a clsGrafiInfo or
    ''' the loop cast throws.
    ''' </summary>
    Public Sub dibujarResto(ByRef draw As Graphics, ByVal areaLienzo As RectangleF, ByVal areaReal As funGene.clsGeoRectangulo)
        If bDibujarSobres AndAlso lasSobrecargas.Count > 0 Then
            For Each unGrafiInfo As clsGrafiInfo In lasSobrecargas
                If Not unGrafiInfo Is Nothing Then unGrafiInfo.dibujar(draw, areaLienzo, areaReal)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Picks the target file and delegates to the MustOverride overload. It starts from a clone of
    ''' Archivo. When the path is empty or buscaDir returns an empty string for it, it builds the
    ''' default name Nombre &amp; "." &amp; ExtensionPorDefecto, for example "rios.shp" for Nombre
    ''' "rios" and extension "shp", and passes it with Filtro to buscaArchivo. An empty path from
    ''' there returns False without writing.
    ''' </summary>
    Public Function ficheroCapaEscribe() As Boolean
        Dim eseArchivo As funGene.clsArchivo

        If Me.Archivo Is Nothing Then
            eseArchivo = New funGene.clsArchivo
        Else
            eseArchivo = Me.Archivo.clonaClase
        End If
        If eseArchivo.NombreCompleto = "" OrElse funGene.funGene.buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) = "" Then
            eseArchivo = New funGene.clsArchivo(Me.Nombre & "." & Me.ExtensionPorDefecto, Me.Nombre, Me.Descripcion, Me.Filtro)
            ' Only the first file returned by buscaArchivo is used.
            eseArchivo = funGene.funGene.buscaArchivo(False, eseArchivo, "", Me.Filtro, 0, False)(0)
            If eseArchivo.NombreCompleto = "" Then Return False
        End If

        Return ficheroCapaEscribe(eseArchivo)
    End Function

    Public Property HayTabla() As Boolean
        Get
            Return bHayTabla
        End Get
        Set(ByVal value As Boolean)
            bHayTabla = value
        End Set
    End Property



    Public Property TablaVisible() As Boolean
        Get
            Return bTablaVisible
        End Get
        Set(ByVal value As Boolean)
            bTablaVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the info text for one row. With a template in sInfoEle, text outside brackets is
    ''' copied and each bracketed name is replaced by that column's value. For example "Calle
    ''' [NOMBRE] nº [NUM]" with NOMBRE "Mayor" and NUM 5 gives "Calle Mayor nº 5". Without a
    ''' template it returns the CAMPO column, and without that the record-number column. A Nothing
    ''' row, HayTabla False or any lookup error returns "".
    ''' </summary>
    Public Function muestraInfoElemento(ByVal miLista As DataRow) As String
        Dim laCadena As String = ""
        'vamos a ver si hay que buscar por nombre una columna tipo [cadena] o el compo directo
        Try
            If Not miLista Is Nothing AndAlso HayTabla Then
                If Me.sInfoEle <> "" Then
                    'buscamos por nombres tipo [algo] y vamos construyendo la info
                    Dim buffersito As String = ""
                    ' True while outside brackets, so the first characters are literal text.
                    Dim estaDentroCorchete As Boolean = True
                    laCadena = ""
                    For Each elCaracter As Char In sInfoEle
                        If elCaracter = "["c Then
                            buffersito = ""
                            estaDentroCorchete = False
                        ElseIf elCaracter = "]"c Then
                            ' buffersito is reset only at '[', so a stray ']' looks up the last
                            ' name again, or "" at the start, which throws and makes the whole
                            ' result "".
                            laCadena &= miLista(buffersito).ToString
                            estaDentroCorchete = True
                        Else
                            If estaDentroCorchete Then
                                laCadena &= elCaracter
                            Else
                                buffersito &= elCaracter
                            End If
                        End If
                    Next
                    ' Text after an unclosed '[' stays in the buffer and never reaches the result;
                    ' the trim drops spaces left at either end.
                    laCadena = laCadena.Trim

                ElseIf Me.sCampo <> "" Then
                    laCadena = miLista(sCampo).ToString
                Else
                    laCadena = miLista(TablaCapa.campoRecNo).ToString 'solo ponemos el codigo del EZ
                End If

            End If

        Catch ex As Exception
            laCadena = ""
        End Try
        Return laCadena
    End Function

    ''' <summary>
    ''' Writes the common layer block in the order DeSerializaXML reads it, with each enum also
    ''' emitted as an XML comment giving its name and number. The concrete class then writes its own
    ''' data inside Especificas. Any failure returns False partway, leaving the elements opened so
    ''' far unclosed in writer. tipoCapa is written, but DeSerializaXML in this class does not read
    ''' it.
    ''' </summary>
    Public Overridable Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean
        Try
            'XML ATRIBUTO
            '<id>numero</id>
            writer.WriteElementString("id", IDE.ToString)
            writer.WriteComment(Tipo_Capa.ToString & " : {" & CType(Tipo_Capa, Integer).ToString & "}")
            writer.WriteElementString("tipoCapa", CType(Tipo_Capa, Integer).ToString)

            'XML ATRIBUTO 
            '<path> lo que sea </path>
            writer.WriteElementString("path", Me.Archivo.NombreCompleto)

            'XML ATRIBUTO 
            '<nombre> lo que sea </nombre>
            writer.WriteElementString("nombre", Nombre)

            'XML ATRIBUTO 
            '<tipoForma> numero </tipoForma>
            writer.WriteComment(Tipo_Elemento.ToString & " : {" & CType(Tipo_Elemento, Integer).ToString & "}")
            writer.WriteElementString("tipoForma", CType(Tipo_Elemento, Integer).ToString)

            'XML ATRIBUTO 
            '<activada> lo que sea </activada>
            writer.WriteElementString("activada", Visible.ToString)

            'XML ATRIBUTO 
            '<escalaMin> esstring </escalaMin>
            writer.WriteElementString("escalaMin", EscalaMinima.ToString)

            'XML ATRIBUTO 
            '<escalaMax> esstring </escalaMax>
            writer.WriteElementString("escalaMax", EscalaMaxima.ToString)

            'XML ATRIBUTO 
            '<masINfo> esstring </masInfo>
            writer.WriteElementString("masInfo", Me.MasInfo.ToString)

            'XML ATRIBUTO
            '<infoEle> lo que sea </infoEle>
            writer.WriteElementString("infoEle", sInfoEle)

            'XML ATRIBUTO
            '<campoLabel> lo que sea </campoLabel>
            writer.WriteElementString("campoLabel", LabelCampo)

            'XML ATRIBUTO 
            '<labEscala> esstring </labEscala>
            writer.WriteElementString("labEscala", LabelEscala.ToString)

            'XML ATRIBUTO 
            '<labAlinea> enumerado </labAlinea>
            writer.WriteComment(LabelAlineacion.ToString & " : {" & CType(LabelAlineacion, Integer).ToString & "}")
            writer.WriteElementString("labAlinea", CType(LabelAlineacion, Integer).ToString)

            ' FONTLABEL
            writer.WriteStartElement("FontLabel")
            '  <nombre> lo que sea </nombre>
            writer.WriteElementString("nombre", Me.LabelFuente.Name)
            '  <estilo> el estilo es un valor enero corresponde a valor de Tipo enumerado asociado </estilo>
            writer.WriteComment(LabelFuente.Style.ToString & " : {" & CType(LabelFuente.Style, Integer).ToString & "}")
            writer.WriteElementString("estilo", CType(LabelFuente.Style, Integer).ToString)
            '  <size> esstring </size>
            writer.WriteElementString("size", LabelFuente.Size.ToString)

            ' color2ARGB splits the packed LabelColor into a, r, v and c, which are written as A,
            ' R, G and B and read back in that order by DeSerializaXML.
            Dim c, r, v, a As Integer
            funGDI.funGDI.color2ARGB(LabelColor, a, r, v, c)
            '  <Color>  A a esstring   </A>
            '          <R>  R a esstring   </R>
            '          <G>  G a esstring   </G>
            '          <B>  B a esstring   </B></color>
            writer.WriteStartElement("Color")
            writer.WriteElementString("A", a.ToString)
            writer.WriteElementString("R", r.ToString)
            writer.WriteElementString("G", v.ToString)
            writer.WriteElementString("B", c.ToString)
            writer.WriteEndElement()
            ' The first WriteEndElement closes Color and this one closes FontLabel.
            writer.WriteEndElement()

            'XML ATRIBUTO
            ' MAPEXTENT
            Dim miBnd As funGene.clsGeoRectangulo = BND()
            writer.WriteStartElement("MapExtent")
            '  <left> algo </left>
            writer.WriteElementString("left", miBnd.xMin.ToString)
            '  <top> algo </top>
            writer.WriteElementString("top", miBnd.yMax.ToString)
            '  <right> algo </right>
            writer.WriteElementString("right", miBnd.xMax.ToString)
            '  <bottom> algo </bottom>
            writer.WriteElementString("bottom", miBnd.yMin.ToString)
            writer.WriteEndElement()

            'XML 
            '<Leyenda>
            writer.WriteStartElement("Leyenda")

            '  <visible> lo qu sea </visible>
            writer.WriteElementString("visible", Me.LeyendaVisible.ToString)

            '<campo> lo que seau </campo>
            writer.WriteElementString("campo", CAMPO)

            '<escalaSimbolos> algo </escalaSimbolos>
            writer.WriteElementString("escalaSimbolos", EscalaSimbolo.ToString)


            '<ListaSimbolos>
            writer.WriteStartElement("ListaSimbolos")
            '  <numSimbolos> algo </numSimbolos>
            writer.WriteElementString("numSimbolos", CStr(Me.MiLeyenda.Count))
            Dim miSimbolo As funGDI.clsSimbolo
            Dim nSimbolo As Integer
            ' The legend list is 0-based but the elements are numbered from 1, so symbol index 0
            ' is written as Simbolo_1.
            For nSimbolo = 0 To Me.MiLeyenda.Count - 1
                miSimbolo = CType(MiLeyenda.Item(nSimbolo), funGDI.clsSimbolo)

                '       <Simbolo_X> numero </Simbolo_X>
                ' Simbolo_X
                writer.WriteStartElement("Simbolo_" & (nSimbolo + 1).ToString)
                ' A symbol that fails returns False with Simbolo_X, ListaSimbolos and Leyenda
                ' still open.
                If Not Me.serializaSimbolo(writer, miSimbolo) Then Return False
                writer.WriteEndElement() 'cerramos el Simbolo_x
            Next nSimbolo
            writer.WriteEndElement() 'cerramos lista simbolos
            writer.WriteEndElement() 'cerramos leyenda

            'XML ATRIBUTO 
            '<Sobrecargas>
            Dim miGrafia As clsGrafiInfo
            writer.WriteStartElement("Sobrecargas")
            '<visibleSobrecargas> lo que sea </visibleSobrecargas>
            writer.WriteElementString("visibleSobrecargas", DibujoSobrecargas.ToString)

            '    <ListaSobrecargas>
            writer.WriteStartElement("ListaSobrecargas")
            '        <numSobrecargas>numero </numSOBRECARGAS>

            writer.WriteElementString("numSobrecargas", CStr(Me.MisSobrecargas.Count))

            '        <Sobrecarga_X>
            For nSimbolo = 0 To Me.MisSobrecargas.Count - 1
                miGrafia = CType(MisSobrecargas.Item(nSimbolo), clsGrafiInfo)
                writer.WriteStartElement("Sobrecarga_" & (nSimbolo + 1).ToString)
                '            <tipo>el tipo es un valor enero corresponde a valor de Tipo enumerado asociado </tipo>

                If Not miGrafia.SerializaXML(writer) Then Return False
                writer.WriteEndElement() 'cerramos la Sobrecarga_x
            Next nSimbolo
            writer.WriteEndElement()
            writer.WriteEndElement()

            'XML ATRIBUTO 
            '<Tabla>
            writer.WriteStartElement("Tabla")
            '  <visible> si o no </visible>
            writer.WriteElementString("visible", TablaVisible.ToString)

            '  <ListaCampos>
            writer.WriteStartElement("ListaCampos")
            '    <numCampos> numero </numCampos>
            If HayTabla Then
                writer.WriteElementString("numCampos", Me.TablaCapa.misCampos.Count.ToString)
                Dim miCampo As funGene.clsCampo
                For nSimbolo = 0 To Me.TablaCapa.misCampos.Count - 1

                    '   <Campo_X>
                    miCampo = CType(TablaCapa.misCampos.Item(nSimbolo), funGene.clsCampo)
                    writer.WriteStartElement("Campo_" & (nSimbolo + 1).ToString)
                    '      <nombre> algo </nombre>
                    writer.WriteElementString("nombre", miCampo.Nombre)
                    '      <alias> algo </alias>
                    writer.WriteElementString("alias", miCampo.MiAlias)
                    '      <visible> si o no </visible>
                    writer.WriteElementString("visible", miCampo.Visible.ToString)
                    writer.WriteEndElement()
                Next nSimbolo
            Else
                writer.WriteElementString("numCampos", "0")
            End If
            writer.WriteEndElement() 'cerramos lista campos
            writer.WriteEndElement() 'cerramos tabla

            writer.WriteStartElement("Especificas")
            ' Same dispatch on Tipo_Capa as DeSerializaXML; ninguna or an unlisted kind returns
            ' False with Especificas left open.
            Select Case Tipo_Capa
                Case funCapas.TipoCapa.tipoDirectorio
                    If Not CType(Me, clsCapaDir).serializaCapa(writer) Then Return False
                Case funCapas.TipoCapa.tipoShape
                    If Not CType(Me, clsCapaShape).serializaCapa(writer) Then Return False
                Case funCapas.TipoCapa.tipoDXF
                    If Not CType(Me, clsCapaDxf).serializaCapa(writer) Then Return False
                Case funCapas.TipoCapa.tipoRaster
                    If Not CType(Me, clsCapaRaster).serializaCapa(writer) Then Return False
                Case funCapas.TipoCapa.tipoGrafo
                    If Not CType(Me, clsCapaGrafo).serializaCapa(writer) Then Return False
                Case funCapas.TipoCapa.tipoImagen
                    If Not CType(Me, clsCapaImagen).serializaCapa(writer) Then Return False
                Case funCapas.TipoCapa.tipoWrapper
                    If Not CType(Me, clsCapaWrapper).serializaCapa(writer) Then Return False
                Case Else
                    Return False
            End Select
            writer.WriteEndElement()
            'XML ATRIBUTO 
            '<modificaciones> algo </modificaciones>
            writer.WriteElementString("modificaciones", Me.Modificaciones.ToString)

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Writes one symbol's children in the order deSerializaSimbolo reads them; each of the three
    ''' colours is split with color2ARGB into A, R, G and B elements.
    ''' </summary>
    Private Function serializaSimbolo(ByRef writer As System.Xml.XmlTextWriter, ByVal miSimbolo As funGDI.clsSimbolo) As Boolean
        Dim eA As Integer
        Dim eR As Integer
        Dim eG As Integer
        Dim eB As Integer
        Try
            '      <id> lo que sea </id>
            writer.WriteElementString("id", miSimbolo.sIde)
            '      <texto> lo que sea </texto>
            writer.WriteElementString("texto", miSimbolo.sTexto)
            '      <visible> si o no </visible>
            writer.WriteElementString("visible", miSimbolo.Visible.ToString)
            '      <tipo> numero </tipo>
            writer.WriteElementString("tipo", miSimbolo.Tipo.ToString)
            '      <estilo> numero </estilo>
            writer.WriteElementString("estilo", miSimbolo.nStyle.ToString)
            '      <color>? </color?
            funGDI.funGDI.color2ARGB(miSimbolo.ColorSimbolo.ToARGB, eA, eR, eG, eB)
            writer.WriteStartElement("Color")
            writer.WriteElementString("A", eA.ToString)
            writer.WriteElementString("R", eR.ToString)
            writer.WriteElementString("G", eG.ToString)
            writer.WriteElementString("B", eB.ToString)
            writer.WriteEndElement()
            '      <size> numero </size>
            writer.WriteElementString("size", miSimbolo.nSize.ToString)
            '      <fuente> lo que sea </fuente>
            writer.WriteElementString("fuente", miSimbolo.sFuent)
            '      <letra> numero </letra>
            writer.WriteElementString("letra", miSimbolo.nLetra.ToString)
            '      <rotacion> numero </rotacion>
            writer.WriteElementString("rotacion", miSimbolo.nRota.ToString)
            '      <contorno> si o no </contorno>
            writer.WriteElementString("contorno", miSimbolo.bOutLine.ToString)

            '      <colorContorno>? </color?
            funGDI.funGDI.color2ARGB(miSimbolo.ColorContorno.ToARGB, eA, eR, eG, eB)
            writer.WriteStartElement("ColorContorno")
            writer.WriteElementString("A", eA.ToString)
            writer.WriteElementString("R", eR.ToString)
            writer.WriteElementString("G", eG.ToString)
            writer.WriteElementString("B", eB.ToString)
            writer.WriteEndElement()

            '      <colorFondo>? </color?
            funGDI.funGDI.color2ARGB(miSimbolo.ColorFondo.ToARGB, eA, eR, eG, eB)
            writer.WriteStartElement("ColorFondo")
            writer.WriteElementString("A", eA.ToString)
            writer.WriteElementString("R", eR.ToString)
            writer.WriteElementString("G", eG.ToString)
            writer.WriteElementString("B", eB.ToString)
            writer.WriteEndElement()

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

#End Region

    Public Overrides Function ToString() As String
        ' Returns the file name through Nombre, so a list of layers displays by name.
        ToString = Me.Nombre
    End Function

    ''' <summary>
    ''' With no body, this returns the Boolean default False, as does sePuedeCerrar below.
    ''' </summary>
    Public Function guardar() As Boolean Implements funGene.funDeclara.IConArchivo.guardar
    End Function

    Public Function sePuedeCerrar() As Boolean Implements funGene.funDeclara.IConArchivo.sePuedeCerrar
    End Function

End Class
