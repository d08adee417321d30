Imports System.Drawing

' Segmentos, cruces y recuadros que usan las funciones de topología de brimeTec.
Partial Public Module funTopo

    ''' <summary>
    ''' Marcas de un punto de cruce: Marcador_0 = 1 cuando hay cruce; Linea1 y Linea2 son los
    ''' segmentos que se cortan; IDE, Marcador_1 y Marcador_2 los usa quien recorre los cruces.
    ''' </summary>
    Partial Public Class clsPunto
        Public IDE As Integer
        Public Marcador_0 As Integer
        Public Marcador_1 As Integer
        Public Marcador_2 As Integer
        Public Linea1 As clsLinea
        Public Linea2 As clsLinea

        Public Function Clone() As clsPunto
            Return CType(Me.MemberwiseClone(), clsPunto)
        End Function
    End Class

    ''' <summary>
    ''' Segmento de PuntoIni a PuntoFin. La recta que lo contiene es AA·x + BB·y + CC = 0, con
    ''' (AA, BB) la normal a la izquierda del sentido de avance, de módulo Longitud.
    ''' NumeroPart (desde 1), IdePuntoIni e IdePuntoFin sitúan el segmento en su forma.
    ''' </summary>
    Public Class clsLinea
        Public PuntoIni As clsPunto
        Public PuntoFin As clsPunto
        Public NumeroPart As Integer
        Public IdePuntoIni As Integer
        Public IdePuntoFin As Integer

        Public Sub New(ByVal pIni As clsPunto, ByVal pFin As clsPunto)
            PuntoIni = pIni
            PuntoFin = pFin
        End Sub

        Public Sub New(ByVal pIni As PointF, ByVal pFin As PointF)
            Me.New(New clsPunto(pIni.X, pIni.Y), New clsPunto(pFin.X, pFin.Y))
        End Sub

        Public Sub New(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
            Me.New(New clsPunto(CSng(x1), CSng(y1)), New clsPunto(CSng(x2), CSng(y2)))
        End Sub

        Public ReadOnly Property Xini As Single
            Get
                Return PuntoIni.X
            End Get
        End Property
        Public ReadOnly Property Yini As Single
            Get
                Return PuntoIni.Y
            End Get
        End Property
        Public ReadOnly Property Xfin As Single
            Get
                Return PuntoFin.X
            End Get
        End Property
        Public ReadOnly Property Yfin As Single
            Get
                Return PuntoFin.Y
            End Get
        End Property

        Public ReadOnly Property AA As Double
            Get
                Return CDbl(PuntoIni.Y) - PuntoFin.Y
            End Get
        End Property
        Public ReadOnly Property BB As Double
            Get
                Return CDbl(PuntoFin.X) - PuntoIni.X
            End Get
        End Property
        Public ReadOnly Property CC As Double
            Get
                Return -(AA * PuntoIni.X + BB * PuntoIni.Y)
            End Get
        End Property

        Public ReadOnly Property Longitud As Double
            Get
                Return distPuntoPunto(PuntoIni.X, PuntoIni.Y, PuntoFin.X, PuntoFin.Y)
            End Get
        End Property

        ''' <summary>Ángulo del sentido de avance, en radianes (-π a π)</summary>
        Public ReadOnly Property Pendiente As Double
            Get
                Return Math.Atan2(CDbl(PuntoFin.Y) - PuntoIni.Y, CDbl(PuntoFin.X) - PuntoIni.X)
            End Get
        End Property

        ''' <summary>Recuadro del segmento</summary>
        Public ReadOnly Property Extent As clsGeoRectangulo
            Get
                Return New clsGeoRectangulo(Math.Min(Xini, Xfin), Math.Min(Yini, Yfin), Math.Max(Xini, Xfin), Math.Max(Yini, Yfin))
            End Get
        End Property

        Public Function Clone() As clsLinea
            Dim ret As clsLinea = CType(Me.MemberwiseClone(), clsLinea)
            ret.PuntoIni = PuntoIni.Clone
            ret.PuntoFin = PuntoFin.Clone
            Return ret
        End Function
    End Class

    ''' <summary>
    ''' Cruce de las rectas que contienen l1 y l2 (t y u sitúan el cruce en cada segmento, de 0 a 1).
    ''' Rectas paralelas dan False.
    ''' </summary>
    Private Function cruceRectas(ByVal l1 As clsLinea, ByVal l2 As clsLinea, ByRef t As Double, ByRef u As Double) As Boolean
        Dim d1x As Double = CDbl(l1.Xfin) - l1.Xini, d1y As Double = CDbl(l1.Yfin) - l1.Yini
        Dim d2x As Double = CDbl(l2.Xfin) - l2.Xini, d2y As Double = CDbl(l2.Yfin) - l2.Yini
        Dim den As Double = d1x * d2y - d1y * d2x
        If den = 0 Then Return False
        Dim ex As Double = CDbl(l2.Xini) - l1.Xini, ey As Double = CDbl(l2.Yini) - l1.Yini
        t = (ex * d2y - ey * d2x) / den
        u = (ex * d1y - ey * d1x) / den
        Return True
    End Function

    Private Function puntoDeCruce(ByVal l1 As clsLinea, ByVal t As Double, ByVal hay As Boolean) As clsPunto
        If Not hay Then Return New clsPunto(0, 0)
        Dim ret As New clsPunto(CSng(l1.Xini + t * (CDbl(l1.Xfin) - l1.Xini)), CSng(l1.Yini + t * (CDbl(l1.Yfin) - l1.Yini)))
        ret.Marcador_0 = 1
        Return ret
    End Function

    ''' <summary>Cruce de las dos rectas; Marcador_0 = 1 salvo si son paralelas.</summary>
    Public Function puntoCruce(ByVal l1 As clsLinea, ByVal l2 As clsLinea) As clsPunto
        Dim t, u As Double
        Return puntoDeCruce(l1, t, cruceRectas(l1, l2, t, u))
    End Function

    ''' <summary>Cruce de los dos segmentos (extremos incluidos); Marcador_0 = 1 si se cortan.</summary>
    Public Function puntoCruceSegmentos(ByVal l1 As clsLinea, ByVal l2 As clsLinea) As clsPunto
        Dim t, u As Double
        Dim hay As Boolean = cruceRectas(l1, l2, t, u)
        Return puntoDeCruce(l1, t, hay AndAlso t >= 0 AndAlso t <= 1 AndAlso u >= 0 AndAlso u <= 1)
    End Function

    ''' <summary>Cruce de la recta de l1 con el segmento l2; Marcador_0 = 1 si lo corta.</summary>
    Public Function puntoCruceRectaSegmento(ByVal l1 As clsLinea, ByVal l2 As clsLinea) As clsPunto
        Dim t, u As Double
        Dim hay As Boolean = cruceRectas(l1, l2, t, u)
        Return puntoDeCruce(l1, t, hay AndAlso u >= 0 AndAlso u <= 1)
    End Function

    ''' <summary>Ángulo entre los sentidos de avance de las dos líneas, en radianes (0 a π).</summary>
    Public Function anguloEntreVectores(ByVal l1 As clsLinea, ByVal l2 As clsLinea) As Single
        Dim nMod As Double = l1.Longitud * l2.Longitud
        If nMod = 0 Then Return 0
        Dim nCos As Double = (l1.BB * l2.BB + l1.AA * l2.AA) / nMod
        Return CSng(Math.Acos(Math.Max(-1.0, Math.Min(1.0, nCos))))
    End Function

    ''' <summary>Distancia del punto (x, y) a la recta que contiene la línea.</summary>
    Public Function distPuntoRecta(ByVal x As Double, ByVal y As Double, ByVal miLinea As clsLinea) As Double
        Dim nLong As Double = miLinea.Longitud
        If nLong = 0 Then Return distPuntoPunto(x, y, miLinea.Xini, miLinea.Yini)
        Return Math.Abs(miLinea.AA * x + miLinea.BB * y + miLinea.CC) / nLong
    End Function

    ''' <summary>Línea por (x, y) perpendicular a miLinea, de su misma longitud.</summary>
    Public Function creaLineaPerpendicular(ByVal miLinea As clsLinea, ByVal x As Double, ByVal y As Double) As clsLinea
        Return New clsLinea(x, y, x + miLinea.AA, y + miLinea.BB)
    End Function

    ''' <summary>
    ''' Producto vectorial (pB - pA) x (pH - pA): positivo si pH queda a la izquierda de pA→pB,
    ''' negativo a la derecha, 0 si están alineados.
    ''' </summary>
    Public Function productoVectorial(ByVal pA As PointF, ByVal pB As PointF, ByVal pH As PointF) As Double
        Return (CDbl(pB.X) - pA.X) * (CDbl(pH.Y) - pA.Y) - (CDbl(pB.Y) - pA.Y) * (CDbl(pH.X) - pA.X)
    End Function

    ''' <summary>
    ''' Signo del área del triángulo a, b, c: 1 si c queda a la izquierda de a→b, -1 a la
    ''' derecha, 0 si están alineados.
    ''' </summary>
    Public Function SignoArea(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF) As Integer
        Return Math.Sign(productoVectorial(a, b, c))
    End Function

    ''' <summary>Distancia del punto p al segmento a-b (a sus extremos si cae fuera).</summary>
    Public Function distPuntoSegmento(ByVal p As PointF, ByVal a As PointF, ByVal b As PointF) As Double
        Dim dx As Double = CDbl(b.X) - a.X, dy As Double = CDbl(b.Y) - a.Y
        Dim nL2 As Double = dx * dx + dy * dy
        If nL2 = 0 Then Return distPuntoPunto(p, a)
        Dim t As Double = ((CDbl(p.X) - a.X) * dx + (CDbl(p.Y) - a.Y) * dy) / nL2
        t = Math.Max(0.0, Math.Min(1.0, t))
        Return distPuntoPunto(p.X, p.Y, a.X + t * dx, a.Y + t * dy)
    End Function

    ''' <summary>True si (x, y) está dentro del recuadro o en su borde.</summary>
    Public Function puntoDentro(ByVal x As Double, ByVal y As Double, ByVal miRect As clsGeoRectangulo) As Boolean
        Return x >= miRect.xMin AndAlso x <= miRect.xMax AndAlso y >= miRect.yMin AndAlso y <= miRect.yMax
    End Function

    ''' <summary>
    ''' 1 si rect1 está dentro de rect2, 2 si rect2 está dentro de rect1, 3 si se cortan,
    ''' 0 si están separados.
    ''' </summary>
    Public Function relacionRectRect(ByVal rect1 As clsGeoRectangulo, ByVal rect2 As clsGeoRectangulo) As Integer
        If rect1.xMin >= rect2.xMin AndAlso rect1.xMax <= rect2.xMax AndAlso rect1.yMin >= rect2.yMin AndAlso rect1.yMax <= rect2.yMax Then Return 1
        If rect2.xMin >= rect1.xMin AndAlso rect2.xMax <= rect1.xMax AndAlso rect2.yMin >= rect1.yMin AndAlso rect2.yMax <= rect1.yMax Then Return 2
        If interSect(rect1, rect2) Then Return 3
        Return 0
    End Function

    ''' <summary>Recuadro (mínimos y máximos) de una lista de PointF.</summary>
    Public Sub recuadroPoligono(ByVal misPuntos As IList, ByRef xMin As Single, ByRef yMin As Single, ByRef xMax As Single, ByRef yMax As Single)
        xMin = Single.MaxValue : yMin = Single.MaxValue
        xMax = Single.MinValue : yMax = Single.MinValue
        For Each o As Object In misPuntos
            Dim p As PointF = aPuntoF(o)
            xMin = Math.Min(xMin, p.X) : xMax = Math.Max(xMax, p.X)
            yMin = Math.Min(yMin, p.Y) : yMax = Math.Max(yMax, p.Y)
        Next
    End Sub

    ''' <summary>
    ''' Los puntos (PointF) sin los que quedan a nTol o menos del último conservado; con nTol 0
    ''' quita los repetidos seguidos. El primero siempre queda.
    ''' </summary>
    Public Function quitaPuntos(ByVal misPuntos As ArrayList, ByVal nTol As Single) As ArrayList
        Dim ret As New ArrayList
        If misPuntos Is Nothing OrElse misPuntos.Count = 0 Then Return ret
        Dim pAnt As PointF = aPuntoF(misPuntos(0))
        ret.Add(pAnt)
        For i As Integer = 1 To misPuntos.Count - 1
            Dim p As PointF = aPuntoF(misPuntos(i))
            If distPuntoPunto(pAnt, p) > nTol Then
                ret.Add(p)
                pAnt = p
            End If
        Next
        Return ret
    End Function

End Module
