Imports funGene
Imports funGene.funMates
Imports funGDI

''' <summary>
''' Node of a graph layer: a point element (its bounds collapse on the point) drawn with its
''' symbol, sibling of clsGrafoEleArco. Arcs join nodes through their IDE.
''' </summary>
Public Class clsGrafoEleNodo
    Inherits clsGrafoEle

    ''' <summary>Elevation of the node.</summary>
    Public Property Cota As Single
    ''' <summary>A locked node keeps its position when edited.</summary>
    Public Property PosicionBloqueada As Boolean
    ''' <summary>Demand of each month, 1 to 12, as text (index 0 unused).</summary>
    Public aDemanMes() As String = Enumerable.Repeat("0", 13).ToArray
    ''' <summary>Share of the daily demand in each hour, 1 to 24, as text (index 0 unused).</summary>
    Public aDemanDia() As String = Enumerable.Repeat("0", 25).ToArray

    ''' <summary>Demand nodes: general, agricultural, urban and industrial.</summary>
    Public Function soyDemanda() As Boolean
        Select Case TipoNodo
            Case funGrafos.TipoNodos.Demanda, funGrafos.TipoNodos.Demanda_agricola,
                 funGrafos.TipoNodos.Demanda_urbana, funGrafos.TipoNodos.Demanda_industrial
                Return True
        End Select
        Return False
    End Function

    ''' <summary>Nodes that store water as a volume: reservoir, aquifer, wetland and tank.</summary>
    Public Function soyAlmacen() As Boolean
        Select Case TipoNodo
            Case funGrafos.TipoNodos.Presa, funGrafos.TipoNodos.Acuifero,
                 funGrafos.TipoNodos.Humedal, funGrafos.TipoNodos.Deposito
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Nodes that hold, take or treat water, so a conduction may end on them: plain nodes,
    ''' storage, wells, springs and plants.
    ''' </summary>
    Public Function soyProduccion() As Boolean
        Select Case TipoNodo
            Case funGrafos.TipoNodos.Nodo, funGrafos.TipoNodos.Presa, funGrafos.TipoNodos.Acuifero,
                 funGrafos.TipoNodos.Humedal, funGrafos.TipoNodos.Desaladora, funGrafos.TipoNodos.Potabilizadora,
                 funGrafos.TipoNodos.Depuradora, funGrafos.TipoNodos.Deposito, funGrafos.TipoNodos.Planta_tratamiento,
                 funGrafos.TipoNodos.Sondeo, funGrafos.TipoNodos.Manantial
                Return True
        End Select
        Return False
    End Function

    ''' <summary>Singular points of a pipe network: junction boxes and valves.</summary>
    Public Function soySingular() As Boolean
        Return TipoNodo = funGrafos.TipoNodos.Arqueta Or TipoNodo = funGrafos.TipoNodos.Valvula
    End Function

    Public Overrides Sub copia(ByVal eseEleOri As clsGrafoEle)
        copiaPropiedades(eseEleOri)
        If TypeOf eseEleOri Is clsGrafoEleNodo Then
            Dim elNodo As clsGrafoEleNodo = DirectCast(eseEleOri, clsGrafoEleNodo)
            Cota = elNodo.Cota
            PosicionBloqueada = elNodo.PosicionBloqueada
            aDemanMes = CType(elNodo.aDemanMes.Clone, String())
            aDemanDia = CType(elNodo.aDemanDia.Clone, String())
        End If
        Make(CSng(eseEleOri.xMed), CSng(eseEleOri.yMed), CSng(eseEleOri.xMed), CSng(eseEleOri.yMed))
    End Sub

    ''' <summary>
    ''' Reads the node under ruta: id, activo, auxiliar, texto/texto, texto/visible and its
    ''' position x, y, and cota, bloqueado, the demands by month and hour and, through
    ''' leeVariables, the members all elements share. The position is required; any failure gives False.
    ''' </summary>
    Public Overrides Function DeSerializaXML(ByVal _miCapa As clsCapaGrafo, ByVal nVersion As Integer, ByVal ruta As String, ByVal doc As Xml.XmlDocument) As Boolean
        Try
            Dim xmlNode As Xml.XmlNode = doc.SelectSingleNode(ruta & "id")
            If xmlNode IsNot Nothing Then Me.IDE = CInt(xmlNode.InnerXml)
            xmlNode = doc.SelectSingleNode(ruta & "activo")
            If xmlNode IsNot Nothing Then bActivo = (xmlNode.InnerXml = "1" Or xmlNode.InnerXml.ToLower = "true")
            xmlNode = doc.SelectSingleNode(ruta & "auxiliar")
            If xmlNode IsNot Nothing Then bAuxiliar = (xmlNode.InnerXml = "1" Or xmlNode.InnerXml.ToLower = "true")
            xmlNode = doc.SelectSingleNode(ruta & "texto/texto")
            If xmlNode IsNot Nothing Then Texto = xmlNode.InnerText
            xmlNode = doc.SelectSingleNode(ruta & "texto/visible")
            If xmlNode IsNot Nothing Then VerTexto = (xmlNode.InnerXml = "1" Or xmlNode.InnerXml.ToLower = "true")
            Dim nX As Single = doc.SelectSingleNode(ruta & "x").InnerXml.ToString.ToNumber
            Dim nY As Single = doc.SelectSingleNode(ruta & "y").InnerXml.ToString.ToNumber
            Make(nX, nY, nX, nY)
            xmlNode = doc.SelectSingleNode(ruta & "cota")
            If xmlNode IsNot Nothing Then Cota = xmlNode.InnerXml.ToString.ToNumber
            xmlNode = doc.SelectSingleNode(ruta & "bloqueado")
            If xmlNode IsNot Nothing Then PosicionBloqueada = (xmlNode.InnerXml = "1")
            xmlNode = doc.SelectSingleNode(ruta & "demandaMes")
            If xmlNode IsNot Nothing Then devuelveElementos(xmlNode.InnerXml).CopyTo(aDemanMes, 1)
            xmlNode = doc.SelectSingleNode(ruta & "demandaDia")
            If xmlNode IsNot Nothing Then devuelveElementos(xmlNode.InnerXml).CopyTo(aDemanDia, 1)
            leeVariables(ruta, doc)
            TuDeQuienEres = _miCapa
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes what DeSerializaXML reads, after tipoElemento (the node type, below 100).
    ''' </summary>
    Public Overrides Function SerializaXML(ByVal _miCapa As clsCapaGrafo, ByRef writer As Xml.XmlTextWriter) As Boolean
        Try
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            writer.WriteElementString("tipoElemento", CInt(TipoNodo).ToString)
            writer.WriteElementString("id", IDE.ToString)
            writer.WriteElementString("activo", If(bActivo, "1", "0"))
            writer.WriteElementString("auxiliar", If(bAuxiliar, "1", "0"))
            writer.WriteStartElement("texto")
            writer.WriteElementString("texto", Texto)
            writer.WriteElementString("visible", If(VerTexto, "1", "0"))
            writer.WriteEndElement()
            writer.WriteElementString("x", CDbl(xMed()).ToString(inv))
            writer.WriteElementString("y", CDbl(yMed()).ToString(inv))
            writer.WriteElementString("cota", CDbl(Cota).ToString(inv))
            writer.WriteElementString("bloqueado", If(PosicionBloqueada, "1", "0"))
            writer.WriteElementString("demandaMes", String.Join(" ", aDemanMes.Skip(1)))
            writer.WriteElementString("demandaDia", String.Join(" ", aDemanDia.Skip(1)))
            escribeVariables(writer)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Draws the node's symbol at its point when it lies in the visible area, and its label when
    ''' asked to.
    ''' </summary>
    Public Overrides Sub dibujar(ByRef draw As System.Drawing.Graphics, ByVal areaLienzo As System.Drawing.RectangleF, ByVal areaReal As clsGeoRectangulo, ByVal miLapiz As System.Drawing.Pen, ByVal miBrocha As System.Drawing.Brush, ByVal bEscriboTexto As Boolean, ByVal nFactorTam As Single, ByVal nModo As Integer, Optional ByVal nDist As Single = 0)
        If Not funTopo.interSect(BND(), areaReal) Then Exit Sub
        miLapiz = defineLapiz(simbolo, funCapas.TipoFormas.Puntos, Not bActivo, System.Drawing.Color.LightGray.ToArgb)
        miBrocha = defineBrocha(simbolo, funCapas.TipoFormas.Puntos, Not bActivo)
        Dim miPunto As New clsShapePunto(CSng(xMed()), CSng(yMed()))
        miPunto.dibujar(draw, areaLienzo, areaReal, miLapiz, miBrocha, simbolo, nModo)
        If TuDeQuienEres Is Nothing Then Exit Sub
        If bEscriboTexto And (VerTexto Or TuDeQuienEres.VerTextosElementos = 2) Then
            simbolo.miTexto.escribeMe(draw, areaLienzo, areaReal, CSng(xMed()), CSng(yMed()), True)
        End If
    End Sub

    ''' <summary>
    ''' Distance from (nXX, nYY) to the node's point.
    ''' </summary>
    Public Overrides Function identifica(ByVal nXX As Double, ByVal nYY As Double, ByVal nMargenBusca As Single) As Single
        Return CSng(Math.Sqrt((nXX - xMed()) ^ 2 + (nYY - yMed()) ^ 2))
    End Function

    ''' <summary>
    ''' Puts the node on (nXX, nYY); the flag only matters for arcs.
    ''' </summary>
    Public Overrides Sub mueve(ByVal bbb As Boolean, ByVal nXX As Single, ByVal nYY As Single)
        Make(nXX, nYY, nXX, nYY)
    End Sub

    Public Overrides Sub resalta(ByVal draw As Graphics, ByVal areaLienzo As RectangleF, ByVal areaReal As clsGeoRectangulo, ByVal miColor As Color, ByVal bRecuadros As Boolean)
        ' The node is marked with a square of its colour, twice the symbol size.
        Dim misimb As New clsSimbolo(0, "", 0, miColor.ToArgb, CInt(2 * simbolo.nSize))
        Dim miPunto As New clsShapePunto(CSng(xMed()), CSng(yMed()))
        miPunto.dibujar(draw, areaLienzo, areaReal, New Pen(miColor, 1.0), Nothing, misimb, 0)
    End Sub

    Default Public Overrides ReadOnly Property BNDPlus(ByVal nMargen As Single) As clsGeoRectangulo
        Get
            Return New clsGeoRectangulo(xMin - nMargen, yMin - nMargen, xMax + nMargen, yMax + nMargen)
        End Get
    End Property

    Public Overrides ReadOnly Property Shape() As clsShape
        Get
            Return creaPunto(Me.IDE, New PointF(CSng(xMed()), CSng(yMed())))
        End Get
    End Property

    Public Sub New(ByVal Tipo As funGrafos.TipoNodos)
        MyBase.New()
        TipoNodo = Tipo
        TipoBase = funCapas.TipoFormas.Puntos
    End Sub

    Public Sub New(ByVal Tipo As funGrafos.TipoNodos, ByVal eseSimbolo As clsSimbolo, ByVal nXX As Single, ByVal nYY As Single, ByVal bEsOculto As Boolean)
        MyBase.New(funCapas.TipoFormas.Puntos, eseSimbolo, nXX, nYY, nXX, nYY, bEsOculto)
        TipoNodo = Tipo
    End Sub

    Public Sub New(ByVal miNodoOri As clsGrafoEleNodo)
        MyBase.New()
        copia(miNodoOri)
    End Sub

End Class
