' Traces outlines over raster grids and turns them into point lists in map coordinates.
' calculaAnulares copies a polygon's window of a boolean grid, finds seed cells with
' puntoQueCumple, follows each boundary of true cells with calculaEnvolvente, and keeps the
' resulting parts whose area lies within limits. calculaCurvaNivel follows an elevation level
' through a single-precision grid, interpolating each point between neighbouring cell values and
' marking emitted cells in a boolean grid. Both tracers walk eight direction codes around the
' current cell and pass every point to calculaEnvolventeAux, which converts a cell plus an offset
' to coordinates, drops repeats and decides when the trace ends. That end test reads module-level
' fields that each tracer resets before its loop, so only one trace at a time can use them.
Imports funGene.funMates

Public Module funCurvas

    ''' <summary>
    ''' Returns clsShapePart polygons traced from false cells of aBOOL inside the bounding-box
    ''' window of esePoli's grid; the list is empty when no seed qualifies. The polygon grid and the
    ''' working grid are both built from the same box and from aBOOL's steps, so index (k, l) is
    ''' used for both.
    ''' </summary>
    Function calculaAnulares(ByVal esePoli As clsShapePoligono, ByVal aBOOL As clsMallaBool, ByVal nCeldas As Integer) As ArrayList


        Dim i, j, k, l As Integer
        Dim laListaPolis As ArrayList
        Dim unaParte As clsShapePart

        Dim otraMallaB As clsMallaBool
        ' Built at aBOOL's steps so that its cells line up with otraMallaB; the scan below only
        ' seeds at cells where this grid holds 2.
        Dim unaMallaP As New clsMallaPoly(esePoli, aBOOL.PasoMallaX, aBOOL.PasoMallaY, 0, True, False)

        Dim unPuntoInt As funMDT.vPuntoInt
        Dim losAnulos As New ArrayList
        ' Minimum ring area in squared map units, using PasoMallaX for both sides. With nCeldas =
        ' 4 and a step of 5 it is 4 * 25 = 100, and a ring is kept only if its area is between 100
        ' and the polygon area minus 100.
        Dim areaMinAnulo As Single = nCeldas * (aBOOL.PasoMallaX ^ 2)
        Dim nFi, nCi As Integer
        Dim nFf, nCf As Integer

        ' Row and column range of aBOOL covered by the bounding box; these bound the copy loop
        ' below.
        nFi = aBOOL.numFila(unaMallaP.yMin)
        nCi = aBOOL.numColu(unaMallaP.xMin)
        nFf = aBOOL.numFila(unaMallaP.yMax)
        nCf = aBOOL.numColu(unaMallaP.xMax)

        ' Working grid covering only the bounding box; the tracing and filling calls below get
        ' this grid, not aBOOL.
        otraMallaB = New clsMallaBool(unaMallaP.xMin, unaMallaP.yMin, unaMallaP.xMax, unaMallaP.yMax, aBOOL.PasoMallaX, aBOOL.PasoMallaY, True)

        For i = nFi To nFf
            For j = nCi To nCf
                If aBOOL.aMatriz(i, j) Then
                    ' Shifts to the working grid's 1-based indices: with nFi = 10 and nCi = 20,
                    ' aBOOL cell (12, 25) lands at (3, 6).
                    k = i - nFi + 1
                    l = j - nCi + 1
                    otraMallaB.aMatriz(k, l) = True
                End If
            Next
        Next

        ' A seed is sought only at a false working cell whose polygon-grid value is 2.
        For k = 1 To otraMallaB.Filas
            For l = 1 To otraMallaB.Colus
                If Not otraMallaB.aMatriz(k, l) Then
                    If unaMallaP.aMatriz(k, l) = 2 Then
                        ' Gives a true neighbour plus a start direction that points back at this
                        ' false cell; bbb is False when no neighbour qualifies.
                        unPuntoInt = puntoQueCumple(otraMallaB, k, l)
                        If unPuntoInt.bbb Then
                            laListaPolis = calculaEnvolvente(unPuntoInt, otraMallaB)
                            ' Traces with 10 or fewer points are dropped before any part is built.
                            If laListaPolis.Count > 10 Then
                                unaParte = funShapes.creaParte(1, laListaPolis, funCapas.TipoFormas.Poligonos)
                                ' Rejects rings that are too small, and rings that would leave
                                ' less than areaMinAnulo of the polygon's area outside them.
                                If unaParte.Area >= areaMinAnulo AndAlso unaParte.Area <= esePoli.Area - areaMinAnulo Then
                                    losAnulos.Add(unaParte)
                                End If
                            End If
                        End If
                        ' Runs for every qualifying seed cell whether or not a ring was kept, so
                        ' later cells of the scan see the grid as this call leaves it.
                        funMDT.mojaAzucarillo(otraMallaB, k, l, True)
                    End If
                End If
            Next
        Next


        Return losAnulos
    End Function
    ''' <summary>
    ''' Edge neighbours are counted first and diagonals only when at least two edge neighbours are
    ''' false. With four or more false neighbours in all, it picks the first true edge neighbour,
    ''' tried in the order (iB-1,jB), (iB,jB-1), (iB,jB+1), (iB+1,jB), whose cuentaVecinosFalse with
    ''' 2 is above 4.
    ''' </summary>
    Private Function puntoQueCumple(ByVal aBOOL As clsMallaBool, ByVal iB As Integer, ByVal jB As Integer) As funMDT.vPuntoInt
        'Devuelve un punto no agotado, de los que forman el contorno del anillo
        'Debe de estar rodeado al menos de 2 celdas falsas
        Dim nCuenta As Integer
        Dim nIi, nJj, nNn As Integer

        nCuenta = 0
        nNn = 0

        nIi = 0
        nJj = 0
        nIi = iB - 1
        nJj = jB
        If Not aBOOL.aMatriz(nIi, nJj) Then
            nCuenta += 1
        End If
        nIi = iB
        nJj = jB - 1
        If Not aBOOL.aMatriz(nIi, nJj) Then
            nCuenta += 1
        End If
        nJj = jB + 1
        If Not aBOOL.aMatriz(nIi, nJj) Then
            nCuenta += 1
        End If
        nIi = iB + 1
        nJj = jB
        If Not aBOOL.aMatriz(nIi, nJj) Then
            nCuenta += 1
        End If

        ' Diagonals are read only here, so a cell with a single false edge neighbour is rejected
        ' without them. Example: two false edge neighbours plus two false diagonals give 4, which
        ' passes the next test.
        If nCuenta >= 2 Then
            nIi = iB - 1
            nJj = jB - 1
            If Not aBOOL.aMatriz(nIi, nJj) Then
                nCuenta += 1
            End If
            nJj = jB + 1
            If Not aBOOL.aMatriz(nIi, nJj) Then
                nCuenta += 1
            End If

            nIi = iB + 1
            nJj = jB - 1
            If Not aBOOL.aMatriz(nIi, nJj) Then
                nCuenta += 1
            End If
            nJj = jB + 1
            If Not aBOOL.aMatriz(nIi, nJj) Then
                nCuenta += 1
            End If

            If nCuenta >= 4 Then
                'Siguiendo las agujas del reloj empezando por la izquierda
                'En el primer punto que cumple dejo de buscar
                nIi = iB - 1
                nJj = jB
                ' The nNn set for each neighbour is the direction code leading from that neighbour
                ' back to (iB, jB), in calculaEnvolvente's codes: 6 is row +1, 4 column +1, 8
                ' column -1 and 2 row -1. And evaluates both operands, so cuentaVecinosFalse runs
                ' even when the cell is false.
                If aBOOL.aMatriz(nIi, nJj) And aBOOL.cuentaVecinosFalse(nIi, nJj, 2) > 4 Then
                    nNn = 6
                Else
                    nIi = iB
                    nJj = jB - 1
                    If aBOOL.aMatriz(nIi, nJj) And aBOOL.cuentaVecinosFalse(nIi, nJj, 2) > 4 Then
                        nNn = 4
                    Else
                        nJj = jB + 1
                        If aBOOL.aMatriz(nIi, nJj) And aBOOL.cuentaVecinosFalse(nIi, nJj, 2) > 4 Then
                            nNn = 8
                        Else
                            nIi = iB + 1
                            nJj = jB
                            If aBOOL.aMatriz(nIi, nJj) And aBOOL.cuentaVecinosFalse(nIi, nJj, 2) > 4 Then
                                nNn = 2
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' When nothing qualifies, nIi and nJj keep the last cell tested, so callers must check bbb
        ' before using them.
        Dim unPuntoInt As funMDT.vPuntoInt
        unPuntoInt.nIi = nIi
        unPuntoInt.nJj = nJj
        unPuntoInt.nNn = nNn
        unPuntoInt.bbb = nNn > 0
        Return unPuntoInt
    End Function

    ''' <summary>
    ''' Stop key shared by both tracers and calculaEnvolventeAux: the cell and direction of a
    ''' trace's first emitted point.
    ''' </summary>
    Dim nIiP, nJjP, nNnP As Integer
    ''' <summary>
    ''' Rounded coordinates of the last point handled, used to skip consecutive duplicates.
    ''' </summary>
    Dim nXxA, nYyA As Integer
    ''' <summary>
    ''' Cell of the previous calculaEnvolventeAux call; it is set to -1 at a trace's first point so
    ''' that it cannot match a real cell.
    ''' </summary>
    Dim nIPibote, nJPibote As Integer
    ''' <summary>
    ''' Follows the level nCota through aMDT from cell (nIi, nJj) and returns PointF values in
    ''' aBool's coordinates. It walks forward until it leaves the index window or meets a cell at or
    ''' below nValorNulo. It then reverses the gathered points and walks the other way from the
    ''' first emitting cell, stopping at the second such exit. Each emitted cell is set True in
    ''' aBool, so a later search that starts on a traced cell stops before it has two points.
    ''' </summary>
    Function calculaCurvaNivel(ByVal nIi As Integer, ByVal nJj As Integer, ByVal nCota As Single, ByVal nIiMin As Integer, ByVal nJjMin As Integer, ByVal nIiMax As Integer, ByVal nJjMax As Integer, ByRef aBool As clsMallaBool, ByRef aMDT As clsMallaSingle) As ArrayList

        Dim bPararLaBusquedaDeInicio As Boolean
        Dim listaPuntos As New ArrayList
        Dim nI, nJ As Integer
        Dim bCambioPaso, bCambioSentido As Boolean
        Dim nSentido As Integer
        Dim nIiDest, nJjDest, nNnDest As Integer
        Dim nCota1, nCota2, nCota3 As Single
        Dim nSaturacion As Single
        Dim bTiene As Boolean
        Dim nIncX, nIncY As Single
        Dim nValorNulo As Single
        Dim nPasoMalla As Integer

        Dim listaAux As New ArrayList
        Dim LOS As PointF

        ' Only PasoMallaX is read, so the Y step never enters the interpolation; being an Integer,
        ' a fractional step is rounded here.
        nPasoMalla = aMDT.PasoMallaX
        nValorNulo = aMDT.ValorNulo

        nSentido = 1
        'Vamos a buscar el punto de partida nIi,nNj
        nI = nIi
        nJ = nJj
        ' bCambioSentido is False on the forward walk and True after the reversal; bTiene stays
        ' True until the first point is emitted, which records the restart state.
        bCambioSentido = False
        bTiene = True
        ' Resets the shared stop key before calculaEnvolventeAux reads it; a key left from an
        ' earlier trace could otherwise end this one at once.
        nIiP = 0
        nJjP = 0
        nNnP = 0
        nXxA = 0
        nYyA = 0
        nIPibote = 0
        nJPibote = 0
        Do

            bCambioPaso = False
            ' Directions are (row, column) offsets: 1 (-1,-1), 2 (-1,0), 3 (-1,+1), 4 (0,+1), 5
            ' (+1,+1), 6 (+1,0), 7 (+1,-1), 8 (0,-1). Odd cases test two edge cells and the
            ' diagonal; even cases test one edge cell.
            Select Case nSentido
                Case 1
                    'Miro primero los que tiene en contacto directo
                    nCota1 = IIf(Not bCambioSentido, aMDT(nI, nJ - 1), aMDT(nI - 1, nJ))
                    nCota2 = aMDT(nI - 1, nJ - 1)
                    nCota3 = IIf(Not bCambioSentido, aMDT(nI - 1, nJ), aMDT(nI, nJ - 1))
                    ' A neighbour accepted by InterAbierto becomes the current cell; the direction
                    ' stored here is stepped once more at the bottom of the loop before the next
                    ' test.
                    If InterAbierto(Of Single)(nValorNulo, nCota1, nCota) Then
                        nI = IIf(Not bCambioSentido, nI, nI - 1)
                        nJ = IIf(Not bCambioSentido, nJ - 1, nJ)
                        nSentido = 5
                    ElseIf InterAbierto(Of Single)(nValorNulo, nCota2, nCota) Then
                        nI = nI - 1
                        nJ = nJ - 1
                        nSentido = 5
                    ElseIf InterAbierto(Of Single)(nValorNulo, nCota3, nCota) Then
                        nI = IIf(Not bCambioSentido, nI - 1, nI)
                        nJ = IIf(Not bCambioSentido, nJ, nJ - 1)
                        nSentido = IIf(Not bCambioSentido, 7, 3)
                    Else
                        ' Only when no neighbour qualified and the current cell does is a point
                        ' interpolated toward the diagonal.
                        If InterAbierto(Of Single)(nValorNulo, aMDT(nI, nJ), nCota) Then
                            ' A null diagonal is entered without a point; the window test below
                            ' then sees its null value and reverses or ends the walk.
                            If nCota2 <= nValorNulo Then
                                nI = nI - 1
                                nJ = nJ - 1
                            Else
                                ' Example: current 100, diagonal 110, nCota 104, step 5 give
                                ' (104-100)/(110-100)*5 = 2, so the point sits 2 units back in
                                ' both X and Y.
                                nSaturacion = (nCota - aMDT(nI, nJ)) / (nCota2 - aMDT(nI, nJ))
                                nSaturacion *= nPasoMalla
                                nIncY = -nSaturacion
                                nIncX = -nSaturacion
                                bCambioPaso = True
                                ' Only the first emitted point records the cell and direction that
                                ' the reverse walk restarts from.
                                If bTiene Then
                                    nIiDest = nI
                                    nJjDest = nJ
                                    nNnDest = nSentido
                                    bTiene = False
                                End If
                            End If
                        End If
                    End If
                Case 2
                    ' Edge directions interpolate along one axis; here nIncX stays 0 and only Y
                    ' moves back.
                    nCota2 = aMDT(nI - 1, nJ)
                    If InterAbierto(Of Single)(nValorNulo, nCota2, nCota) Then
                        nI = nI - 1
                        ' The value set here plus the closing step makes the next search direction
                        ' 8 going forward or 4 in reverse.
                        nSentido = IIf(Not bCambioSentido, 7, 5)
                    Else
                        If InterAbierto(Of Single)(nValorNulo, aMDT(nI, nJ), nCota) Then
                            If nCota2 <= nValorNulo Then
                                nI = nI - 1
                            Else
                                nSaturacion = (nCota - aMDT(nI, nJ)) / (nCota2 - aMDT(nI, nJ))
                                nSaturacion *= nPasoMalla
                                nIncY = -nSaturacion
                                nIncX = 0
                                bCambioPaso = True
                                If bTiene Then
                                    nIiDest = nI
                                    nJjDest = nJ
                                    nNnDest = nSentido
                                    bTiene = False
                                End If
                            End If
                        End If
                    End If
                Case 3
                    nCota1 = IIf(Not bCambioSentido, aMDT(nI - 1, nJ), aMDT(nI, nJ + 1))
                    nCota2 = aMDT(nI - 1, nJ + 1)
                    nCota3 = IIf(Not bCambioSentido, aMDT(nI, nJ + 1), aMDT(nI - 1, nJ))
                    If InterAbierto(Of Single)(nValorNulo, nCota1, nCota) Then
                        nI = IIf(Not bCambioSentido, nI - 1, nI)
                        nJ = IIf(Not bCambioSentido, nJ, nJ + 1)
                        nSentido = 7
                    ElseIf InterAbierto(Of Single)(nValorNulo, nCota2, nCota) Then
                        nI = nI - 1
                        nJ = nJ + 1
                        nSentido = 7
                    ElseIf InterAbierto(Of Single)(nValorNulo, nCota3, nCota) Then
                        nI = IIf(Not bCambioSentido, nI, nI - 1)
                        nJ = IIf(Not bCambioSentido, nJ + 1, nJ)
                        nSentido = IIf(Not bCambioSentido, 1, 5)
                    Else
                        If InterAbierto(Of Single)(nValorNulo, aMDT(nI, nJ), nCota) Then
                            If nCota2 <= nValorNulo Then
                                nI = nI - 1
                                nJ = nJ + 1
                            Else
                                nSaturacion = (nCota - aMDT(nI, nJ)) / (nCota2 - aMDT(nI, nJ))
                                nSaturacion *= nPasoMalla
                                nIncY = -nSaturacion
                                ' Toward (-1,+1) the point moves back in Y and forward in X.
                                nIncX = nSaturacion
                                bCambioPaso = True
                                If bTiene Then
                                    nIiDest = nI
                                    nJjDest = nJ
                                    nNnDest = nSentido
                                    bTiene = False
                                End If
                            End If
                        End If
                    End If
                Case 4
                    nCota2 = aMDT(nI, nJ + 1)
                    If InterAbierto(Of Single)(nValorNulo, nCota2, nCota) Then
                        nJ = nJ + 1
                        nSentido = IIf(Not bCambioSentido, 1, 7)
                    Else
                        If InterAbierto(Of Single)(nValorNulo, aMDT(nI, nJ), nCota) Then
                            If nCota2 <= nValorNulo Then
                                nJ = nJ + 1
                            Else
                                nSaturacion = (nCota - aMDT(nI, nJ)) / (nCota2 - aMDT(nI, nJ))
                                nSaturacion *= nPasoMalla
                                ' Toward column +1 the point moves only in X.
                                nIncY = 0
                                nIncX = nSaturacion
                                bCambioPaso = True
                                If bTiene Then
                                    nIiDest = nI
                                    nJjDest = nJ
                                    nNnDest = nSentido
                                    bTiene = False
                                End If
                            End If
                        End If
                    End If
                Case 5
                    nCota1 = IIf(Not bCambioSentido, aMDT(nI, nJ + 1), aMDT(nI + 1, nJ))
                    nCota2 = aMDT(nI + 1, nJ + 1)
                    nCota3 = IIf(Not bCambioSentido, aMDT(nI + 1, nJ), aMDT(nI, nJ + 1))
                    If InterAbierto(Of Single)(nValorNulo, nCota1, nCota) Then
                        nI = IIf(Not bCambioSentido, nI, nI + 1)
                        nJ = IIf(Not bCambioSentido, nJ + 1, nJ)
                        nSentido = 1
                    ElseIf InterAbierto(Of Single)(nValorNulo, nCota2, nCota) Then
                        nI = nI + 1
                        nJ = nJ + 1
                        nSentido = 1
                    ElseIf InterAbierto(Of Single)(nValorNulo, nCota3, nCota) Then
                        nI = IIf(Not bCambioSentido, nI + 1, nI)
                        nJ = IIf(Not bCambioSentido, nJ, nJ + 1)
                        nSentido = IIf(Not bCambioSentido, 3, 7)
                    Else
                        If InterAbierto(Of Single)(nValorNulo, aMDT(nI, nJ), nCota) Then
                            If nCota2 <= nValorNulo Then
                                nI = nI + 1
                                nJ = nJ + 1
                            Else
                                nSaturacion = (nCota - aMDT(nI, nJ)) / (nCota2 - aMDT(nI, nJ))
                                nSaturacion *= nPasoMalla
                                ' Toward (+1,+1) both offsets are positive.
                                nIncY = nSaturacion
                                nIncX = nSaturacion
                                bCambioPaso = True
                                If bTiene Then
                                    nIiDest = nI
                                    nJjDest = nJ
                                    nNnDest = nSentido
                                    bTiene = False
                                End If
                            End If
                        End If
                    End If
                Case 6
                    nCota2 = aMDT(nI + 1, nJ)
                    If InterAbierto(Of Single)(nValorNulo, nCota2, nCota) Then
                        nI = nI + 1
                        nSentido = IIf(Not bCambioSentido, 3, 1)
                    Else
                        If InterAbierto(Of Single)(nValorNulo, aMDT(nI, nJ), nCota) Then
                            If nCota2 <= nValorNulo Then
                                nI = nI + 1
                            Else
                                nSaturacion = (nCota - aMDT(nI, nJ)) / (nCota2 - aMDT(nI, nJ))
                                nSaturacion *= nPasoMalla
                                ' Toward row +1 the point moves only in Y.
                                nIncY = nSaturacion
                                nIncX = 0
                                bCambioPaso = True
                                If bTiene Then
                                    nIiDest = nI
                                    nJjDest = nJ
                                    nNnDest = nSentido
                                    bTiene = False
                                End If
                            End If
                        End If
                    End If
                Case 7
                    nCota1 = IIf(Not bCambioSentido, aMDT(nI + 1, nJ), aMDT(nI, nJ - 1))
                    nCota2 = aMDT(nI + 1, nJ - 1)
                    nCota3 = IIf(Not bCambioSentido, aMDT(nI, nJ - 1), aMDT(nI + 1, nJ))
                    If InterAbierto(Of Single)(nValorNulo, nCota1, nCota) Then
                        nI = IIf(Not bCambioSentido, nI + 1, nI)
                        nJ = IIf(Not bCambioSentido, nJ, nJ - 1)
                        nSentido = 3
                    ElseIf InterAbierto(Of Single)(nValorNulo, nCota2, nCota) Then
                        nI = nI + 1
                        nJ = nJ - 1
                        nSentido = 3
                    ElseIf InterAbierto(Of Single)(nValorNulo, nCota3, nCota) Then
                        nI = IIf(Not bCambioSentido, nI, nI + 1)
                        nJ = IIf(Not bCambioSentido, nJ - 1, nJ)
                        nSentido = IIf(Not bCambioSentido, 5, 1)
                    Else
                        If InterAbierto(Of Single)(nValorNulo, aMDT(nI, nJ), nCota) Then
                            If nCota2 <= nValorNulo Then
                                nI = nI + 1
                                nJ = nJ - 1
                            Else
                                nSaturacion = (nCota - aMDT(nI, nJ)) / (nCota2 - aMDT(nI, nJ))
                                nSaturacion *= nPasoMalla
                                ' Toward (+1,-1) Y grows and X shrinks.
                                nIncY = nSaturacion
                                nIncX = -nSaturacion
                                bCambioPaso = True
                                If bTiene Then
                                    nIiDest = nI
                                    nJjDest = nJ
                                    nNnDest = nSentido
                                    bTiene = False
                                End If
                            End If
                        End If
                    End If
                Case 8
                    nCota2 = aMDT(nI, nJ - 1)
                    If InterAbierto(Of Single)(nValorNulo, nCota2, nCota) Then
                        nJ = nJ - 1
                        nSentido = IIf(Not bCambioSentido, 5, 3)
                    Else
                        If InterAbierto(Of Single)(nValorNulo, aMDT(nI, nJ), nCota) Then
                            If nCota2 <= nValorNulo Then
                                nJ = nJ - 1
                            Else
                                nSaturacion = (nCota - aMDT(nI, nJ)) / (nCota2 - aMDT(nI, nJ))
                                nSaturacion *= nPasoMalla
                                nIncY = 0
                                ' Toward column -1 only X moves back.
                                nIncX = -nSaturacion
                                bCambioPaso = True
                                If bTiene Then
                                    nIiDest = nI
                                    nJjDest = nJ
                                    nNnDest = nSentido
                                    bTiene = False
                                End If
                            End If
                        End If
                    End If
            End Select

            ' Only an interpolated point goes to calculaEnvolventeAux; its True result ends the
            ' trace.
            If bCambioPaso Then
                bPararLaBusquedaDeInicio = calculaEnvolventeAux(listaPuntos, nI, nJ, nSentido, nIncY, nIncX, aBool, False)
            End If

            ' This flag is only assigned on an emitting pass and otherwise keeps its value; once
            ' True the loop exits on that pass.
            If bPararLaBusquedaDeInicio Then
                Exit Do
            End If
            ' Leaving the window or reaching a null cell ends the walk if it is already reversed
            ' or nothing has been emitted; otherwise it starts the second side.
            If nI < nIiMin Or nI > nIiMax Or nJ < nJjMin Or nJ > nJjMax Or aMDT(nI, nJ) <= nValorNulo Then
                If bCambioSentido Or listaPuntos.Count = 0 Then
                    Exit Do
                Else
                    ' Reverses the gathered points so the second side appends beyond the first
                    ' point; nSentido is the loop index here, which is why it is reassigned only
                    ' after the copy.
                    listaAux.Clear()
                    For nSentido = (listaPuntos.Count - 1) To 0 Step -1
                        LOS = CType(listaPuntos.Item(nSentido), PointF)
                        listaAux.Add(LOS)
                    Next
                    listaPuntos.Clear()
                    For Each LOS In listaAux
                        listaPuntos.Add(LOS)
                    Next
                    bCambioSentido = True
                    ' Restart state; the decrement below makes the first reverse direction nNnDest
                    ' - 1, so 1 becomes 8.
                    nSentido = nNnDest
                    nI = nIiDest
                    nJ = nJjDest
                End If
            End If
            ' Forward walks rotate 1 to 8 and reverse walks 8 to 1, wrapping at both ends.
            If bCambioSentido Then
                nSentido -= 1
                If nSentido = 0 Then
                    nSentido = 8
                End If
            Else
                nSentido += 1
                If nSentido = 9 Then
                    nSentido = 1
                End If
            End If

        Loop

        ' Empty when the start cell never meets the level or was already marked in aBool.
        Return listaPuntos
    End Function

    ''' <summary>
    ''' Follows the edge of the true region of aBOOL from a seed given by puntoQueCumple and returns
    ''' points half a step off the boundary cells, in aBOOL's coordinates. At each cell the
    ''' neighbours for the current direction are tried; a true one becomes the current cell,
    ''' otherwise a point is emitted, and the direction then advances by one. It ends when
    ''' calculaEnvolventeAux meets the first emitted cell and direction again.
    ''' </summary>
    Function calculaEnvolvente(ByVal miPuntoIni As funMDT.vPuntoInt, ByRef aBOOL As clsMallaBool) As ArrayList

        Dim bTerminar As Boolean

        Dim nI, nJ As Integer
        Dim nSentido As Integer

        Dim nPasoMalla As Integer

        Dim listaPuntos As ArrayList

        Dim mitadPaso As Single

        nPasoMalla = aBOOL.PasoMallaX
        listaPuntos = New ArrayList

        ' Single division: a step of 5 gives 2.5, not 2.
        mitadPaso = nPasoMalla / 2

        nSentido = miPuntoIni.nNn
        nI = miPuntoIni.nIi
        nJ = miPuntoIni.nJj

        ' Resets the shared stop key; calculaEnvolventeAux stores it again at the first emitted
        ' point.
        nIiP = 0
        nJjP = 0
        nNnP = 0
        nXxA = 0
        nYyA = 0
        nIPibote = 0
        nJPibote = 0
        Do
            Select Case nSentido
                Case 1
                    'Primero miro si en el superior tiene
                    If aBOOL(nI, nJ - 1) Then
                        nJ = nJ - 1
                        nSentido = 5
                    ElseIf aBOOL(nI - 1, nJ - 1) Then
                        nI = nI - 1
                        nJ = nJ - 1
                        nSentido = 5
                    ElseIf aBOOL(nI - 1, nJ) Then
                        nI = nI - 1
                        nSentido = 7
                    Else
                        ' No true cell this way: a point is emitted half a step back in both axes;
                        ' bRespetoBool True leaves aBOOL unchanged.
                        bTerminar = calculaEnvolventeAux(listaPuntos, nI, nJ, nSentido, -mitadPaso, -mitadPaso, aBOOL, True)
                    End If
                Case 2
                    If aBOOL(nI - 1, nJ) Then
                        nI = nI - 1
                        nSentido = 7
                    Else
                        ' Edge directions emit the midpoint of that cell side, offset along one
                        ' axis only.
                        bTerminar = calculaEnvolventeAux(listaPuntos, nI, nJ, nSentido, -mitadPaso, 0, aBOOL, True)
                    End If
                Case 3
                    If aBOOL(nI - 1, nJ) Then
                        nI = nI - 1
                        nSentido = 7
                    ElseIf aBOOL(nI - 1, nJ + 1) Then
                        nI = nI - 1
                        nJ = nJ + 1
                        nSentido = 7
                    ElseIf aBOOL(nI, nJ + 1) Then
                        nJ = nJ + 1
                        nSentido = 1
                    Else
                        bTerminar = calculaEnvolventeAux(listaPuntos, nI, nJ, nSentido, -mitadPaso, mitadPaso, aBOOL, True)
                    End If
                Case 4
                    If aBOOL(nI, nJ + 1) Then
                        nJ = nJ + 1
                        nSentido = 1
                    Else
                        bTerminar = calculaEnvolventeAux(listaPuntos, nI, nJ, nSentido, 0, mitadPaso, aBOOL, True)
                    End If
                Case 5
                    If aBOOL(nI, nJ + 1) Then
                        nJ = nJ + 1
                        nSentido = 1
                    ElseIf aBOOL(nI + 1, nJ + 1) Then
                        nI = nI + 1
                        nJ = nJ + 1
                        nSentido = 1
                    ElseIf aBOOL(nI + 1, nJ) Then
                        nI = nI + 1
                        nSentido = 3
                    Else
                        bTerminar = calculaEnvolventeAux(listaPuntos, nI, nJ, nSentido, mitadPaso, mitadPaso, aBOOL, True)
                    End If
                Case 6
                    If aBOOL(nI + 1, nJ) Then
                        nI = nI + 1
                        nSentido = 3
                    Else
                        bTerminar = calculaEnvolventeAux(listaPuntos, nI, nJ, nSentido, mitadPaso, 0, aBOOL, True)
                    End If
                Case 7
                    If aBOOL(nI + 1, nJ) Then
                        nI = nI + 1
                        nSentido = 3
                    ElseIf aBOOL(nI + 1, nJ - 1) Then
                        nI = nI + 1
                        nJ = nJ - 1
                        nSentido = 3
                    ElseIf aBOOL(nI, nJ - 1) Then
                        nJ = nJ - 1
                        nSentido = 5
                    Else
                        bTerminar = calculaEnvolventeAux(listaPuntos, nI, nJ, nSentido, mitadPaso, -mitadPaso, aBOOL, True)
                    End If
                Case 8
                    If aBOOL(nI, nJ - 1) Then
                        nJ = nJ - 1
                        nSentido = 5
                    Else
                        bTerminar = calculaEnvolventeAux(listaPuntos, nI, nJ, nSentido, 0, -mitadPaso, aBOOL, True)
                    End If
            End Select

            ' The direction advances even after a move, and the end test follows, so the final
            ' point is already in the list.
            nSentido += 1
            If nSentido = 9 Then
                nSentido = 1
            End If
            If bTerminar Then
                Exit Do
            End If
        Loop

        ' On return to the first cell and direction the same point is added again, which closes
        ' the outline, unless it equals the point before it.
        Return listaPuntos
    End Function
    ''' <summary>
    ''' Turns cell (nIi, nJj) plus the offsets into a rounded map point, appends it and returns True
    ''' when the trace should end. With bRespetoBool True the grid is only read and every point is
    ''' accepted; with it False each emitted cell is set True, and a marked cell ends the trace
    ''' while fewer than two points exist, unless it is the first or previous cell.
    ''' </summary>
    Private Function calculaEnvolventeAux(ByRef listaPuntos As ArrayList, ByVal nIi As Integer, ByVal nJj As Integer, ByVal nNn As Integer, ByVal nIncY As Single, ByVal nIncX As Single, ByRef aBOOL As clsMallaBool, ByVal bRespetoBool As Boolean) As Boolean

        Dim bTerminar As Boolean
        Dim bMismoK As Boolean
        Dim bMismoPunto As Boolean

        Dim xMin, yMin As Single

        Dim unPunto As PointF

        Dim nPosiX, nPosiY As Integer
        Dim nPasoMalla As Integer


        xMin = aBOOL.xMin
        yMin = aBOOL.yMin
        nPasoMalla = aBOOL.PasoMallaX

        ' nPosiY is the X coordinate, from xMin and the column, and nPosiX the Y coordinate, from
        ' yMin and the row. CInt rounds half to even: xMin 1000, step 5, column 3 and nIncX 2.5
        ' give 1012.5, stored as 1012.
        nPosiY = CInt(xMin + ((nJj - 1) * nPasoMalla) + nIncX)
        nPosiX = CInt(yMin + ((nIi - 1) * nPasoMalla) + nIncY)

        ' Ends when the first emitted cell and direction recur; the count test keeps the first
        ' call, made before the key is stored, from matching.
        bTerminar = (nIiP = nIi And nJjP = nJj And nNnP = nNn) And listaPuntos.Count > 0
        ' Compared with the previous rounded point so consecutive duplicates are not appended.
        bMismoPunto = (nXxA = nPosiY And nYyA = nPosiX) And listaPuntos.Count > 0
        bMismoK = (nIiP = nIi And nJjP = nJj) And listaPuntos.Count > 0

        ' First point of a trace: stores the stop key and clears the previous cell to -1.
        If listaPuntos.Count = 0 Then
            nIiP = nIi
            nJjP = nJj
            nNnP = nNn
            nIPibote = -1
            nJPibote = -1
        End If

        'Esto es para curvas de nivel
        bMismoK = bMismoK Or nIPibote = nIi And nJPibote = nJj
        ' And binds tighter than Or, so the line above adds the case where the previous call used
        ' this same cell; with bRespetoBool True the test below always passes.
        bMismoK = bMismoK Or bRespetoBool

        ' Accepted when the cell is unmarked, is the first or previous cell, or the list already
        ' holds two points; otherwise nothing is added and the trace ends, as when a level search
        ' starts on a cell traced earlier.
        If Not aBOOL(nIi, nJj) Or bMismoK Or listaPuntos.Count > 1 Then
            If Not bMismoPunto Then
                unPunto = New PointF(nPosiY, nPosiX)
                listaPuntos.Add(unPunto)
                If Not bRespetoBool Then
                    ' Marks the cell so that later level searches starting there stop at once.
                    aBOOL(nIi, nJj) = True
                End If
            End If
        Else
            bTerminar = True
        End If

        ' Updated even when the point was skipped or refused, so the next call compares against
        ' this position and cell.
        nXxA = nPosiY
        nYyA = nPosiX
        nIPibote = nIi
        nJPibote = nJj

        Return bTerminar

    End Function

End Module
