' Text item on the page: a clsTexto holds the string, font, colour, alignment and rotation, and a
' flag picks the curved or the plain funGDI drawing routine. dibujar maps the anchor from paper to
' canvas, draws the text, then turns the measured pixel bounds back into paper units and stores
' them in the rectangle. identifica therefore hits the area from the last drawing. XML adds the
' text, font, colour channels, alignment, rotation and curve flag after the base elements.
Imports System.Drawing.Font
Imports System.Drawing.FontStyle
Imports System.Xml
Imports funGene.funMates
Imports funGDI
Imports funGDI.funGDI

Public Class clsGrafiTexto
    Inherits clsGrafiInfo

    ''' <summary>
    ''' Every text property delegates to this object, so it must be created by iniciaClase before
    ''' any of them is used; each constructor calls iniciaClase first.
    ''' </summary>
    Private miTexto As clsTexto
    Private bCurva As Boolean

#Region "Propiedadasss"
    Public Property Alineacion() As AlineacionesTexto
        Get
            Return miTexto.Alineacion
        End Get
        Set(ByVal value As AlineacionesTexto)
            miTexto.Alineacion = value
        End Set
    End Property

    Public Property Font() As Drawing.Font
        Get
            Return miTexto.Font.Font
        End Get
        Set(ByVal value As Drawing.Font)
            miTexto.Font.Font = value
        End Set
    End Property

    Public Property ColorFuente() As Drawing.Color
        Get
            Return miTexto.ColorFont
        End Get
        Set(ByVal value As Drawing.Color)
            miTexto.ColorFont = value
        End Set
    End Property

    Public Property Curva() As Boolean
        Get
            Return bCurva
        End Get
        Set(ByVal value As Boolean)
            bCurva = value
        End Set
    End Property

    Public Property Texto() As String
        Get
            Return miTexto.Texto
        End Get
        Set(ByVal value As String)
            miTexto.Texto = value
        End Set
    End Property

    Public Property Rotacion() As Single
        Get
            Return miTexto.Rotacion
        End Get
        Set(ByVal value As Single)
            miTexto.Rotacion = value
        End Set
    End Property
#End Region

    Public Sub New()
        iniciaClase()
        Me.Tipo = clsMapa.TipoGrafico.Texto
    End Sub

    ''' <summary>
    ''' copia then replaces the default text object that iniciaClase made with a clone of the
    ''' source's.
    ''' </summary>
    Public Sub New(ByVal miGrafiOri As clsGrafiTexto)
        iniciaClase()
        copia(miGrafiOri)
    End Sub

    ''' <summary>
    ''' The base gets size 0, so the rectangle starts at fMax(5, 0) on each side until dibujar
    ''' measures the real text.
    ''' </summary>
    Public Sub New(ByVal _XX As Integer, ByVal _YY As Integer, ByVal Texto As String, ByVal FuenteLetras As Font, ByVal _Color As Color, Optional ByVal _Alin As AlineacionesTexto = AlineacionesTexto.UR, Optional ByVal _Rota As Single = 0)
        MyBase.New(_XX, _YY, 0, 0, clsMapa.TipoGrafico.Texto)
        iniciaClase()
        Me.Texto = Texto
        miTexto.Font = FuenteLetras
        Me.ColorFuente = _Color
        Me.Alineacion = _Alin
        Me.Rotacion = _Rota
    End Sub

    ''' <summary>
    ''' Hides the base iniciaClase and calls it first. Defaults are Arial 11 regular, black,
    ''' IZQUIERDA_ABAJO alignment (funGDI's UR: the point is the text's lower left corner) and no
    ''' rotation.
    ''' </summary>
    Protected Shadows Sub iniciaClase()
        MyBase.iniciaClase()
        miTexto = New clsTexto(0, 0, "", New Font("Arial", 11, Regular), Color.Black, AlineacionesTexto.UR, 0)
        bCurva = False
    End Sub

    ''' <summary>
    ''' The argument must be a clsGrafiTexto or the implicit cast throws. The text object comes from
    ''' the source's clonaClase rather than being assigned.
    ''' </summary>
    Public Overrides Sub copia(ByVal eseGrafi As clsGrafiInfo)
        copiaPropiedades(eseGrafi)
        Dim aT As clsGrafiTexto = eseGrafi
        miTexto = aT.miTexto.clonaClase()
        bCurva = aT.bCurva
    End Sub

    ''' <summary>
    ''' Runs the base read first and stops on its failure. Font name, style and size are gathered
    ''' separately and combined once, because the Font constructor needs all three.
    ''' </summary>
    Public Overrides Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As XmlDocument) As Boolean
        Dim eNodo As XmlNode
        Dim p As String = cabecera
        Dim eFont As FontStyle
        Dim nSize As Single
        Dim nombreFon As String = ""
        Try

            If Not MyBase.DeSerializaXML(nVersion, cabecera, doc) Then

                Return False
            End If

            eNodo = doc.SelectSingleNode(p & "texto")
            If Not eNodo Is Nothing Then
                Me.Texto = eNodo.InnerText
            End If

            eNodo = doc.SelectSingleNode(p & "Font/nombre")
            If Not eNodo Is Nothing Then
                nombreFon = eNodo.InnerXml
            End If
            eNodo = doc.SelectSingleNode(p & "Font/estilo")
            If Not eNodo Is Nothing Then
                eFont = eNodo.InnerXml
            End If
            eNodo = doc.SelectSingleNode(p & "Font/size")
            If Not eNodo Is Nothing Then
                nSize = eNodo.InnerXml
            End If

            Dim newFont As Font
            ' If the size node is missing, nSize stays 0; a zero em size makes the Font
            ' constructor throw, so the font falls back to Arial 11.
            Try
                newFont = New Font(nombreFon, nSize, eFont)
            Catch ex As Exception
                newFont = New Font("Arial", 11)
            End Try
            Font = newFont

            ' Channels missing from the file stay 0, so a missing A gives a fully transparent
            ' colour. Values outside 0 to 255 make FromArgb throw, and the outer Catch returns
            ' False.
            Dim A As Integer
            Dim R As Integer
            Dim G As Integer
            Dim B As Integer
            eNodo = doc.SelectSingleNode(p & "Font/Color/A")
            If Not eNodo Is Nothing Then
                A = eNodo.InnerXml
            End If
            eNodo = doc.SelectSingleNode(p & "Font/Color/R")
            If Not eNodo Is Nothing Then
                R = eNodo.InnerXml
            End If
            eNodo = doc.SelectSingleNode(p & "Font/Color/G")
            If Not eNodo Is Nothing Then
                G = eNodo.InnerXml
            End If
            eNodo = doc.SelectSingleNode(p & "Font/Color/B")
            If Not eNodo Is Nothing Then
                B = eNodo.InnerXml
            End If
            ColorFuente = Drawing.Color.FromArgb(A, R, G, B)

            ' The stored integer converts implicitly to the alignment enum; text that is not a
            ' number throws.
            eNodo = doc.SelectSingleNode(p & "alineacion")
            If Not eNodo Is Nothing Then
                Alineacion = eNodo.InnerXml
            End If

            eNodo = doc.SelectSingleNode(p & "rotacion")
            If Not eNodo Is Nothing Then
                Rotacion = eNodo.InnerXml
            End If

            eNodo = doc.SelectSingleNode(p & "curva")
            If Not eNodo Is Nothing Then
                Curva = (eNodo.InnerXml = "1" Or eNodo.InnerXml.ToLower = "true")
            End If


            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Only visible, non-empty text is drawn and re-measured, so otherwise the rectangle keeps its
    ''' last values. X maps as the offset from areaReal.X times canvas width over paper width:
    ''' areaReal X=1000 and width 500 with a canvas 250 wide puts X=1100 at 50.
    ''' </summary>
    Public Overrides Sub dibujar(ByVal draw As System.Drawing.Graphics, ByVal areaLienzo As System.Drawing.RectangleF, ByVal areaReal As System.Drawing.RectangleF)
        If Visible And (Me.Texto <> "") Then
            Dim reti As RectangleF
            Dim anchoPaper, altoPaper, nXdibujo, nYdibujo As Single
            Dim nXXX, nYYY As Single
            nXXX = X
            nYYY = Y
            nXdibujo = areaLienzo.Left
            nYdibujo = areaLienzo.Top

            nXXX = nXdibujo + ((nXXX - areaReal.X) * areaLienzo.Width / areaReal.Width)
            ' In SoyUTM mode y grows upward on paper, so it is measured down from areaReal.Bottom.
            ' With Y=0…400 on paper and a canvas 200 tall, Y=300 lands at (400-300)*200/400 = 50.
            If SoyUTM Then
                'pasaje a utm
                nYYY = nYdibujo + ((areaReal.Bottom - nYYY) * areaLienzo.Height / areaReal.Height)
            Else
                nYYY = nYdibujo + ((nYYY - areaReal.Y) * areaLienzo.Height / areaReal.Height)
            End If

            ' Both routines take the same arguments and return the drawn text's bounds in canvas
            ' pixels, which the lines below turn back into paper units.
            If bCurva Then
                reti = pintaTextoQ(draw, nXXX, nYYY, miTexto.Texto, miTexto.Font, miTexto.ColorFont, miTexto.Alineacion, miTexto.Rotacion, True)
            Else
                reti = funGDI.funGDI.pintaTexto(draw, nXXX, nYYY, miTexto.Texto, miTexto.Font, miTexto.ColorFont, miTexto.Alineacion, miTexto.Rotacion, True)
            End If
            ' Paper units per canvas pixel across. This is the inverse of the scale above, used to
            ' turn the measured width back into the frame; the height takes the vertical one.
            Dim escala As Single = areaReal.Width / areaLienzo.Width

            anchoPaper = reti.Width * escala
            altoPaper = reti.Height * areaReal.Height / areaLienzo.Height
            'recuadro

            'pasaje a utm
            xMin = areaReal.X + ((reti.X - nXdibujo) * areaReal.Width / areaLienzo.Width)
            xMax = xMin + anchoPaper
            ' reti.Y is the top pixel of the text: in SoyUTM mode it maps down from
            ' areaReal.Bottom to yMax and the height hangs below it; otherwise it maps to yMin and
            ' the height is added.
            If SoyUTM Then
                yMax = areaReal.Bottom + ((nYdibujo - reti.Y) * areaReal.Height / areaLienzo.Height)
                yMin = yMax - altoPaper
            Else
                yMin = areaReal.Y + ((reti.Y - nYdibujo) * areaReal.Height / areaLienzo.Height)
                yMax = yMin + altoPaper
            End If

        End If
    End Sub

    Public Overloads Overrides Function distancia(ByVal x As Single, ByVal y As Single) As Single

    End Function

    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
        Return MyBase.Equals(obj)
    End Function

    Public Overloads Overrides Function GetHashCode() As Integer
        Return MyBase.GetHashCode()
    End Function

    ''' <summary>
    ''' Tests the point against the rectangle from the last dibujar, with InterCerrado on each axis;
    ''' And evaluates both tests and requires both.
    ''' </summary>
    Public Overloads Overrides Function identifica(ByVal x As Single, ByVal y As Single) As Boolean
        Return InterCerrado(xMin, x, xMax) And InterCerrado(yMin, y, yMax)
    End Function

    Public Overrides Function ToString() As String
        Return MyBase.ToString()
    End Function

    ''' <summary>
    ''' Called from the base SerializaXML after the DocWin group. It writes Font/nombre,
    ''' Font/estilo, Font/size and Font/Color/A to B in the nesting DeSerializaXML looks up.
    ''' </summary>
    Public Function Serializa(ByRef writer As XmlTextWriter) As Boolean
        writer.WriteElementString("texto", Texto)
        writer.WriteStartElement("Font")
        writer.WriteElementString("nombre", Font.Name)
        ' Style and alignment are stored as integers; the comments beside them give the enum names
        ' for human readers only.
        writer.WriteComment(Font.Style.ToString & " : {" & CInt(Font.Style).ToString & "}")
        writer.WriteElementString("estilo", CInt(Font.Style).ToString)
        writer.WriteElementString("size", Font.Size.ToString)

        Dim A, R, G, B As Integer
        ' The packed value from ToArgb goes to color2ARGB together with the four variables written
        ' below as the Color channels.
        color2ARGB(ColorFuente.ToArgb, A, R, G, B)
        writer.WriteStartElement("Color")
        writer.WriteElementString("A", A.ToString)
        writer.WriteElementString("R", R.ToString)
        writer.WriteElementString("G", G.ToString)
        writer.WriteElementString("B", B.ToString)
        writer.WriteEndElement()

        writer.WriteEndElement()

        writer.WriteComment(Alineacion.ToString & " : {" & CInt(Alineacion).ToString & "}")
        writer.WriteElementString("alineacion", CInt(Alineacion).ToString)

        ' Rotation and size are written with ToString and read back by implicit conversion, so
        ' both sides depend on the same number format.
        writer.WriteElementString("rotacion", Rotacion.ToString)

        writer.WriteElementString("curva", Curva.ToString)

        Return True
    End Function


End Class
