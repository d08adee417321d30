' Map view placed on the page as an image: it holds a clsVista, a cached image of it and the
' view's width and scale taken by calculaEscalaVista. Drawing re-renders the view into the cache
' when the link is on or no image exists yet, then scales the image into the rectangle placed at
' the anchor. XML stores only the view's Index and the link flag; reading puts that index in Tag
' and leaves Vista unset.
Imports System.Drawing
Imports System.Xml
Imports funGene.funMates
Imports brimeTec.clsMapa

Public Class clsGrafiVista
    Inherits clsGrafiInfo

    Private miVista As clsVista
    ''' <summary>
    ''' Cached rendering of the view; copia assigns the same image object to the copy.
    ''' </summary>
    Private miImagen As Image
    Private miEscala As Integer
    Private _anchoVista As Integer
    ''' <summary>
    ''' While True, every dibujar renders the view again; while False, the first image is kept and
    ''' reused.
    ''' </summary>
    Private bEnlace As Boolean = True

    Public ReadOnly Property AnchoRealVista() As Integer
        Get
            Return _anchoVista
        End Get
    End Property

    Public Property EnlaceActivo() As Boolean
        Get
            Return bEnlace
        End Get
        Set(ByVal value As Boolean)
            bEnlace = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the scale taken by calculaEscalaVista or copied by copia.
    ''' </summary>
    Public Property EscalaVista() As Integer
        Get
            Return miEscala
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property


    Public Property Vista() As clsVista
        Get
            Return miVista
        End Get
        Set(ByVal value As clsVista)
            miVista = value
        End Set
    End Property

    Public Sub New()
        Me.Tipo = TipoGrafico.Vista
    End Sub

    Public Sub New(ByVal miGrafiOri As clsGrafiVista)
        copia(miGrafiOri)
    End Sub

    ''' <summary>
    ''' calculaEscalaVista reads miVista straight away, so _Vista must not be Nothing here.
    ''' </summary>
    Public Sub New(ByVal _X1 As Integer, ByVal _Y1 As Integer, ByVal _Ancho As Integer, ByVal _Alto As Integer, ByVal _Vista As clsVista)
        MyBase.New(_X1, _Y1, _Ancho, _Alto, TipoGrafico.Vista)
        miVista = _Vista
        miImagen = Nothing
        calculaEscalaVista()
    End Sub

    ''' <summary>
    ''' The argument must be a clsGrafiVista. The view and image are assigned, so original and copy
    ''' share the same clsVista and cached image.
    ''' </summary>
    Public Overrides Sub copia(ByVal eseGrafi As clsGrafiInfo)
        copiaPropiedades(eseGrafi)
        Dim aV As clsGrafiVista = eseGrafi
        miVista = aV.miVista
        miImagen = aV.miImagen
        miEscala = aV.miEscala
        _anchoVista = aV._anchoVista
        bEnlace = aV.bEnlace
    End Sub

    Public Overrides Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As XmlDocument) As Boolean
        Dim eNodo As XmlNode
        Dim p As String = cabecera
        Try

            If Not MyBase.DeSerializaXML(nVersion, cabecera, doc) Then
                Return False
            End If

            ' The view's Index, written by Serializa, is kept as an Integer in Tag; Vista itself
            ' is not set by this method.
            eNodo = doc.SelectSingleNode(p & "origen")
            If Not eNodo Is Nothing Then
                Tag = CInt(eNodo.InnerXml)
            End If

            eNodo = doc.SelectSingleNode(p & "enlaceActivo")
            If Not eNodo Is Nothing Then
                EnlaceActivo = (eNodo.InnerXml = "1" Or eNodo.InnerXml.ToLower = "true")
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' With no view assigned nothing is drawn and the rectangle is left alone.
    ''' </summary>
    Public Overloads Overrides Sub dibujar(ByVal draw As System.Drawing.Graphics, ByVal areaLienzo As System.Drawing.RectangleF, ByVal areaPapel As System.Drawing.RectangleF)
        If Not miVista Is Nothing Then
            If bEnlace Or (miImagen Is Nothing) Then
                ' A view open in no window draws on its own canvas, at the frame's size.
                If miVista.Lienzo.Parent Is Nothing Then miVista.Lienzo.Size = New Size(Ancho() * areaLienzo.Width / areaPapel.Width, Alto() * areaLienzo.Height / areaPapel.Height)
                ' Each frame draws the view's own rectangle: drawing refits it to the frame, so the
                ' view gets it back afterwards.
                Dim recVista As clsGeoRectangulo = miVista.RecuadroActual
                miVista.RefrescaEstaVista(True, True)
                miImagen = miVista.Lienzo.Image
                miVista.RecuadroActual = recVista
            End If

            ' The minimum corner snaps to the anchor on every draw. Paper maps to canvas by scale
            ' alone, as in resalta: paper 200 wide on a canvas 800 wide multiplies by 4.
            xMin = X
            yMin = Y
            Dim nAncho, nAlto As Single
            Dim nXX As Single = xMin * (areaLienzo.Width / areaPapel.Width)
            Dim nYY As Single = yMin * (areaLienzo.Height / areaPapel.Height)
            nAncho = Ancho() * (areaLienzo.Width / areaPapel.Width)
            nAlto = Alto() * (areaLienzo.Height / areaPapel.Height)
            draw.DrawImage(miImagen, nXX, nYY, nAncho, nAlto)
            draw.DrawRectangle(Pens.Black, nXX, nYY, nAncho, nAlto)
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

    Public Overloads Overrides Function identifica(ByVal x As Single, ByVal y As Single) As Boolean
        Return InterCerrado(xMin, x, xMax) And InterCerrado(yMin, y, yMax)
    End Function

    Public Overrides Function ToString() As String
        Return MyBase.ToString()
    End Function

    ''' <summary>
    ''' Needs Vista assigned, since its Index is the only link to the view that gets saved.
    ''' </summary>
    Public Function Serializa(ByRef writer As XmlTextWriter) As Boolean
        writer.WriteElementString("origen", Vista.Index.ToString)

        writer.WriteElementString("enlaceActivo", EnlaceActivo.ToString)

        Return True
    End Function

    ''' <summary>
    ''' Takes the width of the view's current rectangle and the view's scale at this moment; later
    ''' changes to the view do not update them.
    ''' </summary>
    Private Sub calculaEscalaVista()
        ' recuadro
        Dim rReali As funGene.clsGeoRectangulo = miVista.RecuadroActual
        _anchoVista = rReali.Ancho()
        miEscala = miVista.EscalaVista
    End Sub


End Class
