' Stores polygon and line geometry as in-memory shapes. clsShapePart keeps one ordered ring or
' line of PointF vertices, with its bounding box, area, perimeter and orientation.
' clsShapePoligono groups several parts into one polygon. Points reach a part through Add, which
' keeps the box current, and the part's calculos closes polygon rings and derives area, length and
' orientation. The polygon's calculos then takes the largest part as the outer ring and the rest
' as holes, and its dibujar maps world coordinates onto a screen rectangle to fill and outline the
' rings with GDI+.
Imports System.Drawing
Imports funGDI.funGDI
Imports funGene.funTopo

''' <summary>
''' One ring or line of a shape. Callers add points with Add and then call calculos, because Area,
''' Perimetro and Clockwise only hold what the last calculos stored.
''' </summary>
<Serializable()> _
Public Class clsShapePart
    Inherits clsShape

    'ArrayList para almacenar los puntos de X,Y
    'será privado para crierios de Property
    <System.Xml.Serialization.XmlArray("Puntos")> _
    <System.Xml.Serialization.XmlArrayItem("Punto", GetType(PointF))> _
    Private misPuntos As ArrayList
    ''' <summary>
    ''' Orientation found by calculos from the sign of the signed area. A polygon uses it to tell
    ''' its outer ring from its holes.
    ''' </summary>
    Private _SentidoReloj As Boolean       'Negativo si es hueco
    ''' <summary>
    ''' Kind of primitive the points form. calculos only closes the ring and computes an area when
    ''' this is Poligonos.
    ''' </summary>
    Private _tipoShape As funCapas.TipoFormas       'Tipo de primitiva
    ''' <summary>
    ''' Stays 0 until calculos runs, and is stored as an absolute value, so the orientation lives in
    ''' _SentidoReloj and not in the sign.
    ''' </summary>
    Private _Area As Double
    Private _Longitud As Double


    ''' <summary>
    ''' Returns the value cached by calculos, not a fresh calculation, so it is stale after points
    ''' are added or removed.
    ''' </summary>
    Public Overrides Function Area() As Double
        Return _Area
    End Function

    Property Clockwise() As Boolean
        Get
            Return _SentidoReloj
        End Get
        Set(ByVal Value As Boolean)
            _SentidoReloj = Value
        End Set
    End Property


    '****************************************************
    'Function: Perimetro de la parte
    '****************************************************
    Public Overrides Function Perimetro() As Double
        ' Cached by calculos, and for closed polygons it includes the closing segment.
        Return _Longitud
    End Function


    Property TipoParte() As funCapas.TipoFormas
        Get
            Return _tipoShape
        End Get
        Set(ByVal Value As funCapas.TipoFormas)
            _tipoShape = Value
        End Set
    End Property


    '****************************************************
    'Function: Returns the vertices number 
    '****************************************************
    Public Overrides ReadOnly Property Vertices() As Integer
        Get
            ' Counts the stored points, which include the repeated first point once calculos has
            ' closed a polygon ring.
            Return misPuntos.Count
        End Get
    End Property
    '****************************************************
    'Constructor de la Clase
    '****************************************************
    Public Sub New()
        ' The base is built as a Partes shape, while the primitive kind set by iniciaClase
        ' defaults to Poligonos.
        MyBase.New(funCapas.TipoFormas.Partes)
        iniciaClase()
    End Sub

    '****************************************************
    'Constructor de la Clase con asignación
    '****************************************************
    Public Sub New(ByVal tipoShape As funCapas.TipoFormas)
        ' Runs the default set-up first, so only the primitive kind differs from a part built with
        ' no arguments.
        MyClass.New()
        _tipoShape = tipoShape
    End Sub
    '****************************************************
    'Creador de la Clase
    '****************************************************
    Public Sub New(ByVal miParte As clsShapePart)
        ' Builds the new part as a full copy of the source part, including its cached area, length
        ' and orientation.
        copiaClase(miParte)
    End Sub
    '****************************************************
    'Copia la parte
    '****************************************************
    Public Sub copiaClase(ByVal oClaseOri As clsShapePart)
        Dim pto As PointF
        ' The base copy runs first, so the fields of this class are set afterwards and are not
        ' overwritten by it.
        MyBase.copiaClase(oClaseOri)
        'Borra la polilinea
        misPuntos = New ArrayList
        For Each pto In oClaseOri.misPuntos
            misPuntos.Add(pto)
        Next
        _SentidoReloj = oClaseOri._SentidoReloj
        _tipoShape = oClaseOri._tipoShape
        _Area = oClaseOri._Area
        _Longitud = oClaseOri._Longitud
    End Sub

    '****************************************************
    'Inicia la Clase
    '****************************************************
    Protected Sub iniciaClase()
        ' Resets the inherited state first, then sets the defaults of a part: an empty point list,
        ' a clockwise flag of True, the Poligonos kind and zero area and length.
        MyBase.iniciaClase()
        Tipo = funCapas.TipoFormas.Partes
        misPuntos = New ArrayList
        _SentidoReloj = True
        _tipoShape = funCapas.TipoFormas.Poligonos
        _Area = 0
        _Longitud = 0
    End Sub

    '****************************************************
    'Añade un punto a la parte
    '****************************************************
    Public Sub Add(ByVal aPoint As PointF)
        ' A Static local keeps its value between calls on this instance, and is used to compare
        ' each new point with the last accepted one.
        Static prevPoint As PointF 'Para coordenadas repetidas

        ' On any error the point is not kept and a message box reports it, so the caller receives
        ' no exception.
        On Error GoTo salir

        'Allow No Duplicate points
        If misPuntos.Count = 0 OrElse Not (prevPoint.X = aPoint.X And prevPoint.Y = aPoint.Y) Then
            If misPuntos.Count = 0 Then
                ' The first point starts a zero-size box at that point. Later points only widen
                ' the box.
                BND().Make(aPoint.X, aPoint.Y, aPoint.X, aPoint.Y)
            Else

                ' The ElseIf is enough here, because a coordinate below xMin cannot also be above
                ' xMax once the box has been started.
                If aPoint.X < BND.xMin Then
                    BND.xMin = aPoint.X

                ElseIf aPoint.X > BND.xMax Then
                    BND.xMax = aPoint.X

                End If
                If aPoint.Y < BND.yMin Then
                    BND.yMin = aPoint.Y
                ElseIf aPoint.Y > BND.yMax Then
                    BND.yMax = aPoint.Y

                End If
            End If
            misPuntos.Add(aPoint)
            prevPoint = aPoint
        End If
        Exit Sub
salir:
        MsgBox("procedure: Add(clsShapePart) " & Err.Source & "   " & Err.Number & "   " & Err.Description)
    End Sub
    '****************************************************
    'Nº de puntos comprendidos por la parte
    '****************************************************
    Public Overrides Function Count() As Integer
        ' Number of points in this part, the same value that Vertices returns.
        Return misPuntos.Count
    End Function


    '****************************************************
    'Término
    '****************************************************
    Public Function Enumera() As ArrayList
        ' Returns the live list, not a copy. Changes made through it skip the duplicate check and
        ' the bounds update done by Add.
        Return misPuntos
    End Function
    '****************************************************
    'Función que devuelve un Punto determinado
    '****************************************************
    Public Function Item(ByVal Index As Integer) As PointF
        ' If the index is out of range, a message box is shown and the function ends without a
        ' Return, so the caller gets an empty PointF of (0,0).
        On Error GoTo salir
        Return CType(misPuntos.Item(Index), System.Drawing.PointF)
salir:
        MsgBox("procedure: Item(clsShapePart) " & Err.Source & "   " & Err.Number & "   " & Err.Description)
    End Function


    '****************************************************
    'Elimina punto determinado
    '****************************************************
    Public Overloads Function Remove(ByVal esePunto As PointF) As Boolean
        ' ArrayList.Remove drops only the first point equal to esePunto. The function returns True
        ' whenever the list was non-empty, even if no point matched.
        Try
            If misPuntos.Count > 0 Then
                misPuntos.Remove(esePunto)
                ' When the last point is removed, ReBound is skipped, so the bounding box keeps
                ' its previous extent.
                If misPuntos.Count > 0 Then ReBound()
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function
    '****************************************************
    'Elimina punto determinado
    '****************************************************
    Public Overloads Function Remove(ByVal Index As Integer) As Boolean
        ' An invalid index jumps to salir, which shows a message box and returns False.
        On Error GoTo salir
        misPuntos.RemoveAt(Index)
        ' After a removal the box may shrink, so it is rebuilt from all remaining points.
        If misPuntos.Count > 0 Then ReBound()
        Return True
salir:
        Err.Source = "clsShapePart::Remove"
        MsgBox("procedure: Remove(clsShapePart) " & Err.Source & "   " & Err.Number & "   " & Err.Description)
        Return False
    End Function

    '****************************************************
    'Calcula el Centroide
    '****************************************************
    Public Overrides Sub calculaCentroide()
        'Solo para polígonos
        Centroide = buscaCentroInterior(Me)
        ' The centroid comes from buscaCentroInterior applied to this whole part.
        Exit Sub
    End Sub

    '****************************************************
    'Function: Calcula el área de la parte
    '****************************************************
    Public Overrides Sub calculos()
        'Polígonos tiene que ser cerrada
        If misPuntos.Count > 2 And _tipoShape = funCapas.TipoFormas.Poligonos Then
            ' Needs at least three points and the Poligonos kind. A line, or a ring with fewer
            ' points, gets an area of 0 but still gets a length.
            Dim oPtoAnt = New PointF
            Dim oPto As PointF
            Dim nArea As Double

            oPtoAnt = misPuntos.Item(0)
            oPto = misPuntos.Item(misPuntos.Count - 1) 'Cerrado el Poli
            ' Closes the ring by appending the first point when the last point differs from it. A
            ' square given as 4 corners thus becomes 5 stored points, and calling calculos again
            ' adds nothing.
            If Not (oPtoAnt.X = oPto.X And oPtoAnt.Y = oPto.Y) Then
                misPuntos.Add(oPtoAnt)
            End If
            nArea = funGene.funTopo.calculaArea(misPuntos)
            ' A signed area that is not greater than zero marks the part as clockwise. invertir
            ' relies on this to flip the orientation by reversing the point order.
            Clockwise = Not (nArea > 0) 'Hay que ver como lo identifican los sistemas topológicos
            _Area = Math.Abs(nArea)
        Else
            _Area = 0
        End If
        ' Computed over the stored list, so for a closed ring it includes the segment back to the
        ' start.
        _Longitud = funGene.funTopo.calculaPerimetro(misPuntos)
    End Sub

    '****************************************************
    'Clona la clase
    '****************************************************
    Public Overrides Function clonaClase() As clsShape
        ' Copies through the copy constructor, so the clone has its own point list.
        Return New clsShapePart(Me)
    End Function

    '****************************************************
    'Pregunta si es esa parte
    '****************************************************
    Public Overloads Function compara(ByVal eseEle As clsShape) As Boolean
        ' Two parts are equal only if both are Partes shapes of the same primitive kind, with the
        ' same point count, the base comparison passing, and every point matching at the same
        ' index. The same ring starting at another vertex or running in reverse counts as
        ' different.
        If Not eseEle.Nulo AndAlso eseEle.Tipo = funCapas.TipoFormas.Partes Then
            ' The Tipo check above means eseEle holds a part, so this narrowing assignment
            ' succeeds.
            Dim esePart As clsShapePart = eseEle
            If esePart.TipoParte = TipoParte And esePart.Count = Count Then
                If MyBase.compara(eseEle) Then
                    Dim oPtoEle As PointF
                    For nCont As Integer = 0 To Me.misPuntos.Count - 1
                        oPtoEle = Item(nCont)
                        If oPtoEle <> esePart.Item(nCont) Then
                            Return False
                        End If
                    Next
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    '****************************************************
    'Proceso de la pintuar la parte
    '****************************************************
    Public Overrides Sub dibujar(ByRef draw As Graphics, _
                                        ByVal areaLienzo As RectangleF, _
                                        ByVal areaReal As funGene.clsGeoRectangulo, _
                                        ByVal miLapiz As Pen, _
                                        ByVal miBrocha As Brush, _
                                        ByVal miSimbolo As funGDI.clsSimbolo, _
                                        ByVal nModo As Integer)
    End Sub
    '****************************************************
    'Calcula la mínima distancia a otro elemento
    '****************************************************
    Public Overrides Function distancia(ByRef aShape As clsShape) As Double
    End Function

    '****************************************************
    'Function: Identifica si el punto se acerca
    '****************************************************
    Public Overrides Function identifica(ByVal nXX As Double, ByVal nYY As Double) As Single
        ' Returns 0 when the point lies inside this part, and -1 otherwise. No distance is given
        ' for outside points.
        If puntoDentro(nXX, nYY, Me) Then
            Return 0
        Else
            Return -1
        End If
    End Function
    '****************************************************
    'Function: Invierte la parte
    '****************************************************
    Public Function invertir() As clsShapePart
        ' Builds a new part with the points in reverse order, keeps the IDE and primitive kind,
        ' and recomputes its area, length and orientation. The original part is not changed.
        Dim i As Integer
        Dim myOPart As clsShapePart

        myOPart = New clsShapePart(_tipoShape)
        myOPart.IDE = IDE
        For i = Count() - 1 To 0 Step -1
            ' Add also runs its duplicate check here, so consecutive repeated points are dropped
            ' in the reversed copy as well.
            myOPart.Add(Item(i))
        Next i
        ' Running calculos on the reversed order gives the opposite sign of signed area, so
        ' Clockwise flips while the area stays the same.
        myOPart.calculos() 'Asigna área y longitud
        Return myOPart
    End Function
    'Recalcula coordenadas máximas de la polilínea
    Public Overrides Sub ReBound()
        'Asigna valores de partida
        BND.xMin = Single.MaxValue
        ' The box starts at the extreme Single values so the first point replaces all four bounds.
        ' With no points the box keeps these extremes.
        BND.yMin = Single.MaxValue
        BND.xMax = Single.MinValue
        BND.yMax = Single.MinValue
        Dim oPto As PointF
        For Each oPto In misPuntos
            If oPto.X < BND.xMin Then BND.xMin = oPto.X
            If oPto.Y < BND.yMin Then BND.yMin = oPto.Y
            If oPto.X > BND.xMax Then BND.xMax = oPto.X
            If oPto.Y > BND.yMax Then BND.yMax = oPto.Y
        Next
    End Sub

End Class

''' <summary>
''' A polygon made of several clsShapePart rings. After calculos, the largest ring is forced
''' clockwise as the outer boundary and every other ring is forced counter-clockwise as a hole.
''' </summary>
<Serializable()> _
Public Class clsShapePoligono
    Inherits clsShape

    'ArrayList para almacenar las partes del polígono
    <System.Xml.Serialization.XmlArray("Partes")> _
    <System.Xml.Serialization.XmlArrayItem("Subpolígono", GetType(clsShapePart))> _
    Public POLYG As ArrayList   ' clsPolys
    ''' <summary>
    ''' Outer ring area minus hole areas, set only by calculos.
    ''' </summary>
    Private _Area As Double
    ''' <summary>
    ''' Sum of the perimeters of all rings, holes included.
    ''' </summary>
    Private _Longitud As Double
    ''' <summary>
    ''' Running total of points over all parts. Add and Remove keep it current, and calculos
    ''' recounts it.
    ''' </summary>
    Private numVertex As Integer


    '****************************************************
    'Function: Area del polígono
    '****************************************************
    Public Overrides Function Area() As Double
        Return _Area
    End Function

    '****************************************************
    'Function: Perimetro del polígono
    '****************************************************
    Public Overrides Function Perimetro() As Double
        Return _Longitud
    End Function

    '****************************************************
    'Function: Returns the vertices number 
    '****************************************************
    Public Overrides ReadOnly Property Vertices() As Integer
        Get
            Return numVertex
        End Get
    End Property

    '****************************************************
    'Constructor de la Clase
    '****************************************************
    Public Sub New()
        MyBase.New(funCapas.TipoFormas.Poligonos)
        iniciaClase()
    End Sub
    '****************************************************
    'Cosntructor de la Clase a partir de otra
    '****************************************************
    Public Sub New(ByVal miPoli As clsShapePoligono)
        ' Copies the source polygon, cloning every part so that the two polygons share no part
        ' objects.
        copiaClase(miPoli)
    End Sub

    '****************************************************
    'Copia La clase
    '****************************************************
    Public Sub copiaClase(ByVal oClaseOri As clsShapePoligono)
        Dim oPartOri As clsShapePart
        MyBase.copiaClase(oClaseOri)
        'Borra la polilinea
        POLYG = New ArrayList
        For Each oPartOri In oClaseOri.POLYG
            ' Each cloned part goes through Add, which gives it a new IDE based on its list
            ' position and grows the bounds from the parts.
            Add(oPartOri.clonaClase, 0)
        Next
        _Area = oClaseOri._Area
        _Longitud = oClaseOri._Longitud
        ' Overwrites the vertex total that the Add calls above built up, so the copy ends with the
        ' source's value.
        numVertex = oClaseOri.numVertex
    End Sub
    '****************************************************
    'Inicia La clase
    '****************************************************
    Protected Sub iniciaClase()
        ' Resets the inherited state first, then starts with no parts and zero area, length and
        ' vertex count.
        MyBase.iniciaClase()
        Tipo = funCapas.TipoFormas.Poligonos
        POLYG = New ArrayList
        _Area = 0
        _Longitud = 0
        numVertex = 0
    End Sub

    '****************************************************
    'Añade una parte al polígono
    '****************************************************
    Public Sub Add(ByVal aPart As clsShapePart, Optional ByVal nModo As Byte = 0)
        On Error GoTo salir

        'Primera pasada para ver si el polígono está orientado
        If aPart.Area() <= 0 Then aPart.calculos() 'No se ha calculado
        If aPart.Area() < 0 Then Exit Sub  'Parte inconsistente
        ' The first part sets the polygon box directly, and each later part only widens it.
        If POLYG.Count = 0 Then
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

        ' Counted before any inversion below. The reversed copy is built from the same points.
        numVertex += aPart.Count

        ' IDE is the 1-based position in the list, and invertir copies it, so an inverted part
        ' keeps the same number.
        aPart.IDE = POLYG.Count + 1
        If nModo <> 0 Then
            ' And binds tighter than Or, so mode 1 keeps clockwise parts and inverts the others,
            ' and mode 2 keeps counter-clockwise parts and inverts the others. Mode 0 stores the
            ' part as given.
            If (nModo = 1) And aPart.Clockwise Or _
                (nModo = 2) And Not aPart.Clockwise Then
                POLYG.Add(aPart)
            Else
                POLYG.Add(aPart.invertir)
            End If
        Else
            POLYG.Add(aPart)
        End If
        Exit Sub
salir:
        MsgBox("procedure: Add(clsShapePoligono) " & Err.Source & "   " & Err.Number & "   " & Err.Description)
    End Sub
    '****************************************************
    'Nº de partes comprendidas por el polígono
    '****************************************************
    Public Overrides Function Count() As Integer
        ' Number of parts, not points. Vertices gives the point total.
        Return POLYG.Count
    End Function


    '****************************************************
    'Término
    '****************************************************
    Public Function Enumera() As ArrayList
        ' Returns the live list of parts. Changes made through it skip the vertex count and bounds
        ' kept by Add and Remove.
        Return POLYG
    End Function

    '****************************************************
    'Función que devuelve una parte determinada
    '****************************************************
    Public Overloads Function Item(ByVal Index As Integer) As clsShapePart
        On Error GoTo salir
        ' A bad index shows a message box and returns Nothing.
        Return CType(POLYG.Item(Index), clsShapePart)
salir:
        MsgBox("procedure: Item(clsShapePoligono) " & Err.Source & "   " & Err.Number & "   " & Err.Description)
    End Function


    '****************************************************
    'Elimina ring determinado
    '****************************************************
    Public Overloads Function Remove(ByVal esaParte As clsShapePart) As Boolean
        Try
            If POLYG.Count > 0 Then
                ' The vertex total is reduced only when the part is really in the list. The
                ' function still returns True for any non-empty list, even if nothing was removed.
                If POLYG.Contains(esaParte) Then numVertex -= esaParte.Count
                POLYG.Remove(esaParte)
                If POLYG.Count > 0 Then ReBound()
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    '****************************************************
    'Elimina ring determinado
    '****************************************************
    Public Overloads Function Remove(ByVal Index As Integer) As Boolean
        On Error GoTo salir
        ' The part's points are subtracted before it leaves the list. A bad index jumps to salir
        ' before anything changes.
        numVertex -= CType(POLYG.Item(Index), clsShapePart).Count
        POLYG.RemoveAt(Index)
        ' Removing the last part skips ReBound, so the old box is kept.
        If POLYG.Count > 0 Then ReBound()
        Return True
salir:
        Err.Source = "clsShapePoligono::Remove"
        MsgBox("procedure: Remove(clsShapePoligono) " & Err.Source & "   " & Err.Number & "   " & Err.Description)
        Return False
    End Function
    '****************************************************
    'Calcula el Centroide
    '****************************************************
    Public Overrides Sub calculaCentroide()
        Dim miPart As clsShapePart
        ' Uses the first clockwise part. If the polygon has none, the inherited centroid
        ' calculation is used instead.
        miPart = subPoligonoPrincipal()
        If miPart Is Nothing Then
            MyBase.calculaCentroide()
        Else
            Centroide = buscaCentroInterior(miPart)
        End If
        Exit Sub
    End Sub

    '****************************************************
    'Calcula el polígono
    '****************************************************
    Public Overrides Sub calculos()
        ' Rebuilds the list of parts so that the largest stored area becomes the clockwise outer
        ' ring and every other part a counter-clockwise hole. It uses each part's cached Area and
        ' does not run calculos on the parts.
        Dim arrPart As New ArrayList
        Dim miPart As clsShapePart
        Dim nCont As Integer
        Dim nCArea As Double = 0
        Dim nArea As Double
        Dim nAreaMax As Double
        Dim nPosMax As Integer
        Dim nPerim As Double = 0
        Dim perim As Double
        numVertex = 0
        If POLYG.Count > 0 Then
            ' Finds the largest part. Ties keep the earliest one, since only a strictly greater
            ' area replaces it.
            nAreaMax = CType(POLYG(0), clsShapePart).Area
            nPosMax = 0
            For nCont = 1 To POLYG.Count - 1
                nArea = CType(POLYG(nCont), clsShapePart).Area
                If nArea > nAreaMax Then
                    nAreaMax = nArea
                    nPosMax = nCont
                End If
            Next
            nCArea = 0
            nPerim = 0
            For nCont = 0 To POLYG.Count - 1
                miPart = POLYG(nCont)
                ' Inverting replaces the part with a reversed copy and does not change it in
                ' place, which is why the results go into a new list. Parts with areas 100, 10 and
                ' 5 give 100 - 10 - 5 = 85.
                If nCont = nPosMax Then
                    If Not miPart.Clockwise Then miPart = miPart.invertir
                    nCArea += miPart.Area
                Else
                    If miPart.Clockwise Then miPart = miPart.invertir
                    nCArea -= miPart.Area
                End If
                numVertex += miPart.Count
                perim = miPart.Perimetro
                nPerim += perim
                arrPart.Add(miPart)
            Next
            ' The new list replaces POLYG, so any outside references to the old part objects no
            ' longer point at the polygon's parts.
            POLYG = arrPart
        End If
        ' With no parts, the area and length become 0.
        _Area = nCArea
        _Longitud = nPerim
    End Sub

    '****************************************************
    'Clona la clase
    '****************************************************
    Public Overrides Function clonaClase() As clsShape
        Return New clsShapePoligono(Me)
    End Function

    '****************************************************
    'Pregunta si es esa parte
    '****************************************************
    Public Overloads Function compara(ByVal eseEle As clsShape) As Boolean
        ' Needs both polygons non-empty, of type Poligonos and with the same part count. Each part
        ' of this polygon must then match some part of the other, in any order, by
        ' clsShapePart.compara.
        If Not eseEle.Nulo And Not Nulo AndAlso eseEle.Tipo = funCapas.TipoFormas.Poligonos AndAlso eseEle.Count = Count Then
            Dim EncontradoPart As Boolean = False
            For Each oPartEle As clsShapePart In Me.POLYG
                EncontradoPart = False
                For Each oPartOri As clsShapePart In CType(eseEle, clsShapePoligono).POLYG
                    EncontradoPart = oPartOri.compara(oPartEle)
                    If EncontradoPart Then
                        Exit For
                    End If
                Next
                If Not EncontradoPart Then Exit For
            Next
            ' With zero parts the loop never runs and the result is False, so two empty polygons
            ' do not compare equal.
            Return EncontradoPart
        Else
            Return False
        End If
    End Function

    'Proceso de la pintuar polígono
    Public Overrides Sub dibujar(ByRef draw As Graphics, _
                                        ByVal areaLienzo As RectangleF, _
                                        ByVal areaReal As funGene.clsGeoRectangulo, _
                                        ByVal miLapiz As Pen, _
                                        ByVal miBrocha As Brush, _
                                        ByVal miSimbolo As funGDI.clsSimbolo, _
                                        ByVal nModo As Integer)
        Dim i, j As Integer
        Dim x1, y1 As Single
        Dim miPart As clsShapePart
        Dim miPto As PointF
        Dim arrPoints As PointF() = Nothing
        Dim posX, posY, factorX, factorY, X, Y As Single 'Double
        Dim hayVertex As Boolean = False
        ' Vertex markers are drawn only on the combined path used when nModo is not 0.
        If miSimbolo.bVertex Then hayVertex = True
        'Solo pintamos partes con área si no se dibuja sólo perimetro
        If nModo = 0 Then
            ' Mode 0 draws each ring separately through dibujarPart, so each part is filled and
            ' outlined on its own.
            For Each miPart In POLYG
                dibujarPart(miPart, draw, areaLienzo, areaReal, miLapiz, miBrocha, miSimbolo, nModo)
            Next
        Else
            posX = areaLienzo.Left
            posY = areaLienzo.Top

            Dim nHayPoligono As Boolean = False
            ' Any other mode collects all visible rings in one GraphicsPath. Its default Alternate
            ' fill mode leaves rings that lie inside other rings unfilled, so holes appear as
            ' holes.
            Dim oGrafPath As New System.Drawing.Drawing2D.GraphicsPath
            oGrafPath.Reset()
            For Each miPart In POLYG
                ' A ring is skipped when its box misses the view or covers no more than 0.00001 of
                ' the view's area, which is too small to show.
                If funGene.funTopo.interSect(miPart.BND, areaReal) AndAlso miPart.BND.Area / areaReal.Area > 0.00001F Then
                    ReDim arrPoints(miPart.Count - 1)
                    For j = 0 To miPart.Count - 1
                        miPto = miPart.Item(j)
                        X = miPto.X
                        Y = miPto.Y
                        'Reproyectar a las coordenadas de pantalla
                        factorX = (X - areaReal.xMin) * areaLienzo.Width / (areaReal.xMax - areaReal.xMin)
                        ' Screen Y grows downward, so Y is flipped. With a view from 0 to 100 and
                        ' a height of 200 px, Y = 25 becomes 200 - 50 = 150.
                        factorY = areaLienzo.Height - (Y - areaReal.yMin) * areaLienzo.Height / (areaReal.yMax - areaReal.yMin)
                        'Pasa a ser coordenadas enteras
                        x1 = CInt(factorX)
                        y1 = CInt(factorY)
                        'Le sumamos la posición desde donde queremos pintar partiendo de 0 en el Bitmap
                        arrPoints(j).X = x1 + posX
                        arrPoints(j).Y = y1 + posY
                    Next
                    ' A ring needs at least two screen points before it is added to the path.
                    If arrPoints.Length > 1 Then
                        oGrafPath.AddPolygon(arrPoints)
                        nHayPoligono = True
                    End If
                End If
            Next
            ' Fill and outline run only if at least one ring was added. A missing brush or pen
            ' skips that step.
            If nHayPoligono Then
                If miBrocha IsNot Nothing Then draw.FillPath(miBrocha, oGrafPath)
                If miLapiz IsNot Nothing Then
                    draw.DrawPath(miLapiz, oGrafPath)
                    If hayVertex Then
                        pintaVertex(draw, miLapiz, oGrafPath, True, False)
                    End If
                End If
            End If
            ' The path holds GDI+ resources, so it is released once it has been drawn.
            oGrafPath.Dispose()
        End If
    End Sub

    '****************************************************
    'pinta parte
    '****************************************************
    Private Sub dibujarPart(ByVal part As clsShapePart, _
                                        ByRef draw As Graphics, _
                                        ByVal areaLienzo As RectangleF, _
                                        ByVal areaReal As funGene.clsGeoRectangulo, _
                                        ByVal miLapiz As Pen, _
                                        ByVal miBrocha As Brush, _
                                        ByVal miSimbolo As funGDI.clsSimbolo, _
                                        ByVal nModo As Integer)
        ' Draws one ring with the same visibility test and world-to-screen mapping as dibujar,
        ' filling and outlining it as its own polygon.
        Dim i, j As Integer
        Dim x1, y1 As Single
        Dim miPto As PointF
        Dim arrPoints As PointF() = Nothing
        Dim posX, posY, factorX, factorY, X, Y As Single
        posX = areaLienzo.Left
        posY = areaLienzo.Top

        If funGene.funTopo.interSect(part.BND, areaReal) AndAlso part.BND.Area / areaReal.Area > 0.00001F Then
            ReDim arrPoints(part.Count - 1)
            For j = 0 To part.Count - 1
                miPto = part.Item(j)
                X = miPto.X
                Y = miPto.Y
                'Reproyectar a las coordenadas de pantalla
                factorX = (X - areaReal.xMin) * areaLienzo.Width / (areaReal.xMax - areaReal.xMin)
                factorY = areaLienzo.Height - (Y - areaReal.yMin) * areaLienzo.Height / (areaReal.yMax - areaReal.yMin)
                'Pasa a ser coordenadas enteras
                x1 = CInt(factorX)
                y1 = CInt(factorY)
                'Le sumamos la posición desde donde queremos pintar partiendo de 0 en el Bitmap
                arrPoints(j).X = x1 + posX
                arrPoints(j).Y = y1 + posY
            Next
            ' Polygons with fewer than two points are not passed to GDI+.
            If arrPoints.Length > 1 Then
                If miBrocha IsNot Nothing Then draw.FillPolygon(miBrocha, arrPoints)
                If miLapiz IsNot Nothing Then draw.DrawPolygon(miLapiz, arrPoints)
            End If
        End If
    End Sub

    '****************************************************
    'Calcula la mínima distancia a otro elemento
    '****************************************************
    Public Overrides Function distancia(ByRef aShape As clsShape) As Double

    End Function

    '****************************************************
    'Function: Identifica si el punto se acerca
    'Si es positivo contiene a un polígono
    '****************************************************
    Public Overrides Function identifica(ByVal nXX As Double, ByVal nYY As Double) As Single
        ' Starts at -1, meaning not inside the polygon. Becomes 0 once the point lies inside a
        ' clockwise ring. Falls back to -1, and the loop stops, when the point lies inside a
        ' counter-clockwise ring, that is, a hole.
        Dim nMindist As Single = -1

        For Each miPart As clsShapePart In POLYG
            If puntoDentro(nXX, nYY, miPart) Then
                If miPart.Clockwise Then
                    nMindist = 0
                Else
                    nMindist = -1
                    Exit For
                End If
            ElseIf nMindist >= 0 Then
                ' Runs only after an outer ring has already set the value to 0. It takes the
                ' smaller of that value and the distance to rings that do not contain the point.
                nMindist = funGene.funMates.fMin(nMindist, CSng(distPuntoPoli(nXX, nYY, miPart)))
            End If
        Next
        Return nMindist
    End Function

    '****************************************************
    'Recalcula coordenadas máximas del polígono
    '****************************************************
    Public Overrides Sub ReBound()
        'Asigna valores de partida
        BND.xMin = Single.MaxValue
        BND.yMin = Single.MaxValue
        BND.xMax = Single.MinValue
        BND.yMax = Single.MinValue

        For Each miPart As clsShapePart In POLYG
            ' Each part's box is rebuilt first, so the polygon box reflects the current points and
            ' not cached part boxes.
            miPart.ReBound()
            If miPart.xMin < BND.xMin Then BND.xMin = miPart.xMin
            If miPart.yMin < BND.yMin Then BND.yMin = miPart.yMin
            If miPart.xMax > BND.xMax Then BND.xMax = miPart.xMax
            If miPart.yMax > BND.yMax Then BND.yMax = miPart.yMax
        Next
    End Sub

    '****************************
    'Busca el subpolígono principal (en sentido positivo)
    '****************************
    Public Function subPoligonoPrincipal() As clsShapePart
        ' Returns the first clockwise part in list order. After calculos this is the largest part,
        ' and it is Nothing when no part is clockwise.
        If POLYG.Count > 0 Then
            For Each miPart As clsShapePart In POLYG
                If miPart.Clockwise Then
                    Return miPart
                End If
            Next
        End If
        Return Nothing
    End Function
End Class
