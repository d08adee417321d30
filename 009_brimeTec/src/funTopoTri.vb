' Computes interior diagonals of polygons and simplifies polygon outlines. Vertices are loaded
' into the module-level list misVertices as circular rings linked by 1-based nPrev/nSig indices.
' The flag bClockwise decides which side counts as left in every orientation test. Each public
' entry point overwrites both, so calls must not interleave. Triangulacion clips ears from that
' ring and turns the recorded diagonals into two-point polylines, while the two diagonalMayorInter
' variants search vertex pairs for the longest valid diagonal. OptimizaPoligono reduces a
' polygon's main outline through smoothing and simplification passes, then can grow the result
' with buffers until it relates to the original as required.
Imports System.Drawing
Imports System.Windows.Forms
Imports funGene
Imports funGene.funTopo
Imports funGene.funMates
Imports funShapes
Imports funTopoPlus
Imports funTopoOverlay

Module funTopoTri
    ''' <summary>
    ''' Orders clsLinea objects by ascending Longitud for ArrayList.Sort; any pair where either side
    ''' is not a clsLinea compares as equal.
    ''' </summary>
    Public Class lineaLong
        Implements System.Collections.IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            If TypeOf (x) Is clsLinea And TypeOf (y) Is clsLinea Then
                Return (CType(x, clsLinea).Longitud.CompareTo(CType(y, clsLinea).Longitud))
            End If
            Return 0
        End Function
    End Class

    ''' <summary>
    ''' One ear-clipping diagonal between the vertices whose 1-based Index values are vfrom and vto;
    ''' convexfrom and convexto record whether the angle at that endpoint stays convex if the
    ''' diagonal is dropped, and exist marks whether it is still emitted.
    ''' </summary>
    Public Class clsDiagonal
        Public exist As Boolean = False
        Public vfrom As Integer
        Public convexfrom As Boolean
        Public vto As Integer
        Public convexto As Boolean
    End Class

    ''' <summary>
    ''' Polygon vertex in a circular ring: Index is its 1-based position in misVertices, and nPrev
    ''' and nSig are the 1-based Index of its neighbours, so list access subtracts 1; ear is reused
    ''' as a per-algorithm flag.
    ''' </summary>
    Public Class clsVertex
        Public Index As Integer
        Public ear As Boolean
        Public nSig As Integer
        Public nPrev As Integer

        Private nXx As Single
        Private nYy As Single
        Public ReadOnly Property Punto() As PointF
            Get
                Dim nPunto As New PointF(nXx, nYy)
                Return nPunto
            End Get
        End Property
        Public ReadOnly Property X() As Single
            Get
                Return nXx
            End Get
        End Property
        Public ReadOnly Property Y() As Single
            Get
                Return nYy
            End Get
        End Property
        'Constructuctor
        Public Sub New(ByVal _index As Integer, ByVal _xx As Single, ByVal _yy As Single)
            Index = _index
            nXx = _xx
            nYy = _yy
            ear = False
            nSig = 0
            nPrev = 0
        End Sub

    End Class

    Private misVertices As ArrayList
    Private bClockwise As Boolean = True

    ''' <summary>
    ''' Rebuilds misVertices from every part, skipping each part's final point, numbering vertices
    ''' consecutively across parts and linking each part into its own closed ring. Example: a part
    ''' with Count 5 loads vertices 1..4; vertex 1 gets nPrev 5+1-2 = 4 and vertex 4 gets nSig 4-4+1
    ''' = 1. A following part with Count 4 loads 5..7, and its first vertex gets nPrev 4+5-2 = 7. A
    ''' part with Count 2 yields one vertex linked to itself; Count 1 or less yields none.
    ''' </summary>
    Private Function cargaVertices(ByVal esePoli As clsShapePoligono) As Boolean
        Dim miParte As clsShapePart
        Dim nVerticesParte As Integer
        Dim miPunto As PointF
        Dim indexVertices As Integer = 0
        misVertices = New ArrayList

        For Each miParte In esePoli.Enumera
            For nVerticesParte = 1 To miParte.Count - 1

                miPunto = miParte.Item(nVerticesParte - 1)
                indexVertices += 1

                Dim nVertice As New clsVertex(indexVertices, miPunto.X, miPunto.Y)
                If nVerticesParte = 1 Then
                    nVertice.nPrev = miParte.Count + indexVertices - 2
                Else
                    nVertice.nPrev = indexVertices - 1
                End If
                If nVerticesParte = miParte.Count - 1 Then
                    nVertice.nSig = indexVertices - nVerticesParte + 1
                Else
                    nVertice.nSig = indexVertices + 1
                End If
                misVertices.Add(nVertice)
                nVertice = Nothing
            Next
        Next
        Return True
    End Function
    ''' <summary>
    ''' Same ring construction for a single part, numbering from 1.
    ''' </summary>
    Private Function cargaVertices(ByVal miParte As clsShapePart) As Boolean
        Dim miPunto As PointF
        Dim nVerticesParte As Integer
        Dim indexVertices As Integer = 0
        misVertices = New ArrayList
        For nVerticesParte = 1 To miParte.Count - 1

            miPunto = miParte.Item(nVerticesParte - 1)
            indexVertices += 1

            Dim nVertice As New clsVertex(indexVertices, miPunto.X, miPunto.Y)
            If nVerticesParte = 1 Then
                nVertice.nPrev = miParte.Count + indexVertices - 2
            Else
                nVertice.nPrev = indexVertices - 1
            End If
            If nVerticesParte = miParte.Count - 1 Then
                nVertice.nSig = indexVertices - nVerticesParte + 1
            Else
                nVertice.nSig = indexVertices + 1
            End If
            misVertices.Add(nVertice)
            nVertice = Nothing
        Next
        Return True
    End Function
    ''' <summary>
    ''' Accepts segment v1–v2 as an interior diagonal only when each endpoint sees the other inside
    ''' its local interior cone and no edge is crossed; the cheap cone tests run first, so most
    ''' rejections skip the edge scan.
    ''' </summary>
    Private Function calculaDiagonal(ByVal vertice1 As clsVertex, ByVal vertice2 As clsVertex) As Boolean
        If InCone(vertice1, vertice2) = False Then Return False
        If InCone(vertice2, vertice1) = False Then Return False
        If Not esDiagonal(vertice1, vertice2) Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Scans every edge (each vertex to its nSig successor) across all rings, skipping edges that
    ''' share an endpoint object with the candidate; a Marcador_0 of 1 from puntoCruceSegmentos
    ''' counts as a crossing and rejects at once.
    ''' </summary>
    Private Function esDiagonal(ByVal a As clsVertex, ByVal b As clsVertex) As Boolean
        Dim eDiagonal As New clsLinea(a.Punto, b.Punto)
        Dim i As clsVertex
        For Each i In misVertices
            Dim eVertice1 As clsVertex = i
            Dim eVertice2 As clsVertex = misVertices(eVertice1.nSig - 1)
            If a Is eVertice1 Or a Is eVertice2 Or b Is eVertice1 Or b Is eVertice2 Then
                'Nada
            Else
                Dim miLinea As New clsLinea(eVertice1.Punto, eVertice2.Punto)
                Dim InterSeg As clsPunto = puntoCruceSegmentos(eDiagonal, miLinea)
                If InterSeg.Marcador_0 = 1 Then
                    Return False
                End If
                InterSeg = Nothing
                miLinea = Nothing
            End If
        Next
        eDiagonal = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Tests whether b lies in the interior wedge at a, bounded by its previous vertex a0 and next
    ''' vertex a1. When IzdaMas reports a as convex, b must be strictly on the interior side of both
    ''' bounding edges; otherwise a is reflex and b is accepted unless it falls in the closed
    ''' exterior wedge.
    ''' </summary>
    Private Function InCone(ByVal a As clsVertex, ByVal b As clsVertex) As Boolean
        Dim a0 As clsVertex = misVertices(a.nPrev - 1)
        Dim a1 As clsVertex = misVertices(a.nSig - 1)
        If IzdaMas(a.Punto, a1.Punto, a0.Punto) Then
            Return Izda(a.Punto, b.Punto, a0.Punto) And Izda(b.Punto, a.Punto, a1.Punto)
        End If
        Return Not (IzdaMas(a.Punto, b.Punto, a1.Punto) And IzdaMas(b.Punto, a.Punto, a0.Punto))
    End Function

    ''' <summary>
    ''' Reads left from the sign of SignoArea relative to bClockwise: negative for a clockwise ring,
    ''' positive otherwise, so the same tests serve either winding; zero (collinear) never counts
    ''' here.
    ''' </summary>
    Public Function Izda(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF) As Boolean
        If bClockwise Then
            Return (SignoArea(a, b, c) < 0)
        Else
            Return (SignoArea(a, b, c) > 0)
        End If
    End Function
    ''' <summary>
    ''' Like Izda, but collinear points with zero area also count.
    ''' </summary>
    Public Function IzdaMas(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF) As Boolean
        If bClockwise Then
            Return SignoArea(a, b, c) <= 0
        Else
            Return SignoArea(a, b, c) >= 0
        End If
    End Function
    ''' <summary>
    ''' Exact comparison with zero, no tolerance.
    ''' </summary>
    Public Function Alineados(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF) As Boolean
        Return SignoArea(a, b, c) = 0
    End Function

    'Triangulera por oreja un poligono simple (sin islas)
    Public Function Triangulacion(ByVal miPoli As clsShapePoligono, ByVal bElimina As Boolean) As ArrayList
        ' Returns the ear-clipping diagonals as two-point polylines numbered by diagonal position,
        ' or Nothing after a message box if any step fails. For a single ring of n vertices the
        ' loop clips n-3 ears, so a triangle returns an empty list. With bElimina, diagonals whose
        ' two endpoints would both stay convex without them are left out.
        Dim miRetorno As New ArrayList
        Dim cadError As String
        Dim elem As clsVertex

        'Nueva triangulación.
        Dim elemA As clsVertex
        Dim elemB As clsVertex
        Dim elemC As clsVertex
        Dim elemCa As clsVertex
        Dim elemCb As clsVertex

        Dim Diagonal() As clsDiagonal
        Dim nDiagonal As Integer
        Dim i0 As Integer

        Dim nPuntos(1) As PointF
        Dim nPolilinea As clsShapePolilinea

        Dim nVertices As Integer
        Dim bElementosOreja As Boolean

        On Error GoTo errGo
        ' Whole polygons are always treated as clockwise here.
        bClockwise = True
        cargaVertices(miPoli)
        ' Initial ear flags: a vertex is an ear when the segment joining its two neighbours is a
        ' valid diagonal.
        For Each elem In misVertices
            elemC = elem
            elemA = misVertices(elemC.nPrev - 1) : elemB = misVertices(elemC.nSig - 1)
            elemC.ear = calculaDiagonal(elemA, elemB)
        Next

        nVertices = misVertices.Count
        ' Holds n entries, more than the n-3 diagonals a single ring produces.
        ReDim Diagonal(nVertices - 1)
        nDiagonal = 0
        ' Each pass clips one ear and restarts the scan from the start of the list; clipped
        ' vertices stay in misVertices with ear cleared, so later scans skip them.
        While nVertices > 3
            bElementosOreja = False

            For Each elem In misVertices
                elemA = Nothing
                elemB = Nothing
                elemC = elem
                If elemC.ear Then
                    bElementosOreja = True
                    elemA = misVertices(elemC.nPrev - 1)
                    elemB = misVertices(elemC.nSig - 1)
                    elemCa = misVertices(elemA.nPrev - 1) : elemCb = misVertices(elemB.nSig - 1)

                    ' The flags measure the angle at A between its outer neighbour Ca and C, and
                    ' at B between Cb and C, which are the angles left if this diagonal were
                    ' removed; they are fixed at clipping time.
                    Diagonal(nDiagonal) = New clsDiagonal
                    Diagonal(nDiagonal).exist = True
                    Diagonal(nDiagonal).vfrom = elemA.Index

                    Diagonal(nDiagonal).convexfrom = IzdaMas(elemA.Punto, elemC.Punto, elemCa.Punto)

                    Diagonal(nDiagonal).vto = elemB.Index
                    Diagonal(nDiagonal).convexto = IzdaMas(elemB.Punto, elemCb.Punto, elemC.Punto)
                    nDiagonal += 1

                    nVertices -= 1

                    ' Only A and B gain new neighbours, so only their ear status is recomputed,
                    ' for the pairs Ca–B and A–Cb.
                    elemA.ear = calculaDiagonal(elemCa, elemB)
                    elemB.ear = calculaDiagonal(elemA, elemCb)

                    elemC.ear = False
                    ' Unlinking C joins A and B directly; Index values are already 1-based, so
                    ' they go into nSig and nPrev as they are.
                    elemA.nSig = elemB.Index
                    elemB.nPrev = elemA.Index

                    ' Leaving the For is required because links and ear flags just changed; the
                    ' While starts a fresh scan.
                    Exit For
                End If
            Next
            ' A full pass without an ear means the ring cannot be clipped further; raising jumps
            ' to errGo, which returns Nothing.
            If bElementosOreja = False Then
                Err.Raise(&H80040212, "funTopoTri::Triangulacion", "Error en la triangulación")
            End If
        End While

        ' Each diagonal is judged only on its own stored flags, with no re-check after others are
        ' dropped.
        If bElimina Then
            For i0 = 0 To nDiagonal - 1
                If Diagonal(i0).convexfrom And Diagonal(i0).convexto Then
                    Diagonal(i0).exist = False
                End If
            Next
        End If
        If nDiagonal > 0 Then
            For i0 = 0 To nDiagonal - 1
                If Diagonal(i0).exist Then
                    ' vfrom and vto are 1-based Index values, hence the -1 for the list.
                    elemA = misVertices(Diagonal(i0).vfrom - 1)
                    elemB = misVertices(Diagonal(i0).vto - 1)

                    nPuntos(0) = elemA.Punto
                    nPuntos(1) = elemB.Punto
                    nPolilinea = creaPolilinea(i0, nPuntos)
                    miRetorno.Add(nPolilinea)
                    nPolilinea = Nothing
                End If
            Next
        End If
        Return miRetorno

' Reached only through On Error; reports source, number and description, then returns Nothing
' instead of a partial list.
errGo:
        cadError = Err.Source & "   " & Err.Number & "   " & Err.Description
        MsgBox("procedure: funTopoTri::Triangulacion " & cadError)
        Return Nothing
    End Function

    ''' <summary>
    ''' Finds the longest valid interior diagonal among vertices sampled every nPreci positions, so
    ''' nPreci must be positive; 3 tests vertices 0, 3, 6 and so on. A whole polygon is treated as
    ''' clockwise and a single part uses its own Clockwise flag. Any other shape gives an empty list
    ''' and a zero line. calculaDiagonal runs only for a pair longer than the best so far, which
    ''' keeps the edge scan rare.
    ''' </summary>
    Public Function _diagonalMayorInter(ByVal esePoli As clsShape, ByVal nPreci As Integer) As clsLinea
        Dim ic, id As Integer
        If TypeOf esePoli Is clsShapePoligono Then
            bClockwise = True
            cargaVertices(CType(esePoli, clsShapePoligono))
        ElseIf TypeOf esePoli Is clsShapePart Then
            bClockwise = CType(esePoli, clsShapePart).Clockwise
            cargaVertices(CType(esePoli, clsShapePart))
        Else
            misVertices = New ArrayList()
        End If
        Dim dist, maxdist As Double
        Dim x1, x2, y1, y2 As Double
        maxdist = 0 : x1 = 0 : y1 = 0 : x2 = 0 : y2 = 0

        Dim vi, vd As clsVertex
        For ic = 0 To misVertices.Count - 1 Step nPreci
            vi = misVertices(ic)
            For id = 0 To misVertices.Count - 1 Step nPreci
                vd = misVertices(id)
                If Not vd Is vi And Not vd.ear Then
                    dist = distPuntoPunto(vi.X, vi.Y, vd.X, vd.Y)
                    If dist > maxdist Then
                        If calculaDiagonal(vi, vd) Then
                            x1 = vi.X : y1 = vi.Y
                            x2 = vd.X : y2 = vd.Y
                            maxdist = dist
                        End If
                    End If
                End If
            Next
            ' ear now means already used as origin: marking vi makes later rows skip pairs already
            ' tested, so each unordered pair is measured once.
            vi.ear = True
        Next

        ' With no diagonal found the coordinates stay zero, giving a degenerate 0,0–0,0 line.
        Return New clsLinea(x1, y1, x2, y2)
    End Function
    ''' <summary>
    ''' Same sampled pairs as _diagonalMayorInter, in two phases: collect every pair longer than 5
    ''' units and sort them by length. Then test from the longest down and return the first that
    ''' calculaDiagonal accepts, so validation stops at the first success. Returns a 0,0–0,0 line
    ''' when nothing qualifies.
    ''' </summary>
    Public Function diagonalMayorInter(ByVal esePoli As clsShape, ByVal nPreci As Integer) As clsLinea
        Dim ic, id As Integer
        Dim mispuntos As New ArrayList
        Dim nlinea As clsLinea
        Dim nPuntoIni As clsPunto
        Dim nPuntoFin As clsPunto
        If TypeOf esePoli Is clsShapePoligono Then
            bClockwise = True
            cargaVertices(CType(esePoli, clsShapePoligono))
        ElseIf TypeOf esePoli Is clsShapePart Then
            bClockwise = CType(esePoli, clsShapePart).Clockwise
            cargaVertices(CType(esePoli, clsShapePart))
        Else
            misVertices = New ArrayList()
        End If
        Dim dist As Double
        Dim vi, vd As clsVertex

        For ic = 0 To misVertices.Count - 1 Step nPreci
            vi = misVertices(ic)
            For id = 0 To misVertices.Count - 1 Step nPreci
                vd = misVertices(id)

                If Not vd Is vi And Not vd.ear Then
                    dist = distPuntoPunto(vi.X, vi.Y, vd.X, vd.Y)

                    If dist > 5 Then
                        ' IDE stores the zero-based list position ic or id, not the vertex Index,
                        ' so a sorted line can be mapped back to its vertices.
                        nPuntoIni = New clsPunto(vi.X, vi.Y) : nPuntoIni.IDE = ic
                        nPuntoFin = New clsPunto(vd.X, vd.Y) : nPuntoFin.IDE = id
                        nlinea = New clsLinea(nPuntoIni, nPuntoFin)
                        mispuntos.Add(nlinea)
                        nlinea = Nothing
                    End If
                End If

            Next
            vi.ear = True
        Next
        If mispuntos.Count > 0 Then
            mispuntos.Sort(New lineaLong())
            ' The sort is ascending, so walking backwards tests the longest candidate first.
            For ic = mispuntos.Count - 1 To 0 Step -1
                nlinea = mispuntos(ic)
                vi = misVertices(nlinea.PuntoIni.IDE) : vd = misVertices(nlinea.PuntoFin.IDE)
                If calculaDiagonal(vi, vd) Then
                    Return nlinea
                End If
                nlinea = Nothing
            Next
        End If

        Return New clsLinea(0, 0, 0, 0)
    End Function

    ' ************** Proceso de optimizacion de un poligono o una linea
    Public Function OptimizaPoligono(ByVal miPoliOri As clsShapePoligono, ByVal nVertex As Integer, _
                                        ByVal nItera As Integer, ByVal nSensi As Integer, ByVal nTramo As Integer, _
                                        ByVal nOpcion As Integer, ByVal bEngloba As Boolean, ByVal bClipHull As Boolean) As ArrayList
        ' Simplifies the main outline of miPoliOri and returns its points. nOpcion 0 only cleans,
        ' 1 smooths by slope, 2 repeats simplification with a growing segment length, and any
        ' other value does both in each pass. bClipHull clips the buffered result to the convex
        ' hull, and bEngloba buffers the result outward. The wait cursor shows for the duration.
        Dim miPart As clsShapePart
        Dim puntosMins As PointF()
        Dim nCentro As PointF
        Dim miPoliBis As clsShapePoligono
        Dim miPoliHull As clsShapePoligono
        Dim puntosAuxi As ArrayList
        Dim mispuntos As New ArrayList
        Dim nTramoped, ia As Integer
        Dim dRadi As Double

        Dim Ocursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' Raises inputs to their minimums: 3 vertices, 2 iterations, sensitivity 3, segment length
        ' 5.
        nVertex = fMax(3, nVertex)
        nItera = fMax(2, nItera)
        nSensi = fMax(3, nSensi)
        nTramoped = fMax(5, nTramo)
        miPart = miPoliOri.subPoligonoPrincipal
        mispuntos = miPart.Enumera
        dRadi = EsCircular(miPoliOri)

        ' An outline detected as circular (positive radius) with more than 20 points is replaced
        ' by a regular nVertex-gon of at most 360 sides around the centroid, closed by repeating
        ' its first point.
        If dRadi > 0 And miPart.Count > 20 Then
            nCentro = buscaCentroide(miPart)
            nVertex = fMin(nVertex, 360)
            puntosMins = funGene.funTopo.PoligonoCircunferencia(New PointF(nCentro.X, nCentro.Y), dRadi, nVertex)

            mispuntos.Clear()
            For ia = 0 To puntosMins.Length - 1
                mispuntos.Add(puntosMins(ia))
            Next
            mispuntos.Add(puntosMins(0))
        End If

        mispuntos = quitaPuntos(mispuntos, 0)
        mispuntos = suavizaPorPendiente(mispuntos, 1)
        ' When Count-1 is already at most nVertex, reduction is skipped by forcing option 0.
        If mispuntos.Count - 1 <= nVertex Then nOpcion = 0
        ' A convex input is its own hull, so hull clipping is turned off.
        If EsConvexo(miPoliOri) Then bClipHull = False

        Select Case nOpcion
            Case 0
            Case 1
                mispuntos = OptimizaPoligonoPend(mispuntos, nVertex, 2, nItera)
            Case 2
                ' Each pass lengthens the segment by 10, stopping after nItera passes or once the
                ' count is at most nVertex; nTramo 5 with nItera 3 tries 5, 15, 25.
                ia = 0
                nTramoped = fMax(5, nTramo)
                While mispuntos.Count > nVertex And ia < nItera
                    mispuntos = simplicaLang(mispuntos, nSensi, nTramoped)
                    nTramoped += 10
                    ia += 1
                End While
            Case Else
                ia = 0
                nTramoped = fMax(5, nTramo)
                While mispuntos.Count > nVertex And ia < nItera
                    mispuntos = simplicaLang(mispuntos, nSensi, nTramoped)
                    mispuntos = OptimizaPoligonoPend(mispuntos, nVertex, 5, 15)
                    nTramoped += 10
                    ia += 1
                End While
        End Select
        If mispuntos.Count >= 4 Then
            miPoliBis = creaPoligono(1, mispuntos)
            If miPoliBis.Area < 10 Then
                ' Too small to buffer or clip, so the points are returned as they are.
            Else
                If bClipHull Then
                    ' bufferAux needs a closed ring, so the first point is appended when the ends
                    ' differ.
                    If Not mispuntos(0).Equals(mispuntos(mispuntos.Count - 1)) Then
                        mispuntos.Add(mispuntos(0))
                    End If
                    ' Two-stage search through the ByRef size: the coarse run (step 10, up to 100
                    ' retries) only sets nTramoped and its ring is discarded. The fine run
                    ' restarts 9 below and steps by 1. Example: coarse misses at 30 and hits at
                    ' 40, so the fine run starts at 31.
                    nTramoped = 10
                    puntosAuxi = bufferAux(miPoliOri, mispuntos, nTramoped, 10, 2, True, 100)
                    nTramoped = nTramoped - 9
                    mispuntos = bufferAux(miPoliOri, mispuntos, nTramoped, 1, 2, True, 10)
                    miPoliBis = creaPoligono(1, mispuntos)
                    ' When InterCerrado accepts the area ratio against 0.95 and 1.05, the buffered
                    ' ring is kept and hull clipping is skipped.
                    If InterCerrado(0.95, miPoliOri.Area / miPoliBis.Area, 1.05) Then GoTo salta
                    miPoliHull = ConvexHull(miPoliOri, False)
                    If miPoliBis.Count * miPoliHull.Count > 0 Then
                        ' Only the main subpolygon of the first clip piece is kept, then
                        ' simplified with sensitivity 5 and segment 50.
                        Dim lClip As ArrayList = Clipea(miPoliHull, miPoliBis)
                        If lClip.Count > 0 Then
                            miPart = CType(lClip(0), clsShapePoligono).subPoligonoPrincipal()
                            mispuntos = miPart.Enumera
                            nTramoped = 50
                            mispuntos = simplicaLang(mispuntos, 5, nTramoped)
                        End If
                    End If
                End If
salta:
                ' Same two-stage buffering, with no smoothing (nSuave 0) and a coarse limit of 50
                ' retries.
                If bEngloba Then
                    If Not mispuntos(0).Equals(mispuntos(mispuntos.Count - 1)) Then mispuntos.Add(mispuntos(0))
                    nTramoped = 10
                    puntosAuxi = bufferAux(miPoliOri, mispuntos, nTramoped, 10, 0, True, 50)
                    nTramoped = nTramoped - 9
                    mispuntos = bufferAux(miPoliOri, mispuntos, nTramoped, 1, 0, True, 10)
                End If
            End If
        End If
        Cursor.Current = Ocursor
        Return mispuntos
    End Function
    ''' <summary>
    ''' Smooths by slope with thresholds nDesde, 2·nDesde and so on up to nHasta, stopping once the
    ''' count is at most nVertex; 2 and 6 give passes 2, 4, 6. nDesde must be positive.
    ''' </summary>
    Public Function OptimizaPoligonoPend(ByVal misPuntos As ArrayList, ByVal nVertex As Integer, ByVal nDesde As Integer, ByVal nHasta As Integer) As ArrayList
        Dim ia As Integer
        For ia = nDesde To nHasta Step nDesde
            If misPuntos.Count <= nVertex Then Exit For
            misPuntos = suavizaPorPendiente(misPuntos, ia)
        Next
        Return misPuntos
    End Function
    ''' <summary>
    ''' Grows a buffer around misPuntos until relacionPolyPoly of the original against it returns 1,
    ''' adding nInc to the ByRef nBuff after each miss so the caller learns the final size. Returns
    ''' the input unchanged if it already gives 1 or if the buffer ring's area drops below 1. After
    ''' nLimiteItera misses the last ring is returned anyway. bExterior True returns nResInt, the
    ''' ring also used for the test.
    ''' </summary>
    Private Function bufferAux(ByVal miPolyOri As clsShapePoligono, ByVal misPuntos As ArrayList, ByRef nBuff As Integer, ByVal nInc As Integer, ByVal nSuave As Integer, ByVal bExterior As Boolean, ByVal nLimiteItera As Integer) As ArrayList
        Dim nResInt, nResExt As New ArrayList
        Dim nResu As Integer
        Dim ib As Integer
        Dim miPoliAux As clsShapePoligono = creaPoligono(1, misPuntos)

        nResu = relacionPolyPoly(miPolyOri, miPoliAux)
        If nResu = 1 Then
            Return misPuntos
        End If

        ' The buffer size is at least 1.
        nBuff = fMax(1, nBuff)
        ib = 0
        ' A miss within the limit jumps to sigue and loops again; any other outcome reaches Exit
        ' While. With limit L, up to L+1 buffers are tried.
        While True
            lineasBuffer(misPuntos, nBuff, nResInt, nResExt, True, nSuave)
            miPoliAux = creaPoligono(1, nResInt)
            If miPoliAux.Area < 1 Then Return misPuntos
            nResu = relacionPolyPoly(miPolyOri, miPoliAux)
            If nResu <> 1 Then
                nBuff += nInc
                ib += 1
                If ib <= nLimiteItera Then GoTo sigue
            End If
            Exit While
sigue:
        End While
        If bExterior Then
            Return nResInt
        Else
            Return nResExt
        End If
    End Function
End Module
