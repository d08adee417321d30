' Defines an abstract metadata record built on a rectangular geographic extent, and a concrete
' layer-metadata subclass that can be filled from a live layer, cloned, and written to or read
' from XML. Construction runs each level's iniciaClase to set defaults. copiaClase chains upward
' through MyBase so that each level copies its own private fields. clonaClase in the subclass
' creates a fresh instance and passes it to copiaClase. SerializaXML writes a flat run of elements
' plus a nested MarcoUTM block, and DeSerializaXML reads the same names back under a
' caller-supplied path prefix, skipping any that are absent.
Imports funGene

''' <summary>
''' Base for metadata objects: it holds name, file, description and bookkeeping fields, and it
''' routes the identifier required by IConNombreSerializable to the IDE inherited from the
''' geographic base.
''' </summary>
Public MustInherit Class clsInfo
    Inherits clsGeoRectangulo
    Implements IConNombreSerializable

    Private sNombre As String                    'nombre elemento
    Private oArchivo As clsArchivo                       'path
    Private sDescri As String                   'descripci鏮
    ''' <summary>
    ''' Stored count, not computed: it changes only through the Elementos setter, copying or
    ''' initialisation, so it can differ from the real count of the source layer.
    ''' </summary>
    Private numElementos As Integer             'n鷐ero de elementos. por si interesa
    Private sVersion As String                  'versi鏮
    Private laFecha As Date                     'fecha
    Private sOrigen As String                   'quien lo gener?
    ''' <summary>
    ''' Initialised to False and carried over on copy, but never raised or cleared by code here, so
    ''' callers must set and reset it themselves.
    ''' </summary>
    Private bHayCambios As Boolean              'si estamos machacando datos

    Public Property Archivo() As clsArchivo
        Get
            Return oArchivo
        End Get
        Set(ByVal Value As clsArchivo)
            oArchivo = Value
        End Set
    End Property

    Public Property Descripcion() As String
        Get
            Return sDescri
        End Get
        Set(ByVal Value As String)
            sDescri = Value
        End Set
    End Property
    Public Property Elementos() As Integer
        Get
            Return numElementos
        End Get
        Set(ByVal Value As Integer)
            numElementos = Value
        End Set
    End Property
    Public Property Fecha() As Date
        Get
            Return laFecha
        End Get
        Set(ByVal Value As Date)
            laFecha = Value
        End Set
    End Property
    Public Property HayCambios() As Boolean
        Get
            Return bHayCambios
        End Get
        Set(ByVal Value As Boolean)
            bHayCambios = Value
        End Set
    End Property
    ''' <summary>
    ''' Re-exposes the inherited IDE through the interface, with no field of its own, so the
    ''' serializable contract reads and writes the same value that the geographic base stores.
    ''' </summary>
    Public Overloads Property IDE() As Integer Implements IConNombreSerializable.IDE
        Get
            Return MyBase.IDE
        End Get
        Set(ByVal Value As Integer)
            MyBase.IDE = Value
        End Set
    End Property
    Public Property Nombre() As String Implements IConNombreSerializable.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal Value As String)
            sNombre = Value
        End Set
    End Property

    Public Property Origen() As String
        Get
            Return sOrigen
        End Get
        Set(ByVal Value As String)
            sOrigen = Value
        End Set
    End Property
    Public Property Version() As String
        Get
            Return sVersion
        End Get
        Set(ByVal Value As String)
            sVersion = Value
        End Set
    End Property

    ''' <summary>
    ''' Each concrete subclass must return a new instance of its own type filled through copiaClase,
    ''' which is how a clone keeps the subclass fields.
    ''' </summary>
    Public MustOverride Overloads Function clonaClase() As clsInfo
    Public Sub New()

        iniciaClase()
    End Sub
    ''' <summary>
    ''' Copies the base geometry first and then each field of this level. The file object is cloned
    ''' rather than shared, so the copy's path can change independently. The source must have a
    ''' non-Nothing Archivo, which construction provides through iniciaClase.
    ''' </summary>
    Public Overloads Sub copiaClase(ByVal oClaseOri As clsInfo)

        MyBase.copiaClase(oClaseOri)

        sNombre = oClaseOri.sNombre
        oArchivo = oClaseOri.oArchivo.clonaClase
        sDescri = oClaseOri.sDescri
        numElementos = oClaseOri.numElementos
        sVersion = oClaseOri.sVersion
        laFecha = oClaseOri.laFecha
        sOrigen = oClaseOri.sOrigen
        bHayCambios = oClaseOri.bHayCambios

    End Sub
    ''' <summary>
    ''' Runs after the base reset and sets empty strings, a fresh clsArchivo (so Archivo is not
    ''' Nothing after construction), zero elements and the current date and time.
    ''' </summary>
    Protected Overloads Sub iniciaClase()

        MyBase.iniciaClase()

        sNombre = ""
        oArchivo = New clsArchivo
        numElementos = 0
        sVersion = ""
        laFecha = Now
        sOrigen = ""
        bHayCambios = False

    End Sub
    Public MustOverride Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean Implements IConNombreSerializable.DeSerializaXML
    Public MustOverride Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean Implements IConNombreSerializable.SerializaXML

End Class


''' <summary>
''' Layer metadata: adds layer kind, shape kind and scale to clsInfo, and can be built as a snapshot
''' of a clsCapa.
''' </summary>
Public Class clsInfoCapa
    Inherits clsInfo

    Private nTipoCapa As funCapas.TipoCapa                      'shape, matriz,
    Private nTipoForma As funCapas.TipoFormas                   'para shapes
    Private nEscala As Integer                  'escala de la capa

#Region "Parametros Get/Let"

    Public Property Escala() As Integer
        Get
            Return nEscala
        End Get
        Set(ByVal Value As Integer)
            nEscala = Value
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

    Public Sub New()

        MyBase.New()

        iniciaClase()

    End Sub
    ''' <summary>
    ''' Starts from the defaults and then takes identity, types, extent, zone and date from the
    ''' layer; passing Nothing leaves the defaults. Elementos comes from Count only when the layer
    ''' implements IConElementos, otherwise it is 0. Escala, Version and Origen keep their defaults
    ''' of 50000 and empty strings.
    ''' </summary>
    Public Sub New(ByVal laCapa As clsCapa)

        Me.New()

        If laCapa Is Nothing Then Exit Sub

        Archivo = laCapa.Archivo
        Nombre = laCapa.Nombre
        Descripcion = laCapa.Descripcion

        Tipo_Capa = laCapa.Tipo_Capa
        Tipo_Elemento = laCapa.Tipo_Elemento
        If TypeOf (laCapa) Is funCapas.IConElementos Then
            Elementos = CType(laCapa, funCapas.IConElementos).Count
        Else
            Elementos = 0
        End If

        'clsRectangulo
        xMax = laCapa.xMax
        yMax = laCapa.yMax
        xMin = laCapa.xMin
        yMin = laCapa.yMin
        HusoUTM = laCapa.HusoUTM

        Fecha = laCapa.Fecha


    End Sub
    ''' <summary>
    ''' Builds a default instance and then overwrites it through copiaClase, which walks up through
    ''' clsInfo and the geographic base.
    ''' </summary>
    Public Overloads Overrides Function clonaClase() As clsInfo
        Dim miClon As New clsInfoCapa

        'a continuaci?"copiamos los valores de esta clase en el objeto creado
        miClon.copiaClase(Me)

        'y devolvemos el objeto clonado
        clonaClase = miClon

    End Function
    Public Overloads Sub copiaClase(ByVal oClaseOri As clsInfoCapa)

        'clase padre
        MyBase.copiaClase(oClaseOri)

        nTipoCapa = oClaseOri.nTipoCapa
        nTipoForma = oClaseOri.nTipoForma
        nEscala = oClaseOri.nEscala

    End Sub
    ''' <summary>
    ''' Defaults for a new record are a shape layer of lines at scale 50000, applied after the
    ''' clsInfo defaults.
    ''' </summary>
    Protected Overloads Sub iniciaClase()

        MyBase.iniciaClase()

        nTipoCapa = funCapas.TipoCapa.tipoShape
        nTipoForma = funCapas.TipoFormas.Lineas
        nEscala = 50000

    End Sub
    ''' <summary>
    ''' Each field is read from cabecera followed by the element name, so cabecera must be an XPath
    ''' prefix ending in a separator; for example "capa/" reads "capa/nombre" and
    ''' "capa/MarcoUTM/xmin". A missing node leaves the current value untouched, so files that lack
    ''' an element still load. A conversion error stops the read and returns False, but fields
    ''' assigned before the failure keep their new values.
    ''' </summary>
    Public Overloads Overrides Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean
        Try

            '***********************************************************************************************************
            'introducido en beta002
            Dim aux As System.Xml.XmlNode

            aux = doc.SelectSingleNode(cabecera + "id")
            If Not aux Is Nothing Then IDE = CInt(aux.InnerXml)

            aux = doc.SelectSingleNode(cabecera + "nombre")
            If Not aux Is Nothing Then Nombre = aux.InnerText

            aux = doc.SelectSingleNode(cabecera + "path")
            ' The path is written into the existing Archivo object rather than replacing that
            ' object.
            If Not aux Is Nothing Then Archivo.NombreCompleto = aux.InnerText

            aux = doc.SelectSingleNode(cabecera + "descri")
            If Not aux Is Nothing Then Descripcion = aux.InnerText

            aux = doc.SelectSingleNode(cabecera + "tipoCapa")
            ' Enum fields are stored as plain integers and converted back with CInt, so an integer
            ' that matches no member is accepted as it is.
            If Not aux Is Nothing Then Tipo_Capa = CInt(aux.InnerXml)

            aux = doc.SelectSingleNode(cabecera + "tipoForma")
            If Not aux Is Nothing Then Tipo_Elemento = CInt(aux.InnerXml)

            aux = doc.SelectSingleNode(cabecera + "numeroElementos")
            If Not aux Is Nothing Then Elementos = CInt(aux.InnerXml)

            aux = doc.SelectSingleNode(cabecera + "escala")
            If Not aux Is Nothing Then Escala = CInt(aux.InnerXml)

            aux = doc.SelectSingleNode(cabecera + "MarcoUTM" + "/" + "huso")
            ' The zone is converted with CByte, so a stored value outside 0 to 255 throws and
            ' makes the whole read return False.
            If Not aux Is Nothing Then HusoUTM = CByte(aux.InnerXml)
            aux = doc.SelectSingleNode(cabecera + "MarcoUTM" + "/" + "xmin")
            If Not aux Is Nothing Then xMin = CSng(aux.InnerXml)
            aux = doc.SelectSingleNode(cabecera + "MarcoUTM" + "/" + "ymin")
            If Not aux Is Nothing Then yMin = CSng(aux.InnerXml)
            aux = doc.SelectSingleNode(cabecera + "MarcoUTM" + "/" + "xmax")
            If Not aux Is Nothing Then xMax = CSng(aux.InnerXml)
            aux = doc.SelectSingleNode(cabecera + "MarcoUTM" + "/" + "ymax")
            If Not aux Is Nothing Then yMax = CSng(aux.InnerXml)


            'al viejo fichero... le ha dado por no escribirlo con el elemento raiz
            'o no leerlo
            aux = doc.SelectSingleNode(cabecera + "version")
            If Not aux Is Nothing Then Version = aux.InnerText

            aux = doc.SelectSingleNode(cabecera + "fecha")
            ' The writer emits the date as dd/MM/yyyy, and it is read in that order.
            If Not aux Is Nothing Then Fecha = funGene.funFechas.LeeFechaDiaMesAnyo(aux.InnerXml)

            aux = doc.SelectSingleNode(cabecera + "origen")
            If Not aux Is Nothing Then Origen = aux.InnerText

            '***********************************************************************************************************

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Writes elements into whatever element the writer has open, so the caller must start and
    ''' later close the enclosing element. Names and order match what DeSerializaXML looks up.
    ''' Returns False if the writer throws, possibly after part of the output is already written.
    ''' </summary>
    Public Overloads Overrides Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean

        Try

            '***********************************************************************************************************
            'introducido en beta002
            writer.WriteElementString("id", IDE.ToString)
            writer.WriteElementString("nombre", Nombre)
            writer.WriteElementString("path", Archivo.NombreCompleto)
            writer.WriteElementString("descri", Descripcion)

            ' Each type is preceded by an XML comment showing its enum name and number, for human
            ' readers; only the numeric element that follows is read back.
            writer.WriteComment(Tipo_Capa.ToString + " : {" + (CInt(Tipo_Capa)).ToString + "}")
            writer.WriteElementString("tipoCapa", (CInt(Tipo_Capa)).ToString)
            writer.WriteComment(Tipo_Elemento.ToString + " : {" + (CInt(Tipo_Elemento)).ToString + "}")
            writer.WriteElementString("tipoForma", (CInt(Tipo_Elemento)).ToString)
            writer.WriteElementString("numeroElementos", Elementos.ToString)
            writer.WriteElementString("escala", Escala.ToString)

            writer.WriteStartElement("MarcoUTM")
            writer.WriteElementString("huso", HusoUTM.ToString)
            writer.WriteElementString("xmin", xMin.ToString)
            writer.WriteElementString("ymin", yMin.ToString)
            writer.WriteElementString("xmax", xMax.ToString)
            writer.WriteElementString("ymax", yMax.ToString)
            writer.WriteEndElement()

            writer.WriteElementString("version", Version)
            ' Only day, month and year are written, so the time of day in Fecha is lost on a round
            ' trip.
            writer.WriteElementString("fecha", Format(Fecha, "dd/MM/yyyy"))
            writer.WriteElementString("origen", Origen)
            '***********************************************************************************************************


        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

End Class
