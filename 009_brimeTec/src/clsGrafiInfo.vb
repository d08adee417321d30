' Abstract base for graphic items placed on a page: each item is a rectangle inherited from
' clsGeoRectangulo plus an anchor point, a name, an active flag, a type and a tag. Subclasses
' supply drawing, hit testing and copying, while this class clones by type, copies shared state,
' moves items, draws the selection handles and reads and writes XML. SerializaXML writes the
' common elements and a DocWin group, then hands the writer to the subclass's Serializa chosen by
' Tipo. DeSerializaXML reads the same element names under a caller-given path prefix. The SoyUTM
' flag decides whether heights hang down from yMax (map style) or rise from yMin.
Imports System.Drawing
Imports System.Xml
Imports funGene
Imports funGene.funMates
Imports funGDI.funGDI
Imports brimeTec.clsMapa

Public MustInherit Class clsGrafiInfo
    Inherits clsGeoRectangulo

    Private _nombre As String
    ''' <summary>
    ''' Anchor point exposed as X and Y, kept apart from the rectangle; mueve preserves the anchor's
    ''' offset from the rectangle's minimum corner.
    ''' </summary>
    Private nXX, nYY As Single
    Private NullGrafi, bActivo As Boolean
    Private _TipoGrafi As TipoGrafico
    ''' <summary>
    ''' Starts False, so items built through the sized constructor get their height from yMin
    ''' upward; copiaPropiedades copies the field directly.
    ''' </summary>
    Private bLaY_UTM As Boolean = False
    Private _Tag As Object

    Public MustOverride Sub dibujar(ByVal draw As System.Drawing.Graphics, ByVal areaLienzo As System.Drawing.RectangleF, ByVal areaPapel As System.Drawing.RectangleF)

    Public MustOverride Function distancia(ByVal x As Single, ByVal y As Single) As Single
    Public MustOverride Function identifica(ByVal x As Single, ByVal y As Single) As Boolean
    Public MustOverride Sub copia(ByVal eseGrafi As clsGrafiInfo)

    ''' <summary>
    ''' The setter stores fMax(5, value) as the height: in SoyUTM mode yMax stays put and yMin
    ''' moves, otherwise yMin stays and yMax moves.
    ''' </summary>
    Public Property AltoGrafico() As Single
        Get
            Return Alto()
        End Get
        Set(ByVal value As Single)
            If SoyUTM Then
                yMin = yMax - funGene.funMates.fMax(5, value)
            Else
                yMax = yMin + funGene.funMates.fMax(5, value)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Width always runs rightward from xMin, whatever SoyUTM says, and goes through the same
    ''' fMax(5, value) as the height.
    ''' </summary>
    Public Property AnchoGrafico() As Single
        Get
            Return Ancho()
        End Get

        Set(ByVal value As Single)
            xMax = xMin + funGene.funMates.fMax(5, value)
        End Set
    End Property

    Public Property Activo() As Boolean
        Get
            Return bActivo
        End Get
        Set(ByVal value As Boolean)
            bActivo = value
        End Set
    End Property

    Public Property Nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            _nombre = value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Anchor and minimum corner start at the same point; size goes through the properties so the
    ''' fMax rule applies, and since SoyUTM is still False the height is added to yMin.
    ''' </summary>
    Public Sub New(ByVal _Xx As Integer, ByVal _Yy As Integer, ByVal _Ancho As Integer, ByVal _Alto As Integer, ByVal _Tipo As clsMapa.TipoGrafico)
        nXX = _Xx
        nYY = _Yy
        xMin = _Xx
        yMin = _Yy
        AnchoGrafico = _Ancho
        AltoGrafico = _Alto
        _TipoGrafi = _Tipo
    End Sub

    ''' <summary>
    ''' Calls the overridable copia, so the runtime subclass decides what is copied even though this
    ''' runs in the base constructor.
    ''' </summary>
    Public Sub New(ByVal eseGrafi As clsGrafiInfo)
        copia(eseGrafi)
    End Sub

    ''' <summary>
    ''' Builds a fresh instance of the subclass that matches Tipo and lets it copy from Me; a Tipo
    ''' outside these three cases gives Nothing. Each subclass copia casts its argument, so Tipo
    ''' must match the runtime class.
    ''' </summary>
    Public Function clonaClase() As clsGrafiInfo
        Select Case Tipo
            Case TipoGrafico.Escala
                Dim eseGrafi As New clsGrafiEscala
                eseGrafi.copia(Me)
                Return eseGrafi
            Case TipoGrafico.Vista
                Dim eseGrafi As New clsGrafiVista
                eseGrafi.copia(Me)
                Return eseGrafi
            Case TipoGrafico.Texto
                Dim eseGrafi As New clsGrafiTexto
                eseGrafi.copia(Me)
                Return eseGrafi
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Copies the state all graphic types share; Tag is assigned, not cloned, so both items refer
    ''' to the same tag object.
    ''' </summary>
    Public Sub copiaPropiedades(ByVal eseGrafi As clsGrafiInfo)
        Me.Nombre = eseGrafi.Nombre
        Me.X = eseGrafi.X
        Me.Y = eseGrafi.Y
        'recuadro
        Me.xMin = eseGrafi.xMin
        Me.yMin = eseGrafi.yMin
        Me.xMax = eseGrafi.xMax
        Me.yMax = eseGrafi.yMax
        'heredados
        Me.Nulo = eseGrafi.Nulo
        Me.Seleccionado = eseGrafi.Seleccionado
        Me.Visible = eseGrafi.Visible

        Me.Activo = eseGrafi.Activo
        Me.Tipo = eseGrafi.Tipo
        Me.Tag = eseGrafi.Tag
        Me.bLaY_UTM = eseGrafi.bLaY_UTM
    End Sub

    ''' <summary>
    ''' Each element is looked up under the prefix cabecera; a missing node leaves the current
    ''' value. Text converts implicitly to the property's type, so malformed text throws, is caught,
    ''' and returns False with the earlier fields already set. Booleans accept "1" or "true" in any
    ''' case, which also covers the "True"/"False" written by SerializaXML.
    ''' </summary>
    Public Overridable Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As XmlDocument) As Boolean
        Dim eNodo As XmlNode
        Dim p As String = cabecera

        Try

            eNodo = doc.SelectSingleNode(p & "id")
            If Not eNodo Is Nothing Then
                Me.IDE = eNodo.InnerXml
            End If
            eNodo = doc.SelectSingleNode(p & "tipo")
            If Not eNodo Is Nothing Then
                Tipo = eNodo.InnerXml
            End If

            eNodo = doc.SelectSingleNode(p & "nombre")
            If Not eNodo Is Nothing Then
                Nombre = eNodo.InnerText
            End If
            eNodo = doc.SelectSingleNode(p & "X")
            If Not eNodo Is Nothing Then
                Me.X = eNodo.InnerXml
            End If

            eNodo = doc.SelectSingleNode(p & "Y")
            If Not eNodo Is Nothing Then
                Me.Y = eNodo.InnerXml
            End If

            eNodo = doc.SelectSingleNode(p & "nulo")
            If Not eNodo Is Nothing Then
                Me.Nulo = (eNodo.InnerXml = "1" Or eNodo.InnerXml.ToLower = "true")
            End If

            eNodo = doc.SelectSingleNode(p & "activo")
            If Not eNodo Is Nothing Then
                Activo = (eNodo.InnerXml = "1" Or eNodo.InnerXml.ToLower = "true")
            End If

            ' These elements sit inside the DocWin group that SerializaXML opens, so the prefix is
            ' extended for the rest of the reads.
            p &= "DocWin/"
            eNodo = doc.SelectSingleNode(p & "visible")
            If Not eNodo Is Nothing Then
                Visible = (eNodo.InnerXml = "1" Or eNodo.InnerXml.ToLower = "true")
            End If


            eNodo = doc.SelectSingleNode(p & "soyUTM")
            If Not eNodo Is Nothing Then
                Me.SoyUTM = (eNodo.InnerXml = "1" Or eNodo.InnerXml.ToLower = "true")
            End If

            ' Rectangle bounds are assigned directly, so the fMax limit of AnchoGrafico and
            ' AltoGrafico does not apply to loaded values.
            eNodo = doc.SelectSingleNode(p & "xMin")
            If Not eNodo Is Nothing Then
                Me.xMin = eNodo.InnerXml
            End If
            eNodo = doc.SelectSingleNode(p & "yMin")
            If Not eNodo Is Nothing Then
                Me.yMin = eNodo.InnerXml
            End If
            eNodo = doc.SelectSingleNode(p & "xMax")
            If Not eNodo Is Nothing Then
                Me.xMax = eNodo.InnerXml
            End If
            eNodo = doc.SelectSingleNode(p & "yMax")
            If Not eNodo Is Nothing Then
                Me.yMax = eNodo.InnerXml
            End If



            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Origin is the minimum corner, so for SoyUTM items the returned Y is the rectangle's lower
    ''' map edge, not its top.
    ''' </summary>
    Public Function GetBounds() As RectangleF
        Return New RectangleF(xMin, yMin, Ancho(), Alto())
    End Function

    ''' <summary>
    ''' Keeps the anchor's offset from the minimum corner: with X=15 and xMin=10 the offset is 5, so
    ''' mueve(40, …) gives xMin=40 and X=45.
    ''' </summary>
    Public Sub mueve(ByVal _Xx As Single, ByVal _Yy As Single)
        Dim nXderecha, nYdebajo As Single

        nXderecha = X - xMin
        nYdebajo = Y - yMin

        xMin = _Xx
        X = xMin + nXderecha
        yMin = _Yy
        Y = yMin + nYdebajo

    End Sub

    ''' <summary>
    ''' Converts paper units to canvas pixels by scaling alone, with no offset. With a canvas 800
    ''' wide and paper 200 wide the factor is 4, so xMin=10 is drawn at 40.
    ''' </summary>
    Public Sub resalta(ByVal draw As Drawing.Graphics, ByVal areaLienzo As RectangleF, ByVal areaPapel As RectangleF, ByVal miColor As Color)
        Dim nXX, nYY, nWW, nHH As Single


        nXX = xMin * (areaLienzo.Width / areaPapel.Width)
        nYY = yMin * (areaLienzo.Height / areaPapel.Height)
        nWW = Ancho() * (areaLienzo.Width / areaPapel.Width)
        nHH = Alto() * (areaLienzo.Height / areaPapel.Height)

        resalta(draw, nXX, nYY, nWW, nHH, miColor)

    End Sub

    ''' <summary>
    ''' Draws the outline, then eight 8-pixel handles at the corners and edge midpoints, each filled
    ''' with miColor and outlined in black.
    ''' </summary>
    Public Sub resalta(ByVal draw As Drawing.Graphics, ByVal nXX As Single, ByVal nYY As Single, ByVal nWW As Single, ByVal nHH As Single, ByVal miColor As Color)
        Dim escala, nTamm As Integer
        Dim nMaxX, nMaxY As Single
        Dim nMinX, nMinY As Single


        ' Pen and brush are made on every call and disposed at the end; Pens.Black is a shared
        ' system pen and is not disposed.
        Dim lapiz As New Drawing.Pen(Color.Black, 1)
        Dim miBrocha As New Drawing.SolidBrush(miColor)

        escala = 8
        nTamm = escala \ 2


        draw.DrawRectangle(Pens.Black, nXX, nYY, nWW, nHH)
        ' Shifting by half a handle (4) centres each square on its corner: the left handle spans
        ' nXX-4 to nXX+4, and nMaxX lands at the right edge minus 4.
        nMinX = nXX - nTamm
        nMaxX = nMinX + nWW
        nMinY = nYY - nTamm
        nMaxY = nMinY + nHH
        Dim Cx As Single = (nMinX + nMaxX) / 2
        Dim Cy As Single = (nMinY + nMaxY) / 2
        draw.FillRectangle(miBrocha, nMinX, nMinY, escala, escala)
        draw.FillRectangle(miBrocha, nMaxX, nMinY, escala, escala)
        draw.FillRectangle(miBrocha, nMaxX, nMaxY, escala, escala)
        draw.FillRectangle(miBrocha, nMinX, nMaxY, escala, escala)
        draw.FillRectangle(miBrocha, nMinX, Cy, escala, escala)
        draw.FillRectangle(miBrocha, Cx, nMinY, escala, escala)
        draw.FillRectangle(miBrocha, nMaxX, Cy, escala, escala)
        draw.FillRectangle(miBrocha, Cx, nMaxY, escala, escala)
        draw.DrawRectangle(lapiz, nMinX, nMinY, escala, escala)
        draw.DrawRectangle(lapiz, nMaxX, nMinY, escala, escala)
        draw.DrawRectangle(lapiz, nMaxX, nMaxY, escala, escala)
        draw.DrawRectangle(lapiz, nMinX, nMaxY, escala, escala)
        draw.DrawRectangle(lapiz, nMinX, Cy, escala, escala)
        draw.DrawRectangle(lapiz, Cx, nMinY, escala, escala)
        draw.DrawRectangle(lapiz, nMaxX, Cy, escala, escala)
        draw.DrawRectangle(lapiz, Cx, nMaxY, escala, escala)

        lapiz.Dispose()
        miBrocha.Dispose()


    End Sub

    ''' <summary>
    ''' Writes elements with the same names and nesting that DeSerializaXML reads, then appends the
    ''' subclass section. Any exception returns False and may leave the writer inside an open
    ''' element.
    ''' </summary>
    Public Overridable Function SerializaXML(ByRef writer As XmlTextWriter) As Boolean
        Try

            writer.WriteElementString("id", Me.IDE.ToString)
            ' The comment pairs the enum name with its number for people reading the file; only
            ' the numeric tipo element is read back.
            writer.WriteComment(Me.Tipo.ToString & " : {" & CInt(Me.Tipo).ToString & "}")
            writer.WriteElementString("tipo", CInt(Me.Tipo).ToString)

            writer.WriteElementString("nombre", Nombre)
            writer.WriteElementString("X", Me.X.ToString)
            writer.WriteElementString("Y", Me.Y.ToString)
            writer.WriteElementString("nulo", Me.Nulo.ToString)
            writer.WriteElementString("activo", Me.Activo.ToString)

            writer.WriteStartElement("DocWin")

            writer.WriteElementString("visible", Me.Visible.ToString)
            writer.WriteElementString("soyUTM", Me.SoyUTM.ToString)

            writer.WriteElementString("xMin", Me.xMin.ToString)
            writer.WriteElementString("yMin", Me.yMin.ToString)
            writer.WriteElementString("xMax", Me.xMax.ToString)
            writer.WriteElementString("yMax", Me.yMax.ToString)

            writer.WriteEndElement()

            ' The cast goes by Tipo, so a Tipo that does not match the runtime class throws and
            ' the caught exception returns False. Types outside these cases add nothing.
            Select Case Tipo
                Case TipoGrafico.Texto
                    CType(Me, clsGrafiTexto).Serializa(writer)
                Case TipoGrafico.Vista
                    CType(Me, clsGrafiVista).Serializa(writer)
                Case TipoGrafico.Escala
                    CType(Me, clsGrafiEscala).Serializa(writer)
            End Select

            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function


    ''' <summary>
    ''' Overloads hides the inherited member of the same name; the value lives in NullGrafi, and
    ''' copiaPropiedades and the XML methods use this version.
    ''' </summary>
    Public Overloads Property Nulo() As Boolean
        Get
            Return NullGrafi
        End Get
        Set(ByVal value As Boolean)
            NullGrafi = value
        End Set
    End Property

#Region "Propiedis"


    Public Overloads Property SoyUTM() As Boolean
        Get
            Return bLaY_UTM
        End Get
        Set(ByVal value As Boolean)
            bLaY_UTM = value
        End Set
    End Property

    Public Overloads Property Tipo() As clsMapa.TipoGrafico
        Get
            Return _TipoGrafi
        End Get
        Set(ByVal value As clsMapa.TipoGrafico)
            _TipoGrafi = value
        End Set
    End Property

    Public Overloads Property Tag() As Object
        Get
            Return _Tag
        End Get
        Set(ByVal value As Object)
            _Tag = value
        End Set
    End Property

    Public Overloads Property X() As Single
        Get
            Return nXX
        End Get
        Set(ByVal value As Single)
            nXX = value
        End Set
    End Property

    Public Overloads Property Y() As Single
        Get
            Return nYY
        End Get
        Set(ByVal value As Single)
            nYY = value
        End Set
    End Property

#End Region

End Class
