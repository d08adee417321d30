' Holds one sampling point: its sheet code (Hoja, Octante, Punto), province, municipality, basin
' and aquifer codes, UTM position with elevation and zone, notes and a data date. The code setters
' turn their input into fixed-width zero-padded text, while the constructors and copiaClase write
' the fields directly without that formatting. Every constructor runs iniciaClase first, and
' DeSerializaXML also resets through it before reading, so any element missing from the XML keeps
' its default. SerializaXML writes the same element names DeSerializaXML reads. The equality
' operators compare position and zone, while comparaCodigo compares the sheet code.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.Xml

''' <summary>
''' Punto operativo de muestreo con sus coordenadas y otros datos
''' </summary>
Public Class clsGeoPunto
    Implements funDeclara.IConNombre

#Region "Datos y propiedades asociadas"
    Private numID As Integer
    Private sHoja As String
    Private sOctante As String
    Private sPunto As String
    Private sCodigo As String
    Private sNombre As String
    Private sProv As String
    Private sMuni As String
    Private sCuen As String
    Private sSubCuenca As String
    Private sAcui As String
    Private sLocal As String
    Private sParaje As String
    Private nXxx As Integer
    Private nYyy As Integer
    Private nZzz As Single
    Private nHuso As Byte
    Private sObserva As String
    Private _fechaDatos As Date

    ''' <summary>
    ''' IDE and Nombre are the two members exposed through IConNombre.
    ''' </summary>
    Public Property IDE() As Integer Implements funDeclara.IConNombre.IDE
        Get
            Return numID
        End Get
        Set(ByVal value As Integer)
            numID = value
        End Set
    End Property

    Public Property Hoja() As String
        Get
            Return sHoja
        End Get
        Set(ByVal value As String)
            ' The text becomes a number and only the last four characters of "0000" plus it are
            ' kept, so a value read as 12 is stored as "0012" and one read as 12345 as "2345".
            Dim iHoja As Integer = CInt(ToNumber(value))
            sHoja = Right("0000" & iHoja.ToString, 4)
        End Set
    End Property

    Public Property Octante() As String
        Get
            Return sOctante
        End Get
        Set(ByVal value As String)
            ' Right with length 1 keeps only the last digit, so 7 stays "7" but 12 becomes "2".
            Dim iOct As Integer = CInt(ToNumber(value))
            sOctante = Right("0" & iOct.ToString, 1)
        End Set
    End Property

    Public Property Punto() As String
        Get
            Return sPunto
        End Get
        Set(ByVal value As String)
            ' Same four-digit rule as Hoja: 45 is stored as "0045".
            Dim iPun As Integer = CInt(ToNumber(value))
            sPunto = Right("0000" & iPun.ToString, 4)
        End Set
    End Property

    Public Property Codigo() As String
        Get
            Return sCodigo
        End Get
        Set(ByVal value As String)
            sCodigo = value
        End Set
    End Property

    Public Property Nombre() As String Implements funDeclara.IConNombre.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property

    Public Property Provincia() As String
        Get
            Return sProv
        End Get
        Set(ByVal value As String)
            ' Two-digit width: 8 becomes "08" and 123 becomes "23".
            Dim iProv As Integer = CInt(ToNumber(value))
            sProv = Right("00" & iProv.ToString, 2)
        End Set
    End Property

    Public Property Municipio() As String
        Get
            Return sMuni
        End Get
        Set(ByVal value As String)
            ' Three-digit width: 5 becomes "005".
            Dim iMuni As Integer = CInt(ToNumber(value))
            sMuni = Right("000" & iMuni.ToString, 3)
        End Set
    End Property

    Public Property Cuenca() As String
        Get
            Return sCuen
        End Get
        Set(ByVal value As String)
            ' Padding is done on the text, with no numeric conversion. Prefixing "00" and then
            ' skipping value.Length characters leaves the last two characters: "5" gives "05",
            ' "123" gives "23" and "" gives "00". Letters are kept.
            sCuen = ("00" & value).Substring(value.Length)
        End Set
    End Property

    Public Property Subcuenca() As String
        Get
            Return sSubCuenca
        End Get
        Set(ByVal value As String)
            ' Same two-character rule as Cuenca.
            sSubCuenca = ("00" & value).Substring(value.Length)
        End Set
    End Property

    Public Property Acuifero() As String
        Get
            Return sAcui
        End Get
        Set(ByVal value As String)
            ' Three-character version of the Cuenca rule: "7" gives "007" and "1234" gives "234".
            sAcui = ("000" & value).Substring(value.Length)
        End Set
    End Property

    Public Property Localidad() As String
        Get
            Return sLocal
        End Get
        Set(ByVal value As String)
            sLocal = value
        End Set
    End Property

    Public Property Paraje() As String
        Get
            Return sParaje
        End Get
        Set(ByVal value As String)
            sParaje = value
        End Set
    End Property

    Public Property X_UTM() As Integer
        Get
            Return nXxx
        End Get
        Set(ByVal value As Integer)
            nXxx = value
        End Set
    End Property

    Public Property Y_UTM() As Integer
        Get
            Return nYyy
        End Get
        Set(ByVal value As Integer)
            nYyy = value
        End Set
    End Property

    Public Property Cota() As Single
        Get
            Return nZzz
        End Get
        Set(ByVal value As Single)
            nZzz = value
        End Set
    End Property

    Public Property Huso() As Byte
        Get
            Return nHuso
        End Get
        Set(ByVal value As Byte)
            ' fMin against 60 and fMax against 1 keep the zone between 1 and 60, so 0 is stored as
            ' 1 and 75 as 60.
            nHuso = CByte(fMax(1, fMin(CInt(value), 60)))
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

    Public Property FechaDatos() As Date
        Get
            Return _fechaDatos
        End Get
        Set(ByVal value As Date)
            _fechaDatos = value
        End Set
    End Property

#End Region

#Region "Métodos"
    Public Sub New()
        iniciaClase()
    End Sub

    ''' <summary>
    ''' The three codes are stored exactly as given, without the padding the properties apply. A
    ''' "12" passed here therefore stays "12", and comparaCodigo will not match it against a point
    ''' whose Hoja was set to "0012".
    ''' </summary>
    Public Sub New(ByVal _Hoja As String, ByVal _Oct As String, ByVal _Punto As String)
        Me.New
        sHoja = _Hoja
        sOctante = _Oct
        sPunto = _Punto
    End Sub

    ''' <summary>
    ''' Position, elevation and zone are stored directly, so huso_UTM does not pass through the 1 to
    ''' 60 limit of the Huso setter.
    ''' </summary>
    Public Sub New(ByVal X_UTM As Integer, ByVal Y_UTM As Integer, ByVal COTA As Single, ByVal huso_UTM As Byte)
        Me.New
        nXxx = X_UTM
        nYyy = Y_UTM
        nZzz = COTA
        nHuso = huso_UTM
    End Sub

    Public Overridable Function clonaClase() As clsGeoPunto
        Dim miArchivo As New clsGeoPunto
        miArchivo.copiaClase(Me)
        Return miArchivo
    End Function

    ''' <summary>
    ''' Every field is copied directly rather than through the properties, so no padding or limit is
    ''' applied again. IDE and FechaDatos are copied too.
    ''' </summary>
    Public Overridable Sub copiaClase(ByVal oClaseOri As clsGeoPunto)
        numID = oClaseOri.numID
        sHoja = oClaseOri.sHoja
        sOctante = oClaseOri.sOctante
        sPunto = oClaseOri.sPunto
        sCodigo = oClaseOri.sCodigo
        sNombre = oClaseOri.sNombre
        sProv = oClaseOri.sProv
        sMuni = oClaseOri.sMuni
        sCuen = oClaseOri.sCuen
        sSubCuenca = oClaseOri.sSubCuenca
        sAcui = oClaseOri.sAcui
        sLocal = oClaseOri.sLocal
        sParaje = oClaseOri.sParaje
        nXxx = oClaseOri.nXxx
        nYyy = oClaseOri.nYyy
        nZzz = oClaseOri.nZzz
        nHuso = oClaseOri.nHuso
        sObserva = oClaseOri.sObserva
        _fechaDatos = oClaseOri._fechaDatos
    End Sub

    ''' <summary>
    ''' Defaults have the widths the setters produce: four characters for sheet and point, one for
    ''' octant, two for province, basin and subbasin, and three for municipality and aquifer.
    ''' FechaDatos takes the current date and time of day.
    ''' </summary>
    Protected Overridable Sub iniciaClase()
        numID = 0
        sHoja = "0000"
        sOctante = "0"
        sPunto = "0000"
        sCodigo = ""
        sNombre = APLI_GENE_ITEM_PUNTOGEO
        sProv = "00"
        sMuni = "000"
        sCuen = "00"
        sSubCuenca = "00"
        sAcui = "000"
        sLocal = ""
        sParaje = ""
        nXxx = 0
        nYyy = 0
        nZzz = 0
        nHuso = 30
        sObserva = ""
        _fechaDatos = Now
    End Sub

    ''' <summary>
    ''' Two points are equal when X, Y and zone match. Codes, name, elevation and ID are ignored, so
    ''' points with different sheet codes at the same place compare equal.
    ''' </summary>
    Public Shared Operator =(ByVal r1 As clsGeoPunto, ByVal r2 As clsGeoPunto) As Boolean
        Return (r1.nXxx = r2.nXxx And r1.nYyy = r2.nYyy And r1.nHuso = r2.nHuso)
    End Operator

    Public Shared Operator <>(ByVal r1 As clsGeoPunto, ByVal r2 As clsGeoPunto) As Boolean
        Return Not (r1 = r2)
    End Operator

    ''' <summary>
    ''' CInt rounds halves to the even integer, so an X of 2.5 becomes 2 and 3.5 becomes 4. The new
    ''' point gets elevation 0, zone 30 and the other iniciaClase defaults.
    ''' </summary>
    Public Shared Narrowing Operator CType(elPunto As PointF) As clsGeoPunto
        Dim px! = elPunto.X
        Dim py! = elPunto.Y
        Return New clsGeoPunto(CInt(px), CInt(py), 0, 30)
    End Operator

    ''' <summary>
    ''' Only X and Y carry over, so converting the PointF back gives elevation 0 and zone 30.
    ''' </summary>
    Public Shared Narrowing Operator CType(elPunto As clsGeoPunto) As PointF
        Dim punt As New PointF(elPunto.nXxx, elPunto.nYyy)
        Return punt
    End Operator

    Public Function comparaCodigo(ByVal r2 As clsGeoPunto) As Boolean
        'Compara los datos de codificación internos (Hoja-Octante-Punto)
        If r2 Is Nothing Then Return False
        Return (sHoja = r2.sHoja And sOctante = r2.sOctante And sPunto = r2.sPunto)
    End Function

    ''' <summary>
    ''' cabecera is joined in front of each element name to form the XPath, so a prefix of
    ''' "//punto/" looks up "//punto/hoja". Code fields go through their property setters, so a "12"
    ''' read from hoja is stored as "0012". A failed conversion, such as text in x_utm, lands in the
    ''' Catch and returns False. Fields read before the failure keep their new values and the rest
    ''' keep their defaults.
    ''' </summary>
    Public Overridable Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As XmlDocument) As Boolean
        Try
            ' Resetting first means an element missing from the XML leaves its default rather than
            ' a value from an earlier load.
            iniciaClase()
            Dim xmlNode As XmlNode = doc.SelectSingleNode(cabecera + "id")
            If Not xmlNode Is Nothing Then
                IDE = CInt(xmlNode.InnerXml)
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "hoja")
            If Not xmlNode Is Nothing Then
                Hoja = xmlNode.InnerText
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "octante")
            If Not xmlNode Is Nothing Then
                Octante = xmlNode.InnerText
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "punto")
            If Not xmlNode Is Nothing Then
                Punto = xmlNode.InnerText
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "codigo")
            If Not xmlNode Is Nothing Then
                Codigo = leeCadenaXML(xmlNode.InnerXml)
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "nombre")
            If Not xmlNode Is Nothing Then
                Nombre = leeCadenaXML(xmlNode.InnerXml)
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "provincia")
            If Not xmlNode Is Nothing Then
                Provincia = xmlNode.InnerText
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "municipio")
            If Not xmlNode Is Nothing Then
                Municipio = xmlNode.InnerText
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "cuenca")
            If Not xmlNode Is Nothing Then
                Cuenca = xmlNode.InnerText
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "subcuenca")
            If Not xmlNode Is Nothing Then
                Subcuenca = xmlNode.InnerText
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "acuifero")
            If Not xmlNode Is Nothing Then
                Acuifero = xmlNode.InnerText
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "localidad")
            If Not xmlNode Is Nothing Then
                Localidad = leeCadenaXML(xmlNode.InnerXml)
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "paraje")
            If Not xmlNode Is Nothing Then
                Paraje = leeCadenaXML(xmlNode.InnerXml)
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "x_utm")
            If Not xmlNode Is Nothing Then
                X_UTM = CInt(xmlNode.InnerXml)
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "y_utm")
            If Not xmlNode Is Nothing Then
                Y_UTM = CInt(xmlNode.InnerXml)
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "cota")
            If Not xmlNode Is Nothing Then
                Cota = CSng(ToNumber(xmlNode.InnerXml))
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "huso")
            If Not xmlNode Is Nothing Then
                ' CByte throws above 255, which gives False. Values from 61 to 255 reach the Huso
                ' setter and are stored as 60.
                Huso = CByte(xmlNode.InnerXml)
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "observaciones")
            If Not xmlNode Is Nothing Then
                Observaciones = leeCadenaXML(xmlNode.InnerXml)
            End If
            xmlNode = doc.SelectSingleNode(cabecera + "fechaDatos")
            If Not xmlNode Is Nothing Then
                ' The date is read as day/month/year, the order SerializaXML writes.
                FechaDatos = LeeFechaDiaMesAnyo(xmlNode.InnerXml)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Bare elements are written into whatever element the writer currently has open. The enclosing
    ''' element's path is what cabecera must match when DeSerializaXML reads the point back.
    ''' </summary>
    Public Overridable Function SerializaXML(ByRef writer As XmlTextWriter) As Boolean
        Try
            writer.WriteElementString("id", IDE.ToString)
            writer.WriteElementString("hoja", Hoja)
            writer.WriteElementString("octante", Octante)
            writer.WriteElementString("punto", Punto)
            writer.WriteElementString("codigo", Codigo)
            writer.WriteElementString("nombre", Nombre)
            writer.WriteElementString("provincia", Provincia)
            writer.WriteElementString("municipio", Municipio)
            writer.WriteElementString("cuenca", Cuenca)
            writer.WriteElementString("subcuenca", Subcuenca)
            writer.WriteElementString("acuifero", Acuifero)
            writer.WriteElementString("localidad", Localidad)
            writer.WriteElementString("paraje", Paraje)
            writer.WriteElementString("x_utm", X_UTM.ToString)
            writer.WriteElementString("y_utm", Y_UTM.ToString)
            writer.WriteElementString("cota", Cota.ToString)
            writer.WriteElementString("huso", Huso.ToString)
            writer.WriteElementString("observaciones", Observaciones)
            ' Only the day is written, so the time of day in FechaDatos is lost on a round trip.
            writer.WriteElementString("fechaDatos", Format(FechaDatos, "dd/MM/yyyy"))
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' For the name "Pozo", sheet "0012", octant "3" and point "0045" this returns "Pozo
    ''' (0012-3-0045)".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return sNombre & " (" & sHoja & "-" & sOctante & "-" & sPunto & ")"
    End Function

#End Region

End Class
