Imports funGene

Public Module funTopoPlus
#Region "Centroides"

    ''' <summary>
    ''' Esta funcion busca el punto central de un poligono en base a la tecnica del CG https:En.wikipedia.org/wiki/Centroid
    ''' return un punto una vez que ubica el CG, vuelve a buscar el punto CCNegativo más cercano, si no se encuentra 
    ''' busca en los 4 costados hasta encontrar un punto interior y/o CCNegativo
    ''' </summary>
    ''' <param name="nPaso">Si el punto no está dentro del poligono, da pasos al costado hasta encontrarlo</param>
    ''' <param name="bEstaFuera">Indica si el punto CG está dentro del ShpPoligono</param>
    Public Function _buscaCentro(ByRef miParte As clsShapePart, ByVal nPaso As Integer, Optional ByRef bEstaFuera As Boolean = False) As PointF
        Dim mipunto As PointF, aPunto As PointF, i As Integer
        Dim nn As Double, cc As Double
        Dim nnX As Double, nnY As Double
        Dim nXX As Double, nYY As Double
        Dim xMin As Double, yMin As Double, xMax As Double, yMax As Double
        Dim nPasos2 As Integer = nPaso * 2

        bEstaFuera = False 'Si el punto central no está dentro del poligono
        ' Averages the vertices except the last, which closes the ring. After the loop, i equals
        ' Count - 1, the number of points averaged.
        For i = 0 To miParte.Count - 2
            mipunto = miParte.Item(i)
            nnX = mipunto.X
            nnY = mipunto.Y
            nn += nnX
            cc += nnY
        Next
        nnX = nn / i
        nnY = cc / i
        mipunto = New PointF(nnX, nnY)

        If puntoDentro(nnX, nnY, miParte) Then Return mipunto
        nnX = 0 : nnY = 0
        Dim Area As Double = miParte.Area
        ' Area-weighted centroid, built from the edges taken from the last point back to the
        ' first. The sums are divided by 6 * Area below.
        For i = miParte.Count - 1 To 1 Step -1
            mipunto = miParte.Item(i)
            aPunto = miParte.Item(i - 1)
            nXX = mipunto.X : nYY = mipunto.Y
            nn = aPunto.X : cc = aPunto.Y
            nnX += ((cc - nYY) * (nXX ^ 2 + (nXX * nn) + nn ^ 2))
            nnY += ((nXX - nn) * (nYY ^ 2 + (nYY * cc) + cc ^ 2))
        Next
        ' The edges run backwards, so the sums carry the sign of a clockwise ring; an
        ' anticlockwise one turns them.
        If Not miParte.Clockwise Then nnX = -nnX : nnY = -nnY
        nnX = nnX / (6 * (Area))
        nnY = nnY / (6 * (Area))
        mipunto = New PointF(nnX, nnY)
        If puntoDentro(nnX, nnY, miParte) Then Return mipunto

        '//Si llega acá, busca en los costados
        xMin = miParte.xMin : xMax = miParte.xMax
        yMin = miParte.yMin : yMax = miParte.yMax

        ' The side search starts from the area centroid, not from the vertex average. Horizontal
        ' steps keep its Y and vertical steps keep its X.
        nnX = mipunto.X : nnY = mipunto.Y
        ' Each step moves 2 * nPaso. For example, nPaso = 5 probes every 10 units to the right
        ' until xMax is passed.
        Do While nnX < xMax
            nnX = nnX + nPasos2
            aPunto = New PointF(nnX, nnY)
            If puntoDentro(nnX, nnY, miParte) Then Return aPunto
        Loop
        nnX = mipunto.X
        Do While nnX > xMin
            nnX = nnX - nPasos2
            aPunto = New PointF(nnX, nnY)
            If puntoDentro(nnX, nnY, miParte) Then Return aPunto
        Loop
        nnX = mipunto.X : nnY = mipunto.Y

        Do While nnY < yMax
            nnY = nnY + nPasos2
            aPunto = New PointF(nnX, nnY)
            If puntoDentro(nnX, nnY, miParte) Then Return aPunto
        Loop
        nnY = mipunto.Y
        Do While nnY > yMin
            nnY = nnY - nPasos2
            aPunto = New PointF(nnX, nnY)
            If puntoDentro(nnX, nnY, miParte) Then Return aPunto
        Loop

        ' Every probe failed, so the area centroid is returned and flagged as outside.
        bEstaFuera = True 'No está dentro
        Return mipunto

    End Function


    Public Function buscaCentroGravedad(ByVal miParte As clsShapePart) As PointF
        Dim mipunto As PointF, i As Integer
        Dim xx As Double = 0
        Dim yy As Double = 0
        Dim nn As Double = 0
        Dim cc As Double = 0

        For i = 0 To miParte.Count - 2
            mipunto = miParte.Item(i)
            xx = mipunto.X
            yy = mipunto.Y
            nn += xx
            cc += yy
        Next
        ' With fewer than two points the loop adds nothing and (0, 0) is returned.
        If i > 0 Then
            xx = nn / i
            yy = cc / i
        End If
        Return New PointF(xx, yy)
    End Function
    ''' <summary>
    ''' Devuelve las coord del centroide de un poligono, busca en https:pt.wikipedia.org/Respuesta:Geometria/centroide_poligono
    ''' </summary>
    Public Function buscaCentroide(ByVal miParte As clsShapePart) As PointF
        Dim mipunto As PointF, aPunto As PointF, i As Integer
        Dim nn As Double, cc As Double
        Dim nX As Double = 0, nY As Double = 0
        Dim nnX As Double, nnY As Double
        Dim nXX As Double, nYY As Double

        Dim Area As Double = miParte.Area
        For i = miParte.Count - 1 To 1 Step -1
            mipunto = miParte.Item(i)
            aPunto = miParte.Item(i - 1)
            nXX = mipunto.X : nYY = mipunto.Y
            nn = aPunto.X : cc = aPunto.Y
            nX += ((cc - nYY) * (nXX ^ 2 + (nXX * nn) + nn ^ 2))
            nY += ((nXX - nn) * (nYY ^ 2 + (nYY * cc) + cc ^ 2))
        Next
        ' The edges run backwards, so the sums carry the sign of a clockwise ring; an
        ' anticlockwise one turns them. A zero Area makes the Double division yield infinity or
        ' NaN instead of raising an error.
        If Not miParte.Clockwise Then nX = -nX : nY = -nY
        nnX = nX / (6 * (Area))
        nnY = nY / (6 * (Area))
        Return New PointF(nnX, nnY)

    End Function
    ''' <summary>
    ''' Busca el punto medio en la diagonal mas larga con puntos dentro de un clsShapePart
    ''' </summary>
    ''' <param name="miParte">Parte a buscar el centro</param>
    ''' <returns>Devuelve el punto medio de la de maxima longitud</returns>
    ''' <remarks>Util para poner los labels de un shape</remarks>
    Public Function buscaCentroInterior(ByVal miParte As clsShapePart) As PointF
        Dim miDiagonalMayor As funTopo.clsLinea
        Dim nQdiag As Integer
        Dim nnX As Double, nnY As Double
        Dim aPunto As PointF

        aPunto = miParte.PuntoMedio
        If puntoDentro(aPunto.X, aPunto.Y, miParte) Then Return aPunto

        ' One diagonal per ten vertices, never fewer than 2. For example, 35 vertices give 3 and
        ' 12 vertices give 2.
        nQdiag = fMax(2, miParte.Count \ 10)
        miDiagonalMayor = funTopoTri.diagonalMayorInter(miParte, nQdiag)
        If miDiagonalMayor.Longitud > 0 Then
            nnX = (miDiagonalMayor.Xini + miDiagonalMayor.Xfin) / 2
            nnY = (miDiagonalMayor.Yini + miDiagonalMayor.Yfin) / 2
            Return New PointF(nnX, nnY)
        End If
        ' Used when no diagonal of positive length is found, even though this point already failed
        ' the inside test.
        Return aPunto
    End Function

#End Region
    ''' <summary>
    ''' Devuelve la minima distancia a un ShpPoligono
    ''' </summary>
    ''' <returns>Devuelve minima distancia</returns>
    Public Function distPuntoPoli(ByVal nXX As Double, ByVal nYY As Double, ByVal aShape As clsShape) As Double
        Dim nn As Double, cc As Integer
        Dim i As Integer, j As Integer
        ' Returned unchanged when no segment is examined.
        Dim nDistancia As Double, nDis As Double = 10000000000.0

        Dim MyColPart As ArrayList
        MyColPart = partesDePoli(aShape)

        Dim aPunto As PointF, bPunto As PointF

        For Each aPart As clsShapePart In MyColPart
            If TypeOf aShape Is clsShapePoligono Then
                ' Polygons include the closing edge from the last point to the first. Other shapes
                ' stop at the segment ending at the last point.
                cc = aPart.Count - 1
            Else
                cc = aPart.Count - 2
            End If
            For i = 0 To cc
                If i = aPart.Count - 1 Then
                    j = 0
                Else
                    j = i + 1
                End If
                aPunto = New PointF(aPart.Item(i).X, aPart.Item(i).Y)
                With aPart.Item(j)
                    bPunto = New PointF(.X, aPart.Item(j).Y)
                End With
                nDistancia = distPuntoSegmento(New PointF(nXX, nYY), aPunto, bPunto)
                If nDistancia < nDis Then nDis = nDistancia
            Next
        Next
        Return nDis
    End Function
    Public Function distPuntoPoli(ByVal aPunto As PointF, ByVal aShape As clsShape) As Double

        Return distPuntoPoli(aPunto.X, aPunto.Y, aShape)

    End Function
    '----------------------------------------------------------------------------------
    '-----   Funciones Varias
    '----------------------------------------------------------------------------------
    Public Function interSect(ByVal miPoli1 As clsShapePoligono, ByVal miPoli2 As clsShapePoligono) As Boolean
        Dim bInter As Boolean
        Dim Pts As ArrayList

        Pts = intersectPoliPoli(miPoli1, miPoli2)
        bInter = Pts.Count > 0
        Return bInter
    End Function

    ''' <summary>
    ''' Intercepta una linea recta (o segmento) con un ShpPoligono
    ''' </summary>
    Public Function intersectLinePoli(ByVal miLinea1 As funGene.funTopo.clsLinea, ByVal miPoly As clsShape, ByVal bSegmento As Boolean) As ArrayList
        Dim miParte As clsShapePart, miSubColPartes As ArrayList
        Dim aPunto As PointF, ultPunto As PointF
        Dim i As Integer, j As Integer, k As Integer, nq As Integer
        Dim miLinea2 As funGene.funTopo.clsLinea
        Dim PuntoCruce As funGene.funTopo.clsPunto
        Dim InterSecPoly1 As New ArrayList


        miSubColPartes = Nothing
        ultPunto = Nothing

        miSubColPartes = partesDePoli(miPoly)

        For Each miParte In miSubColPartes
            If miPoly.Tipo = funCapas.TipoFormas.Poligonos Or miPoly.Tipo = funCapas.TipoFormas.Partes Then
                ' Parts (Partes) are treated as closed rings, like polygons.
                nq = miParte.Count - 1
            Else
                nq = miParte.Count - 2
            End If
            For i = 0 To nq
                If i = miParte.Count - 1 Then
                    j = 0
                Else
                    j = i + 1
                End If
                miLinea2 = New funTopo.clsLinea(miParte.Item(i), miParte.Item(j))
                miLinea2.NumeroPart = miParte.IDE
                miLinea2.IdePuntoIni = i
                miLinea2.IdePuntoFin = j
                ' bSegmento limits miLinea1 to its segment; otherwise it is treated as an
                ' unbounded line.
                If bSegmento Then
                    PuntoCruce = funTopo.puntoCruceSegmentos(miLinea1, miLinea2)
                Else
                    PuntoCruce = funTopo.puntoCruceRectaSegmento(miLinea1, miLinea2)
                End If
                ' Only a crossing equal to the previous one is rejected, for example the same
                ' vertex reported by both edges meeting there. ultPunto carries over from one part
                ' to the next.
                If PuntoCruce.Marcador_0 = 1 Then
                    'Rechazo duplicados
                    If ultPunto.X = PuntoCruce.X And ultPunto.Y = PuntoCruce.Y Then
                    Else
                        PuntoCruce.Linea1 = miLinea1
                        PuntoCruce.Linea2 = miLinea2
                        InterSecPoly1.Add(PuntoCruce)
                    End If
                    ultPunto.X = PuntoCruce.X
                    ultPunto.Y = PuntoCruce.Y
                End If
            Next
        Next

        Return InterSecPoly1
    End Function
    ''' <summary>
    ''' Funcion que intercepta un poligono con otro
    ''' </summary>
    ''' <remarks>por ahora no inserta los puntos en el shape</remarks>
    Public Function intersectPoliPoli(ByVal miPoli1 As clsShape, ByVal miPoli2 As clsShape) As ArrayList
        Dim miParte As clsShapePart
        Dim miSubColPartes1 As ArrayList, miSubColPartes2 As ArrayList, miColPuntos As ArrayList
        Dim aPunto As funGene.funTopo.clsPunto, PuntoCruce As funGene.funTopo.clsPunto
        Dim qPtoSeccion As Integer, ColInterceptada As New ArrayList, bInter As Boolean
        Dim i As Integer, j As Integer, k As Integer, nq As Integer
        Dim miLinea1 As funGene.funTopo.clsLinea, miLinea2 As funGene.funTopo.clsLinea
        Dim p1 As PointF, p2 As PointF
        Dim bPoliEnPoli As Boolean

        ' Disjoint bounding boxes mean no crossing is possible, so an empty list is returned.
        If funTopo.interSect(miPoli1.BND, miPoli2.BND) = False Then Return ColInterceptada
        bPoliEnPoli = miPoli1.Tipo = funCapas.TipoFormas.Poligonos And miPoli2.Tipo = funCapas.TipoFormas.Poligonos

        miSubColPartes1 = partesDePoli(miPoli1)
        miSubColPartes2 = partesDePoli(miPoli2)

        For Each miParte In miSubColPartes1
            If miPoli1.Tipo = funCapas.TipoFormas.Poligonos Or miPoli1.Tipo = funCapas.TipoFormas.Partes Then nq = miParte.Count - 1 Else nq = miParte.Count - 2
            bInter = False
            For i = 0 To nq
                If i = miParte.Count - 1 Then
                    j = 0
                Else
                    j = i + 1
                End If
                p1 = New PointF(miParte.Item(i).X, miParte.Item(i).Y)
                p2 = New PointF(miParte.Item(j).X, miParte.Item(j).Y)
                miLinea1 = New funTopo.clsLinea(p1.X, p1.Y, p2.X, p2.Y)
                ' The cheap extent test skips edges that cannot reach miPoli2.
                If funTopo.interSect(miLinea1.Extent, miPoli2.BND) Then
                    miLinea1.NumeroPart = miParte.IDE
                    miLinea1.IdePuntoIni = i
                    miLinea1.IdePuntoFin = j
                    miColPuntos = intersectLinePoli(miLinea1, miPoli2, True)
                    If miColPuntos.Count > 0 Then
                        bInter = True
                        For Each PuntoCruce In miColPuntos
                            ' Real crossings carry Marcador_1 = 0. Containment points from
                            ' auxIntersectPoliPoli carry 1 or 2 instead.
                            PuntoCruce.Marcador_0 = 1
                            PuntoCruce.Marcador_1 = 0
                            qPtoSeccion += 1    'Solo para la enumeraciòn
                            PuntoCruce.IDE = qPtoSeccion
                            ColInterceptada.Add(PuntoCruce)
                        Next
                    End If
                End If
            Next
            ' No edge of this part crosses miPoli2, so the part is either wholly inside or wholly
            ' outside. Testing its first vertex is enough to tell which.
            If Not bInter And bPoliEnPoli Then
                '//Busca Hacia adentro en cada punto
                PuntoCruce = auxIntersectPoliPoli(miParte, miPoli2, 1)
                ' auxIntersectPoliPoli returns a point at (0, 0) when nothing is found, so X > 0
                ' is used as the found test.
                If PuntoCruce.X > 0 Then
                    qPtoSeccion += 1    'Solo para la enumeraciòn
                    PuntoCruce.IDE = qPtoSeccion
                    ColInterceptada.Add(PuntoCruce)
                End If
            End If
        Next

        '//Si no hay interseccion busca el primer poligono adentro del 2do
        If ColInterceptada.Count = 0 Then
            ' Runs only when nothing at all was found. Only the first part of each shape is tried.
            If miPoli2.Tipo = funCapas.TipoFormas.Poligonos Then
                miParte = CType(miSubColPartes1.Item(0), clsShapePart)
                PuntoCruce = auxIntersectPoliPoli(miParte, miPoli2, 1)
                If PuntoCruce.X > 0 Then
                    qPtoSeccion += 1    'Solo para la enumeraciòn
                    PuntoCruce.IDE = qPtoSeccion
                    ColInterceptada.Add(PuntoCruce)
                End If
            End If
            '//Si no hay interseccion busca el primer poligono adentro del 1ro
            If ColInterceptada.Count = 0 Then
                If miPoli1.Tipo = funCapas.TipoFormas.Poligonos Then
                    miParte = CType(miSubColPartes2.Item(0), clsShapePart)
                    ' Marker 2 means the part of the second shape lies within the first.
                    PuntoCruce = auxIntersectPoliPoli(miParte, miPoli1, 2)
                    If PuntoCruce.X > 0 Then
                        qPtoSeccion += 1    'Solo para la enumeraciòn
                        PuntoCruce.IDE = qPtoSeccion
                        ColInterceptada.Add(PuntoCruce)
                    End If
                End If
            End If
        End If

        Return ColInterceptada
    End Function
    Private Function auxIntersectPoliPoli(ByVal aPart As clsShapePart, ByVal miPoli As clsShapePoligono, ByVal nMarca As Byte) As funGene.funTopo.clsPunto
        Dim miLinea1 As funGene.funTopo.clsLinea
        Dim PuntoCruce As New funGene.funTopo.clsPunto(0, 0)
        Dim qq As Integer

        ' A part needs at least two points to build the reference edge.
        qq = aPart.Count
        If qq > 1 Then
            Dim P1 As PointF, P2 As PointF
            With aPart.Item(0)
                P1 = New PointF(.X, aPart.Item(0).Y)
            End With
            P2 = New PointF(aPart.Item(1).X, aPart.Item(1).Y)
            If miPoli.identifica(P1.X, P1.Y) = 0 Then
                miLinea1 = New funGene.funTopo.clsLinea(P1.X, P1.Y, P2.X, P2.Y)
                miLinea1.NumeroPart = aPart.IDE
                miLinea1.IdePuntoIni = 0
                miLinea1.IdePuntoFin = 1
                PuntoCruce = New funGene.funTopo.clsPunto(P1.X, P1.Y)
                PuntoCruce.Marcador_0 = 1
                PuntoCruce.Marcador_1 = nMarca
                ' There is no crossing edge, so both lines are set to the part's first edge.
                PuntoCruce.Linea1 = miLinea1
                PuntoCruce.Linea2 = miLinea1
            End If
        End If
        Return PuntoCruce
    End Function
    '------------------------------------------------------------------------------------
    '   Funciones de relaciones topologicas           
    '------------------------------------------------------------------------------------
    ''' <summary>
    ''' Determina la posicion topologica de un punto respecto de un poligono
    ''' </summary>
    Public Function puntoDentro(ByVal nXX As Double, ByVal nYY As Double, ByVal miPoly As clsShapePoligono) As Boolean
        Dim miParte As clsShapePart
        Dim isPuntoDentro As Boolean = False
        ' Clockwise parts set the result to inside. A counterclockwise part containing the point
        ' forces False and stops the loop, so a point in any such part is outside, whatever order
        ' the parts come in.
        For Each miParte In miPoly.Enumera
            If puntoDentro(nXX, nYY, miParte) Then
                If miParte.Clockwise Then
                    isPuntoDentro = True
                Else
                    isPuntoDentro = False
                    Exit For
                End If
            End If
        Next

        Return isPuntoDentro
    End Function
    ''' <summary>
    ''' Determina la posicion topologica de un punto respecto de un poligono
    ''' </summary>
    Public Function puntoDentro(ByVal nXX As Double, ByVal nYY As Double, ByVal miPoly As clsShapePart) As Boolean

        Dim isPuntoDentro As Boolean = False
        Dim j As Integer, nODD As Integer = 0

        Dim x As Double, y As Double, xx As Double, YY As Double

        '//No se puede encapsular en la funcion del poligono porque también lo usan los objetos complejos
        If miPoly.xMin <= nXX And nXX <= miPoly.xMax Then
            If miPoly.yMin <= nYY And nYY <= miPoly.yMax Then
            Else
                Return False
            End If
        Else
            Return False
        End If


        ' Ray casting to the left: an edge toggles the result when it straddles the horizontal
        ' line through nYY and crosses it strictly left of nXX. The closing edge from the last
        ' point back to Item(0) is always tested.
        For j = 1 To miPoly.Count
            x = miPoly.Item(j - 1).X
            y = miPoly.Item(j - 1).Y
            If j = miPoly.Count Then
                xx = miPoly.Item(0).X
                YY = miPoly.Item(0).Y
            Else
                xx = miPoly.Item(j).X
                YY = miPoly.Item(j).Y
            End If
            ' The half-open test (one end below nYY, the other at or above it) counts a vertex
            ' lying on the ray only once. It also guarantees YY <> y on the next line, so the
            ' division never divides by zero, and a zero-length closing edge on an already closed
            ' ring never counts.
            If y < nYY And YY >= nYY Or YY < nYY And y >= nYY Then
                If x + (nYY - y) / (YY - y) * (xx - x) < nXX Then
                    isPuntoDentro = Not isPuntoDentro
                    nODD += 1
                End If
            End If
        Next

        Return isPuntoDentro
    End Function
    Public Function puntoDentro(ByVal nXX As Double, ByVal nYY As Double, ByRef miLista As ArrayList) As Boolean
        Dim miPoly As clsShapePart

        miPoly = creaParte(1, miLista, funCapas.TipoFormas.Poligonos)
        Return puntoDentro(nXX, nYY, miPoly)
    End Function
    ''' <summary>
    ''' Determina la relacion topologica entre 2 Partes
    ''' </summary>
    ''' <param name="miParte1">Primera Parte</param>
    ''' <param name="miParte2">Segunda Parte</param>
    ''' <returns>Devuelve 0: Xorciona, 1: Adentro, 2: Afuera</returns>
    Public Function relacionPartPart(ByVal miParte1 As clsShapePart, ByVal miParte2 As clsShapePart) As Integer
        Dim i As Integer, j As Integer, Val As Integer = -1
        Dim miLinea As funGene.funTopo.clsLinea
        Dim miColPts As ArrayList

        ' -1 is also returned when no crossing is found and neither first vertex tests inside the
        ' other part.
        If funTopo.interSect(miParte1.BND, miParte2.BND) = False Then Return Val
        '//Chequea si c/linea se intercepta
        Dim P1 As PointF, P2 As PointF
        For i = 0 To miParte1.Count - 1
            If i = miParte1.Count - 1 Then
                j = 0
            Else
                j = i + 1
            End If
            P1 = New PointF(miParte1.Item(i).X, miParte1.Item(i).Y)
            P2 = New PointF(miParte1.Item(j).X, miParte1.Item(j).Y)
            miLinea = New funTopo.clsLinea(P1.X, P1.Y, P2.X, P2.Y)
            If funTopo.interSect(miLinea.Extent, miParte2.BND) Then
                miLinea.NumeroPart = miParte1.IDE
                miLinea.IdePuntoIni = i
                miLinea.IdePuntoFin = j
                miColPts = intersectLinePoli(miLinea, miParte2, True)
                ' A single crossing edge is enough to report 0, and the scan stops there.
                If miColPts.Count > 0 Then Val = 0 : Exit For
            End If
        Next

        '//Si no se intercepta busca en cada punto el esta adentro o afuera
        If Val = -1 Then
            ' With no crossings, each ring lies entirely on one side of the other, so checking the
            ' first vertex decides the relation. Rings of two points or fewer are not tested.
            If miParte1.Count > 2 Then
                P1 = New PointF(miParte1.Item(0).X, miParte1.Item(0).Y)
                If miParte2.identifica(P1.X, P1.Y) = 0 Then Val = 1
            End If
            If Val = -1 Then
                If miParte2.Count > 2 Then
                    P1 = New PointF(miParte2.Item(0).X, miParte2.Item(0).Y)
                    If miParte1.identifica(P1.X, P1.Y) = 0 Then Val = 2
                End If
            End If
        End If
        Return Val
    End Function

    Public Function relacionPolyPoly(ByVal miPoly1 As clsShapePoligono, ByVal miPoly2 As clsShapePoligono) As Integer
        Dim nVrta As Integer

        '//Chequeo si se intercepta el poligono con el bnd
        If funTopo.interSect(miPoly1.BND, miPoly2.BND) = False Then Return -1

        '//Si hay varias partes no hay otra que elegir
        Dim miParte1 As clsShapePart, miParte2 As clsShapePart
        miParte1 = miPoly1.subPoligonoPrincipal
        miParte2 = miPoly2.subPoligonoPrincipal

        ' 1 means the first main part lies in the second; 2 means the reverse. The aux call always
        ' receives the inner polygon first.
        nVrta = relacionPartPart(miParte1, miParte2)
        If nVrta > 0 Then
            If nVrta = 1 Then
                Return relacionPolyPolyAux(miPoly1, miPoly2, 1)
            Else
                Return relacionPolyPolyAux(miPoly2, miPoly1, 2)
            End If
        End If
        Return nVrta
    End Function
    Private Function relacionPolyPolyAux(ByVal miPoly1 As clsShapePoligono, ByVal miPoly2 As clsShapePoligono, ByVal nVal As Integer) As Integer
        Dim miParte1 As clsShapePart, miParte2 As clsShapePart, nVrta As Integer
        miParte1 = miPoly1.subPoligonoPrincipal
        ' Only counterclockwise parts of the outer polygon are checked here.
        For Each miParte2 In miPoly2.Enumera
            If miParte2.Clockwise = False Then
                nVrta = relacionPartPart(miParte1, miParte2)
                ' The inner main part sits inside a hole of the outer polygon, so it is outside
                ' it.
                If nVrta = 1 Then
                    Return -1
                ElseIf nVrta = 0 Then
                    Return 0
                ElseIf nVrta = 2 Then
                    ' A hole of the outer polygon lies within the inner main part. The relation
                    ' stays nVal only if that hole also falls inside one of the inner polygon's
                    ' own holes.
                    For Each miParte1 In miPoly1.Enumera
                        If miParte1.Clockwise = False Then
                            nVrta = relacionPartPart(miParte2, miParte1)
                            If nVrta = 1 Then
                                Return nVal
                            ElseIf nVrta = 0 Then
                                Return 0
                            End If
                        End If
                    Next
                    ' The hole falls in the inner polygon's filled area, so the two overlap.
                    Return 0
                End If
            End If
        Next
        Return nVal
    End Function

    ''' <summary>
    ''' Intercala pnts en una linea
    ''' </summary>
    ''' <param name="miLinea">Linea de pnts</param>
    ''' <param name="nLargo">Largo del pnt para la aprox</param>
    ''' <returns>Arreglo de pnts intercalados</returns>
    ''' <remarks>
    ''' variante con arraylist
    ''' para aprox de elipses en bez-pdf
    ''' </remarks>
    Private Function intercalaPuntos(ByVal miLinea As ArrayList, ByVal nLargo As Single) As ArrayList
        Dim i As Integer, j As Integer
        Dim nDifX As Single, nDifY As Single, dis As Single
        Dim pt As PointF
        Dim coli As New ArrayList
        Dim nQpt As Integer, dis2 As Single
        Dim pp1 As PointF, pp2 As PointF
        With miLinea
            For i = 0 To .Count - 2
                pp1 = CType(.Item(i), PointF)
                pp2 = CType(.Item(i + 1), PointF)
                coli.Add(pp1)
                dis2 = distPuntoPunto(pp1, pp2)
                If dis2 > nLargo Then
                    nDifX = pp2.X - pp1.X
                    nDifY = pp2.Y - pp1.Y
                    ' For example, a gap of 35 with nLargo = 10 gives CInt(3.5) - 1 = 3. CInt
                    ' rounds half to even.
                    nQpt = fMax(1, CInt(dis2 / nLargo) - 1)
                    For j = 1 To nQpt
                        ' Coordinates are rounded to whole units.
                        pt.X = CInt(pp1.X + (nDifX * j) / (nQpt + 1))
                        pt.Y = CInt(pp1.Y + (nDifY * j) / (nQpt + 1))
                        If j = nQpt Then
                            '//No lo deja si es pegado
                            dis = distPuntoPunto(pt, CType(miLinea.Item(.Count - 1), PointF))
                            If dis > (nLargo / 4) Then coli.Add(pt)
                        End If
                    Next
                End If
            Next
            coli.Add(CType(.Item(.Count - 1), PointF))
        End With
        Return coli
    End Function

    ''' <summary>
    ''' Transforma un array de pnts PoinF en arraylist
    ''' </summary>
    Public Function Puntos2Array(ByVal misPuntos() As System.Drawing.PointF, Optional ByVal bInverso As Boolean = False) As ArrayList
        Dim i As Integer
        Dim miColPoitf As New ArrayList

        If bInverso Then
            For i = misPuntos.Length - 1 To 0 Step -1
                miColPoitf.Add(misPuntos(i))
            Next
        Else
            For i = 0 To misPuntos.Length - 1
                miColPoitf.Add(misPuntos(i))
            Next
        End If
        Return miColPoitf
    End Function


    '----------------------------------------------------------------------------------
    '-----   Rutinas de Simplificación 
    '----------------------------------------------------------------------------------
    Public Function quitaPuntos(ByVal miLinea As PointF(), ByVal nDis As Single) As ArrayList
        Dim faDx As Single, faDy As Single
        Dim bmX As Single, bmY As Single
        Dim i As Integer
        Dim aPunto As PointF, bPunto As PointF
        Dim miColi As New ArrayList

        If miLinea.Length < 3 Then
            For i = 0 To miLinea.Length - 1
                miColi.Add(miLinea(i))
            Next
            Return miColi
        End If

        ' Clamps the minimum spacing to the range 0.5 through 1000.
        nDis = fMax(0.5F, fMin(nDis, 1000))

        faDx = 0
        faDy = 0
        aPunto = miLinea(0)
        For i = 1 To miLinea.Length - 1
            bPunto = miLinea(i)
            bmY = bPunto.Y - aPunto.Y
            bmX = bPunto.X - aPunto.X
            ' Repeated points are skipped. If every point repeats, only the last point is
            ' returned.
            If bmY = 0 And bmX = 0 Then Continue For

            ' The flag pair is zero only before the first non-repeated segment, so the first point
            ' is always kept. After that, a point is dropped when the segment leaving it is
            ' shorter than nDis.
            If (faDx = 0 And faDy = 0) OrElse distPuntoPunto(aPunto, bPunto) >= nDis Then
                miColi.Add(aPunto)
            End If
            faDx = bmY
            faDy = bmX
            aPunto = bPunto
        Next
        miColi.Add(bPunto)
        Return miColi
    End Function
    Public Function quitaPuntos(ByVal miLinea As ArrayList, ByVal nDis As Single) As ArrayList
        Dim misPuntos(miLinea.Count - 1) As PointF
        miLinea.CopyTo(misPuntos)
        Return quitaPuntos(misPuntos, nDis)
    End Function

    Public Function simplicaLang(ByVal misPuntos As PointF(), ByVal nPuntos As Integer, ByVal nTol As Single) As ArrayList
        Dim aLinea As funGene.funTopo.clsLinea
        Dim m As Integer, ini As Integer, fin As Integer
        Dim nn As Integer
        Dim aPunto As PointF, bPunto As PointF
        Dim miColi As New ArrayList
        nn = 0

        ' Input with nPuntos points or fewer is copied unchanged.
        If misPuntos.Length <= nPuntos Then
            For m = 0 To misPuntos.Length - 1
                miColi.Add(misPuntos(m))
            Next
            Return miColi
        End If
        miColi.Add(misPuntos(0))
        ini = 0
        ' With nPuntos of zero or less, fin is not above ini, so only the first point is returned.
        fin = fMin(ini + nPuntos, misPuntos.Length - 1)
        nn = 0
        While fin < misPuntos.Length And fin > ini
            aPunto = misPuntos(ini)
            bPunto = misPuntos(fin)
            aLinea = New funGene.funTopo.clsLinea(aPunto.X, aPunto.Y, bPunto.X, bPunto.Y)
            For m = ini + 1 To fin - 1
                If funGene.funTopo.distPuntoRecta(misPuntos(m).X, misPuntos(m).Y, aLinea) > nTol Then
                    ' Shrinks the window one point at a time until every point between ini and fin
                    ' lies within nTol of the chord. At worst fin reaches ini + 1, where there are
                    ' no points in between, so the loop always advances.
                    fin = fin - 1 : m = 0 : Exit For
                End If
            Next
            ' m is 0 only after the Exit For above. A loop that finishes, or never runs, leaves m
            ' at fin or ini + 1, which are both positive.
            If m > 0 Then
                nn += 1
                miColi.Add(bPunto)
                ini = fin
                fin = fMin(ini + nPuntos, misPuntos.Length - 1)
            End If
        End While
        Return miColi
    End Function
    Public Function simplicaLang(ByVal misPuntos As ArrayList, ByVal nPuntos As Integer, ByVal nTol As Single) As ArrayList
        Dim miLinea(misPuntos.Count - 1) As PointF
        misPuntos.CopyTo(miLinea)
        Return simplicaLang(miLinea, nPuntos, nTol)
    End Function

#Region "Rutinas de Suavización"
    '----------------------------------------------------------------------------------
    '-----   Rutinas de Suavización de líneas
    '----------------------------------------------------------------------------------

    Public Function suavizaBezier(ByVal miLinea As ArrayList, Optional ByVal nPuntos As Integer = 0, Optional ByVal nSuaviz As Integer = 4) As ArrayList
        Dim aLinea As ArrayList
        Dim bPunto() As System.Drawing.PointF, aPunto As PointF
        Dim cPunto() As System.Drawing.PointF
        Dim q As Integer, g As Integer, i As Integer, k As Integer, r As Integer, j As Integer
        Dim i1 As Double, nml As Double
        Dim t1 As Integer, t2 As Integer, tot As Integer
        Dim nomCom() As Double, expCom() As Integer
        Dim nTotPartes As Integer
        Dim T As Single, nIter As Integer
        tot = miLinea.Count
        ' Three points or fewer returns the same list instance, not a copy.
        If tot <= 3 Then Return miLinea
        aLinea = New ArrayList
        ReDim bPunto(tot - 1)
        q = 0
        For Each Obj As Object In miLinea
            aPunto = CType(Obj, System.Drawing.PointF)
            bPunto(q) = aPunto
            q += 1
        Next
        nTotPartes = q
        ' With nPuntos = 0 the whole line becomes one curve.
        If nPuntos = 0 Then
            t1 = q
        Else
            t1 = nPuntos
        End If
        g = 0
        Do While nTotPartes > 0
            ' The last chunk absorbs a remainder of up to 1.5 chunks. For example, with t1 = 10,
            ' 14 remaining points form one chunk, while 16 split into 10 and 6.
            If nTotPartes <= t1 * 1.5 Then
                t2 = nTotPartes - 1
            Else
                t2 = t1 - 1
            End If
            ReDim nomCom(t2)
            ReDim expCom(t2)
            For i = 0 To t2
                ' Each coefficient is applied as nomCom(i) scaled by 10 ^ expCom(i), with expCom
                ' filled by reference.
                nomCom(i) = numCombinatorio(t2, i, expCom(i))
            Next
            ' The Double result is rounded to Integer. For example, t2 = 9 and nSuaviz = 4 give
            ' 18, and k from 0 through 18 yields 19 points for the chunk.
            nIter = t2 * nSuaviz / 2
            ReDim cPunto(nIter)
            For k = 0 To nIter
                T = k / nIter
                For i = 0 To t2
                    nml = System.Math.Pow(1 - T, t2 - i) * (System.Math.Pow(T, i))
                    If nml > 0 Then
                        nml *= System.Math.Pow(10, expCom(i))
                        i1 = nomCom(i) * nml
                    Else
                        If nml < 0 Then Stop
                        i1 = 0
                    End If
                    ' Each term is rounded before summing, so the rounding error grows with the
                    ' chunk size.
                    cPunto(k).X += CInt(bPunto(i + g).X * i1)
                    cPunto(k).Y += CInt(bPunto(i + g).Y * i1)
                Next
                aPunto = cPunto(k)
                aLinea.Add(aPunto)
            Next
            ' Chunks do not share points, and each chunk's curve is computed from its own points
            ' only.
            g += (t2 + 1)
            nTotPartes -= (t2 + 1)
        Loop
        Return aLinea
    End Function

    ''' <param name="miLinea">Polilnea a suavizar</param>
    ''' <returns>Linea suavizada de salida</returns>
    ''' <remarks>
    ''' Problema: 
    ''' cuando el angulo formado por 3 pnts es muy grande aumenta el largo de la curva
    ''' Solucion tecnica:
    ''' deshechar el pnto si el area formada por 3 pnts consecutivos es muy grande
    ''' </remarks>
    Public Function suavizaMedia(ByVal miLinea As ArrayList) As ArrayList
        Dim miSegmen1 As funGene.funTopo.clsLinea
        Dim miPerpen1 As funGene.funTopo.clsLinea
        Dim aPunto As PointF
        Dim i As Integer, j As Integer, tot As Integer
        Dim p() As PointF
        Dim aPto As funGene.funTopo.clsPunto
        Dim aLinea As New ArrayList

        tot = miLinea.Count
        ' Two points or fewer return an empty list.
        If tot <= 2 Then Return aLinea
        ReDim p(tot - 1)
        j = 0
        For Each aPunto In miLinea
            p(j) = aPunto
            j += 1
        Next
        aLinea.Add(CType(miLinea(0), PointF))
        ' Each interior point moves halfway toward its foot on the chord joining its original
        ' neighbours. For example, (5,10) between (0,0) and (10,0) becomes (5,5).
        For i = 1 To tot - 2
            miSegmen1 = New funGene.funTopo.clsLinea(p(i - 1), p(i + 1))
            miPerpen1 = funGene.funTopo.creaLineaPerpendicular(miSegmen1, p(i).X, p(i).Y)
            aPto = funGene.funTopo.puntoCruce(miSegmen1, miPerpen1)
            If aPto.Marcador_0 = 1 Then
                aPunto = New PointF(CInt((p(i).X + aPto.X) / 2), CInt((p(i).Y + aPto.Y) / 2))
                aLinea.Add(aPunto)
            End If
        Next
        aLinea.Add(CType(miLinea(tot - 1), PointF))
        Return aLinea
    End Function

    ''' <summary>
    ''' Suaviza con el metodo McMaster
    ''' </summary>
    ''' <param name="misPuntos">El arreglo de pnts PointF a suavizar</param>
    ''' <returns>La linea suavizada</returns>
    ''' <remarks> Basado en:
    ''' https:www.maths.lth.se/na/courses/FMN081/FMN081-06/lecture3/simplify.pdf
    ''' </remarks>
    Public Function suavizaMcMaster(ByVal misPuntos As PointF(), ByVal nPuntos As Integer) As ArrayList
        Dim i As Integer, k As Integer, qq As Integer
        Dim aPunto As PointF, nn As Single, cc As Single
        Dim miColi As New ArrayList

        ' misPuntos must hold at least nPuntos points. The first and last nPuntos points are
        ' copied unchanged.
        For i = 0 To nPuntos - 1
            miColi.Add(misPuntos(i))
        Next
        For i = nPuntos To misPuntos.Length - (nPuntos + 1)
            nn = 0
            cc = 0
            For k = i - nPuntos To i + nPuntos
                nn += misPuntos(k).X
                cc += misPuntos(k).Y
            Next
            qq = 2 * nPuntos + 1
            ' The point is averaged with the mean of its 2n + 1 window. For example, x = 10 with a
            ' window mean of 6 gives 8.
            nn = ((nn / qq) + misPuntos(i).X) / 2
            cc = ((cc / qq) + misPuntos(i).Y) / 2
            miColi.Add(New PointF(nn, cc))
        Next
        For i = misPuntos.Length - nPuntos To misPuntos.Length - 1
            miColi.Add(misPuntos(i))
        Next
        Return miColi
    End Function
    Public Function suavizaMcMaster(ByVal misPuntos As ArrayList, ByVal nPuntos As Integer) As ArrayList
        Dim miLinea(misPuntos.Count - 1) As PointF
        misPuntos.CopyTo(miLinea)
        Return suavizaMcMaster(miLinea, nPuntos)
    End Function

    Public Function suavizaPorPendiente(ByVal misPuntos As ArrayList, ByVal nAngulo As Single) As ArrayList
        Dim aLinea As funGene.funTopo.clsLinea
        Dim bLinea As funGene.funTopo.clsLinea
        Dim aPunto As PointF, bPunto As PointF, cPunto As PointF
        Dim i As Integer, n As Integer
        Dim miColi As New ArrayList

        ' Returns the same list instance when there are fewer than 3 points.
        If misPuntos.Count < 3 Then Return misPuntos
        ' nAngulo is given in degrees.
        nAngulo = deg2rad(nAngulo)
        miColi.Add(misPuntos(0))
        aPunto = CType(misPuntos(0), PointF)
        bPunto = CType(misPuntos(1), PointF)
        For i = 2 To misPuntos.Count - 1
            ' The previous line starts at the last kept point, so small bends add up until one
            ' reaches the threshold.
            aLinea = New funGene.funTopo.clsLinea(aPunto, bPunto)
            cPunto = CType(misPuntos(i), PointF)
            bLinea = New funGene.funTopo.clsLinea(bPunto, cPunto)
            If Math.Abs(bLinea.Pendiente - aLinea.Pendiente) >= nAngulo Then
                miColi.Add(bPunto)
                aPunto = bPunto
            End If
            bPunto = cPunto
        Next
        miColi.Add(misPuntos(misPuntos.Count - 1))
        Return miColi
    End Function
#End Region


#Region "Otras Rutinas"
    ''' <summary>
    ''' Efectua la envolvente convexa de un conjunto de puntos
    ''' </summary>
    ''' <param name="misPuntos">ArrayList de PointF</param>
    ''' <param name="OnBorder">No lo usa efectivamente</param>
    ''' <returns>Devuelve un poligono con o sin puntos en el borde</returns>
    ''' <remarks>
    ''' Aho.Jerarquía 1) Adentro--- 0)Borde--- -1)Afuera
    ''' Por ahora no sirve para manejar puntos  en los lados
    ''' </remarks>
    Public Function ConvexHull(ByVal misPuntos As ArrayList, Optional ByVal OnBorder As Boolean = False) As clsShapePoligono
        Dim O As PointF, i As Integer, j As Integer, cntr As Integer
        Dim pA As PointF, pB As PointF, pH As PointF
        Dim miColiPuntos As New ArrayList
        Dim val As Double, bUsados() As Boolean

        Dim qq As Integer = misPuntos.Count - 1
        Dim nIni As Integer = 0              'Inicial
        Dim nFin As Integer = -1

        ReDim bUsados(qq)
        ' Three points or fewer become the polygon directly, with no hull search.
        If misPuntos.Count <= 3 Then ConvexHull = funShapes.creaPoligono(1, misPuntos) : Exit Function
        ' The start is the leftmost point, taking the lowest among ties in X.
        For i = 1 To misPuntos.Count - 1
            pA = CType(misPuntos(i), PointF)
            pB = CType(misPuntos(nIni), PointF)

            'determina el punto mas bajo y a la izquierda
            If (pA.X < pB.X) Then
                nIni = i
            ElseIf (pA.X = pB.X) Then
                If (pA.Y < pB.Y) Then nIni = i
            End If
        Next

        i = nIni
        nFin = 0
        Do
            ' Every point is a candidate but those lying on the current one, such as a ring's
            ' closing repeat of its first point.
            For j = 0 To misPuntos.Count - 1
                If (bUsados(j) = False And Not misPuntos(j).Equals(misPuntos(i))) Then
                    pA = CType(misPuntos(i), PointF)
                    pB = CType(misPuntos(j), PointF)
                    pH = CType(misPuntos(nFin), PointF)
                    val = funGene.funTopo.productoVectorial(pA, pB, pH)
                    ' A negative productoVectorial replaces the candidate; a zero one (the three
                    ' points in line) only when j lies farther away, so that points on a side are
                    ' passed over and a point in line behind is never taken.
                    If (val < 0) Or (val = 0 And distPuntoPunto(pA, pB) > distPuntoPunto(pA, pH)) Then nFin = j
                End If
            Next
            i = nFin
            If (bUsados(i) = False) Then
                bUsados(i) = True
                miColiPuntos.Add(misPuntos(i))
            End If
            ' The walk ends when it returns to the start point (or a repeat of it), which is
            ' added last.
            If misPuntos(i).Equals(misPuntos(nIni)) Then Exit Do
        Loop
        If miColiPuntos.Count > 0 Then
            Return funShapes.creaPoligono(1, miColiPuntos)
        Else
            ConvexHull = New clsShapePoligono
        End If

    End Function
    ''' <summary>
    ''' Efectua la envolvente convexa de un ShpPoligono, una linea o los puntos de una parte
    ''' </summary>
    ''' <param name="miShape">Shape a chequear</param>
    ''' <param name="OnBorder">No lo usa efectivamente</param>
    Public Function ConvexHull(ByVal miShape As clsShape, Optional ByVal OnBorder As Boolean = False) As clsShapePoligono
        Dim miPart As clsShapePart, miPto As PointF
        Dim miPartes As ArrayList
        Dim miColiPuntos As New ArrayList

        Select Case miShape.Tipo
            Case funCapas.TipoFormas.Lineas, funCapas.TipoFormas.Poligonos
                miPartes = funShapes.partesDePoli(miShape)
                For Each miPart In miPartes
                    For Each Ob As Object In miPart.Enumera
                        miPto = CType(Ob, PointF)
                        miColiPuntos.Add(miPto)
                    Next
                Next
                Return ConvexHull(miColiPuntos, OnBorder)
            Case funCapas.TipoFormas.Partes
                ' Parts pass their points straight through; shape types other than these yield an
                ' empty polygon.
                miColiPuntos = CType(miShape, clsShapePart).Enumera
                Return ConvexHull(miColiPuntos, OnBorder)
            Case Else
                Return New clsShapePoligono
        End Select
    End Function

    ''' <summary>
    ''' Determina si los puntos son catalogables como circulo
    ''' </summary>
    ''' <param name="misPuntos">Los puntos a evaluar</param>
    ''' <returns>Devuelve el radio del circulo definido por los puntos</returns>
    Public Function EsCircular(ByVal misPuntos As PointF()) As Double
        Dim miPoly As clsShapePoligono
        miPoly = funShapes.creaPoligono(1, misPuntos)
        Return EsCircular(miPoly)
    End Function
    Public Function EsCircular(ByVal misPuntos As ArrayList) As Double
        Dim miLinea(misPuntos.Count - 1) As PointF
        misPuntos.CopyTo(miLinea)
        Return EsCircular(miLinea)
    End Function
    Public Function EsCircular(ByVal miPoly As clsShapePoligono) As Double
        Dim miParte As clsShapePart
        Dim puntoCentral As PointF, dist As Double, dist2 As Double, precision As Double
        Dim i As Integer

        ' Only single-part polygons are tested; 0 means not circular.
        If miPoly.Count <> 1 Then Return 0

        miParte = miPoly.Item(0)
        puntoCentral = buscaCentroide(miParte)
        dist = distPuntoPunto(puntoCentral, miParte.Item(0))
        ' Tolerance is the radius / 10000, clamped to the range 0.1 through 1. For example, a
        ' radius of 5000 gives 0.5, and a radius of 100 gives 0.1.
        precision = dist / 10000
        precision = fMax(0.1, fMin(precision, 1))
        ' The last point closes the ring and is skipped.
        For i = 1 To miParte.Count - 2
            dist2 = distPuntoPunto(puntoCentral, miParte.Item(i))
            If Math.Abs(dist - dist2) > precision Then Return 0
        Next
        Return dist
    End Function

    ''' <summary>
    ''' Determina si los puntos son catalogables como convexo
    ''' </summary>
    ''' <param name="misPuntos">Los puntos a evaluar</param>
    ''' <returns>Devuelve verdadero o falso</returns>
    Public Function EsConvexo(ByVal misPuntos As PointF()) As Boolean
        Dim ii As Integer, ii0 As Integer = 0, val As Double

        ' Self-crossing outlines are never convex.
        If EsSimple(misPuntos) = False Then Return False
        If misPuntos.Length <= 2 Then Return True

        Dim pA As PointF, pB As PointF, pH As PointF

        For ii = 0 To misPuntos.Length - 2
            If ii = 0 Then
                ' The ring is read as closed, so the point before index 0 is Length - 2.
                pA = misPuntos(misPuntos.Length - 2)
            Else
                pA = misPuntos(ii - 1)
            End If
            pB = misPuntos(ii)
            pH = misPuntos(ii + 1)
            val = funGene.funTopo.productoVectorial(pA, pB, pH)
            ' Zero (collinear) turns are accepted; any negative turn fails.
            If (val < 0) Then Return False
        Next

        Return True

    End Function

    ''' <summary>
    ''' Determina si los puntos son catalogables como convexo
    ''' </summary>
    ''' <param name="misPuntos">Los puntos a evaluar</param>
    ''' <returns>Devuelve verdadero o falso</returns>
    Public Function EsConvexo(ByVal misPuntos As ArrayList) As Boolean
        Dim miLinea(misPuntos.Count - 1) As PointF
        misPuntos.CopyTo(miLinea)
        Return EsConvexo(miLinea)
    End Function
    ''' <summary>
    ''' Determina si un poligono es convexo
    ''' </summary>
    ''' <param name="miPoly">El ShpPoligono a evaluar</param>
    ''' <returns>Devuelve verdadero o falso</returns>
    Public Function EsConvexo(ByVal miPoly As clsShapePoligono) As Boolean
        Dim misPuntos() As PointF
        If miPoly.Count = 1 Then
            misPuntos = funShapes.parte2Matriz(miPoly.Item(0))
            Return EsConvexo(misPuntos)
        End If
        ' Polygons with more than one part are reported as not convex.
        Return False
    End Function


    ''' <summary>
    ''' Determina que los puntos de la colección no se cruzan
    ''' </summary>
    ''' <param name="misPuntos">Los puntos a evaluar</param>
    ''' <returns>Devuelve verdadero o falso</returns>
    ''' <remarks> para la precisión solo chequea interceptos, no controles colineales</remarks>
    Public Function EsSimple(ByVal misPuntos As PointF()) As Boolean
        Dim ii As Integer, jj As Integer
        Dim aLinea As funGene.funTopo.clsLinea, aPto As PointF
        Dim bLinea As funGene.funTopo.clsLinea, bPto As PointF
        Dim miPtoCruce As funGene.funTopo.clsPunto, aVrty As Integer

        ' With fewer than 4 points no pair is tested and True is returned.
        For ii = 0 To misPuntos.Length - 4
            aPto = misPuntos(ii)
            bPto = misPuntos(ii + 1)
            aLinea = New funGene.funTopo.clsLinea(aPto, bPto)
            ' For the first edge, the final edge is excluded because it shares point 0 in a closed
            ' ring.
            aVrty = CInt(IIf(ii = 0, 1, 0))
            ' Starting at ii + 2 skips the neighbouring edge that shares a point. For example,
            ' with 5 points edge 0 is compared with edge 2, and edge 1 with edge 3.
            For jj = ii + 2 To misPuntos.Length - 2 - aVrty
                aPto = misPuntos(jj)
                bPto = misPuntos(jj + 1)
                bLinea = New funGene.funTopo.clsLinea(aPto, bPto)
                miPtoCruce = funGene.funTopo.puntoCruceSegmentos(aLinea, bLinea)
                If miPtoCruce.Marcador_0 = 1 Then Return False
            Next
        Next
        Return True
    End Function
#End Region

End Module
