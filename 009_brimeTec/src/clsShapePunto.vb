' Represents a single point shape whose coordinate is stored as a degenerate bounding box, with
' xMin equal to xMax and yMin equal to yMax. calculos and ReBound have nothing to recompute.
' Conversion operators turn it into a PointF and back. dibujar projects the point onto the canvas,
' and distancia chooses a distance routine by the other shape's type.
Option Explicit On

Imports brimeTec.funCapas
Imports brimeTec.funConstGrafProyecto
Imports brimeTec.braraZoProyectos

Imports funGene
Imports funGene.funConstGrafGene
Imports funGene.funVarGene
Imports funGene.modConstGrafGene

Imports braraZo.modUIConst

Imports funGDI
Imports funGDI.funGDI

<Serializable()> _
Public Class clsShapePunto
    Inherits clsShape

    Public Overrides Function Area() As Double
        Return 0
    End Function

    Public Overrides Function Perimetro() As Double
        Return 0
    End Function

    Public Overrides ReadOnly Property Vertices() As Integer
        Get
            Return 1
        End Get
    End Property

    Public Sub New()
        MyBase.New(TipoFormas.Puntos)
        iniciaClase()
    End Sub

    ''' <summary>
    ''' Collapses the bounding box onto the given coordinate.
    ''' </summary>
    Public Sub New(ByVal nX As Single, ByVal nY As Single)
        Me.New()
        xMin = nX : xMax = nX
        yMin = nY : yMax = nY
    End Sub

    Public Sub New(ByVal miPunto As Drawing.PointF)
        Me.New(miPunto.X, miPunto.Y)
    End Sub

    Public Sub New(ByVal miPunto As clsShapePunto)
        copiaClase(miPunto)
    End Sub

    Public Overloads Sub copiaClase(ByVal oClaseOri As clsShapePunto)
        MyBase.copiaClase(oClaseOri)
    End Sub

    Protected Overloads Sub iniciaClase()
        MyBase.iniciaClase()
        Tipo = TipoFormas.Puntos
    End Sub

    ''' <summary>
    ''' Explicit conversion that reads the point from xMin and yMin.
    ''' </summary>
    Public Overloads Shared Narrowing Operator CType(ByVal miPuntoOri As clsShapePunto) As PointF
        Dim miRY As New PointF(miPuntoOri.xMin, miPuntoOri.yMin)
        Return miRY
    End Operator

    ''' <summary>
    ''' Implicit conversion, so a PointF can be passed wherever a clsShapePunto is expected; each
    ''' use builds a new shape.
    ''' </summary>
    Public Overloads Shared Widening Operator CType(ByVal miPuntoOri As PointF) As clsShapePunto
        Dim miRY As New clsShapePunto(miPuntoOri)
        Return miRY
    End Operator

    Public Overrides Sub calculos()
    End Sub

    Public Overrides Function clonaClase() As clsShape
        Dim nClase As New clsShapePunto(Me)
        Return nClase
    End Function

    ''' <summary>
    ''' True only when the other shape is a non-null point and the base comparison agrees; otherwise
    ''' the default False is returned.
    ''' </summary>
    Public Function compara(ByVal eseEle As clsShape) As Boolean
        'Devuelve verdadero si el ele u objeto es igual a este
        If eseEle.Nulo = False Then
            If eseEle.Tipo = TipoFormas.Puntos Then
                Return MyBase.compara(eseEle)
            End If
        End If
    End Function

    Public Overrides Function Count() As Integer
        Return (1)
    End Function

    Public Overrides Sub dibujar(ByRef draw As Graphics, ByVal areaLienzo As RectangleF, ByVal areaReal As clsGeoRectangulo, ByVal miLapiz As Pen, ByVal miBrocha As Brush, ByVal miSimbolo As clsSimbolo, ByVal nModo As Integer)
        Dim xPix As Single, yPix As Single
        Dim dxy As Single, jy As Single
        dxy = areaLienzo.Left : jy = areaLienzo.Top
        ' Points outside the view are skipped. Points are also skipped when the area from
        ' ExtentPlus(10000) divided by the view area is at most 0.000001.
        If funGene.funTopo.puntoDentro(xMin, yMin, areaReal) Then
            If ExtentPlus(10000).Area / areaReal.Area > 0.000001F Then
                Dim xxF As Single, yyF As Single
                xxF = xMin : yyF = yMin
                ' Uses the same linear projection and y flip as the polyline, rounded with CInt
                ' and offset by the canvas origin.
                xPix = dxy + CInt((xxF - areaReal.xMin) * areaLienzo.Width / (areaReal.xMax - areaReal.xMin))
                yPix = jy + CInt(areaLienzo.Height - (yyF - areaReal.yMin) * areaLienzo.Height / (areaReal.yMax - areaReal.yMin))
                funGDI.funGDI.pintaPunto(draw, xPix, yPix, miLapiz, miBrocha, miSimbolo, nModo)
            End If
        End If
    End Sub

    Public Overrides Function distancia(ByRef eseEle As clsShape) As Double
        On Error GoTo Err_
        ' A null shape raises a custom error, which the handler reports in a message box; the
        ' function then returns 0. Shape types not listed below also return 0.
        If eseEle.Nulo = True Or Me.Nulo = True Then
            Err.Raise(vbObjectError + 530, "clsShapePunto.distancia", "No se puede calcular la distancia a un elemento nulo")
        End If
        Select Case eseEle.Tipo
            Case TipoFormas.Puntos
                Return distPuntoPunto(Me, CType(eseEle, clsShapePunto))
            Case TipoFormas.Lineas
                Return distPuntoPoli(Me, CType(eseEle, clsShapePolilinea))
            Case TipoFormas.Poligonos
                Return distPuntoPoli(Me, CType(eseEle, clsShapePoligono))
        End Select
        Exit Function
Err_:       MsgBox("procedure: distancia(clsShapePunto) " & Err.Source & "   " & Err.Number & "   " & Err.Description)
    End Function

    Public Overrides Function identifica(ByVal nXX As Double, ByVal nYY As Double) As Single
        Dim ppp As PointF, uuu As PointF
        ' Converts itself with the narrowing operator, then measures the point-to-point distance
        ' to the query coordinate.
        ppp = CType(Me, PointF)
        uuu = New PointF(CSng(nXX), CSng(nYY))
        Return distPuntoPunto(ppp, uuu)
    End Function

    Public Overrides Sub ReBound()
    End Sub

End Class
