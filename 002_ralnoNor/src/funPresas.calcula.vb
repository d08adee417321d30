Imports System.Drawing
Imports funGene
Imports funGene.funTopo
Imports brimeTec
Imports brimeTec.funCurvas
Imports brimeTec.funMDT

Partial Public Module funPresas

    ''' <summary>
    ''' Dam of height nAlto at the grid cell of (nXX, nYY), on the grids aMDT, aORI and aBOOL
    ''' already loaded. The crest level is the cell's elevation plus nAlto. The contour at that
    ''' level, traced within 1000 units of the point from the first cell east of the point on its
    ''' row whose ground reaches the crest, is closed by the shortest chord through the
    ''' point (calculaCerrada): its ends are the dam's left and right points and its length the
    ''' width. The cells on the chord at or below the crest that do not drain downstream seed the
    ''' reservoir, grown upstream below the crest (calculaSuper). Surface in square units and
    ''' volume in cubic units (cells times the cell area); embalse is the outline of the flooded
    ''' cells. With bCuenca the catchment is grown on from the flooded cells.
    ''' </summary>
    Function calculaPresa(ByVal nXX As Double, ByVal nYY As Double, ByVal nAlto As Integer,
                          Optional ByVal bCuenca As Boolean = False) As vPresa
        Dim miPresa As vPresa
        Dim nIi, nJj, nVentana, nIiMin, nJjMin, nIiMax, nJjMax, nCeldas As Integer
        Dim nCota, nVolumen As Single
        Dim pIzda, pDcha As PointF
        Dim nOrienta As Byte, aOrienta(2) As Byte

        miPresa.bPosible = False
        miPresa.nAlto = nAlto
        miPresa.puntoCent = New PointF(CSng(nXX), CSng(nYY))

        nIi = aMDT.numFila(nYY)
        nJj = aMDT.numColu(nXX)
        If Not aMDT.estoyDentroMargen(nIi, nJj) Then Return miPresa

        nCota = aMDT.valor(nIi, nJj) + nAlto
        miPresa.nCota = nCota

        '-- curva de nivel de la coronación alrededor del punto: se traza desde la primera celda
        '-- de la fila de la presa, hacia el este, cuyo terreno alcanza la coronación
        Dim nJjCurva As Integer = nJj
        Do While nJjCurva < aMDT.Colus AndAlso aMDT.valor(nIi, nJjCurva) < nCota
            nJjCurva += 1
        Loop
        If aMDT.valor(nIi, nJjCurva) < nCota Then Return miPresa
        nVentana = CInt(1000 / aMDT.PasoMallaX) + 1
        aBOOL.iniMatriz(False)
        Dim miCurva As ArrayList = calculaCurvaNivel(nIi, nJjCurva, nCota,
                                                     Math.Max(1, nIi - nVentana), Math.Max(1, nJj - nVentana),
                                                     Math.Min(aMDT.Filas, nIi + nVentana), Math.Min(aMDT.Colus, nJj + nVentana),
                                                     aBOOL, aMDT)
        If miCurva Is Nothing OrElse miCurva.Count < 3 Then Return miPresa

        miPresa.curva = calculaCerrada(nXX, nYY, miCurva, pIzda, pDcha)
        If miPresa.curva.Count < 3 Then Return miPresa
        miPresa.puntoIzda = pIzda
        miPresa.puntoDcha = pDcha
        miPresa.nAncho = CSng(distPuntoPunto(pIzda, pDcha))

        '-- celdas de la cerrada que no vierten aguas abajo (la dirección del cauce y sus dos vecinas)
        nOrienta = CByte(aORI.valor(nIi, nJj))
        aOrienta(0) = nOrienta
        aOrienta(1) = CByte(If(nOrienta <= 1, 8, nOrienta - 1))
        aOrienta(2) = CByte(If(nOrienta >= 8, 1, nOrienta + 1))
        Dim miCerrada As ArrayList = cargaCerrada(pIzda, pDcha, nCota, nOrienta, aOrienta)

        '-- vaso: desde la cerrada hacia aguas arriba por debajo de la coronación
        Dim misPuntos As ArrayList = calculaPresaAux2(nIi, nJj, nCota, miCerrada, nIiMin, nJjMin, nIiMax, nJjMax, nVolumen)
        nCeldas = calculaSuper(nCota, nIiMin, nJjMin, nIiMax, nJjMax, nVolumen, misPuntos)
        If nCeldas < 2 Then Return miPresa

        miPresa.nSuperficie = CSng(nCeldas * aMDT.PasoMallaX * aMDT.PasoMallaY)
        miPresa.nVolumen = CDbl(nVolumen) * aMDT.PasoMallaX * aMDT.PasoMallaY
        miPresa.nAltuMed = nVolumen / nCeldas

        Dim miVecino As vPuntoInt = aBOOL.buscaVecinoOptimo(nIi, nJj)
        If Not miVecino.bbb Then Return miPresa
        miPresa.embalse = calculaEnvolvente(miVecino, aBOOL)
        If miPresa.embalse Is Nothing OrElse miPresa.embalse.Count < 3 Then Return miPresa

        If bCuenca Then
            Dim miCuenca As vPresa = calculaCuencaVertienteMalla(nIi, nJj, misPuntos)
            If Not miCuenca.bPosible Then Return miPresa
            miPresa.cuenca = miCuenca.cuenca
            miPresa.nCuenca = miCuenca.nCuenca
        End If

        miPresa.bPosible = True
        Return miPresa
    End Function

    ''' <summary>
    ''' True when b lies within nTole of the segment a–c: the three are aligned and b sits
    ''' between the other two.
    ''' </summary>
    Private Function PuntosAlineados(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF, ByVal nTole As Single) As Boolean
        Return distPuntoSegmento(b, a, c) <= nTole
    End Function

    ''' <summary>
    ''' Relation of the nDim×nDim block of cells centred on row i, column j of the grid with
    ''' origin (nXMin, nYMin) and step nPasoM to the polygon, as relacionPolyPoly gives it:
    ''' -1 apart, 0 crossing, 1 block inside the polygon, 2 polygon inside the block.
    ''' </summary>
    Private Function relacionCuadradoMallaPoligono(ByVal nDim As Integer, ByVal i As Integer, ByVal j As Integer,
                                                   ByVal nXMin As Double, ByVal nYMin As Double,
                                                   ByVal nXMax As Double, ByVal nYMax As Double,
                                                   ByVal nPasoM As Double, ByVal miPoli As clsShapePoligono) As Integer
        Dim nSemi As Integer = nDim \ 2
        ' Same cell centres as the mask of calcuCuencaAportaAux_1: columns j - nSemi .. j - nSemi + nDim - 1.
        Dim x1 As Single = CSng(nXMin + (j - nSemi) * nPasoM), x2 As Single = CSng(nXMin + (j - nSemi + nDim - 1) * nPasoM)
        Dim y1 As Single = CSng(nYMin + (i - nSemi) * nPasoM), y2 As Single = CSng(nYMin + (i - nSemi + nDim - 1) * nPasoM)
        Dim miCuadro As clsShapePoligono = funShapes.creaPoligono(1, New PointF() {
            New PointF(x1, y1), New PointF(x1, y2), New PointF(x2, y2), New PointF(x2, y1), New PointF(x1, y1)})
        Return funTopoPlus.relacionPolyPoly(miCuadro, miPoli)
    End Function

End Module
