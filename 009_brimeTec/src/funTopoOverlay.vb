' Builds buffer polygons around points, polylines and polygons, and clips a point, polyline or
' polygon against a polygon, returning the results as ArrayLists of shapes. Buffering offsets
' every segment to both sides in lineasBuffer, then cleans each side in a fixed chain:
' calculaIntersect joins neighbouring offsets at their crossings, puntos2Polilinea thins the
' vertices, compruebaIntersect cuts out loops, and optional smoothing follows. Clipping takes the
' crossings from intersectPoliPoli and walks ring by ring from crossing to crossing, switching
' rings at each crossing. Both clip walks mark crossings as used through Marcador_0 on the shared
' crossing list. That flag stops a crossing from starting a second part.
Imports funGene.funTopo
Imports funGene.funMates

Public Partial Module funTopoOverlay
#Region "Buffer calidad perfecta"
    '****************************************************
    '*               Buffer calidad perfecta
    '* Modificacion:
    '*     -> 02-05-13
    '****************************************************
    Public Function Buffer(ByVal miSapo As clsShape, ByVal nBuff As Single) As ArrayList
        ' Dispatches on the shape's Tipo; each branch returns a list of polygons, and a point
        ' becomes a 360-vertex circle of radius nBuff.
        Select Case miSapo.Tipo
            Case TipoFormas.Puntos
                Return BufferPunto(CType(miSapo, clsShapePunto), nBuff)
            Case TipoFormas.Lineas
                Return BufferPolilinea(miSapo, nBuff)
            Case TipoFormas.Poligonos
                Return BufferPoligono(miSapo, nBuff)
        End Select
    End Function
    '****************************************************
    '*               Mediante circunferencias
    '* Modificacion:
    '*     -> 26-04-13
    '****************************************************
    Public Function BufferPoligono(ByVal miSapo As clsShapePoligono, ByVal nBuff As Single) As ArrayList
        ' Offsets each ring of the polygon and turns each usable offset ring into its own
        ' single-part polygon, so holes come out as separate polygons rather than as holes of an
        ' outer one.
        Dim misBuffer As New ArrayList
        Dim miBuf As clsShapePoligono = Nothing
        Dim misLin As New ArrayList
        Dim minLin As New ArrayList
        Dim miParte As clsShapePart
        Dim misBufP() As clsShapePart = {Nothing}
        Dim IDE As Integer
        Dim nBuf2 As Integer
        Dim nPart As Integer = 0
        For Each miParte In miSapo.Enumera
            ' The ring is treated as closed, so calculaIntersect also joins the last segment to
            ' the first; only the left-side result misLin is used, and because both lists are
            ' ByRef, each call replaces them with fresh lists.
            lineasBuffer(miParte, nBuff, misLin, minLin, True, 6)
            nPart = nPart + 1
            ' misBufP is 1-based: slot 0 stays Nothing and slot nPart holds the part built from
            ' the nPart-th ring.
            ReDim Preserve misBufP(nPart)
            misBufP(nPart) = creaParte(nPart, misLin, TipoFormas.Poligonos)
        Next
        If nPart > 0 Then
            nBuf2 = 0
            For IDE = 1 To nPart
                miParte = misBufP(IDE)
                ' Parts of two points or fewer cannot form an area and are dropped; IDE counts
                ' only the kept ones, so if parts 1 and 3 survive they get IDE 1 and 2.
                If miParte.Count > 2 Then
                    miBuf = New clsShapePoligono
                    nBuf2 = nBuf2 + 1
                    miBuf.IDE = nBuf2
                    miBuf.Add(miParte, 1)
                    misBuffer.Add(miBuf)
                    miBuf = Nothing
                End If
            Next
        End If
        Return misBuffer
    End Function
    '****************************************************
    '*               Mediante circunferencias
    '* Modificacion:
    '*     -> 02-05-13
    '****************************************************
    ''' <summary>
    ''' Devuelve un conjunto de poligonos buffer
    ''' </summary>
    ''' <param name="miSapo">Forma de entrada</param>
    ''' <param name="nBuff">Valor del buffer</param>
    ''' <returns>Conjunto de poligonos buffer</returns>
    ''' <remarks>Los buffer resultantes pueden ser mas de uno</remarks>
    Public Function BufferPolilinea(ByVal miSapo As clsShapePolilinea, ByVal nBuff As Single) As ArrayList
        ' For each part, builds the left and right offset lines, caps both ends with half-circle
        ' arcs, and joins everything into one closed ring, so each polyline part yields at most
        ' one buffer polygon.
        Dim misBuffer As New ArrayList
        Dim miBuf As clsShapePoligono = Nothing
        '   Obtener las lineas izquierda y derecha
        Dim misLin As New ArrayList
        Dim minLin As New ArrayList
        Dim miParte As clsShapePart
        Dim misBufP() As clsShapePart = {Nothing}
        Dim IDE As Integer
        Dim nBuf2 As Integer
        Dim nPart As Integer = 0
        For Each miParte In miSapo.Enumera
            ' Open mode: calculaIntersect keeps each side's original first and last offset points
            ' instead of joining the last segment to the first.
            lineasBuffer(miParte, nBuff, misLin, minLin, False, 6)
            ' Crear puntos para el poligono
            Dim misPuntos As New ArrayList
            Dim miPunto As PointF
            For Each miPunto In misLin
                misPuntos.Add(miPunto)
            Next
            For Each miPunto In minLin
                misPuntos.Add(miPunto)
            Next
            ' Crear el poligono
            miBuf = CreaPoligono(1, misPuntos)
            ' Añadimos extremos
            misLin = remataExtremo(misLin, minLin(0), nBuff, miBuf)
            ' misLin(0) is still the first left point, because the first cap only appended to
            ' misLin; the second cap closes the gap from the end of the right line back to the
            ' start of the left line.
            minLin = remataExtremo(minLin, misLin(0), nBuff, miBuf)
            miBuf = Nothing
            ' Unir las lineas izquierda y derecha
            misPuntos = New ArrayList
            For Each miPunto In misLin
                misPuntos.Add(miPunto)
            Next
            For Each miPunto In minLin
                misPuntos.Add(miPunto)
            Next
            ' The ring order is left line, cap, right line, cap, so the caps sit where the two
            ' sides meet.
            misPuntos = quitaPuntos(misPuntos, 0)
            ' Crear la parte y añadir
            nPart = nPart + 1
            ReDim Preserve misBufP(nPart)
            misBufP(nPart) = creaParte(nPart, misPuntos, TipoFormas.Poligonos)
        Next
        ' Obtener los poligonos, posiblemente mas de uno
        If nPart > 0 Then
            nBuf2 = 0
            For IDE = 1 To nPart
                miParte = misBufP(IDE)
                ' Same filter as in BufferPoligono: rings of two points or fewer are skipped, and
                ' the surviving buffers are numbered 1, 2, … in order.
                If miParte.Count > 2 Then
                    miBuf = New clsShapePoligono
                    nBuf2 = nBuf2 + 1
                    miBuf.IDE = nBuf2
                    miBuf.Add(miParte, 1)
                    misBuffer.Add(miBuf)
                    miBuf = Nothing
                End If
            Next
        End If
        Return misBuffer
    End Function
    '***********************************************
    '* 1-buffer poligono
    '* 05-11
    '***********************************************
    Public Function BufferPunto(ByVal miSapo As PointF, ByVal nBuff As Single) As ArrayList
        Dim miBuffer As New ArrayList
        ' A zero or negative distance gives an empty list rather than a degenerate circle.
        If nBuff > 0 Then
            Dim miPol() As PointF = PoligonoCircunferencia(miSapo, nBuff, 360)
            miBuffer.Add(CreaPoligono(1, miPol))
        End If
        Return miBuffer
    End Function
    '****************************************************
    '*               Lineas buffer buenas
    '* Modificacion:
    '*     -> 06-04-13
    '****************************************************
    Public Sub lineasBuffer(ByVal misPuntos As ArrayList, ByVal nBuff As Single, ByRef miLinIzda As ArrayList, ByRef miLinDcha As ArrayList, ByVal bCerrado As Boolean, ByVal nSuave As Integer)
        ' The points are passed through quitaPuntos with mode 1 before offsetting, and the segment
        ' count below comes from the filtered list.
        misPuntos = quitaPuntos(misPuntos, 1)
        Dim miLin As clsLinea, i As Integer
        Dim miPt As PointF, pP0, pP1 As PointF
        Dim tBx, tBy, nEsc As Single
        ' Two offset points per segment, so the arrays need (Count-1)*2 slots; for 4 points that
        ' is 3 segments, an upper bound of 5, and 6 elements per side.
        Dim nInd As Integer = (misPuntos.Count - 1) * 2 - 1
        Dim misPtosI((nInd)), misPtosD((nInd)) As PointF
        nInd = 0
        For i = 1 To misPuntos.Count - 1
            pP0 = misPuntos.Item(i - 1)
            pP1 = misPuntos.Item(i)
            miLin = New clsLinea(pP0, pP1)
            ' nEsc scales the line's AA and BB by nBuff over the segment length, so the shift
            ' (tBx, tBy) depends on nBuff and not on how long the segment is.
            nEsc = nBuff / miLin.Longitud
            tBx = miLin.AA * nEsc
            tBy = miLin.BB * nEsc
            With miPt
                .X = pP0.X + tBx
                .Y = pP0.Y + tBy
            End With
            ' Segment k writes indices 2k and 2k+1 on each side, so each even index starts a
            ' segment; calculaIntersect relies on that pairing.
            misPtosI(nInd) = miPt
            With miPt
                .X = pP1.X + tBx
                .Y = pP1.Y + tBy
            End With
            misPtosI((nInd + 1)) = miPt
            '   linea dcha
            With miPt
                .X = pP0.X - tBx
                .Y = pP0.Y - tBy
            End With
            misPtosD(nInd) = miPt
            With miPt
                .X = pP1.X - tBx
                .Y = pP1.Y - tBy
            End With
            misPtosD((nInd + 1)) = miPt
            nInd = nInd + 2
        Next
        ' The sign of the area formed by the last right-side point and the last segment decides
        ' which array is labelled left, so the labels follow the geometry rather than the sign of
        ' the shift; the two sides also go through Puntos2Array with different flags.
        If SignoArea(miPt, pP0, pP1) > 0 Then
            miLinIzda = Puntos2Array(misPtosD, False)
            miLinDcha = Puntos2Array(misPtosI, True)
        Else
            miLinIzda = Puntos2Array(misPtosI, False)
            miLinDcha = Puntos2Array(misPtosD, True)
        End If
        '   Calcular intersecciones
        miLinIzda = calculaIntersect(miLinIzda, 2 * nBuff, bCerrado)
        miLinIzda = puntos2Polilinea(miLinIzda)
        miLinIzda = compruebaIntersect(miLinIzda, 30)
        miLinDcha = calculaIntersect(miLinDcha, 2 * nBuff, bCerrado)
        miLinDcha = puntos2Polilinea(miLinDcha)
        miLinDcha = compruebaIntersect(miLinDcha, 30)
        ' Smoothing is optional; both callers here pass 6, and the sides are filtered again with
        ' quitaPuntos mode 0 afterwards.
        If nSuave > 0 Then
            i = nSuave
            miLinIzda = suavizaPorPendiente(miLinIzda, i)
            miLinDcha = suavizaPorPendiente(miLinDcha, i)
            miLinIzda = quitaPuntos(miLinIzda, 0)
            miLinDcha = quitaPuntos(miLinDcha, 0)
        End If
    End Sub
    Public Sub lineasBuffer(ByVal miParte As clsShapePart, ByVal nBuff As Single, ByRef miLinIzda As ArrayList, ByRef miLinDcha As ArrayList, ByVal bCerrado As Boolean, ByVal nSuave As Integer)
        ' Convenience overload that runs the point version on the part's enumerated points.
        lineasBuffer(miParte.Enumera, nBuff, miLinIzda, miLinDcha, bCerrado, nSuave)
    End Sub
    '****************************************************
    '*             Calcula las intersecciones
    '* Modificacion:
    '*     -> 09-04-13
    '****************************************************
    Private Function calculaIntersect(ByVal misPuntos As ArrayList, ByVal nHiato As Single, ByVal bCerrado As Boolean) As ArrayList
        ' Replaces each pair of neighbouring offset segments with their crossing point, giving one
        ' corner per original vertex; a corner is dropped entirely when the lines do not cross or
        ' the crossing lies too far out.
        Dim misIntsct As New ArrayList
        Dim miInt As clsPunto
        Dim miL1, miL2 As clsLinea
        Dim Pa, Pb As PointF
        ' With fewer than 4 points there is only one segment and nothing to join, so the input is
        ' returned unchanged.
        If misPuntos.Count < 4 Then Return misPuntos
        Dim i As Integer
        Dim k1, k2 As Single
        Dim nEnd As Integer
        ' For a closed ring, i = 0 pairs the first segment with the last one; an open line keeps
        ' its first offset point and starts joining at the second segment.
        If bCerrado Then
            nEnd = 0
        Else
            misIntsct.Add(misPuntos.Item(0))
            nEnd = 2
        End If
        For i = nEnd To misPuntos.Count - 2 Step 2
            If i = 0 Then
                ' Wrap-around case: the segment before the first one is the last pair in the list.
                Pa = misPuntos.Item(misPuntos.Count - 2)
                Pb = misPuntos.Item(misPuntos.Count - 1)
            Else
                Pa = misPuntos.Item(i - 2)
                Pb = misPuntos.Item(i - 1)
            End If
            miL1 = New clsLinea(Pa, Pb)
            Pa = misPuntos.Item(i)
            Pb = misPuntos.Item(i + 1)
            miL2 = New clsLinea(Pa, Pb)
            miInt = puntoCruce(miL1, miL2)
            ' Marcador_0 = 1 marks that puntoCruce found a crossing; the distances are taken from
            ' the crossing to the end of the earlier segment and the start of the later one, so
            ' very sharp turns, whose crossing lies far away, lose that corner.
            If miInt.Marcador_0 = 1 Then
                '   Hay interseccion, comprobar que no esta muy lejos
                k1 = distPuntoPunto(miInt, miL1.PuntoFin)
                k2 = distPuntoPunto(miInt, miL2.PuntoIni)
                If k1 < nHiato And k2 < nHiato Then
                    misIntsct.Add(New PointF(miInt.X, miInt.Y))
                End If
            End If
        Next
        ' The open line's last offset point is kept, so a 3-point polyline gives first point, at
        ' most one corner, and last point.
        If Not bCerrado Then misIntsct.Add(misPuntos.Item(misPuntos.Count - 1))
        Return misIntsct
    End Function
    '****************************************************
    '*             Mira que no corte a varios
    '* Modificacion:
    '*     -> 03-05-13
    '****************************************************
    Private Function compruebaIntersect(ByVal misPuntos As ArrayList, ByVal nLineas As Integer) As ArrayList
        ' Walks the line and, when the current segment crosses one of the next nLineas
        ' non-adjacent segments, jumps to that crossing and drops the points of the loop between
        ' them.
        Dim misLinPto As New ArrayList
        Dim bSeguir As Boolean
        Dim miProjP As clsPunto = Nothing
        Dim nEnd As Integer
        ' Lines of fewer than 4 points are returned as they are; the first and last points are
        ' always kept.
        If misPuntos.Count < 4 Then Return misPuntos
        misLinPto.Add(misPuntos.Item(0))
        Dim Pa As PointF = misPuntos.Item(0)
        Dim Pb, P3, P4 As PointF
        Dim i, j As Integer
        For i = 1 To misPuntos.Count - 2
            Pb = misPuntos.Item(i)
            Dim miL1 As New clsLinea(Pa, Pb)
            ' The search window starts two segments ahead, which skips the neighbouring segment
            ' that shares Pb, and runs over at most nLineas segments, with the upper end passed
            ' through fMin against the last index.
            nEnd = fMin(i + nLineas + 1, misPuntos.Count - 1)
            bSeguir = False
            For j = i + 2 To nEnd
                P3 = misPuntos.Item(j - 1)
                P4 = misPuntos.Item(j)
                Dim miL2 As New clsLinea(P3, P4)
                ' The first crossing found wins, so only the nearest loop within the window is cut
                ' on each step.
                miProjP = puntoCruceSegmentos(miL1, miL2)
                If miProjP.Marcador_0 = 1 Then
                    bSeguir = True
                    Exit For
                End If
            Next
            If bSeguir Then
                '   Sustituir el punto
                Pb = New PointF(miProjP.X, miProjP.Y)
                ' Setting i to j-1 makes the loop's Next continue at point j; for example, a
                ' crossing found with i = 3 and j = 7 emits the crossing in place of point 3,
                ' drops points 3 to 6, and resumes with the segment from the crossing to point 7.
                i = j - 1
            End If
            misLinPto.Add(Pb)
            Pa = Pb
        Next
        misLinPto.Add(misPuntos.Item(misPuntos.Count - 1))
        Return misLinPto
    End Function
    Private Function puntos2Polilinea(ByVal misPuntos As ArrayList) As ArrayList
        ' Thins a line by keeping a point only where the direction changes noticeably and the
        ' following segment is long enough; the first and last points are always kept.
        Dim misLinPto As New ArrayList
        Dim miL1 As clsLinea
        Dim i As Integer
        If misPuntos.Count < 4 Then Return misPuntos
        misLinPto.Add(misPuntos.Item(0))
        Dim Pa As PointF = misPuntos.Item(0)
        Dim Pb As PointF = misPuntos.Item(1)
        For i = 2 To misPuntos.Count - 1
            miL1 = New clsLinea(Pa, Pb)
            ' Pa is the last kept point and Pb the candidate; the test looks at the segment from
            ' point i-1 to point i that follows Pb, and the 3 passed in plays no part in that
            ' test.
            If compruebaSegmento(miL1, misPuntos, i, 3) Then
                misLinPto.Add(Pb)
                Pa = Pb
            End If
            ' When Pb is rejected, the anchor Pa stays put and the next candidate is measured from
            ' the same anchor.
            Pb = misPuntos.Item(i)
        Next
        misLinPto.Add(misPuntos.Item(misPuntos.Count - 1))
        Return misLinPto
    End Function
    '****************************************************
    '*         Comprueba el segmento
    '* Modificacion:
    '*     -> 26-04-13
    '****************************************************
    Private Function compruebaSegmento(ByVal miClsLinea1 As clsLinea, ByVal misPuntos As ArrayList, ByVal nPunto As Integer, ByVal nLineas As Integer) As Boolean
        ' Returns False, so the candidate point is dropped, when the segment ending at nPunto is
        ' shorter than 2 units or makes an angle below 0.01745 with the given line.
        Dim ang As Single
        Dim nLongitud As Double
        Dim miL2 As clsLinea
        Dim Pa As PointF = misPuntos.Item(nPunto - 1)
        Dim Pb As PointF = misPuntos.Item(nPunto)
        nLongitud = distPuntoPunto(Pa, Pb)
        If nLongitud < 2 Then Return False
        miL2 = New clsLinea(Pa, Pb)
        ang = anguloEntreVectores(miClsLinea1, miL2)
        If ang < 0.01745 Then Return False
        Return True
    End Function
    '****************************************************
    '*             Remata los extremos
    '* Modificacion:
    '*     -> 02-05-13
    '****************************************************
    Private Function remataExtremo(ByVal miLinea As ArrayList, ByVal miPpp As PointF, ByVal nRadio As Single, ByVal miBuffer As clsShapePoligono) As ArrayList
        ' Appends to miLinea an arc of 44 circle points that leaves from near its last point and
        ' turns away from the buffer's interior; the list passed in is changed and returned.
        Dim dDif As Single
        Dim nPtoS As Integer
        Dim miCirc() As PointF
        Dim bGira As Boolean
        Dim i As Integer
        Dim PMed As PointF
        Dim PFin As PointF = miLinea.Item(miLinea.Count - 1)
        'buscar el punto mas cercano
        PMed.X = (PFin.X + miPpp.X) / 2
        PMed.Y = (PFin.Y + miPpp.Y) / 2
        miCirc = PoligonoCircunferencia(PMed, nRadio, 360)
        ' The search starts with nRadio as its threshold; if no circle point is closer than that,
        ' nPtoS keeps its default 0.
        dDif = nRadio
        For i = 0 To 359
            'vamos buscando el mas cercano
            If distPuntoPunto(miCirc(i), PFin) < dDif Then
                dDif = distPuntoPunto(miCirc(i), PFin)
                nPtoS = i
            End If
        Next
        'SE ELIGE EL PUNTO QUE ESTE MAS DENTRO DEL BUFFER, SI NO COINCIDEN
        i = nPtoS + 90
        i = i Mod 360
        ' The sample 90 indices ahead decides the direction: if it lies inside the temporary
        ' buffer, the arc runs the other way so that it bulges outward.
        If puntoDentro(miCirc(i).X, miCirc(i).Y, miBuffer) Then
            bGira = False
        Else
            bGira = True
        End If
        ' 44 steps of 4 indices cover 176 of the 360 samples, just under half the circle; stepping
        ' past either end of the array resets to index 0 or 359.
        For i = 1 To 44
            If bGira Then
                nPtoS = nPtoS + 4
                If nPtoS >= 360 Then nPtoS = 0
            Else
                nPtoS = nPtoS - 4
                If nPtoS < 0 Then nPtoS = 359
            End If
            miLinea.Add(miCirc(nPtoS))
        Next
        Return miLinea
    End Function
    ''' <summary>
    ''' Returns the fMin of the distances from pPunto to pPunto1 and to pPunto2.
    ''' </summary>
    Private Function distanciaMenor(ByVal pPunto1 As PointF, ByVal pPunto As PointF, ByVal pPunto2 As PointF) As Single
        Dim pDist1, pDist2 As Single
        pDist1 = distPuntoPunto(pPunto, pPunto1)
        pDist2 = distPuntoPunto(pPunto, pPunto2)
        Return fMin(pDist1, pDist2)
    End Function
#End Region
#Region "Clip general"
    '****************************************************
    '*               Clip general
    '* Modificacion:
    '*     -> 23-04-13
    '****************************************************
    Public Function Clipea(ByVal miSapo1 As clsShape, ByVal miPoli2 As clsShapePoligono) As ArrayList
        ' Dispatches on the shape type; types other than point, line and polygon give an empty
        ' list.
        Select Case miSapo1.Tipo
            Case TipoFormas.Puntos
                Return ClipeaPunto(CType(miSapo1, clsShapePunto), miPoli2)
            Case TipoFormas.Lineas
                Return ClipeaPolilinea(miSapo1, miPoli2)
            Case TipoFormas.Poligonos
                Return ClipeaPoligono(miSapo1, miPoli2)
            Case Else
                Return New ArrayList
        End Select
    End Function
#End Region
#Region "Super Clip Poligono-Poligono"
    '****************************************************
    '*       Clip poligono-poligono tipo A
    '* Modificacion:
    '*     -> 24-04-13
    '****************************************************
    Public Function ClipeaPoligono(ByVal miPoli1 As clsShapePoligono, ByVal miPoli2 As clsShapePoligono) As ArrayList
        ' Clips miPoli1 by miPoli2: starting from each unused crossing it traces a closed part
        ' that alternates between the two boundaries, then groups the traced parts into polygons
        ' with holes; when the boundaries never cross, the result is empty.
        Dim misBuffers As New ArrayList
        Dim miLinea As clsLinea
        Dim miParte As clsShapePart
        Dim misPartes() As clsShapePart
        Dim miIntsct As funGene.funTopo.clsPunto
        Dim miIntSgtes As ArrayList
        Dim nPart As Integer
        Dim i, iPuntoInt As Integer
        '   Calcular el intersect entre los poligonos
        miIntSgtes = intersectPoliPoli(miPoli1, miPoli2)
        ' Solo seguimos si hay intersecciones
        ReDim misPartes(0)
        Dim miPtoI As PointF = New PointF(0, 0)
        Dim miPtoF As PointF = New PointF(0, 0)
        Dim miParteAux As clsShapePart = Nothing
        Dim miPoliAux As clsShapePoligono = Nothing
        Dim nArea, nAlto, nDist As Double
        Dim dDist1 As Double
        ' The whole trace depends on crossings; with none, nPart stays 0 and no polygon is built.
        If miIntSgtes.Count > 0 Then
            ' The crossing list is replaced by the cleaned nodes from intersectPoliPoliAux, with
            ' vertex hits merged and their Marcador_2 set.
            miIntSgtes = intersectPoliPoliAux(miPoli1, miPoli2, miIntSgtes)
            nPart = 0
            For Each miIntsct In miIntSgtes
                ' Si es de entrada, existe el punto
                If miIntsct.Marcador_0 = 1 Then
                    Dim bEntrar As Boolean = (miIntsct.Marcador_1 > 0)
                    nPart = nPart + 1
                    Dim bNueva As Boolean = True
                    ReDim Preserve misPartes(nPart)
                    misPartes(nPart) = New clsShapePart(TipoFormas.Poligonos)
                    misPartes(nPart).IDE = nPart
                    ' Si es el primero crearemos la nueva
                    paLaSaca(misPartes(nPart), miIntsct, bNueva, True)
                    ' lo pintamos
                    miIntsct.Marcador_0 = 0
                    Dim iDeltaPunt As Integer
                    Dim iPoliAc As Integer = miIntsct.Marcador_1
                    ' bPA selects the ring being walked: True walks miPoli1 and probes against
                    ' miPoli2, False does the reverse; it starts True when the node's Marcador_1
                    ' is below 2.
                    Dim bPA As Boolean = (iPoliAc < 2)
                    Dim bPB As Boolean = False
                    Dim bIntEsPto As Boolean = False
                    Dim bAvanza As Boolean
                    Dim bNoPintar As Boolean
                    Dim nCursorX, nCursorY As Double
                    ' The loop ends when bNueva becomes True, which only paLaSaca can do here, or
                    ' through the Exit Do when the walk meets a vertex outside the other polygon.
                    Do While Not bNueva
                        bNoPintar = False
                        If bPB Then
                            miPtoI = New PointF(miPtoF.X, miPtoF.Y)
                            iDeltaPunt = i - iPuntoInt
                            iPuntoInt = i
                            ' Vertex-by-vertex continuation: a step of 1 or 2, or a jump back of
                            ' more than 3 (the wrap from the last index to 0), counts as moving
                            ' forward; anything else moves backward.
                            If iDeltaPunt = 1 Or iDeltaPunt = 2 Or iDeltaPunt < -3 Then
                                i = i + 1
                                ' Ring indices wrap over 0..Count-2, and index Count-1 is never
                                ' visited.
                                If i > miParteAux.Count - 2 Then i = 0
                            Else
                                i = i - 1
                                If i < 0 Then i = miParteAux.Count - 2
                            End If
                            miPtoF = miParteAux.Item(i)
                            ' After a vertex node, a probe 0.1 units from miPtoI toward miPtoF
                            ' tells whether the walk stays on this ring (probe inside or on the
                            ' other polygon) or has to switch rings.
                            If bIntEsPto Then
                                nArea = miPtoF.X - miPtoI.X
                                nAlto = miPtoF.Y - miPtoI.Y
                                nDist = distPuntoPunto(miPtoI, miPtoF)
                                nCursorX = miPtoI.X + 0.1F * nArea / nDist
                                nCursorY = miPtoI.Y + 0.1F * nAlto / nDist
                                If miPoliAux.identifica(nCursorX, nCursorY) = 0 OrElse distPuntoPoli(New PointF(nCursorX, nCursorY), miPoliAux) < 0.00001 Then
                                    miPtoI.X = nCursorX
                                    miPtoI.Y = nCursorY
                                Else
                                    ' Es el vertice
                                    bPA = Not bPA
                                    bNoPintar = True
                                    ' Setting Marcador_2 = 1 sends the next pass through the
                                    ' vertex branch below, with the strict inside test.
                                    miIntsct.Marcador_2 = 1
                                End If
                            End If
                        Else
                            ' Restarting on the ring selected by bPA: Linea1 and Linea2 hold the
                            ' crossing's segment on polygon 1 and 2, and NumeroPart is 1-based,
                            ' hence the -1.
                            If bPA Then
                                miLinea = miIntsct.Linea1
                                miParteAux = miPoli1.Item(miLinea.NumeroPart - 1)
                                miPoliAux = miPoli2
                            Else
                                miLinea = miIntsct.Linea2
                                miParteAux = miPoli2.Item(miLinea.NumeroPart - 1)
                                miPoliAux = miPoli1
                            End If
                            ' When the starting node's Marcador_1 is positive, the walk begins at
                            ' the ring's first segment, from vertex 0 to 1.
                            If bEntrar Then
                                iPuntoInt = 0
                                i = 1
                                miPtoI = miParteAux.Item(iPuntoInt)
                                miPtoF = miParteAux.Item(i)
                            Else    'Buscamos la pendiente con los extremos
                                ' Vertex nodes: probe 0.1 units from the node toward IdePuntoFin;
                                ' Marcador_2 = 1 requires the probe to be strictly inside, more
                                ' than 0.00001 from the boundary, while 2 or 4 also accepts a
                                ' probe on the boundary.
                                If miIntsct.Marcador_2 > 0 Then
                                    miPtoF = miParteAux.Item(miLinea.IdePuntoFin)
                                    nArea = miPtoF.X - miIntsct.X
                                    nAlto = miPtoF.Y - miIntsct.Y
                                    nDist = distPuntoPunto(miIntsct.X, miIntsct.Y, miPtoF.X, miPtoF.Y)
                                    nCursorX = miIntsct.X + 0.1F * nArea / nDist
                                    nCursorY = miIntsct.Y + 0.1F * nAlto / nDist
                                    bAvanza = (miPoliAux.identifica(nCursorX, nCursorY) = 0)
                                    dDist1 = distPuntoPoli(New PointF(nCursorX, nCursorY), miPoliAux)
                                    If miIntsct.Marcador_2 = 1 Then
                                        bAvanza = (bAvanza AndAlso dDist1 > 0.00001)
                                    Else
                                        bAvanza = (bAvanza OrElse dDist1 < 0.00001)
                                    End If
                                    ' A passing probe means the walk goes toward IdePuntoFin;
                                    ' otherwise it goes back toward IdePuntoIni.
                                    If bAvanza Then
                                        iPuntoInt = miLinea.IdePuntoIni
                                        i = miLinea.IdePuntoFin
                                    Else
                                        iPuntoInt = miLinea.IdePuntoFin
                                        i = miLinea.IdePuntoIni
                                    End If
                                    miPtoI = New PointF(miIntsct.X, miIntsct.Y)
                                    miPtoF = miParteAux.Item(i)
                                    miIntsct.Marcador_2 = 0
                                Else
                                    ' Ordinary crossing: a probe at most 0.1 units from the
                                    ' crossing along the segment's Pendiente, taken as an angle by
                                    ' Cos and Sin, is flipped to the other side when identifica
                                    ' does not return 0.
                                    Dim nPend As Single = miLinea.Pendiente
                                    Dim nDistP As Single = distanciaMenor(miParteAux.Item(miLinea.IdePuntoIni), miIntsct, miParteAux.Item(miLinea.IdePuntoFin))
                                    nDistP = fMin(nDistP, 0.1F)
                                    If nDistP = 0 Then Stop
                                    nArea = nDistP * Math.Cos(nPend)
                                    nAlto = nDistP * Math.Sin(nPend)
                                    nCursorX = miIntsct.X + nArea
                                    nCursorY = miIntsct.Y + nAlto

                                    If miPoliAux.identifica(nCursorX, nCursorY) = 0 Then

                                    Else
                                        nCursorX = miIntsct.X - nArea
                                        nCursorY = miIntsct.Y - nAlto
                                    End If
                                    miPtoF = miParteAux.Item(miLinea.IdePuntoFin)
                                    ' Al punto que esté más lejos para seguir
                                    Dim miUn_Dist, miDist2 As Double
                                    miUn_Dist = Math.Round(distPuntoPunto(nCursorX, nCursorY, miPtoF.X, miPtoF.Y), 4)
                                    miDist2 = Math.Round(distPuntoPunto(miIntsct.X, miIntsct.Y, miPtoF.X, miPtoF.Y), 4)
                                    ' The walk heads to whichever end the probe approaches: with
                                    ' the crossing at (0,0), Fin at (10,0) and the probe at
                                    ' (0.1,0), 9.9 is less than 10, so it goes to Fin; a flipped
                                    ' probe at (-0.1,0) gives 10.1, so it goes back to Ini.
                                    If miDist2 >= miUn_Dist Then
                                        iPuntoInt = miLinea.IdePuntoIni
                                        i = miLinea.IdePuntoFin
                                    Else
                                        iPuntoInt = miLinea.IdePuntoFin
                                        i = miLinea.IdePuntoIni
                                    End If
                                    miPtoI = miIntsct
                                    miPtoF = miParteAux.Item(i)
                                End If
                            End If
                        End If
                        bPB = False
                        If Not bNoPintar Then
                            bIntEsPto = False
                            ' Looks for the next node between the two current points; the branches
                            ' below treat Marcador_2 = 1 as a vertex node and X > 0 as a node
                            ' having been found.
                            miIntsct = buscaNodoEntrePuntos(miPtoI, miPtoF, miIntSgtes)
                            '  buscamos otro nodo
                            If miIntsct.Marcador_2 = 1 Then
                                ' Salimos de la otra
                                paLaSaca(misPartes(nPart), miIntsct, bNueva, True)
                                miIntsct.Marcador_0 = 0
                                miIntsct.Marcador_2 = 0
                                ' A vertex node keeps the walk on the same ring for one more step,
                                ' with the 0.1-unit probe deciding whether to switch.
                                bPB = True
                                bIntEsPto = True
                            ElseIf miIntsct.X > 0 Then
                                ' At a true crossing the node is added and marked used, and bPA
                                ' flips so that the walk continues along the other polygon's
                                ' boundary.
                                paLaSaca(misPartes(nPart), miIntsct, bNueva, True)
                                miIntsct.Marcador_0 = 0
                                miIntsct.Marcador_2 = 0
                                bPA = Not bPA
                            Else
                                ' With no node on the step, the vertex reached is kept only when
                                ' it is inside or within 0.00001 of the other polygon; otherwise
                                ' the walk stops.
                                If miPoliAux.identifica(miPtoF.X, miPtoF.Y) = 0 OrElse distPuntoPoli(miPtoF, miPoliAux) < 0.00001 Then
                                    paLaSaca(misPartes(nPart), miPtoF, bNueva, True)
                                    bPB = True
                                Else
                                    'DEBUG
                                    Exit Do
                                End If
                            End If
                        End If
                    Loop
                    ' calculos runs once the part is complete, before the parts are grouped.
                    misPartes(nPart).calculos()
                End If
            Next
        End If
        ' Las ordenamos en poligonos
        Dim mnPoli(nPart) As Integer
        ' mnPoli(i) is 0 for a top-level part, -1 for a part too small to use, and otherwise the
        ' index of the part it belongs to.
        Dim ii, j As Integer
        If nPart > 0 Then
            ' A single traced part becomes a polygon directly, provided it has more than two
            ' points.
            If nPart = 1 Then
                miParteAux = misPartes(1)
                If miParteAux.Count > 2 Then
                    miPoliAux = New clsShapePoligono
                    miPoliAux.Add(miParteAux, 1)
                    misBuffers.Add(miPoliAux)
                    miPoliAux = Nothing
                End If
            Else
                For i = 1 To nPart
                    miParteAux = misPartes(i)
                    If miParteAux.Count > 2 Then
                        For ii = i + 1 To nPart
                            miParte = misPartes(ii)
                            ' A relacionPartPart result of 1 records part ii as the owner of part
                            ' i and stops scanning; a result of 2 records part i as the owner of
                            ' part ii.
                            Select Case relacionPartPart(miParteAux, miParte)
                                Case 1
                                    mnPoli(i) = ii
                                    Exit For
                                Case 2
                                    mnPoli(ii) = i
                            End Select
                        Next
                    Else
                        mnPoli(i) = -1
                    End If
                Next
                For i = 1 To nPart
                    ' Each top-level part starts a polygon as part role 1, and every part whose
                    ' owner is this one is added to it with role 2.
                    If mnPoli(i) = 0 Then
                        miParteAux = misPartes(i)
                        miPoliAux = New clsShapePoligono
                        miPoliAux.Add(miParteAux, 1)
                        For j = 1 To nPart
                            If j <> i Then
                                If mnPoli(j) = i Then
                                    miParte = misPartes(j)
                                    miPoliAux.Add(miParte, 2)
                                End If
                            End If
                        Next
                        misBuffers.Add(miPoliAux)
                        miPoliAux = Nothing
                    End If
                Next
            End If
        End If
        Return misBuffers
    End Function
    '****************************************************
    '*           Intersect auxiliar
    '* Modificacion:
    '*
    '****************************************************
    Public Function intersectPoliPoliAux(ByVal miPoli1 As clsShapePoligono, ByVal miPoli2 As clsShapePoligono, ByVal misIntersect As ArrayList) As ArrayList
        ' Returns clones of the unused crossings; where a crossing sits on a vertex of either
        ' ring, it widens that segment to cover both edges at the vertex and records that in
        ' Marcador_2 as 0, 2 or 4.
        Dim nLong As Single
        Dim miLin As clsLinea
        Dim miNodos As New ArrayList
        Dim miPt As clsPunto
        Dim miParte2 As clsShapePart = Nothing
        Dim i As Integer
        Dim miP As System.Drawing.PointF = New PointF(0, 0)
        Dim dX, dY As Double
        Dim nEntrasSales As Byte
        Dim nNodo As Integer
        For i = 0 To misIntersect.Count - 1
            ' Cloning keeps the caller's points unchanged except for the Marcador_0 flags cleared
            ' below.
            miPt = CType(misIntersect.Item(i), clsPunto).Clone
            If miPt.Marcador_0 = 1 Then
                '  Solo para situaciones asi poco probables controlamos la magnitud de ESTO
                nEntrasSales = 0
                miLin = miPt.Linea1.Clone
                miParte2 = miPoli1.Item(miLin.NumeroPart - 1)
                Dim miP1 As System.Drawing.PointF = miParte2.Item(miLin.IdePuntoIni)
                Dim miP2 As PointF = New PointF(miPt.X, miPt.Y)
                nLong = distanciaMenor(miP1, miP2, miParte2.Item(miLin.IdePuntoFin))
                ' A zero distance to the nearer end means the crossing lies exactly on a vertex of
                ' polygon 1's ring.
                If nLong = 0 Then
                    miP = miParte2.Item(miLin.IdePuntoFin)
                    dX = Math.Round(distPuntoPunto(miPt.X, miPt.Y, miP.X, miP.Y), 2)
                    ' If the vertex is the segment's end, rounded to 2 decimals, the end moves one
                    ' vertex forward, wrapping past Count-2 to 0; otherwise the start moves one
                    ' vertex back, wrapping below 0 to Count-2.
                    If dX = 0 Then
                        nNodo = miLin.IdePuntoIni
                        nNodo = miLin.IdePuntoFin + 1
                        If nNodo > miParte2.Count - 2 Then
                            nNodo = 0
                        End If
                        miLin.IdePuntoFin = nNodo
                    Else
                        nNodo = miLin.IdePuntoFin
                        nNodo = miLin.IdePuntoIni - 1
                        If nNodo < 0 Then
                            nNodo = miParte2.Count - 2
                        End If
                        miLin.IdePuntoIni = nNodo
                    End If
                    miPt.Linea1 = miLin
                    ' Each ring on which the crossing is a vertex adds 2, so a vertex-to-vertex
                    ' contact gives 4.
                    nEntrasSales = nEntrasSales + 2
                End If
                miLin = miPt.Linea2.Clone
                miParte2 = miPoli2.Item(miLin.NumeroPart - 1)
                miP1 = miParte2.Item(miLin.IdePuntoIni)
                miP2 = New PointF(miPt.X, miPt.Y)
                nLong = distanciaMenor(miP1, miP2, miParte2.Item(miLin.IdePuntoFin))
                ' Same vertex handling for polygon 2's segment.
                If nLong = 0 Then
                    miP = miParte2.Item(miLin.IdePuntoFin)
                    dX = Math.Round(distPuntoPunto(miPt.X, miPt.Y, miP.X, miP.Y), 2)
                    If dX = 0 Then
                        nNodo = miLin.IdePuntoIni
                        nNodo = miLin.IdePuntoFin + 1
                        If nNodo > miParte2.Count - 2 Then
                            nNodo = 0
                        End If
                        miLin.IdePuntoFin = nNodo
                    Else
                        nNodo = miLin.IdePuntoFin
                        nNodo = miLin.IdePuntoIni - 1
                        If nNodo < 0 Then
                            nNodo = miParte2.Count - 2
                        End If
                        miLin.IdePuntoIni = nNodo
                    End If
                    miPt.Linea2 = miLin
                    nEntrasSales = nEntrasSales + 2
                End If
                'DEBUG
                If nEntrasSales > 0 Then
                    ' A vertex crossing is usually reported once per edge that meets there; points
                    ' at the same coordinates, to 5 decimals, on the same two parts are set to
                    ' Marcador_0 = 0, so later duplicates are skipped by this loop.
                    Dim miPtAux As clsPunto
                    For Each miPtAux In misIntersect
                        dX = Math.Abs(Math.Round(miPtAux.X - miPt.X, 5))
                        dY = Math.Abs(Math.Round(miPtAux.Y - miPt.Y, 5))
                        If dX = 0 And dY = 0 Then
                            ' Son el mismo punto
                            If miPt.Linea1.NumeroPart = miPtAux.Linea1.NumeroPart And miPt.Linea2.NumeroPart = miPtAux.Linea2.NumeroPart Then
                                miPtAux.Marcador_0 = 0
                            End If
                        End If
                    Next
                End If
                'END DEBUG
                miPt.Marcador_2 = nEntrasSales
                ' Only nodes that still had Marcador_0 = 1 are kept, so each vertex contact
                ' appears once.
                miNodos.Add(miPt)
                miPt = Nothing
            End If
        Next
        ' Cerramos para reutilizar
        For Each miPt In miNodos
            ' Every returned node is reset to unused, because the clip walk relies on Marcador_0 =
            ' 1 to find its starting nodes.
            miPt.Marcador_0 = 1
        Next
        Return miNodos
    End Function
#End Region
#Region "Clip Polilinea-Poligono"
    '****************************************************
    '*       Clip polilinea-poligono tipo A
    '* Modificacion:
    '*     -> 22-04-13
    '****************************************************
    Public Function ClipeaPolilinea(ByVal miPoli1 As clsShapePolilinea, ByVal miPoli2 As clsShapePoligono) As ArrayList
        ' Clips a polyline by a polygon: from each unused crossing it walks along the polyline
        ' only, collecting the vertices inside the polygon until it reaches the next crossing or
        ' an end, and returns each collected run as its own polyline.
        Dim misBuffers As New ArrayList
        Dim miLinea As clsLinea
        Dim misPartes() As clsShapePart
        Dim miPoliAux As clsShapePoligono = Nothing
        Dim miPolilin As clsShapePolilinea
        Dim miIntsct As funGene.funTopo.clsPunto
        Dim miIntSgtes As ArrayList
        Dim nPart As Integer
        Dim i, iPuntoInt As Integer
        '   Calcular el intersect entre los poligonos
        miIntSgtes = intersectPoliPoli(miPoli1, miPoli2)
        ' Solo seguimos si hay intersecciones
        ReDim misPartes(0)
        Dim miPtoI As PointF = New PointF(0, 0)
        Dim miPtoF As PointF = New PointF(0, 0)
        Dim miParteAux As clsShapePart = Nothing
        Dim nArea, nAlto As Double
        Dim dPend As Single
        If miIntSgtes.Count > 0 Then
            nPart = 0
            For Each miIntsct In miIntSgtes
                ' Si es de entrada, existe el punto
                If miIntsct.Marcador_0 = 1 Then
                    ' bEntrar is fixed per part from the starting node's Marcador_1; when it is
                    ' set, the walk starts at the line's first segment.
                    Dim bEntrar As Boolean = (miIntsct.Marcador_1 > 0)
                    nPart = nPart + 1
                    Dim bNueva As Boolean = True
                    ReDim Preserve misPartes(nPart)
                    misPartes(nPart) = New clsShapePart(TipoFormas.Lineas)
                    misPartes(nPart).IDE = nPart
                    ' Si es el primero crearemos la nueva
                    paLaSaca(misPartes(nPart), miIntsct, bNueva, False)
                    ' lo pintamos
                    miIntsct.Marcador_0 = 0
                    Dim iDeltaPunt As Integer
                    Dim bPB As Boolean = False
                    Dim iPoliAc As Integer = miIntsct.Marcador_1
                    ' The walk is only ever on the polyline; once bPA is False the next restart
                    ' exits, so a part ends at the first crossing after its start.
                    Dim bPA As Boolean = (iPoliAc < 2)
                    Dim nCursorX, nCursorY As Double
                    Do
                        If bPB Then
                            miPtoI = New PointF(miPtoF.X, miPtoF.Y)
                            iDeltaPunt = i - iPuntoInt
                            iPuntoInt = i
                            ' A step of +1, or 1-Count, counts as moving forward; the line is
                            ' open, so walking past either end stops the part instead of wrapping.
                            If iDeltaPunt = 1 Or iDeltaPunt = 1 - miParteAux.Count Then
                                ' if uno despues o
                                ' ultimo-> inicial
                                i = i + 1
                                If i > miParteAux.Count - 1 Then
                                    Exit Do
                                End If
                            Else
                                i = i - 1
                                If i < 0 Then Exit Do
                            End If
                            iDeltaPunt = i
                            miPtoF = miParteAux.Item(iDeltaPunt)
                        Else
                            ' Nodes whose Marcador_1 is 2 or more start with bPA False and end at
                            ' once.
                            If Not bPA Then Exit Do
                            miLinea = miIntsct.Linea1
                            miParteAux = miPoli1.Item(miLinea.NumeroPart - 1)
                            miPoliAux = miPoli2
                            If bEntrar Then
                                iPuntoInt = 0
                                i = 1
                            Else    'Buscamos la pendiente con los extremos
                                ' Same probe as in the polygon clip: at most 0.1 units along
                                ' Pendiente, flipped when it falls outside, then the walk heads to
                                ' the segment end the probe approaches.
                                dPend = miLinea.Pendiente
                                ' selecciona el punto de la linea mas cercano
                                Dim nDistP As Single = distanciaMenor(miParteAux.Item(miLinea.IdePuntoIni), New PointF(miIntsct.X, miIntsct.Y), miParteAux.Item(miLinea.IdePuntoFin))
                                nDistP = fMin(nDistP, 0.1F)
                                If nDistP = 0 Then Stop
                                nArea = nDistP * Math.Cos(dPend)
                                nAlto = nDistP * Math.Sin(dPend)
                                nCursorX = miIntsct.X + nArea
                                nCursorY = miIntsct.Y + nAlto
                                If miPoliAux.identifica(nCursorX, nCursorY) = 0 Then
                                Else
                                    ' Pego la vuelta
                                    nCursorX = miIntsct.X - nArea
                                    nCursorY = miIntsct.Y - nAlto
                                End If
                                miPtoF = miParteAux.Item(miLinea.IdePuntoFin)

                                ' Al punto que esté más lejos para seguir
                                Dim miUn_Dist, miDist2 As Double
                                miUn_Dist = Math.Round(distPuntoPunto(nCursorX, nCursorY, miPtoF.X, miPtoF.Y), 4)
                                miDist2 = Math.Round(distPuntoPunto(miIntsct.X, miIntsct.Y, miPtoF.X, miPtoF.Y), 4)
                                If miDist2 >= miUn_Dist Then
                                    iPuntoInt = miLinea.IdePuntoIni
                                    i = miLinea.IdePuntoFin
                                Else
                                    iPuntoInt = miLinea.IdePuntoFin
                                    i = miLinea.IdePuntoIni
                                End If
                            End If
                            iDeltaPunt = i
                            miPtoI = miIntsct
                            miPtoF = miParteAux.Item(iDeltaPunt)
                        End If
                        bPB = False
                        miIntsct = buscaNodoEntrePuntos(miPtoI, miPtoF, miIntSgtes)
                        '  buscamos otro nodo
                        If miIntsct.X > 0 Then
                            ' Reaching a crossing closes the run; flipping bPA makes the next pass
                            ' hit the exit above.
                            paLaSaca(misPartes(nPart), miIntsct, bNueva, False)
                            miIntsct.Marcador_0 = 0
                            bPA = Not bPA
                        Else
                            ' With no crossing on the step, the reached vertex is kept only if
                            ' inside or within 0.00001 of the polygon; otherwise the part stops
                            ' there.
                            If miPoliAux.identifica(miPtoF.X, miPtoF.Y) = 0 OrElse distPuntoPoli(miPtoF, miPoliAux) < 0.00001 Then
                                paLaSaca(misPartes(nPart), miPtoF, bNueva, False)
                                bPB = True
                            Else
                                'DEBUG
                                Exit Do
                            End If
                        End If
                    Loop
                    misPartes(nPart).calculos()
                End If
            Next
        End If
        ' Las ordenamos en polilineas
        If nPart > 0 Then
            For i = 1 To nPart
                miParteAux = misPartes(i)
                ' Runs with fewer than two points are not lines and are skipped; each remaining
                ' run is wrapped as a separate single-part polyline.
                If miParteAux.Count > 1 Then
                    miPolilin = New clsShapePolilinea
                    miPolilin.Add(miParteAux)
                    misBuffers.Add(miPolilin)
                    miPolilin = Nothing
                End If
            Next
        End If
        Return misBuffers
    End Function
#End Region
#Region "Clip punto"
    '****************************************************
    '*       Clip punto
    '* Modificacion:
    '*     -> 11-04-13
    '****************************************************
    Public Function ClipeaPunto(ByVal miPunto As PointF, ByVal miPoli2 As clsShapePoligono) As ArrayList
        Dim miClipeada As New ArrayList
        ' The point is kept when identifica returns 0 for it and dropped otherwise, giving a list
        ' of zero or one points.
        If miPoli2.identifica(miPunto.X, miPunto.Y) = 0 Then
            miClipeada.Add(miPunto)
        End If
        Return miClipeada
    End Function
#End Region
End Module
