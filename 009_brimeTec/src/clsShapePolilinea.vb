' Stores a line shape made of one or more independent parts (clsShapePart), each a run of
' vertices. The shape keeps a combined bounding box and cached totals for length, vertex count and
' a middle point. Add grows the bounding box and vertex count as each part arrives, but it does
' not update the length or the middle point, so calculos must run after parts are added. The
' Remove overloads call ReBound and calculos themselves. dibujar projects each visible part from
' map coordinates onto the canvas and draws it with optional arrowheads.
Option Explicit On

Imports brimeTec.funCapas
Imports brimeTec.funConstGrafProyecto
Imports brimeTec.braraZoProyectos

Imports braraZo.modUIConst

Imports funGene.funConstGrafGene
Imports funGene.funVarGene
Imports funGene
Imports funGene.modConstGrafGene

Imports funGDI
Imports funGDI.funGDI

<Serializable()> _
Public Class clsShapePolilinea
    Inherits clsShape
    'Un poligono almacena varias partes, una por cada poligono independiente

    <Xml.Serialization.XmlArray("Partes"), Xml.Serialization.XmlArrayItem("Línea", GetType(clsShapePart))> _
    Public POLYL As ArrayList
    ''' <summary>
    ''' Cached sum of the part perimeters, set only by calculos or copied from another shape.
    ''' </summary>
    Private _Longitud As Double
    ''' <summary>
    ''' Cached total vertex count over all parts; Add increments it and calculos recomputes it.
    ''' </summary>
    Private numVertex As Integer
    ''' <summary>
    ''' Cached middle point returned by PuntoMedio, refreshed only by calculos.
    ''' </summary>
    Private pMedio As PointF

    ''' <summary>
    ''' A line encloses nothing, so its area is always zero.
    ''' </summary>
    Public Overrides Function Area() As Double
        Return 0
    End Function

    Public Overrides Function Perimetro() As Double
        Return _Longitud
    End Function

    Public Overrides ReadOnly Property Vertices() As Integer
        Get
            Return numVertex
        End Get
    End Property

    Public Sub New()
        MyBase.New(TipoFormas.Lineas)
        iniciaClase()
    End Sub

    Public Sub New(ByVal miPoli As clsShapePolilinea)
        copiaClase(miPoli)
    End Sub

    ''' <summary>
    ''' Each part is cloned and passed through Add, so the copy does not share part objects with the
    ''' original and the part IDE values are reassigned. The vertex count that Add builds is then
    ''' replaced by the original's cached value.
    ''' </summary>
    Public Overloads Sub copiaClase(ByVal oClaseOri As clsShapePolilinea)
        Dim cc As clsShapePart
        MyBase.copiaClase(oClaseOri)

        POLYL = New ArrayList
        For Each cc In oClaseOri.POLYL
            Add(cc.clonaClase)
        Next
        _Longitud = oClaseOri._Longitud
        numVertex = oClaseOri.numVertex
        pMedio = oClaseOri.pMedio
    End Sub

    Protected Overloads Sub iniciaClase()
        MyBase.iniciaClase()
        Tipo = TipoFormas.Lineas
        POLYL = New ArrayList
        _Longitud = 0.0#
        numVertex = 0
    End Sub

    ''' <summary>
    ''' The first part sets the bounding box directly instead of comparing it with whatever BND
    ''' already holds. Later parts only widen it.
    ''' </summary>
    Public Sub Add(ByVal aPart As clsShapePart)
        On Error GoTo Err_
        If POLYL.Count = 0 Then
            BND.xMin = aPart.xMin
            BND.yMin = aPart.yMin
            BND.xMax = aPart.xMax
            BND.yMax = aPart.yMax
        Else
            If aPart.xMin < BND.xMin Then BND.xMin = aPart.xMin
            If aPart.yMin < BND.yMin Then BND.yMin = aPart.yMin
            If aPart.xMax > BND.xMax Then BND.xMax = aPart.xMax
            If aPart.yMax > BND.yMax Then BND.yMax = aPart.yMax
        End If
        numVertex += aPart.Count
        ' IDE is the 1-based position of the part at the moment it is added, for example 3 for the
        ' third part.
        aPart.IDE = POLYL.Count + 1
        POLYL.Add(aPart)
        Exit Sub
Err_:       MsgBox("procedure: Add(clsShapePolilinea) " & Err.Source & "   " & Err.Number & "   " & Err.Description)
    End Sub

    Public Overrides Function Count() As Integer
        Return POLYL.Count
    End Function

    Public Function Enumera() As ArrayList
        Return POLYL
    End Function

    Public Overloads Function Item(ByVal Index As Integer) As clsShapePart
        On Error GoTo Err_
        Return POLYL.Item(Index)
Err_:       MsgBox("procedure: Item(clsShapePolilinea) " & Err.Source & "   " & Err.Number & "   " & Err.Description)
    End Function

    ''' <summary>
    ''' Returns True after removing the part and refreshing the bounds and totals. Returns the
    ''' default False when there are no parts or an exception occurs.
    ''' </summary>
    Public Function Remove(ByVal esaParte As clsShapePart) As Boolean
        Try
            If POLYL.Count > 0 Then
                POLYL.Remove(esaParte)
                ' ReBound is skipped when no parts remain, because it would leave the extreme
                ' starting values in BND.
                If POLYL.Count > 0 Then ReBound()
                calculos()
                Return True
            End If
        Catch ex As Exception

        End Try

    End Function

    Public Function Remove(ByVal Index As Integer) As Boolean
        On Error GoTo Err_
        If Index >= 0 And Index < POLYL.Count Then POLYL.RemoveAt(Index)
        If POLYL.Count > 0 Then ReBound()
        calculos()
        Return True
Err_:       Err.Source = "clsShapePoligono::Remove"
        MsgBox("procedure: Remove(clsShapePolilinea) " & Err.Source & "   " & Err.Number & "   " & Err.Description)
    End Function

    ''' <summary>
    ''' Rebuilds the cached totals from the parts. For example, two parts of 2 and 3 vertices give
    ''' numVertex 5. Their points are flattened in order, and pMedio becomes the point at index 5 \
    ''' 2 = 2, the third point overall.
    ''' </summary>
    Public Overrides Sub calculos()
        Dim Pp As New ArrayList
        Dim cIni As Integer
        Dim Longit As Double
        Dim ooPart As clsShapePart
        Dim ppIni As PointF, ppFin As PointF, ppPaso As PointF
        If POLYL.Count > 0 Then
            ooPart = POLYL.Item(0)
            ppIni = ooPart.Enumera(0)

            ooPart = POLYL.Item(POLYL.Count - 1)
            ppFin = ooPart.Enumera(ooPart.Count - 1)

            numVertex = 0
            For Each ooPart In POLYL
                Longit += ooPart.Perimetro
                numVertex += ooPart.Count
                For Each ppPaso In ooPart.Enumera
                    Pp.Add(ppPaso)
                Next
            Next
            _Longitud = Longit
            ' With two or fewer points, the base class middle point is used instead.
            If Pp.Count > 2 Then
                cIni = Pp.Count \ 2
                pMedio = Pp.Item(cIni)
            Else
                pMedio = MyBase.PuntoMedio
            End If
        Else
            _Longitud = 0
            numVertex = 0
            pMedio = New PointF
        End If
    End Sub

    Public Overrides Function clonaClase() As clsShape
        Dim nClase As New clsShapePolilinea(Me)
        Return nClase
    End Function

    ''' <summary>
    ''' The other shape must be a non-null line with the same number of parts. Each part of this
    ''' shape must match some part of the other, in any order. When both shapes have no parts, the
    ''' loop never runs and the result is False.
    ''' </summary>
    Public Function compara(ByVal eseEle As clsShape) As Boolean
        'Devuelve verdadero si el ele u objeto es igual a éste
        Dim pp As clsShapePart, ss As clsShapePart
        Dim ig As Boolean
        If eseEle.Nulo = False And Me.Nulo = False Then
            If eseEle.Tipo = TipoFormas.Lineas Then
                If eseEle.Count = Me.Count Then
                    ig = False
                    For Each pp In Me.POLYL
                        ig = False
                        For Each ss In CType(eseEle, clsShapePolilinea).POLYL
                            ig = ss.compara(pp)
                            If ig Then Exit For
                        Next
                        If ig = False Then Exit For
                    Next
                    Return ig
                End If
            End If
        End If
        Return False
    End Function

    Public Overrides Sub dibujar(ByRef draw As Graphics, ByVal areaLienzo As RectangleF, ByVal areaReal As clsGeoRectangulo, ByVal miLapiz As Pen, ByVal miBrocha As Brush, ByVal miSimbolo As clsSimbolo, ByVal nModo As Integer)
        Dim puntero As Integer
        Dim xPix As Integer, yPix As Integer
        Dim poliP As clsShapePart
        Dim ppPaso As PointF
        Dim Punteros() As PointF
        Dim ConFlecha As Boolean = False
        Dim FlechaIzq As Boolean = False
        Dim FlechaDer As Boolean = False
        Dim dxy As Integer, jy As Integer
        Dim grosor As Single = 0
        Dim xxF As Single, yyF As Single
        ' A mode above 100 carries a thickness in its hundreds. For example, 312 gives grosor 3
        ' and mode 12, and mode 12 then widens it to 5 + 3 / 2 = 6.5.
        If nModo > 100 Then
            grosor = nModo \ 100
            nModo = nModo Mod 100
            If nModo = 12 Then grosor = 5 + grosor / 2
        End If

        ' Mode 10 sets the arrow flag, 11 sets the left-end flag, 21 sets both of these, and 12
        ' sets both end flags.
        If nModo = 10 Then ConFlecha = True
        If nModo = 11 Then FlechaIzq = True
        If nModo = 21 Then ConFlecha = True : FlechaIzq = True
        If nModo = 12 Then FlechaIzq = True : FlechaDer = True
        dxy = areaLienzo.Left : jy = areaLienzo.Top
        For Each poliP In POLYL
            ' Parts whose box misses the view are skipped. Parts whose height and width are both
            ' at most 0.000001 of the view's are also skipped.
            If funGene.funTopo.interSect(poliP.BND, areaReal) Then
                If ((poliP.BND.Alto / areaReal.Alto > 0.000001) Or (poliP.BND.Ancho / areaReal.Ancho > 0.000001)) Then
                    If miLapiz Is Nothing = False Then
                        ReDim Punteros(poliP.Count - 1)
                        For puntero = 0 To poliP.Count - 1
                            ppPaso = poliP.Enumera(puntero)
                            xxF = ppPaso.X : yyF = ppPaso.Y
                            ' X is scaled linearly from the view's range to the canvas width. For
                            ' example, x 20 in a view from 0 to 100 on a 500-wide canvas gives
                            ' 100.
                            xPix = (xxF - areaReal.xMin) * areaLienzo.Width / (areaReal.xMax - areaReal.xMin)
                            ' Y is flipped because canvas y grows downward. The result is rounded
                            ' to a whole pixel when stored in the Integer.
                            yPix = areaLienzo.Height - (yyF - areaReal.yMin) * areaLienzo.Height / (areaReal.yMax - areaReal.yMin)
                            Punteros(puntero).X = xPix + dxy
                            Punteros(puntero).Y = yPix + jy
                        Next
                        ' A single point cannot form a line, so only parts with at least two
                        ' points are drawn.
                        If Punteros.Length > 1 Then
                            funGDI.funGDI.pintaLinea(draw, Punteros, miLapiz, ConFlecha, FlechaIzq, FlechaDer, grosor)
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Public Overrides Function distancia(ByRef aShape As clsShape) As Double
        Return 0
    End Function

    Public Overrides Function identifica(ByVal nXX As Double, ByVal nYY As Double) As Single
        ' The hit-test value is the distance from the given coordinate to this polyline.
        identifica = distPuntoPoli(nXX, nYY, Me)
    End Function

    Public Overrides Function PuntoMedio() As Drawing.PointF
        Return pMedio
    End Function

    ''' <summary>
    ''' BND starts at extreme values so that the first part's box replaces them. Each part refreshes
    ''' its own box before it is merged.
    ''' </summary>
    Public Overrides Sub ReBound()
        Dim puntero As clsShapePart
        'Actualiza el polígono por si hay cambios
        BND.xMin = Single.MaxValue : BND.yMin = Single.MaxValue
        BND.xMax = Single.MinValue : BND.yMax = Single.MinValue
        'valores máximos para ser modificados en un primer recorrido del poligono
        For Each puntero In POLYL
            puntero.ReBound()
            If puntero.xMin < BND.xMin Then BND.xMin = puntero.xMin
            If puntero.yMin < BND.yMin Then BND.yMin = puntero.yMin
            If puntero.xMax > BND.xMax Then BND.xMax = puntero.xMax
            If puntero.yMax > BND.yMax Then BND.yMax = puntero.yMax
        Next
    End Sub
End Class
