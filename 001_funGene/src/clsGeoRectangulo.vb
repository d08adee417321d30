Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.Xml.Serialization

''' <summary>
''' La coordenada X crece hacia la derecha. 
''' La coordenada Y crece hacia arriba. <br />
''' La altura de los rectágulos geográficos también se mide de abaj hacia arriba y no como 
''' en los rectángulos gráficos, que se mide de arriba hacia abajo.
''' </summary>
<Serializable()> _
Public Class clsGeoRectangulo

    ''' <summary>
    ''' The constructors and Make keep nX1/nY1 as the minimum corner and nX3/nY3 as the maximum.
    ''' The xMin to yMax setters write the fields directly, so call Make or ReBound afterwards
    ''' to restore that order.
    ''' </summary>
    Private _IDE As Integer
    Private nX1 As Single
    Private nY1 As Single
    Private nX3 As Single
    Private nY3 As Single
    Private _huso As Byte
    Private bSelecto As Boolean
    Private bVisible As Boolean
    Private puntoCentral As PointF

    ''' <summary>
    ''' Devuelve la altura del rectángulo geográfico.<br/>
    ''' No lleva signo menos, aunque lo tuviera. 
    ''' </summary>
    Public Overridable Function Alto() As Double
        Return Math.Abs(nY3 - nY1)
    End Function

    ''' <summary>
    ''' Devuelve el ancho del rectángulo geográfico.<br/>
    ''' No lleva signo menos, aunque lo tuviera. 
    ''' </summary>
    Public Overridable Function Ancho() As Double
        Return Math.Abs(nX3 - nX1)
    End Function

    ''' <summary>
    ''' Devuelve la superficie del rectángulo. 
    ''' Sin signo menos, aunque lo tuviera. 
    ''' </summary>
    Public Overridable Function Area() As Double
        Return Math.Abs((nY3 - nY1) * (nX3 - nX1))
    End Function

    Public Overridable Function BND() As clsGeoRectangulo
        ' This returns this same instance, not a copy, so changes through the result affect
        ' this rectangle.
        Return Me
    End Function

    Public Overridable Property Centroide() As PointF
        Get
            ' The centroid is stored apart from the bounds and is not updated when they
            ' change. PuntoMedio computes the centre from the bounds.
            Return puntoCentral
        End Get
        Set(ByVal value As PointF)
            puntoCentral = value
        End Set
    End Property

    ''' <summary>
    ''' Devuelve un nuevo rectángulo cuyo tamaño se ha cambiado en función de la relación
    ''' especificada, manteniendo su centro en el mismo sitio.
    ''' </summary>
    ''' <param name="nRazon">Un valor mayor que 1 permite crear un rectángulo más grande que el 
    ''' original.
    ''' Un valor menor que uno, generará un rectángulo más pequeño.</param>
    Public Function EscalaRectangulo(ByVal nRazon As Single) As clsGeoRectangulo
        Dim oMiRect As clsGeoRectangulo = clonaClase()
        ' Each side moves by (1 - nRazon) times half the size. Width 100 with nRazon 2 gives
        ' -50, so xMin drops 50, xMax rises 50 and the width becomes 200.
        Dim nAnch! = CSng((1 - nRazon) * Ancho() / 2)
        Dim nAlto! = CSng((1 - nRazon) * Alto() / 2)
        oMiRect.xMin = nX1 + nAnch
        oMiRect.yMin = nY1 + nAlto
        oMiRect.xMax = nX3 - nAnch
        oMiRect.yMax = nY3 - nAlto
        Return oMiRect
    End Function

    ''' <summary>
    ''' Devuelve un nuevo rectángulo con el tamaño aumentado por la distancia especificada. 
    ''' Las ubicaciones del extremo superior izquierdo y la del inferior derecho se mueven el doble
    ''' de la cantidad especificada.
    ''' </summary>
    ''' <param name="nDis">Distancia absoluta en metros que se desea aumentar en ambos sentidos los 
    ''' vértices del rectángulo.</param>
    Public Function ExtentPlus(ByVal nDis As Single) As clsGeoRectangulo
        Dim oMiRect As clsGeoRectangulo = clonaClase()
        ' Width 100 with nDis 10 gives width 120. A negative nDis shrinks the rectangle and
        ' can swap minimum and maximum.
        oMiRect.xMin = nX1 - nDis
        oMiRect.yMin = nY1 - nDis
        oMiRect.xMax = nX3 + nDis
        oMiRect.yMax = nY3 + nDis
        Return oMiRect
    End Function

    Public Function ExtentPlusPorcentaje(ByVal nRazon As Single) As clsGeoRectangulo
        Dim oMiRect As clsGeoRectangulo = Me.clonaClase()
        Dim nAnch!, nAlto!
        Dim nRaz! = Math.Abs(nRazon)
        ' Values above 1 are read as percentages, so 20 becomes 0.2. Exactly 1 stays 1 and
        ' doubles the size, while 1.5 becomes 0.015.
        If nRaz > 1 Then nRaz /= 100
        nRaz = fMax(0.0!, fMin(nRaz, 1.0!))
        ' The sign is restored after limiting to 0..1, so negative values shrink the
        ' rectangle. Width 100 gives 120 for 20 and 80 for -20.
        nRaz = nRaz * Math.Sign(nRazon)
        nAnch = CSng(nRaz * Ancho() / 2)
        nAlto = CSng(nRaz * Alto() / 2)
        oMiRect.xMin = nX1 - nAnch
        oMiRect.yMin = nY1 - nAlto
        oMiRect.xMax = nX3 + nAnch
        oMiRect.yMax = nY3 + nAlto
        Return oMiRect
    End Function

    Public Property HusoUTM() As Byte
        Get
            Return _huso
        End Get
        Set(ByVal value As Byte)
            ' The zone goes through fMin with 60 and fMax with 1. The other members never pass
            ' through this setter.
            _huso = CByte(fMax(1, fMin(CInt(value), 60)))
        End Set
    End Property

    Public Overridable Property IDE() As Integer
        Get
            Return _IDE
        End Get
        Set(ByVal value As Integer)
            _IDE = value
        End Set
    End Property

    Public Overridable Function Perimetro() As Double
        ' A 100 by 50 rectangle gives 300.
        Return 2.0 * (Alto() + Ancho())
    End Function

    ''' <summary>
    ''' Devuleve el punto medio del rectángulo.
    ''' </summary>
    Public Overridable Function PuntoMedio() As PointF
        Return New PointF(xMed(), yMed())
    End Function

    ''' <summary>
    ''' Excluded from XmlSerializer output, whereas Visible is written.
    ''' </summary>
    <XmlIgnore()> _
    Public Property Seleccionado As Boolean
        Get
            Return bSelecto
        End Get
        Set(ByVal value As Boolean)
            bSelecto = value
        End Set
    End Property

    ''' <summary>
    ''' Indica si se prepara para que se visualice.
    ''' </summary>
    ''' <remarks>Solo es un flag que sirve para mantener el estado.</remarks>
    Public Property Visible As Boolean
        Get
            Return bVisible
        End Get
        Set(ByVal value As Boolean)
            bVisible = value
        End Set
    End Property

    Public Property xMin() As Single
        Get
            Return nX1
        End Get
        Set(ByVal value As Single)
            nX1 = value
        End Set
    End Property

    Public Property yMin() As Single
        Get
            Return nY1
        End Get
        Set(ByVal value As Single)
            nY1 = value
        End Set
    End Property

    Public Property xMax() As Single
        Get
            Return nX3
        End Get
        Set(ByVal value As Single)
            nX3 = value
        End Set
    End Property

    Public Property yMax() As Single
        Get
            Return nY3
        End Get
        Set(ByVal value As Single)
            nY3 = value
        End Set
    End Property

    Public Function xMed() As Single
        Return (nX1 + nX3) / 2.0!
    End Function

    Public Function yMed() As Single
        Return (nY1 + nY3) / 2.0!
    End Function

    Public Sub New()
        Seleccionado = False
        Visible = True
        iniciaClase()
    End Sub

    Public Sub New(ByVal xMin As Single, ByVal yMin As Single, _
                   ByVal xMax As Single, ByVal yMax As Single)
        Me.New()
        ' Corners may come in any order and are sorted into minimum and maximum.
        nX1 = fMin(xMin, xMax)
        nY1 = fMin(yMin, yMax)
        nX3 = fMax(xMin, xMax)
        nY3 = fMax(yMin, yMax)
    End Sub

    Public Sub New(ByVal PuntoMin As PointF, ByVal PuntoMax As PointF)
        Me.New()
        nX1 = fMin(PuntoMin.X, PuntoMax.X)
        nY1 = fMin(PuntoMin.Y, PuntoMax.Y)
        nX3 = fMax(PuntoMin.X, PuntoMax.X)
        nY3 = fMax(PuntoMin.Y, PuntoMax.Y)
    End Sub


    Public Function clonaClase() As clsGeoRectangulo
        Dim retClaseInfo As New clsGeoRectangulo
        retClaseInfo.copiaClase(Me)
        Return retClaseInfo
    End Function

    Public Sub copiaClase(ByVal oClaseOri As clsGeoRectangulo)
        _IDE = oClaseOri._IDE
        nX1 = oClaseOri.nX1
        nY1 = oClaseOri.nY1
        nX3 = oClaseOri.nX3
        nY3 = oClaseOri.nY3
        _huso = oClaseOri._huso
        Me.Seleccionado = oClaseOri.Seleccionado
        Me.Visible = oClaseOri.Visible
        Me.puntoCentral = oClaseOri.puntoCentral
    End Sub

    Protected Sub iniciaClase()
        _IDE = 0
        nX1 = 0.0!
        nY1 = 0.0!
        nX3 = 0.0!
        nY3 = 0.0!
        _huso = 30
        Me.Seleccionado = False
        Me.Visible = True
        Me.puntoCentral = New PointF
    End Sub

    ''' <summary>
    ''' Only the four bounds are compared, exactly. ID, zone and flags are ignored, and both
    ''' operands must be non-Nothing.
    ''' </summary>
    Public Shared Operator =(ByVal r1 As clsGeoRectangulo, ByVal r2 As clsGeoRectangulo) As Boolean
        Return (r1.nX1 = r2.nX1 And r1.nY1 = r2.nY1 And r1.nX3 = r2.nX3 And r1.nY3 = r2.nY3)
    End Operator

    Public Shared Operator <>(ByVal r1 As clsGeoRectangulo, ByVal r2 As clsGeoRectangulo) As Boolean
        Return Not (r1 = r2)
    End Operator

    ''' <summary>
    ''' Devuelve un rectángulo geográfico cuyas coordenadas se mantienen por baje del 
    ''' 0 (cero). En un rectángulo geográfico el punto de menor X e Y es el punto superior 
    ''' izquierdo siendo por lo tanto, xMin = Left, yMin = Top, xMax = Right, yMac = Bottom.
    ''' </summary>
    ''' <param name="miRect">Rectángulo de coordenadas</param>
    Public Shared Narrowing Operator CType(ByVal miRect As RectangleF) As clsGeoRectangulo
        Dim xMin As Single = miRect.X
        Dim xMax As Single
        Dim yMin As Single = miRect.Y
        ' A negative width or height is handled by the constructor, which reorders the
        ' corners.
        xMax = miRect.Width + xMin
        Dim yMax As Single = miRect.Height + yMin
        Return New clsGeoRectangulo(xMin, yMin, xMax, yMax)
    End Operator

    ''' <summary>
    ''' Devuelve el rectángulo geográfico convertido en rectángulo gráfico. 
    ''' </summary>
    ''' <param name="miRect">Rectángulo geográfico</param>
    Public Shared Narrowing Operator CType(ByVal miRect As clsGeoRectangulo) As RectangleF
        ' X and Y are the minimum corner, and width and height are absolute values.
        Dim RectF As New RectangleF(miRect.nX1, miRect.nY1, CSng(miRect.Ancho), CSng(miRect.Alto))
        Return RectF
    End Operator

    ''' <summary>
    ''' Compara los límites. No la razón extendida ni límites extendidos
    ''' </summary>
    Public Function compara(ByVal r2 As clsGeoRectangulo) As Boolean
        If r2 Is Nothing Then Return False
        Return (nX1 = r2.xMin And nY1 = r2.yMin And nX3 = r2.xMax And nY3 = r2.yMax)
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim miRect As clsGeoRectangulo
        If TypeOf obj Is clsGeoRectangulo Then
            miRect = CType(obj, clsGeoRectangulo)
            ' Unlike operator = and compara, Equals also requires the same IDE.
            Return _IDE = miRect._IDE And xMin = miRect.xMin And yMin = miRect.yMin And xMax = miRect.xMax And yMax = miRect.yMax
        End If
        Dim red As RectangleF
        If TypeOf obj Is RectangleF Or TypeOf obj Is Rectangle Then
            If TypeOf obj Is Rectangle Then
                ' A Rectangle is widened to RectangleF before comparing.
                red = CType(obj, Rectangle)
            Else
                red = CType(obj, RectangleF)
            End If
            Return xMin = red.X And yMin = red.Y And Ancho() = red.Width And Alto() = red.Height
        End If
        Return False
    End Function

    Public Overridable Sub Make()
        'Iguala los límites y la razón extendida a los actuales.
        Dim nXMin As Single = nX1
        Dim nXMax As Single = nX3
        Dim nYMin As Single = nY1
        Dim nYMax As Single = nY3

        nX1 = fMin(nXMin, nXMax)
        nY1 = fMin(nYMin, nYMax)
        nX3 = fMax(nXMin, nXMax)
        nY3 = fMax(nYMin, nYMax)
    End Sub

    Public Overridable Sub Make(ByVal xMin As Single, ByVal yMin As Single,
                   ByVal xMax As Single, ByVal yMax As Single)
        Me.nX1 = fMin(xMin, xMax)
        Me.nY1 = fMin(yMin, yMax)
        Me.nX3 = fMax(xMin, xMax)
        Me.nY3 = fMax(yMin, yMax)
    End Sub

    Public Overridable Sub Make(ByVal PuntoMin As PointF, ByVal PuntoMax As PointF)
        Me.nX1 = fMin(PuntoMin.X, PuntoMax.X)
        Me.nY1 = fMin(PuntoMin.Y, PuntoMax.Y)
        Me.nX3 = fMax(PuntoMin.X, PuntoMax.X)
        Me.nY3 = fMax(PuntoMin.Y, PuntoMax.Y)
    End Sub

    Public Overridable Sub Make(ByVal miRectangulo As clsGeoRectangulo)
        Dim miRect As clsGeoRectangulo = miRectangulo
        ' Bounds are copied as they are, without reordering, and this rectangle keeps its own
        ' ID, zone and flags.
        Me.nX1 = miRect.nX1
        Me.nY1 = miRect.nY1
        Me.nX3 = miRect.nX3
        Me.nY3 = miRect.nY3
    End Sub

    Public Overridable Sub ReBound()
        Make()
    End Sub

    ''' <summary>
    ''' Devuelve un rectángulo gráfico cuyas coordenadas se mantienen por baje del 
    ''' 0 (cero). En un rectángulo geográfico el punto de menor X e Y es el punto superior 
    ''' izquierdo siendo por lo tanto, xMin = Left, yMin = Top, xMax = Right, yMax = Bottom.
    ''' </summary>
    Public Function Rectangulo() As RectangleF
        Dim RectF As New RectangleF(nX1, nY1, CSng(Ancho), CSng(Alto))
        Return RectF
    End Function


End Class
