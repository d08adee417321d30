' Stores a water point on top of the geographic point base class, adding its type, drilling
' method, depth, diameter, water level, pump data, owner, contractor, use flags, author and
' photos. Every constructor goes through iniciaClase to set defaults, and DeSerializaXML calls it
' again before reading so each load starts from them. SerializaXML and DeSerializaXML must use the
' same element names under one prefix; the reader finds each element by path, so element order
' does not matter and a missing element leaves the value as it was. clonaClase and copiaClase make
' copies that share the project reference and the photo entries, while dibujar maps the UTM
' position into a canvas rectangle and hands drawing to pintaPunto.
Imports funGene.funTopo
Imports funGDI.funGDI
Imports funGene
Imports funGene.funDeclara
Imports funGene.funExtensiones
Imports funGDI
Imports System.Drawing
Imports System

''' <summary>Punto que se utiliza en la aplicación del Dalronia
''' </summary>
<Serializable()> Public Class clsPuntoDalronia
    Inherits clsGeoPunto

#Region "Propiedades"

    '''<summary>Fotos que tiene el punto</summary>
    Public Property Fotos As List(Of vFoto)
        Get
            Return _misFotos
        End Get
        Set(value As List(Of vFoto))
            _misFotos = value
        End Set
    End Property

    Public Property Tipo As funDeclara.tipo_captacion
        Get
            Return _tipo
        End Get
        Set(value As funDeclara.tipo_captacion)
            _tipo = value
        End Set
    End Property

    Public Property MetodoPerforacion As funDeclara.metodo_perforacion
        Get
            Return _metodo
        End Get
        Set(value As funDeclara.metodo_perforacion)
            _metodo = value
        End Set
    End Property

    ''' <summary>Si la clase está relacionada con un proyecto
    ''' </summary>
    Public ReadOnly Property MiProyecto As clsProyectoHidro
        Get
            ' Read-only from outside; in this class the reference is set only by the project
            ' constructor and copiaClase, and iniciaClase clears it to Nothing, including at the
            ' start of every DeSerializaXML.
            Return _miProyecto
        End Get
    End Property

    ''' <summary>Profundidad
    ''' </summary>
    Public Property Profundidad As Single = 0

    ''' <summary>
    ''' Diameter, water level and the pump fields are free text, saved and reloaded without parsing;
    ''' only Profundidad is numeric.
    ''' </summary>
    Public Property Diametro As String = ""

    Public Property Nivel As String = ""

    Public Property EstaInstalado As Boolean = False

    Public Property ProfundidadBomba As String = ""

    Public Property PotenciaBomba As String = ""

    Public Property CaudalBomba As String = ""

    Public Property MarcaBomba As String = ""

    Public Property Propietario As String = ""

    Public Property Contratista As String = ""

    Public Property UsoUrbano As Boolean = False

    Public Property UsoDomestico As Boolean = False

    Public Property UsoAgricola As Boolean = False

    Public Property UsoIndustrial As Boolean = False

    Public Property UsoAmbiental As Boolean = False

    Public Property Autor As String = ""
#End Region

    ''' <summary>
    ''' The property initializers run before this body, so the values from iniciaClase win; for
    ''' example Nivel ends up "0", not the initializer's empty string.
    ''' </summary>
    Public Sub New()
        iniciaClase()
    End Sub

    ''' <summary>
    ''' Chains to the parameterless constructor first, so the defaults are in place before Hoja,
    ''' Octante and Punto are assigned.
    ''' </summary>
    Public Sub New(ByVal _Hoja As String, ByVal _Oct As String, ByVal _Punto As String)
        Me.New()
        Hoja = _Hoja
        Octante = _Oct
        Punto = _Punto
    End Sub

    ''' <summary>Constructora
    ''' </summary>
    Public Sub New(ByVal ElProyecto As clsProyectoHidro, ByVal _Hoja As String, ByVal _Oct As String, ByVal _Punto As String)
        ' The project link is assigned last, because the chained constructors run iniciaClase,
        ' which would otherwise reset it to Nothing.
        Me.New(_Hoja, _Oct, _Punto)
        _miProyecto = ElProyecto
    End Sub

    ''' <summary>
    ''' Builds a fresh instance, which gets its own photo list from iniciaClase, and fills it
    ''' through copiaClase.
    ''' </summary>
    Public Overridable Function clonaClase() As clsPuntoDalronia
        Dim oRet As New clsPuntoDalronia
        oRet.copiaClase(Me)

        Return oRet
    End Function
    ''' <summary>
    ''' Copies the base state first, then this class's fields; the project reference is shared with
    ''' the source, not duplicated.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsPuntoDalronia)
        Call MyBase.copiaClase(oClaseOri)
        Me._miProyecto = oClaseOri._miProyecto
        Me._tipo = oClaseOri._tipo
        Me._metodo = oClaseOri._metodo
        Me.Profundidad = oClaseOri.Profundidad
        Me.Diametro = oClaseOri.Diametro
        Me.Nivel = oClaseOri.Nivel
        Me.EstaInstalado = oClaseOri.EstaInstalado
        Me.ProfundidadBomba = oClaseOri.ProfundidadBomba
        Me.PotenciaBomba = oClaseOri.PotenciaBomba
        Me.CaudalBomba = oClaseOri.CaudalBomba
        Me.MarcaBomba = oClaseOri.MarcaBomba
        Me.Propietario = oClaseOri.Propietario
        Me.Contratista = oClaseOri.Contratista
        Me.UsoUrbano = oClaseOri.UsoUrbano
        Me.UsoDomestico = oClaseOri.UsoDomestico
        Me.UsoAgricola = oClaseOri.UsoAgricola
        Me.UsoIndustrial = oClaseOri.UsoIndustrial
        Me.UsoAmbiental = oClaseOri.UsoAmbiental
        Me.Autor = oClaseOri.Autor
        ' Clearing and refilling keeps this instance's own list object, so adding to one list
        ' later does not change the other; the vFoto entries themselves are not cloned.
        Me._misFotos.Clear()
        For Each foto As vFoto In oClaseOri._misFotos
            Me._misFotos.Add(foto)
        Next
    End Sub

    ''' <summary>Realiza las iniciaciones básicas de la clase.
    ''' </summary>
    Protected Overridable Sub iniciaClase()
        ' Base defaults are applied first, then this class's.
        MyBase.iniciaClase()
        _miProyecto = Nothing
        _tipo = funDeclara.tipo_captacion.Sondeo
        _metodo = funDeclara.metodo_perforacion.Desconocido
        Profundidad = 0
        Nivel = "0"
        UsoUrbano = False
        UsoDomestico = False
        UsoAgricola = False
        UsoIndustrial = False
        UsoAmbiental = False
        ' Because DeSerializaXML also runs this, a load replaces the photo list with an empty one,
        ' and DeSerializaXML never refills it.
        _misFotos = New List(Of vFoto)
    End Sub

    Private _miProyecto As clsProyectoHidro
    Private _tipo As funDeclara.tipo_captacion
    Private _metodo As funDeclara.metodo_perforacion
    Private _misFotos As List(Of vFoto)

    ''' <summary>
    ''' cabecera is a path prefix joined directly to each element name, so it must already end with
    ''' the separator the query needs. On any exception the result is False, and the fields read
    ''' before the failure stay assigned.
    ''' </summary>
    Public Overridable Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String,
                ByVal doc As Xml.XmlDocument) As Boolean

        Try
            ' iniciaClase does not reset Diametro, the pump fields, Propietario, Contratista,
            ' Autor or EstaInstalado, so these keep their previous values when their element is
            ' missing.
            iniciaClase()
            Call MyBase.DeSerializaXML(nVersion, cabecera, doc)

            Dim nodo As Xml.XmlNode

            nodo = doc.SelectSingleNode(cabecera & "tipoCaptacion")
            If Not nodo Is Nothing Then
                ' CType from text to the enum needs the numeric form that SerializaXML writes; a
                ' name such as a non-numeric string throws, and the method returns False.
                Me.Tipo = CType(nodo.InnerXml, tipo_captacion)
            End If

            nodo = doc.SelectSingleNode(cabecera & "metodoPerforacion")
            If Not nodo Is Nothing Then
                Me.MetodoPerforacion = CType(nodo.InnerXml, metodo_perforacion)
            End If

            nodo = doc.SelectSingleNode(cabecera & "profundidadPozo")
            If Not nodo Is Nothing Then
                Me.Profundidad = nodo.InnerXml.ToNumber
            End If

            nodo = doc.SelectSingleNode(cabecera & "diametroPozo")
            If Not nodo Is Nothing Then
                ' Text fields read InnerText, so escaped characters come back decoded, while the
                ' flags and enums compare InnerXml.
                Me.Diametro = nodo.InnerText
            End If

            nodo = doc.SelectSingleNode(cabecera & "nivelAgua")
            If Not nodo Is Nothing Then
                Me.Nivel = nodo.InnerText
            End If

            nodo = doc.SelectSingleNode(cabecera & "instalado")
            If Not nodo Is Nothing Then
                ' Accepts "1" or "true" in any letter case. SerializaXML writes Boolean.ToString,
                ' which gives "True" or "False", and any other text reads as False.
                Me.EstaInstalado = (nodo.InnerXml = "1" Or nodo.InnerXml.ToLower = "true")
            End If

            nodo = doc.SelectSingleNode(cabecera & "profundidadBomba")
            If Not nodo Is Nothing Then
                Me.ProfundidadBomba = nodo.InnerText
            End If

            nodo = doc.SelectSingleNode(cabecera & "potenciaBomba")
            If Not nodo Is Nothing Then
                Me.PotenciaBomba = nodo.InnerText
            End If

            nodo = doc.SelectSingleNode(cabecera & "caudalBomba")
            If Not nodo Is Nothing Then
                Me.CaudalBomba = nodo.InnerText
            End If

            nodo = doc.SelectSingleNode(cabecera & "marcaBomba")
            If Not nodo Is Nothing Then
                Me.MarcaBomba = nodo.InnerText
            End If

            nodo = doc.SelectSingleNode(cabecera & "propietario")
            If Not nodo Is Nothing Then
                Me.Propietario = nodo.InnerText
            End If
            nodo = doc.SelectSingleNode(cabecera & "contratista")
            If Not nodo Is Nothing Then
                Me.Contratista = nodo.InnerText
            End If

            nodo = doc.SelectSingleNode(cabecera & "usoUrbano")
            If Not nodo Is Nothing Then
                Me.UsoUrbano = (nodo.InnerXml = "1" Or nodo.InnerXml.ToLower = "true")
            End If

            nodo = doc.SelectSingleNode(cabecera & "usoDomestico")
            If Not nodo Is Nothing Then
                Me.UsoDomestico = (nodo.InnerXml = "1" Or nodo.InnerXml.ToLower = "true")
            End If

            nodo = doc.SelectSingleNode(cabecera & "usoAgricola")
            If Not nodo Is Nothing Then
                Me.UsoAgricola = (nodo.InnerXml = "1" Or nodo.InnerXml.ToLower = "true")
            End If

            nodo = doc.SelectSingleNode(cabecera & "usoIndustrial")
            If Not nodo Is Nothing Then
                Me.UsoIndustrial = (nodo.InnerXml = "1" Or nodo.InnerXml.ToLower = "true")
            End If

            nodo = doc.SelectSingleNode(cabecera & "usoAmbiental")
            If Not nodo Is Nothing Then
                Me.UsoAmbiental = (nodo.InnerXml = "1" Or nodo.InnerXml.ToLower = "true")
            End If

            nodo = doc.SelectSingleNode(cabecera & "autor")
            If Not nodo Is Nothing Then
                Me.Autor = nodo.InnerText
            End If

            DeSerializaXML = True
        Catch ex As Exception
            DeSerializaXML = False
        End Try
    End Function
    ''' <summary>
    ''' Maps the point from the real-world rectangle areaReal into the canvas rectangle areaLienzo
    ''' and returns early when interSect is false; areaReal must have non-zero width and height for
    ''' the division.
    ''' </summary>
    Public Sub dibujar(ByRef draw As Graphics, ByVal areaLienzo As RectangleF, ByVal areaReal As clsGeoRectangulo, ByVal miLapiz As Pen, ByVal miBrocha As Brush, ByVal miSimbolo As clsSimbolo, ByVal nModo As Integer)
        Dim xs, ys As Single

        xs = areaLienzo.Left
        ys = areaLienzo.Top
        If Not interSect(X_UTM, Y_UTM, areaReal) Then Exit Sub
        Dim px As Single
        Dim py As Single
        With Me
            ' For example, with xMin 1000, xMax 2000, width 500 and X 1500: (500 * 500 / 1000) =
            ' 250, so px = Left + 250. CInt rounds to a whole pixel.
            px = xs + CInt((.X_UTM - areaReal.xMin) * (areaLienzo.Width) / (areaReal.xMax - areaReal.xMin))
            ' Y is flipped because canvas Y grows downward. For example, with yMin 0, yMax 100,
            ' height 200 and Y 25: 200 - 25*200/100 = 150, so py = Top + 150.
            py = ys + CInt(areaLienzo.Height - ((.Y_UTM - areaReal.yMin) * (areaLienzo.Height) / (areaReal.yMax - areaReal.yMin)))
            Call pintaPunto(draw, px, py, miLapiz, miBrocha, miSimbolo, nModo)
        End With
    End Sub
    ''' <summary>Salva la clase en formato XML
    ''' </summary>
    Public Overridable Function SerializaXML(ByRef writer As Xml.XmlTextWriter) As Boolean
        ' Writes the base elements first, then this class's, without opening a wrapping element,
        ' so the caller places the writer. On an exception it returns False and leaves whatever
        ' was already written in the writer.
        Try

            Call MyBase.SerializaXML(writer)
            writer.WriteComment(EnumToString(Me.Tipo))
            ' The enum is passed as its numeric text, the form DeSerializaXML's CType reads back;
            ' the XML comment written just before it holds the EnumToString text for people
            ' reading the file.
            writer.WriteElementString("tipoCaptacion", Me.Tipo)
            writer.WriteComment(EnumToString(Me.MetodoPerforacion))
            writer.WriteElementString("metodoPerforacion", Me.MetodoPerforacion)
            ' Single.ToString uses the current culture, so the decimal separator depends on the
            ' machine settings, and ToNumber has to read that form back.
            writer.WriteElementString("profundidadPozo", Me.Profundidad.ToString())
            writer.WriteElementString("diametroPozo", Me.Diametro)
            writer.WriteElementString("nivelAgua", Me.Nivel)

            ' These XML comments only group sections for readers; DeSerializaXML ignores them
            ' because it looks up each element by name.
            writer.WriteComment(funDeclara.APLI_HIDRO_ITEM_INSTALACION.ToUpperFirst)
            writer.WriteElementString("instalado", Me.EstaInstalado.ToString)
            writer.WriteElementString("profundidadBomba", Me.ProfundidadBomba)
            writer.WriteElementString("potenciaBomba", Me.PotenciaBomba)
            writer.WriteElementString("caudalBomba", Me.CaudalBomba)
            writer.WriteElementString("marcaBomba", Me.MarcaBomba)
            writer.WriteElementString("propietario", Me.Propietario)
            writer.WriteElementString("contratista", Me.Contratista)

            writer.WriteComment(funDeclara.APLI_HIDRO_ROTULO1)
            writer.WriteElementString("usoUrbano", Me.UsoUrbano.ToString)
            writer.WriteElementString("usoDomestico", Me.UsoDomestico.ToString)
            writer.WriteElementString("usoAgricola", Me.UsoAgricola.ToString)
            writer.WriteElementString("usoIndustrial", Me.UsoIndustrial.ToString)
            writer.WriteElementString("usoAmbiental", Me.UsoAmbiental.ToString)

            writer.WriteElementString("autor", Me.Autor)

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function


End Class
