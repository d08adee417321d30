' Reads, writes, resamples, merges and smooths regular grids of Single values (clsMallaSingle),
' builds them from XYZ point files, estimates values from nearest neighbours by inverse-distance
' weighting or a kriging-style linear system, and rasterises polygons into labelled cells. Grids
' move between a binary layout with a 148-byte header, the DSAA text layout and in-memory matrices
' indexed from 1, and the file readers catch errors in their Try blocks and return Nothing.
' Neighbour searches build vPuntoVecino lists sorted by comparaVecinos and feed them to
' calculaValorPromedio or the raster routines, with parametrosVariograma supplying the slope and
' nugget of their linear systems. The polygon routines trace outlines as 1, flood regions with
' mojaAzucarillo and then absorb small patches with the region-walking helpers. Besides two
' rounding constants, the only shared state is the Static locals in grabaMalla and
' rellenaPoligono.
Imports System.Text
Imports System.Math
Imports System.IO
Imports System.Drawing
Imports funGene.funMates
Imports braraZo.funVarios
Imports funGene.funTopo
Imports funGene.funCadenas
Imports funGene.funGene
Imports funGene.funMatriz
Imports funGene.funExtensiones
Imports funGene.funDeclara

Public Module funMDT
    ''' <summary>
    ''' Fractions of one step that normalizaUTM_defecto subtracts (0.55) and normalizaUTM_exceso
    ''' adds (0.5) before rounding to the nearest multiple. With a step of 10, the value 23 becomes
    ''' 20 going down ((23 - 5.5) / 10 = 1.75, rounded to 2) and 30 going up ((23 + 5) / 10 = 2.8,
    ''' rounded to 3).
    ''' </summary>
    Private Const nAjusMin As Single = 0.55
    Private Const nAjusMax As Single = 0.5

#Region " Métodos de datos binarios"

#Region " Manejo de mallas"

    ''' <summary>
    ''' Checks that a binary grid file exists and that its header describes a grid with rows and
    ''' columns, reading only the 148-byte header through LecturaCabeceraBinaria. Returns True only
    ''' when fExisteArchi reports 2 and the header gives a nonzero Filas * Colus. An unreadable or
    ''' empty header also shows a message built from eseTitulo, while any other fExisteArchi result
    ''' returns False without a message. eseArchivo is passed ByRef but is not changed here.
    ''' </summary>
    Public Function DaButiAux(ByRef eseArchivo As funGene.clsArchivo,
                              ByVal eseTitulo As String) As Boolean
        Dim cMalla As clsMallaSingle
        Dim byteExisteBin As Byte = 0

        byteExisteBin = fExisteArchi(eseArchivo, eseArchivo.PathArchivo)
        Select Case byteExisteBin
            Case 2 'Es Fichero
                cMalla = LecturaCabeceraBinaria(eseArchivo.NombreCompleto)
                If cMalla Is Nothing OrElse cMalla.Filas * cMalla.Colus = 0 Then
                    MsgBox(eseTitulo & " no se puede leer o no es correcto.")
                Else
                    cMalla = Nothing
                    Return True
                End If
            Case 0

        End Select

        Return False
    End Function
    ''' <summary>
    ''' Math.Round rounds halves to the even integer, so with a step of 10 the value 25 gives 2.5,
    ''' rounds to 2 and returns 20, while 35 gives 3.5, rounds to 4 and returns 40.
    ''' </summary>
    Public Function normalizaUTM(ByVal nXY As Single,
                                 ByVal _Paso As Integer) As Single
        '**********************************************************
        '** Ajusta la coordenada al múltiplo del paso más cercano
        '**********************************************************
        Return Round(nXY / _Paso) * _Paso
    End Function
    ''' <summary>
    ''' Rounds up to a multiple of _Paso. Any nonzero remainder, fractional ones included, makes the
    ''' If true, and adding nAjusMax (half a step) before rounding pushes the value past the
    ''' midpoint: with a step of 10, 21 gives 2.6 and 29 gives 3.4, and both round to 3 for 30.
    ''' Exact multiples go through the Else branch and return unchanged.
    ''' </summary>
    Public Function normalizaUTM_exceso(ByVal nXY As Single,
                                        ByVal _Paso As Integer) As Single
        '*****************************************************************
        '** Ajusta la coordenada a un múltiplo del paso, por exceso
        '*****************************************************************
        If nXY Mod _Paso Then
            Return Round((nXY + _Paso * nAjusMax) / _Paso) * _Paso
        Else
            Return nXY
        End If
    End Function
    ''' <summary>
    ''' Rounds down the same way, subtracting nAjusMin (0.55 of a step) before rounding. With a step
    ''' of 10, 21 gives (21 - 5.5) / 10 = 1.55 and 29 gives 2.35, and both round to 2 for 20. Exact
    ''' multiples are returned as they are.
    ''' </summary>
    Public Function normalizaUTM_defecto(ByVal nXY As Single,
                                         ByVal _Paso As Integer) As Single
        '*****************************************************************
        '** Ajusta la coordenada a un múltiplo del paso, por defecto
        '*****************************************************************
        If nXY Mod _Paso Then
            Return Round((nXY - _Paso * nAjusMin) / _Paso) * _Paso
        Else
            Return nXY
        End If
    End Function
    ''' <summary>
    ''' Builds a new grid with malla1's extent, steps and null value. A cell keeps malla1's value
    ''' only when it lies in the row and column window that covers malla2's bounding box and malla2
    ''' holds a non-null value at that cell's coordinates; every other cell becomes
    ''' malla1.ValorNulo. Neither input is modified, and ValorMin and ValorMax are recomputed over
    ''' the kept cells only.
    ''' </summary>
    Public Function clipeaMalla(ByVal malla1 As clsMallaSingle,
                                ByVal malla2 As clsMallaSingle) As clsMallaSingle
        '*******************************************************************************
        '** Reajusta la malla1 dentro de la malla2
        '** Las de dentro de la malla2 valen exactamente lo mismo
        '*******************************************************************************
        Dim nFilaIni2 As Integer
        Dim nColuIni2 As Integer
        Dim nFilaFin2 As Integer
        Dim nColuFin2 As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim i2 As Integer
        Dim j2 As Integer
        Dim nVal As Single
        Dim nValMax As Single = Single.MinValue
        Dim nValMin As Single = Single.MaxValue
        Dim malNew As clsMallaSingle
        Dim xx As Single
        Dim yy As Single

        malNew = New clsMallaSingle(malla1.xMin, malla1.yMin,
                                    malla1.xMax, malla1.yMax,
                                    malla1.PasoMallaX, malla1.PasoMallaY,
                                    malla1.ValorNulo, True)
        ' The window is put into malla1's own row and column numbers by passing malla2's corner
        ' coordinates through malla1.numFila and numColu. The InterCerrado tests in the loop keep
        ' a cell only when its indices fall inside these bounds.
        nFilaIni2 = malla1.numFila(malla2.yMin)
        nColuIni2 = malla1.numColu(malla2.xMin)
        nFilaFin2 = malla1.numFila(malla2.yMax)
        nColuFin2 = malla1.numColu(malla2.xMax)
        For ii = 1 To malla1.Filas
            For jj = 1 To malla1.Colus
                If InterCerrado(nFilaIni2, ii, nFilaFin2) AndAlso InterCerrado(nColuIni2, jj, nColuFin2) Then
                    ' Each cell's coordinates in malla1 are turned into malla2's own row and
                    ' column, so the two grids may use different steps and origins.
                    yy = malla1.Y_UTM(ii)
                    xx = malla1.X_UTM(jj)
                    i2 = malla2.numFila(yy)
                    j2 = malla2.numColu(xx)
                    If malla2.aMatriz(i2, j2) = malla2.ValorNulo _
                    Then
                        nVal = malla1.ValorNulo
                    Else
                        nVal = malla1.aMatriz(ii, jj)
                    End If
                Else
                    nVal = malla1.ValorNulo
                End If
                ' Null cells are left out of the range. If every cell ends up null, ValorMin stays
                ' Single.MaxValue and ValorMax stays Single.MinValue, and the caller gets that
                ' inverted pair.
                If nVal <> malla1.ValorNulo Then
                    nValMin = fMin(nVal, nValMin)
                    nValMax = fMax(nVal, nValMax)
                End If
                malNew.aMatriz(ii, jj) = nVal
            Next
        Next
        malNew.ValorMin = nValMin
        malNew.ValorMax = nValMax

        Return malNew
    End Function
    ''' <summary>
    ''' Builds one grid from several XYZ text files. Each existing path is read by leeNubePuntos
    ''' with separator sSepa, given the null value, name and zone, and gridded by
    ''' nubeDePuntosToMalla. The merged grid covers the union of the per-file extents, its value
    ''' range spans theirs, and its step is the smallest of 10 and every file's PasoMallaX. Returns
    ''' Nothing when no file yields a grid or when any step throws.
    ''' </summary>
    Public Function creaMallaDesdeXYZ(ByVal sLista As List(Of String),
                                      ByVal sSepa As String,
                                      ByVal sNombre As String,
                                      ByVal nValNulo As Single) As clsMallaSingle
        Dim ListaMallas As New List(Of clsMallaSingle)
        Dim miMallaTotal As clsMallaSingle
        Dim miMalla As clsMallaSingle
        Dim miNube As clsNubePuntos
        Dim miHuso As Byte = 30  'Madrid
        Dim nPaso As Integer = 10
        Dim nXMin As Single = Single.MaxValue
        Dim nXMax As Single = Single.MinValue
        Dim nYMin As Single = Single.MaxValue
        Dim nYMax As Single = Single.MinValue
        Dim nZMin As Single = Single.MaxValue
        Dim nZMax As Single = Single.MinValue

        Try
            For Each sCBFs As String In sLista
                ' An empty result from buscaDir skips the path without raising, so missing files
                ' just drop out of the merge.
                If buscaDir(sCBFs, FileAttribute.Normal) = "" Then Continue For
                miNube = leeNubePuntos(New funGene.clsArchivo(sCBFs, "", "", ""), sSepa)
                If miNube IsNot Nothing Then
                    miNube.ValorNulo = nValNulo
                    miNube.Nombre = sNombre.Trim
                    miNube.HusoUTM = miHuso
                    miMalla = miNube.nubeDePuntosToMalla
                    ListaMallas.Add(miMalla)
                    nXMin = fMin(nXMin, miMalla.xMin)
                    nXMax = fMax(nXMax, miMalla.xMax)
                    nYMin = fMin(nYMin, miMalla.yMin)
                    nYMax = fMax(nYMax, miMalla.yMax)
                    nZMin = fMin(nZMin, miMalla.ValorMin)
                    nZMax = fMax(nZMax, miMalla.ValorMax)
                    ' The step only ever shrinks from its start of 10: files gridded at 25 and 5
                    ' give 5, while a single file at 25 still gives 10.
                    nPaso = fMin(miMalla.PasoMallaX, nPaso)
                End If
            Next
            ' An empty sLista, or one where every file fails to load, leaves ListaMallas empty and
            ' falls through to the final Return Nothing.
            If ListaMallas.Count > 0 Then
                miMallaTotal = New clsMallaSingle(nXMin, nYMin, nXMax, nYMax, nPaso, nPaso, nValNulo, True) With {.Nombre = sNombre.Trim,
                                                                                                                  .HusoUTM = miHuso,
                                                                                                                  .ValorMin = nZMin,
                                                                                                                  .ValorMax = nZMax}
                ' Grids are merged in list order and completaMalla fills only cells that are still
                ' null, so where files overlap the first file listed keeps its values.
                For Each miMalla In ListaMallas
                    miMallaTotal = completaMalla(miMallaTotal, miMalla)
                Next
                Return miMallaTotal
            End If
        Catch ex As Exception
            Return Nothing
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Works in place on miMallaTotal and returns that same object. Only the rows and columns that
    ''' laMalla's bounding box covers are visited, clamped to 1..Filas and 1..Colus of the total
    ''' grid. Each null cell there takes laMalla's value at the same coordinates unless that value
    ''' is laMalla's own null. ValorMin and ValorMax are not updated here, so callers set them
    ''' beforehand, as creaMallaDesdeXYZ does.
    ''' </summary>
    Public Function completaMalla(ByVal miMallaTotal As clsMallaSingle,
                                  ByVal laMalla As clsMallaSingle) As clsMallaSingle
        '*******************************************************************************
        '** Las celdas NULAS de miMallaTotal pasan a tener los valores de laMalla
        '*******************************************************************************
        Dim ii, jj, i1, j1, nFilaIni1, nFilaFin1, nColuIni1, nColuFin1, nFilaIni2, nFilaFin2, nColuIni2, nColuFin2 As Integer
        Dim nVal As Single
        Dim xx, yy As Single

        nFilaIni1 = miMallaTotal.numFila(laMalla.yMin)
        nColuIni1 = miMallaTotal.numColu(laMalla.xMin)
        nFilaFin1 = miMallaTotal.numFila(laMalla.yMax)
        nColuFin1 = miMallaTotal.numColu(laMalla.xMax)
        ' Clamping keeps the loops inside the total grid when laMalla reaches past its edges. When
        ' the clamped start passes the clamped end, the loops do nothing.
        nFilaIni2 = fMax(1, nFilaIni1)
        nFilaFin2 = fMin(nFilaFin1, miMallaTotal.Filas)
        nColuIni2 = fMax(1, nColuIni1)
        nColuFin2 = fMin(nColuFin1, miMallaTotal.Colus)
        For ii = nFilaIni2 To nFilaFin2
            For jj = nColuIni2 To nColuFin2
                ' A cell that already holds data is written back unchanged; only null cells look
                ' up laMalla.
                nVal = miMallaTotal.aMatriz(ii, jj)
                If nVal = miMallaTotal.ValorNulo Then
                    yy = miMallaTotal.Y_UTM(ii)
                    xx = miMallaTotal.X_UTM(jj)
                    i1 = laMalla.numFila(yy)
                    j1 = laMalla.numColu(xx)
                    If laMalla.aMatriz(i1, j1) <> laMalla.ValorNulo Then
                        nVal = laMalla.aMatriz(i1, j1)
                    End If
                End If
                miMallaTotal.aMatriz(ii, jj) = nVal
            Next
        Next
        '
        Return miMallaTotal
    End Function
    ''' <summary>
    ''' Returns a new grid shaped like malla1 and leaves both inputs as they are. Every malla1 value
    ''' is copied, and each null cell inside malla2's row and column window takes malla2's non-null
    ''' value at the same coordinates. Unlike completaMallaMejor, ValorMin and ValorMax are
    ''' recomputed from scratch over all non-null cells of the result.
    ''' </summary>
    Public Function _completaMalla(ByVal malla1 As clsMallaSingle,
                                   ByVal malla2 As clsMallaSingle) As clsMallaSingle
        '*******************************************************************************
        '** Reajusta la malla1 dentro de la malla2
        '** Las NULAS de dentro de la malla2 pasan a tener valores de la malla2
        '*******************************************************************************
        Dim nFilaIni2 As Integer
        Dim nColuIni2 As Integer
        Dim nFilaFin2 As Integer
        Dim nColuFin2 As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim i2 As Integer
        Dim j2 As Integer
        Dim nVal As Single
        Dim nValMax As Single = Single.MinValue
        Dim nValMin As Single = Single.MaxValue
        Dim malNew As clsMallaSingle
        Dim xx As Single
        Dim yy As Single

        malNew = New clsMallaSingle(malla1.xMin, malla1.yMin,
                                    malla1.xMax, malla1.yMax,
                                    malla1.PasoMallaX, malla1.PasoMallaY,
                                    malla1.ValorNulo, True)
        nFilaIni2 = malla1.numFila(malla2.yMin)
        nColuIni2 = malla1.numColu(malla2.xMin)
        nFilaFin2 = malla1.numFila(malla2.yMax)
        nColuFin2 = malla1.numColu(malla2.xMax)
        For ii = 1 To malla1.Filas
            For jj = 1 To malla1.Colus
                nVal = malla1.aMatriz(ii, jj)
                ' The null test comes first, and AndAlso stops there, so cells that already hold
                ' data skip the window checks and the coordinate lookups in malla2.
                If nVal = malla1.ValorNulo AndAlso InterCerrado(nFilaIni2, ii, nFilaFin2) AndAlso
                                              InterCerrado(nColuIni2, jj, nColuFin2) Then
                    yy = malla1.Y_UTM(ii)
                    xx = malla1.X_UTM(jj)
                    i2 = malla2.numFila(yy)
                    j2 = malla2.numColu(xx)
                    If malla2.aMatriz(i2, j2) <> malla2.ValorNulo Then _
                        nVal = malla2.aMatriz(i2, j2)
                End If
                If nVal <> malla1.ValorNulo Then
                    nValMin = fMin(nVal, nValMin)
                    nValMax = fMax(nVal, nValMax)
                End If
                malNew.aMatriz(ii, jj) = nVal
            Next
        Next
        malNew.ValorMin = nValMin
        malNew.ValorMax = nValMax

        Return malNew
    End Function
    ''' <summary>
    ''' Writes straight into malla1's matrix. It visits only the clamped window that malla2's
    ''' bounding box covers and fills malla1's null cells from malla2's non-null values at the same
    ''' coordinates. ValorMin and ValorMax start from malla1's stored values and can only widen, so
    ''' values already in malla1 are not rescanned and the stored range carries into the result.
    ''' </summary>
    Public Sub completaMallaMejor(ByRef malla1 As clsMallaSingle,
                                  ByVal malla2 As clsMallaSingle)
        '**************************************************************************
        '** Reajusta la malla1 dentro de la malla2
        '**************************************************************************
        Dim nFilaIni1 As Integer
        Dim nColuIni1 As Integer
        Dim nFilaIni2 As Integer
        Dim nColuIni2 As Integer
        Dim nFilaFin1 As Integer
        Dim nColuFin1 As Integer
        Dim nFilaFin2 As Integer
        Dim nColuFin2 As Integer
        Dim ii, jj, i2, j2 As Integer
        Dim nVal As Single
        Dim nValMax As Single = malla1.ValorMax
        Dim nValMin As Single = malla1.ValorMin
        Dim yy As Single
        Dim xx As Single

        nFilaIni1 = malla1.numFila(malla2.yMin)
        nColuIni1 = malla1.numColu(malla2.xMin)
        nFilaFin1 = malla1.numFila(malla2.yMax)
        nColuFin1 = malla1.numColu(malla2.xMax)
        nFilaIni2 = fMax(1, nFilaIni1)
        nColuIni2 = fMax(1, nColuIni1)
        nFilaFin2 = fMin(nFilaFin1, malla1.Filas)
        nColuFin2 = fMin(nColuFin1, malla1.Colus)
        For ii = nFilaIni2 To nFilaFin2
            For jj = nColuIni2 To nColuFin2
                If malla1.aMatriz(ii, jj) = malla1.ValorNulo Then
                    yy = malla1.Y_UTM(ii)
                    xx = malla1.X_UTM(jj)
                    i2 = malla2.numFila(yy)
                    j2 = malla2.numColu(xx)
                    If malla2.aMatriz(i2, j2) <> malla2.ValorNulo Then
                        nVal = malla2.aMatriz(i2, j2)
                        ' The two grids can use different null markers. A malla2 value equal to
                        ' malla1's null marker is still written, but it does not widen the range
                        ' because in malla1 it reads as null.
                        If nVal <> malla1.ValorNulo Then
                            nValMin = fMin(nVal, nValMin)
                            nValMax = fMax(nVal, nValMax)
                        End If
                        malla1.aMatriz(ii, jj) = nVal
                    End If
                End If
            Next
        Next
        malla1.ValorMin = nValMin
        malla1.ValorMax = nValMax
    End Sub
    ''' <summary>
    ''' Method selector over the full extent of aMDT. Only SuaveMethod.nInterpola runs
    ''' filtraMallaSuave, with Ventana as the window half-width and Suavizado as the weight
    ''' exponent. Any other Metodo hands back aMDT itself, not a copy, so later edits to the result
    ''' change the input.
    ''' </summary>
    Public Function filtraMalla(ByVal aMDT As clsMallaSingle,
                                ByVal Metodo As Byte,
                                ByVal nPasoFinal As Integer,
                                ByVal Ventana As Integer,
                                ByVal Suavizado As Single) As clsMallaSingle
        Return filtraMalla(aMDT, aMDT.xMin, aMDT.yMin, aMDT.xMax, aMDT.yMax, Metodo, nPasoFinal, Ventana, Suavizado)
    End Function
    Private Function filtraMalla(ByVal aMDT As clsMallaSingle,
                                 ByVal nXmin As Single,
                                 ByVal nYmin As Single,
                                 ByVal nXmax As Single,
                                 ByVal nYmax As Single,
                                 ByVal Metodo As Byte,
                                 ByVal nPasoFinal As Integer,
                                 ByVal Ventana As Integer,
                                 ByVal Suavizado As Single) As clsMallaSingle
        Select Case Metodo
            Case SuaveMethod.nInterpola
                Return filtraMallaSuave(aMDT, nXmin, nYmin, nXmax, nYmax, nPasoFinal, Ventana, Suavizado)
            Case Else
                Return aMDT
        End Select
    End Function
    ''' <summary>
    ''' Smooths and resamples over aMDT's own extent. Passing that extent is what lets the private
    ''' overload centre output cell (ii, jj) on source cell 1 + (ii - 1) * periodo, because both
    ''' grids then start at the same corner.
    ''' </summary>
    Public Function filtraMallaSuave(ByVal aMDT As clsMallaSingle,
                                     ByVal nPasoFinal As Integer,
                                     ByVal nOrden As Integer,
                                     ByVal nSuave As Single) As clsMallaSingle
        Return filtraMallaSuave(aMDT, aMDT.xMin, aMDT.yMin, aMDT.xMax, aMDT.yMax, nPasoFinal, nOrden, nSuave)
    End Function
    ''' <summary>
    ''' Resamples aMDT to step nPasoFinal with a separable weighted average over a square window of
    ''' 2 * nOrden + 1 cells per side. Offset k from the window centre weighs (nOrden + 1 - |k|) ^
    ''' nSuave, so nOrden = 1 with nSuave = 1 gives weights 1, 2, 1, and nSuave = 0 gives a plain
    ''' box average. Null source cells drop out and their weights leave the divisor, so the average
    ''' renormalises over valid cells; an output cell with no valid weight is set to null.
    ''' </summary>
    Private Function filtraMallaSuave(ByVal aMDT As clsMallaSingle,
                                      ByVal nXmin As Single,
                                      ByVal nYmin As Single,
                                      ByVal nXmax As Single,
                                      ByVal nYmax As Single,
                                      ByVal nPasoFinal As Integer,
                                      ByVal nOrden As Integer,
                                      ByVal nSuave As Single) As clsMallaSingle
        Dim malNew As clsMallaSingle
        Dim ii As Integer
        Dim iMin As Integer
        Dim jj As Integer
        Dim iIni As Integer
        Dim jIni As Integer
        Dim kk As Integer
        Dim periodo As Integer
        Dim numerador As Double
        Dim SumaPeso As Double
        '----
        Dim nVal As Single
        Dim nSumIn As Double
        Dim nSumCu As Double
        Dim nCont1 As Double
        Dim iMino As Integer

        ' The target step is rounded to a whole multiple of the source step. With a source step of
        ' 5 and a request of 12, Round(2.4) * 5 = 10, and periodo becomes 10 \ 5 = 2 source cells
        ' per output cell.
        nPasoFinal = Round(nPasoFinal / aMDT.PasoMallaX) * (aMDT.PasoMallaX)
        '** Vemos si hay que filtrar esto
        periodo = nPasoFinal \ aMDT.PasoMallaX
        ' With no window (nOrden = 0) and no change of step there is nothing to do, and aMDT
        ' itself is returned rather than a copy. nOrden = 0 with periodo above 1 still runs: the
        ' weight sum is 1, so each output cell simply copies one source cell or becomes null.
        If nOrden = 0 And periodo = 1 Then Return aMDT
        '** Creamos la otra malla
        malNew = New clsMallaSingle(nXmin, nYmin, nXmax, nYmax, nPasoFinal, nPasoFinal, aMDT.ValorNulo, True)
        ' numerador is the full weight of one window line. It starts both divisors, which only
        ' shrink as null cells or empty rows remove their weights, and one sum serves rows and
        ' columns because the window is square.
        For kk = -nOrden To nOrden
            numerador += (nOrden + 1 - Abs(kk)) ^ nSuave
        Next
        '** Efectuamos el "FILTRADO" ó Suavizado ó Gaussiana Específica
        For ii = 1 To malNew.Filas
            '** Punto de Origen de datos
            iIni = 1 + (ii - 1) * periodo
            ' With periodo 2, output row 3 is centred on source row 1 + 2 * 2 = 5 and gathers
            ' source rows 5 - nOrden to 5 + nOrden; columns follow the same rule through jIni.
            For jj = 1 To malNew.Colus
                jIni = 1 + (jj - 1) * periodo
                nSumCu = 0
                SumaPeso = numerador
                ' Inner pass: each source row of the window is averaged across its columns, and
                ' nCont1 keeps only the weights of non-null cells. For values 10, null, 30 under
                ' weights 1, 2, 1 this gives (10 + 30) / (4 - 2) = 20.
                For iMin = iIni - nOrden To iIni + nOrden
                    nSumIn = 0
                    nCont1 = numerador
                    For iMino = jIni - nOrden To jIni + nOrden
                        nVal = aMDT(iMin, iMino)
                        If nVal <> aMDT.ValorNulo Then
                            nSumIn += ((nOrden + 1 - Abs(jIni - iMino)) ^ nSuave) * nVal
                        Else
                            nCont1 -= (nOrden + 1 - Abs(jIni - iMino)) ^ nSuave
                        End If
                    Next
                    ' A row whose cells are all null leaves nCont1 near zero. The 0.000001
                    ' threshold guards the division, and that row's own weight is then removed
                    ' from SumaPeso so the outer average ignores the row instead of counting it as
                    ' zero.
                    If nCont1 > 0.000001 Then
                        nSumIn = nSumIn / nCont1
                        nSumCu += (nOrden + 1 - Abs(iIni - iMin)) ^ nSuave * nSumIn
                    Else
                        SumaPeso -= (nOrden + 1 - Abs(iIni - iMin)) ^ nSuave
                    End If
                Next
                ' The outer pass combines the row averages with the same weights along the rows.
                ' If every row was empty, SumaPeso has dropped to zero and the output cell becomes
                ' null.
                If SumaPeso > 0.000001 Then
                    malNew.aMatriz(ii, jj) = nSumCu / SumaPeso
                Else
                    malNew.aMatriz(ii, jj) = malNew.ValorNulo
                End If
            Next
        Next

        Return malNew
    End Function
    ''' <summary>
    ''' Asks for a destination file through buscaArchivo, filtered by strMDT and strSrf, then writes
    ''' miMalla in the binary layout for a bin extension or the DSAA text layout for grd. Any other
    ''' extension, or an empty chosen name, returns False with nothing written. The Static locals
    ''' remember the folder and extension of the last successful save so the next call offers them
    ''' again.
    ''' </summary>
    Public Function grabaMalla(ByVal miMalla As clsMallaSingle) As Boolean
        Dim bEscrita As Boolean
        Dim a As funGene.clsArchivo = New funGene.clsArchivo
        Dim sExt As String = strMDT & "|" & strSrf
        Dim Direc_App_Ini As String = dirActual()
        ' A Static initialiser runs once, so the starting folder is the working directory of the
        ' first call; after that only successful saves change it.
        Static sDirecD_Mallas As String = Direc_App_Ini
        Static sMiExt As String = "bin"

        bEscrita = False
        ' The first element of the collection buscaArchivo returns is taken as the chosen file,
        ' and an empty NombreCompleto on it skips both writers.
        a = CType(buscaArchivo(False, APLI_SAPOS_AVISO2, sDirecD_Mallas, "", sMiExt, sExt, 1, False)(0), funGene.clsArchivo)
        If a.NombreCompleto <> "" Then
            If a.ExtensionArchivo.ToLower = "bin" Then
                If EscrituraBinaria(a.NombreCompleto, miMalla) Then bEscrita = True
            ElseIf a.ExtensionArchivo.ToLower = "grd" Then
                If EscrituraSurferASCII(a.NombreCompleto, miMalla) Then bEscrita = True
            End If
        End If
        If bEscrita Then
            sDirecD_Mallas = a.PathArchivo
            sMiExt = a.ExtensionArchivo
        End If
        ' The working directory noted on entry is restored whatever the file chooser or the
        ' writers did to it.
        ChDir(Direc_App_Ini)
        Return bEscrita
    End Function
    ''' <summary>
    ''' Reads a whole grid by extension. bin goes to the lecturaDatosBinaria overload that takes
    ''' only optional steps, so with 0 and 0 the full file is read at its own step; grd goes to the
    ''' DSAA text reader. Nothing comes back for a missing object, an empty name, a file buscaDir
    ''' does not find, or any other extension.
    ''' </summary>
    Public Function leeMalla(ByVal elArchivo As funGene.clsArchivo) As clsMallaSingle
        Dim miMalla As clsMallaSingle = Nothing
        If elArchivo Is Nothing OrElse
           elArchivo.NombreCompleto = "" OrElse
           buscaDir(elArchivo.NombreCompleto, FileAttribute.Normal) = "" Then Return Nothing
        Select Case elArchivo.ExtensionArchivo.ToLower
            Case "bin"
                miMalla = lecturaDatosBinaria(elArchivo.NombreCompleto, 0, 0)
            Case "grd"
                miMalla = lecturaDatosSurferASCII(elArchivo.NombreCompleto)
        End Select
        Return miMalla
    End Function
#End Region

#Region " Manejo de nube de puntos"
    ''' <summary>
    ''' Reads a text file of points, one per line, splitting each trimmed line with TrozosEnMatriz
    ''' on sSepa and taking pieces 1, 2 and 3 as x, y and z. The first line must split into at least
    ''' four pieces; otherwise Err.Raise jumps to the Catch, which shows a message and returns
    ''' Nothing, as any read error does. Later lines with fewer pieces, or whose x or y is not
    ''' numeric, are skipped, so text lines after the first do not stop the read.
    ''' </summary>
    Public Function leeNubePuntos(ByVal elArchivo As funGene.clsArchivo,
                                  Optional ByVal sSepa As String = " ") As clsNubePuntos
        Dim MiNube As New clsNubePuntos
        Dim ListaPuntos() As String
        Dim linea As String
        Dim esPrimera As Boolean
        Dim lectura As IO.StreamReader
        Dim MiX, MiY, MiZ As Single
        '
        esPrimera = True
        '
        Try
            ' The file is decoded as ASCII, so any byte above 127 in a coordinate or a separator
            ' does not decode as itself.
            lectura = New IO.StreamReader(elArchivo.NombreCompleto, Encoding.ASCII, False)
            While Not lectura.EndOfStream
                linea = lectura.ReadLine.Trim
                ListaPuntos = TrozosEnMatriz(linea, sSepa)
                If esPrimera Then
                    If ListaPuntos.Count < 4 Then
                        Err.Raise(-2147220971, "funMDT.leeNubePuntos", APLI_GENE_AVISO111 & " (" & elArchivo.NombreCompleto & ")")
                    End If
                    esPrimera = False
                End If
                If ListaPuntos.Count >= 4 AndAlso
                   IsNumeric(ListaPuntos(1)) AndAlso
                   IsNumeric(ListaPuntos(2)) Then
                    ' Piece 0 is never used as a coordinate, and only x and y pass the IsNumeric
                    ' test before conversion; z goes straight to ToNumber.
                    MiX = CSng(ToNumber(ListaPuntos(1)))
                    MiY = CSng(ToNumber(ListaPuntos(2)))
                    MiZ = CSng(ToNumber(ListaPuntos(3)))
                    MiNube.Add(New punto3D(MiX, MiY, MiZ))
                End If
            End While
            lectura.Close()
        Catch ex As Exception
            MsgBox("procedure: funMDT.leeNubePuntos " & Err.Source & "   " & Err.Number & "   " & Err.Description)
            Return Nothing
        End Try
        Return MiNube
    End Function
    ''' <summary>
    ''' Writes the Surfer DSAA text layout: the tag, then "columns rows", "xmin xmax", "ymin ymax"
    ''' and "zmin zmax". Then comes one text line per matrix row, from row 1 (the lowest y) up,
    ''' numbers with decimal points. I/O exceptions are not caught here.
    ''' </summary>
    Public Function EscrituraSurferASCII(ByVal sArchivo As String, ByVal miMalla As clsMalla(Of Single)) As Boolean
        'Escribir el archivo ASCII de Surfer
        Dim cabecera As String
        'Abre el archivo de salida
        Dim writer As New System.IO.StreamWriter(sArchivo)
        Dim column As String
        Dim xMin As Single
        Dim xMax As Single
        Dim yMin As Single
        Dim yMax As Single
        Dim Z_Min As Single
        Dim Z_Max As Single
        Dim _Filas As Integer
        Dim miColus As Integer
        Dim MiSpace As Integer
        Dim ii As Integer, jj As Integer
        ' InvariantCulture forces a period as the decimal separator whatever the machine's
        ' regional settings, so the file reads back the same on any machine.
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

        cabecera = "DSAA"
        xMin = miMalla.xMin
        xMax = miMalla.xMax
        yMin = miMalla.yMin
        yMax = miMalla.yMax
        Z_Min = miMalla.ValorMin
        Z_Max = miMalla.ValorMax
        _Filas = miMalla.Filas
        miColus = miMalla.Colus

        ' MiSpace is the column width: Right(Space(10) & text, 10) left-pads each shorter value to
        ' ten characters and a space follows it, so the rows line up in fixed columns.
        MiSpace = 10
        '** Creamos la cabecera
        writer.WriteLine(cabecera)
        writer.WriteLine(CStr(miColus) & " " & CStr(_Filas))
        writer.WriteLine(xMin.ToString(inv) & " " & xMax.ToString(inv))
        writer.WriteLine(yMin.ToString(inv) & " " & yMax.ToString(inv))
        writer.WriteLine(Z_Min.ToString(inv) & " " & Z_Max.ToString(inv))
        ' Surfer lists the rows from the lowest y up, as the matrix holds them (row 1 at yMin).
        For ii = 1 To _Filas
            For jj = 1 To miColus
                column = miMalla.aMatriz(ii, jj).ToString(inv)
                writer.Write(Right(Space(MiSpace) & column, MiSpace) & " ")
            Next
            writer.WriteLine("")
        Next
        writer.Close()
        writer = Nothing
        Return True
    End Function
    ''' <summary>
    ''' DSAA reader that streams the file line by line. After the tag it reads the counts and the x,
    ''' y and z ranges, derives the steps from the ranges, and fills each grid row by gathering text
    ''' lines until devuelveElementos yields at least miColus values. It stores the first data row
    ''' in the last matrix row, so rows come out in the reverse order of lecturaDatosSurferASCII.
    ''' Any failure returns Nothing.
    ''' </summary>
    Public Function lecturaDatosSurferASCII_old(ByVal path As String) As clsMallaSingle
        Dim _Filas As Integer
        Dim miColus As Integer
        Dim ii As Integer
        Dim jj As Integer
        '
        Dim readString As String
        '
        Dim z_Min As Single
        Dim z_Max As Single
        Dim MiZ As Single
        Dim xxMin As Single
        Dim xxMax As Single
        Dim yyMin As Single
        Dim yyMax As Single
        Dim miMalla As clsMallaSingle = Nothing
        Dim dPasoX As Single
        Dim dPasoY As Single
        Dim lista As ArrayList
        Dim jj2 As Integer
        Dim linea As String
        Dim reader As System.IO.StreamReader

        '**** lectura de la malla
        Try
            reader = New System.IO.StreamReader(path, System.Text.Encoding.ASCII, False)
            '** Miro si es una malla Surfer GRID/ASC texto
            readString = reader.ReadLine.Trim
            If readString <> "DSAA" Then
                Err.Raise(-2147220971, "funMDT.lecturaDatosSurferASCII", APLI_GENE_AVISO111 & " (" & path & ")")
            End If
            readString = reader.ReadLine.Trim
            lista = devuelveElementos(readString)
            miColus = lista.Item(0)
            _Filas = lista.Item(1)
            '** Leemos los limites de la malla
            readString = reader.ReadLine.Trim
            lista = devuelveElementos(readString)
            xxMin = lista.Item(0)
            xxMax = lista.Item(1)
            readString = reader.ReadLine.Trim
            lista = devuelveElementos(readString)
            yyMin = lista.Item(0)
            yyMax = lista.Item(1)
            readString = reader.ReadLine.Trim
            lista = devuelveElementos(readString)
            z_Min = lista.Item(0)
            z_Max = lista.Item(1)
            '** Estimamos el paso en X y en Y
            dPasoX = (xxMax - xxMin) / (miColus - 1)
            dPasoY = (yyMax - yyMin) / (_Filas - 1)
            ' Steps come from the ranges and counts, so x from 0 to 100 over 11 columns gives 100
            ' / 10 = 10. The grid is built with 0 as its null value, and the header's z range is
            ' copied rather than measured.
            miMalla = New clsMallaSingle(xxMin, yyMin, xxMax, yyMax, dPasoX, dPasoY, 0, True)
            '** Asignamos los nuevos min y max
            miMalla.ValorMin = z_Min
            miMalla.ValorMax = z_Max
            '** Empezamos a leer las líneas de la malla
            If miColus < 0 Then miColus = -miColus
            If _Filas < 0 Then _Filas = -_Filas
            For ii = 1 To _Filas
                jj2 = 0
                linea = ""
                ' A grid row may wrap over several text lines. Lines are appended until the
                ' accumulated text parses into at least miColus values, and only the first miColus
                ' of them are used.
                Do While jj2 < miColus
                    readString = reader.ReadLine.Trim
                    linea &= readString & " "
                    lista = devuelveElementos(linea)
                    jj2 = lista.Count
                Loop
                For jj = 1 To miColus
                    MiZ = CSng(ToNumber(lista.Item(jj - 1).ToString))
                    miMalla.aMatriz(_Filas + 1 - ii, jj) = MiZ
                Next
            Next
            reader.Close()
        Catch ex As Exception
            miMalla = Nothing
        End Try

        Return miMalla
    End Function
    ''' <summary>
    ''' Reads a DSAA text grid by first loading every non-blank trimmed line into listaCBF and then
    ''' walking it with the cursor kk, so blank lines anywhere in the file are ignored. Header lines
    ''' give the counts and the x, y and z ranges, and the first grid row also fixes how many text
    ''' lines each row takes. Any failure, including a wrong tag or a file shorter than its counts
    ''' promise, lands in the Catch and returns Nothing.
    ''' </summary>
    Public Function lecturaDatosSurferASCII(ByVal path As String) As clsMallaSingle
        Dim _Filas As Integer
        Dim miColus As Integer
        Dim ii As Integer
        Dim jj As Integer
        '
        Dim readString As String
        '
        Dim z_Min As Single
        Dim z_Max As Single
        Dim MiZ As Single
        Dim xxMin As Single
        Dim xxMax As Single
        Dim yyMin As Single
        Dim yyMax As Single
        Dim miMalla As clsMallaSingle = Nothing
        Dim dPasoX As Single
        Dim dPasoY As Single
        Dim lista As ArrayList
        Dim jj2 As Integer
        Dim nLineas As Integer
        Dim linea As String
        Dim Trozos() As String
        Dim listaCBF As New List(Of String)
        Dim kk As Integer = 0

        '**** lectura de la malla
        Try
            Using reader As New System.IO.StreamReader(path, System.Text.Encoding.ASCII, False)
                While Not reader.EndOfStream
                    readString = reader.ReadLine.Trim
                    If readString = "" Then Continue While
                    listaCBF.Add(readString)
                End While
                reader.Close()
            End Using
            '** Miro si es una malla Surfer GRID/ASC texto
            readString = listaCBF(kk)
            kk += 1
            ' Err.Raise throws, so a file whose first non-blank line is not DSAA ends in the Catch
            ' and returns Nothing.
            If readString <> "DSAA" Then
                Err.Raise(-2147220971, "funMDT.lecturaDatosSurferASCII", APLI_GENE_AVISO111 & " (" & path & ")")
            End If
            readString = listaCBF(kk)
            kk += 1
            lista = devuelveElementos(readString)
            miColus = lista.Item(0)
            _Filas = lista.Item(1)
            '** Leemos los limites de la malla
            readString = listaCBF(kk)
            kk += 1
            lista = devuelveElementos(readString)
            xxMin = ToNumber(lista.Item(0))
            xxMax = ToNumber(lista.Item(1))
            readString = listaCBF(kk)
            kk += 1
            lista = devuelveElementos(readString)
            yyMin = ToNumber(lista.Item(0))
            yyMax = ToNumber(lista.Item(1))
            readString = listaCBF(kk)
            kk += 1
            lista = devuelveElementos(readString)
            z_Min = ToNumber(lista.Item(0))
            z_Max = ToNumber(lista.Item(1))
            '** Estimamos el paso en X y en Y
            dPasoX = (xxMax - xxMin) / (miColus - 1)
            dPasoY = (yyMax - yyMin) / (_Filas - 1)
            ' As in the older reader, steps are range / (count - 1) and the null value is 0.
            ' ValorMin and ValorMax come straight from the header rather than from the data.
            miMalla = New clsMallaSingle(xxMin, yyMin, xxMax, yyMax, dPasoX, dPasoY, 0, True)
            '** Asignamos los nuevos min y max
            miMalla.ValorMin = z_Min
            miMalla.ValorMax = z_Max
            '** Empezamos a leer las líneas de la malla
            If miColus < 0 Then miColus = -miColus
            If _Filas < 0 Then _Filas = -_Filas
            ReDim Trozos(0)
            nLineas = 0
            jj2 = 0
            linea = ""
            '** La primera fila nos dice cuántas líneas ocupa cada fila
            Do While jj2 < miColus
                ' Lines are joined until TrozosEnMatriz yields miColus values; Trozos.Count - 1 is
                ' taken as the value count because values are read from index 1 on. nLineas
                ' records how many lines that took: 25 values written 10 per line give 3.
                readString = listaCBF(kk)
                kk += 1
                linea &= readString & " "
                Trozos = TrozosEnMatriz(linea, " ")
                jj2 = Trozos.Count - 1
                nLineas += 1
            Loop
            ii = 1
            For jj = 1 To miColus
                MiZ = CSng(ToNumber(Trozos(jj)))
                ' File row ii goes to matrix row ii: Surfer lists the lowest y first, as row 1.
                miMalla.aMatriz(ii, jj) = MiZ
            Next
            '-
            For ii = 2 To _Filas
                jj2 = 0
                linea = ""
                ' Every later row reads exactly nLineas lines, so the reader relies on all rows
                ' wrapping the same way as the first. The cursor kk advances once per line
                ' consumed.
                For jj = 1 To nLineas
                    readString = listaCBF(kk)
                    kk += 1
                    linea &= readString & " "
                Next
                Trozos = TrozosEnMatriz(linea, " ")
                For jj = 1 To miColus
                    MiZ = CSng(ToNumber(Trozos(jj)))
                    miMalla.aMatriz(ii, jj) = MiZ
                Next
            Next

        Catch ex As Exception
            miMalla = Nothing
        End Try

        Return miMalla
    End Function
    ''' <summary>
    ''' Returns up to numVecinos points of misPuntosXYZ nearest to (nXx, nYy), sorted nearest first,
    ''' counting only points whose z is not nValNulo and lies within nValMin..nValMax. Nothing is
    ''' searched unless nValMax &gt; nValMin, so the defaults of -1 and -1 return Nothing; unlike
    ''' the grid overload there is no fallback to a data range. A point within nPreci ends the
    ''' search at once and comes back alone, and with no qualifying point the result is Nothing, not
    ''' an empty list.
    ''' </summary>
    Public Function buscaVecinos(ByVal nXx As Single,
                                 ByVal nYy As Single,
                                 ByVal misPuntosXYZ As List(Of punto3D),
                                 ByVal numVecinos As Integer,
                                 Optional ByVal nValMin As Single = -1,
                                 Optional ByVal nValMax As Single = -1,
                                 Optional ByVal nValNulo As Single = -9999.0, Optional ByVal nPreci As Single = 0) As List(Of vPuntoVecino)
        Dim misVecinos As New List(Of vPuntoVecino)
        Dim Lista As New ArrayList
        '
        Dim i As Integer
        Dim mini As Integer
        Dim vecin As vPuntoVecino
        Dim miComparador As New comparaVecinos

        If nValMax > nValMin Then
            '
            For Each MiPt As punto3D In misPuntosXYZ
                Dim miX_UTM As Single
                Dim miY_UTM As Single
                Dim miZ_UTM As Single
                '
                miX_UTM = MiPt.x
                miY_UTM = MiPt.y
                miZ_UTM = MiPt.z
                '
                vecin = buscaVecinosAux(miX_UTM, miY_UTM, miZ_UTM, nValMin, nValMax, nValNulo, nXx, nYy)
                If Not vecin.esNulo Then Lista.Add(vecin)
                ' Rejected points carry distance Single.MaxValue, so they cannot trigger this
                ' early return unless nPreci is that large. With nPreci = 0 only a point exactly
                ' on the target does.
                If vecin.nDistancia <= nPreci Then
                    misVecinos.Add(vecin)
                    Return misVecinos
                End If
            Next
            ' comparaVecinos sorts by ascending distance. The loop then copies the first
            ' min(numVecinos, count) entries, so 3 candidates with numVecinos = 8 give 3.
            If Lista.Count > 0 Then
                Lista.Sort(miComparador)
                mini = fMin(numVecinos, Lista.Count)
                i = 0
                For Each q_miDA As vPuntoVecino In Lista
                    If i >= mini Then Exit For
                    misVecinos.Add(q_miDA)
                    i += 1
                Next
                Return misVecinos
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Wraps one point as a neighbour, with distPuntoPunto's distance to (nXx, nYy), when its value
    ''' is usable; otherwise it returns the null marker built by New vPuntoVecino(True).
    ''' </summary>
    Private Function buscaVecinosAux(ByVal nXp As Single,
                                     ByVal nYp As Single,
                                     ByVal nValor As Single,
                                     ByVal nValMin As Single,
                                     ByVal nValMax As Single,
                                     ByVal nValNulo As Single,
                                     ByVal nXx As Single,
                                     ByVal nYy As Single) As vPuntoVecino
        Dim nDist As Double
        Dim miVecino As vPuntoVecino
        '
        If nValor <> nValNulo AndAlso InterCerrado(nValMin, nValor, nValMax) Then
            nDist = distPuntoPunto(nXx, nYy, nXp, nYp)
            miVecino = New vPuntoVecino(nXp, nYp, nValor, nDist)
            Return miVecino
        Else
            miVecino = New vPuntoVecino(True)
            Return miVecino
        End If
    End Function
    ''' <summary>
    ''' Grid version. It starts from the cell miMalla.vecinoMasCercano returns for (nXx, nYy),
    ''' reading its Y as the row and X as the column, and grows square rings around it. The centre
    ''' alone is returned when it lies within nPreci. Otherwise candidates are gathered ring by
    ''' ring, sorted by distance, and the nearest numVecinos are returned, or Nothing when none
    ''' qualify or nValMax &lt;= nValMin.
    ''' </summary>
    Public Function buscaVecinos(ByVal nXx As Single,
                                 ByVal nYy As Single,
                                 ByVal miMalla As clsMallaSingle,
                                 ByVal numVecinos As Integer,
                                 Optional ByVal nValMin As Single = -1,
                                 Optional ByVal nValMax As Single = -1, Optional ByVal nPreci As Single = 0) As List(Of vPuntoVecino)
        Dim nRaiz As Point
        Dim miVecino As vPuntoVecino
        Dim nFila As Integer
        Dim nColu As Integer
        Dim miPuntoDA As vPuntoVecino
        Dim misVecinos As New List(Of vPuntoVecino)
        Dim Lista As New ArrayList
        '
        Dim ll As Integer
        Dim ii As Integer
        Dim kk As Integer
        Dim i As Integer
        Dim mini As Integer
        Dim miComparador As New comparaVecinos

        nRaiz = miMalla.vecinoMasCercano(nXx, nYy)
        nFila = nRaiz.Y
        nColu = nRaiz.X
        ' The -1 defaults are replaced by the grid's ValorMin and ValorMax only when both are -1;
        ' passing one limit alone keeps -1 for the other.
        If nValMin = -1 And nValMax = -1 Then
            nValMin = miMalla.ValorMin : nValMax = miMalla.ValorMax
        End If
        If nValMax > nValMin Then
            miVecino = buscaVecinosAux(miMalla, nFila, nColu, nValMin, nValMax, nXx, nYy)
            If Not miVecino.esNulo Then
                If miVecino.nDistancia <= nPreci Then
                    misVecinos.Add(miVecino)
                    Return misVecinos
                Else
                    Lista.Add(miVecino)
                End If
            End If
            ' Ring ll holds the 8 * ll cells ll steps from the centre, walked along row nFila -
            ' ll, column nColu + ll, row nFila + ll and column nColu - ll without repeating
            ' corners. A ring is scanned only when it fits wholly inside the grid, and at most 10
            ' rings are tried, so near an edge the search sees fewer cells.
            ll = 1
            Do
                If 1 <= nFila - ll And nFila + ll <= miMalla.Filas And
                   1 <= nColu - ll And nColu + ll <= miMalla.Colus Then
                    ii = nFila - ll
                    For kk = nColu - ll To nColu + ll
                        miVecino = buscaVecinosAux(miMalla, ii, kk, nValMin, nValMax, nXx, nYy)
                        If Not miVecino.esNulo Then Lista.Add(miVecino)
                    Next
                    kk = nColu + ll
                    For ii = nFila - ll + 1 To nFila + ll - 1
                        miVecino = buscaVecinosAux(miMalla, ii, kk, nValMin, nValMax, nXx, nYy)
                        If Not miVecino.esNulo Then Lista.Add(miVecino)
                    Next
                    ii = nFila + ll
                    For kk = nColu + ll To nColu - ll Step -1
                        miVecino = buscaVecinosAux(miMalla, ii, kk, nValMin, nValMax, nXx, nYy)
                        If Not miVecino.esNulo Then Lista.Add(miVecino)
                    Next
                    kk = nColu - ll
                    For ii = nFila + ll - 1 To nFila - ll + 1 Step -1
                        miVecino = buscaVecinosAux(miMalla, ii, kk, nValMin, nValMax, nXx, nYy)
                        If Not miVecino.esNulo Then Lista.Add(miVecino)
                    Next
                    ' The stop test runs only after a whole ring, so all cells of one ring compete
                    ' in the sort. With every cell valid and numVecinos = 8, ring 1 plus the
                    ' centre gives 9 candidates and the search stops there.
                    If Lista.Count >= numVecinos Then Exit Do
                End If
                ll += 1
            Loop While ll <= 10
            If Lista.Count > 0 Then
                Lista.Sort(miComparador)
                mini = fMin(numVecinos, Lista.Count)
                i = 0
                For Each miPuntoDA In Lista
                    If i >= mini Then Exit For
                    misVecinos.Add(miPuntoDA)
                    i += 1
                Next
                Return misVecinos
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Grid counterpart of the point helper: turns cell (ii, jj) into a neighbour at its X_UTM and
    ''' Y_UTM coordinates, or into the null marker when its value is the grid's null or lies outside
    ''' nValMin..nValMax.
    ''' </summary>
    Private Function buscaVecinosAux(ByVal miMalla As clsMallaSingle,
                                     ByVal ii As Integer,
                                     ByVal jj As Integer,
                                     ByVal nValMin As Single,
                                     ByVal nValMax As Single,
                                     ByVal nXx As Single,
                                     ByVal nYy As Single) As vPuntoVecino
        Dim nVal As Single
        Dim nX As Single
        Dim nY As Single
        Dim nDist As Double
        Dim miVecino As vPuntoVecino
        '
        nVal = miMalla.aMatriz(ii, jj)
        If nVal <> miMalla.ValorNulo AndAlso InterCerrado(nValMin, nVal, nValMax) Then
            nX = miMalla.X_UTM(jj)
            nY = miMalla.Y_UTM(ii)
            nDist = distPuntoPunto(nXx, nYy, nX, nY)
            miVecino = New vPuntoVecino(nX, nY, nVal, nDist)
            Return miVecino
        Else
            miVecino = New vPuntoVecino(True)
            Return miVecino
        End If
    End Function
    ''' <summary>
    ''' Metodo 1 selects the kriging estimate and any other value selects inverse-distance
    ''' weighting. Both read mispuntos.Count first, so a Nothing returned by buscaVecinos has to be
    ''' caught by the caller before this call.
    ''' </summary>
    Public Function calculaValorPromedio(ByVal mispuntos As List(Of vPuntoVecino), Optional ByVal Metodo As Byte = 0) As Single
        If Metodo = 1 Then
            Return calculaValorPorKriggin(mispuntos)
        Else
            Return calculaValorPorInterpola(mispuntos)
        End If
    End Function
    ''' <summary>
    ''' Inverse-distance weighting, where each neighbour weighs 1 / distance. For z = 10 at distance
    ''' 1 and z = 20 at distance 3 the sums are 1.333 and 16.667, giving 12.5. An empty list returns
    ''' Single.MinValue as a marker, and a single neighbour returns its own z, which covers the
    ''' exact hit buscaVecinos returns alone.
    ''' </summary>
    Private Function calculaValorPorInterpola(ByVal losVecinos As List(Of vPuntoVecino)) As Single
        Dim nSumInv As Single
        Dim nPesPro As Single
        Dim ValorEsta As Single
        Dim miVecino As vPuntoVecino
        '
        Dim nI As Double

        If losVecinos.Count = 0 Then
            calculaValorPorInterpola = Single.MinValue
            Exit Function
        ElseIf losVecinos.Count = 1 Then
            miVecino = losVecinos.Item(0)
            calculaValorPorInterpola = miVecino.miPunto.z
            Exit Function
        End If
        nSumInv = 0.0
        nPesPro = 0.0
        For Each vecino As vPuntoVecino In losVecinos
            nI = vecino.nDistancia
            nSumInv += 1 / nI
            nPesPro += vecino.miPunto.z / nI
        Next
        ValorEsta = nPesPro / nSumInv
        Return ValorEsta
    End Function
    ''' <summary>
    ''' Estimates by solving a linear system built on the linear variogram C0 + SS * distance. Rows
    ''' and columns 1..n hold the variogram between each pair of neighbours, row and column n + 1
    ''' hold ones so that the weights must sum to 1, and column n + 2 holds the right-hand side, the
    ''' variogram from each neighbour to the target. On success xy0(1..n) is read as the weights,
    ''' and the estimate is the sum of weight * z.
    ''' </summary>
    Private Function calculaValorPorKriggin(ByVal losVecinos As List(Of vPuntoVecino)) As Single
        '*******************************************************************************************
        '** Se trata de resolver con el método NEWTON una matriz cuadrada de orden numVecinos + 1
        '*******************************************************************************************
        Dim matriz(,) As Double
        Dim xy0() As Double
        Dim ValorEsta As Single
        Dim VecinoPlus As vPuntoVecino
        Dim Vecino_J As vPuntoVecino
        Dim miVecino As vPuntoVecino
        Dim ii As Integer
        Dim jj As Integer
        Dim numVecinos As Integer = losVecinos.Count
        '
        Dim C0, SS As Single

        If losVecinos.Count = 0 Then
            calculaValorPorKriggin = Single.MinValue
            Exit Function
        End If
        '*** Obtenemos los parámetros del variograma esférico
        parametrosVariograma(losVecinos, SS, C0)
        ' A zero slope means a flat variogram, which parametrosVariograma gives when it clamps a
        ' negative slope or has at most one neighbour. The first neighbour's z, the nearest one
        ' for a list sorted by buscaVecinos, is then returned without solving.
        If SS = 0 Then
            miVecino = losVecinos.Item(0)
            calculaValorPorKriggin = CSng(miVecino.miPunto.z)
        Else
            ' ReDim allocates n + 3 rows and n + 4 columns for n neighbours, and index 0 is never
            ' used. With 2 neighbours the coefficients fill rows and columns 1 to 3 and the
            ' right-hand side sits in column 4.
            ReDim matriz(numVecinos + 2, numVecinos + 3)
            ReDim xy0(numVecinos + 2)
            '
            For ii = 1 To numVecinos
                VecinoPlus = losVecinos.Item(ii - 1)
                For jj = 1 To numVecinos
                    Vecino_J = losVecinos.Item(jj - 1)
                    matriz(ii, jj) = distPuntoPunto(VecinoPlus.miPunto.x, VecinoPlus.miPunto.y,
                                                    Vecino_J.miPunto.x, Vecino_J.miPunto.y)
                    matriz(ii, jj) = C0 + SS * matriz(ii, jj)
                    matriz(jj, ii) = matriz(ii, jj)
                Next
                matriz(ii, numVecinos + 1) = 1.0
                matriz(numVecinos + 1, ii) = 1.0
                ' nDistancia is the neighbour's distance to the estimated point, as buscaVecinos
                ' measures it.
                xy0(ii) = VecinoPlus.nDistancia
                xy0(ii) = C0 + SS * xy0(ii)
            Next
            ' The corner entry of the sum-to-one constraint is set through False, which converts
            ' to 0, and xy0(n + 1) = 1 is its right-hand side.
            matriz(numVecinos + 1, numVecinos + 1) = False
            xy0(numVecinos + 1) = 1.0
            For ii = 1 To numVecinos + 1
                matriz(ii, numVecinos + 2) = xy0(ii)
            Next
            '--
            If Not MetodoNewton(matriz, xy0) Then
                ' When MetodoNewton reports failure, the estimate falls back to the first
                ' neighbour's z.
                miVecino = losVecinos.Item(0)
                calculaValorPorKriggin = miVecino.miPunto.z
            Else
                ValorEsta = 0
                For ii = 1 To numVecinos
                    VecinoPlus = losVecinos.Item(ii - 1)
                    ValorEsta += CSng(xy0(ii) * VecinoPlus.miPunto.z)
                Next
                calculaValorPorKriggin = ValorEsta
            End If
        End If
    End Function
    'Kriggin simplificado
    Private Function parametrosVariograma(ByVal losVecinos As List(Of vPuntoVecino),
                                          ByRef SS As Single,
                                          ByRef C0 As Single) As Boolean
        ' Fits the line C0 + SS * distance through two points: (mean nearest-neighbour distance,
        ' half the mean squared z difference to the nearest neighbour) and (pairwise distance sum
        ' over n * (n - 1), variance of z). With those values at 1, 2, 3 and 6, SS = (6 - 2) / (3
        ' - 1) = 2 and C0 = (2 * 3 - 6 * 1) / 2 = 0. Negative results are clamped to 0, with at
        ' most one neighbour both stay 0, and every path returns True.
        Dim SumDist As Double = 0.0
        Dim SumDist_Mini As Double = 0.0
        Dim VecinoPlus As vPuntoVecino
        Dim miVecino As vPuntoVecino
        Dim vecinoCercano As vPuntoVecino
        Dim distancia As Double
        Dim nDistMini As Double
        Dim misumay As Single = 0.0
        Dim miVarianza As Double = 0.0
        Dim miSuma As Single = 0.0
        Dim numerador As Double = 0.0
        Dim numVecinos As Integer = losVecinos.Count

        SS = 0.0 : C0 = 0.0
        If numVecinos <= 1 Then
            SS = 0.0 : C0 = 0.0 : Return True
        End If
        '
        For Each miVecino In losVecinos
            misumay += miVecino.miPunto.z
            miSuma += CSng(miVecino.miPunto.z ^ 2.0)
            'Busco el más cercano a miVecino
            nDistMini = Single.MaxValue
            For Each VecinoPlus In losVecinos
                ' A pair counts only when x, y and z all differ, which leaves out the point itself
                ' and also any other point sharing a single coordinate or value with miVecino.
                If miVecino.miPunto.x <> VecinoPlus.miPunto.x AndAlso
                   miVecino.miPunto.y <> VecinoPlus.miPunto.y AndAlso
                   miVecino.miPunto.z <> VecinoPlus.miPunto.z Then
                    distancia = distPuntoPunto(miVecino.miPunto.x, miVecino.miPunto.y,
                                               VecinoPlus.miPunto.x, VecinoPlus.miPunto.y)
                    If distancia < nDistMini Then
                        nDistMini = distancia
                        vecinoCercano = VecinoPlus
                    End If
                    SumDist += distancia
                End If
            Next
            SumDist_Mini += nDistMini
            numerador += (miVecino.miPunto.z - vecinoCercano.miPunto.z) ^ 2.0
        Next
        SumDist /= numVecinos * (numVecinos - 1)
        SumDist_Mini /= numVecinos
        numerador /= (numVecinos * 2)
        miVarianza = (miSuma / numVecinos) - (misumay / numVecinos) ^ 2.0
        SS = (miVarianza - numerador) / (SumDist - SumDist_Mini)
        C0 = (numerador * SumDist - miVarianza * SumDist_Mini) / (SumDist - SumDist_Mini)
        '
        SS = fMax(SS, 0)
        C0 = fMax(C0, 0)

        Return True
    End Function
#End Region

#Region " Manejo de mallas binarias"

    ''' <summary>
    ''' Writes the binary grid: 50 name characters, then Xmin, Xmax, Ymin, Ymax, Zmin and Zmax as
    ''' Single, then zone, rows and columns as Int32, then both steps and the null value as Single,
    ''' and finally every cell as a 4-byte Single, row 1 first and column 1 first within each row.
    ''' LecturaCabeceraBinaria and lecturaDatosBinariaAux read exactly this order, the latter
    ''' seeking to byte 148 for the data. Errors show a message and return False.
    ''' </summary>
    Public Function EscrituraBinaria(ByVal path As String,
                                     ByVal miMalla As clsMalla(Of Single)) As Boolean
        Dim xMin As Single
        Dim xMax As Single
        Dim yMin As Single
        Dim yMax As Single
        Dim Z_Min As Single
        Dim Z_Max As Single
        Dim nIDHuso As Integer
        Dim _Filas As Integer
        Dim miColus As Integer
        Dim nPasoX As Single
        Dim nPasoY As Single
        Dim nValNulo As Single
        Dim fFecha As Date
        Dim miStr As String
        Dim myFile As IO.FileStream
        Dim ii As Integer
        Dim jj As Integer

        fFecha = Now
        ' The loop below indexes characters 0 to 49, so the string from AlinIzquierda has to be at
        ' least 50 characters long; a shorter one throws inside the Try and the write returns
        ' False.
        miStr = AlinIzquierda(miMalla.Nombre, 50)
        xMin = miMalla.xMin
        xMax = miMalla.xMax
        yMin = miMalla.yMin
        yMax = miMalla.yMax
        Z_Min = miMalla.ValorMin
        Z_Max = miMalla.ValorMax
        nIDHuso = miMalla.HusoUTM
        _Filas = miMalla.Filas
        miColus = miMalla.Colus
        nPasoX = miMalla.PasoMallaX
        nPasoY = miMalla.PasoMallaY
        nValNulo = miMalla.ValorNulo
        Try
            myFile = IO.File.OpenWrite(path)
            '** GRABO EL NOMBRE QUE TIENE LA MALLA           [0-99] 50 character(2 bytes) 
            For jj = 0 To 49
                ' BitConverter.GetBytes on a Char gives its 2-byte UTF-16 code in the machine's
                ' byte order, which BitConverter.ToChar reverses on reading.
                myFile.Write(BitConverter.GetBytes(miStr(jj)), 0, 2)
            Next
            '** GRABA LOS LÍMITES Y PARÁMETROS DE LA MALLA   [100-147]
            myFile.Write(BitConverter.GetBytes(xMin), 0, 4) '< Xmin!
            myFile.Write(BitConverter.GetBytes(xMax), 0, 4) '< Xmax!
            myFile.Write(BitConverter.GetBytes(yMin), 0, 4) '< Yymin!
            myFile.Write(BitConverter.GetBytes(yMax), 0, 4) '< Yymax!
            myFile.Write(BitConverter.GetBytes(Z_Min), 0, 4) '< Zmin!
            myFile.Write(BitConverter.GetBytes(Z_Max), 0, 4) '< Zmax!
            myFile.Write(BitConverter.GetBytes(nIDHuso), 0, 4) '< Huso UTM!
            '
            myFile.Write(BitConverter.GetBytes(_Filas), 0, 4) '< NºFilas!
            myFile.Write(BitConverter.GetBytes(miColus), 0, 4) '< NºColumnas!
            myFile.Write(BitConverter.GetBytes(nPasoX), 0, 4) '< Paso X
            myFile.Write(BitConverter.GetBytes(nPasoY), 0, 4) '< Paso Y
            myFile.Write(BitConverter.GetBytes(nValNulo), 0, 4) '< Valor Nulo
            '** GRABA LAS LÍNEAS DE DATOS DE MODELO DIGITAL DEL TERRENO
            For ii = 1 To _Filas
                For jj = 1 To miColus
                    ' Cells go out row by row with no padding, so cell (ii, jj) sits at byte 148 +
                    ' 4 * ((ii - 1) * Colus + (jj - 1)), the offset that lecturaDatosBinariaAux
                    ' seeks to.
                    myFile.Write(BitConverter.GetBytes(miMalla.aMatriz(ii, jj)), 0, 4)
                Next
            Next
            '
            myFile.Close()
            Return True
        Catch myException As Exception
            MsgBox(myException.Message, vbCritical, "La escritura binaria de " & path & " no se ha podido realizar.")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads only the 148-byte header and returns a grid built from its extent, steps and null
    ''' value, passing False as the last constructor argument where the data readers pass True.
    ''' Name, zone and value range are copied onto it, the name trimmed and the zone narrowed back
    ''' with CByte. Any exception, a missing file included, returns Nothing.
    ''' </summary>
    Public Function LecturaCabeceraBinaria(ByVal path As String) As clsMallaSingle
        Dim xMin As Single
        Dim xMax As Single
        Dim yMin As Single
        Dim yMax As Single
        Dim Z_Min As Single
        Dim Z_Max As Single
        Dim nIDHuso As Integer
        Dim _Filas As Integer
        Dim miColus As Integer
        Dim nPasoX As Single
        Dim nPasoY As Single
        Dim nValNulo As Single
        Dim miStr As String
        Dim miDatos() As Byte
        Dim MiFile As IO.FileStream
        Dim ii As Integer
        Dim miMalla As clsMallaSingle

        Try
            ' The 101-byte buffer is reused for every field; each read overwrites only its first 2
            ' or 4 bytes, which is all the conversions look at.
            ReDim miDatos(100)
            '
            MiFile = IO.File.Open(path, IO.FileMode.Open, IO.FileAccess.Read)
            miStr = ""
            '** Leemos el nombre de la superficie
            For ii = 0 To 49
                ' Each name character is read as 2 bytes and decoded with BitConverter.ToChar,
                ' mirroring EscrituraBinaria; the padding is trimmed off when the name is stored.
                MiFile.Read(miDatos, 0, 2)
                miStr &= BitConverter.ToChar(miDatos, 0).ToString
            Next
            '** Leemos los límites y parámetros de la malla
            MiFile.Read(miDatos, 0, 4) : xMin = BitConverter.ToSingle(miDatos, 0)
            MiFile.Read(miDatos, 0, 4) : xMax = BitConverter.ToSingle(miDatos, 0)
            MiFile.Read(miDatos, 0, 4) : yMin = BitConverter.ToSingle(miDatos, 0)
            MiFile.Read(miDatos, 0, 4) : yMax = BitConverter.ToSingle(miDatos, 0)
            MiFile.Read(miDatos, 0, 4) : Z_Min = BitConverter.ToSingle(miDatos, 0)
            MiFile.Read(miDatos, 0, 4) : Z_Max = BitConverter.ToSingle(miDatos, 0)
            MiFile.Read(miDatos, 0, 4) : nIDHuso = BitConverter.ToInt32(miDatos, 0)
            MiFile.Read(miDatos, 0, 4) : _Filas = BitConverter.ToInt32(miDatos, 0)
            MiFile.Read(miDatos, 0, 4) : miColus = BitConverter.ToInt32(miDatos, 0)
            MiFile.Read(miDatos, 0, 4) : nPasoX = BitConverter.ToSingle(miDatos, 0)
            MiFile.Read(miDatos, 0, 4) : nPasoY = BitConverter.ToSingle(miDatos, 0)
            MiFile.Read(miDatos, 0, 4) : nValNulo = BitConverter.ToSingle(miDatos, 0)
            MiFile.Close()
            '
            miMalla = New clsMallaSingle(xMin, yMin, xMax, yMax, nPasoX, nPasoY, nValNulo, False)
            miMalla.Nombre = miStr.Trim
            miMalla.HusoUTM = CByte(nIDHuso)
            miMalla.ValorMin = Z_Min
            miMalla.ValorMax = Z_Max
            Return miMalla
        Catch ex As Exception
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Reads the part of a binary file that esaMalla's extent covers, at esaMalla's steps passed
    ''' through the Integer step parameters; any exception returns Nothing.
    ''' </summary>
    Public Function lecturaDatosBinaria(ByVal path As String,
                                        ByVal esaMalla As clsMallaSingle) As clsMallaSingle
        Dim nResul As clsMallaSingle = Nothing
        Try
            nResul = lecturaDatosBinaria(path, esaMalla.xMin, esaMalla.yMin, esaMalla.xMax, esaMalla.yMax, esaMalla.PasoMallaX, esaMalla.PasoMallaY)
        Catch ex As Exception
            nResul = Nothing
        End Try
        Return nResul
    End Function
    ''' <summary>
    ''' Reads the part of a binary file covering the bounding box that recuadroPoligono computes for
    ''' misPuntos, with optional coarser steps.
    ''' </summary>
    Public Function lecturaDatosBinaria(ByVal path As String, ByVal misPuntos As ArrayList,
                                        Optional ByVal _PasoX As Integer = 0,
                                        Optional ByVal _PasoY As Integer = 0) As clsMallaSingle
        'Crear nueva malla que abarca los puntos deseados
        Dim xMax As Single, yMin As Single, xMin As Single, yMax As Single
        recuadroPoligono(misPuntos, xMin, yMin, xMax, yMax)
        Return lecturaDatosBinaria(path, xMin, yMin, xMax, yMax, _PasoX, _PasoY)
    End Function
    ''' <summary>
    ''' Rectangle form: the rectangle's limits are narrowed to Single and handed to the window read.
    ''' </summary>
    Public Function lecturaDatosBinaria(ByVal path As String, ByVal miRect As funGene.clsGeoRectangulo,
                                        Optional ByVal _PasoX As Integer = 0,
                                        Optional ByVal _PasoY As Integer = 0) As clsMallaSingle
        'Crear nueva malla que abarca los puntos deseados
        Return lecturaDatosBinaria(path, CSng(miRect.xMin), CSng(miRect.yMin), CSng(miRect.xMax), CSng(miRect.yMax), _PasoX, _PasoY)
    End Function
    ''' <summary>
    ''' Window read. Returns Nothing when the header cannot be read or the requested rectangle does
    ''' not intersect the file's extent; otherwise the rectangle is clipped to that extent and
    ''' passed, with the header grid, to lecturaDatosBinariaAux, which reshapes and fills it.
    ''' </summary>
    Public Function lecturaDatosBinaria(ByVal path As String,
                                        ByVal xMin As Single, ByVal yMin As Single,
                                        ByVal xMax As Single, ByVal yMax As Single,
                                        Optional ByVal _PasoX As Integer = 0,
                                        Optional ByVal _PasoY As Integer = 0) As clsMallaSingle
        Dim MiMalla As clsMallaSingle = LecturaCabeceraBinaria(path)
        '
        If MiMalla Is Nothing OrElse Not funGene.funTopo.interSect(New funGene.clsGeoRectangulo(xMin, yMin, xMax, yMax), New funGene.clsGeoRectangulo(MiMalla.xMin, MiMalla.yMin, MiMalla.xMax, MiMalla.yMax)) Then
            Return Nothing
        End If
        xMin = fMax(xMin, MiMalla.xMin)
        yMin = fMax(yMin, MiMalla.yMin)
        xMax = fMin(xMax, MiMalla.xMax)
        yMax = fMin(yMax, MiMalla.yMax)
        Return lecturaDatosBinariaAux(path, MiMalla, xMin, yMin, xMax, yMax, _PasoX, _PasoY)
    End Function
    ''' <summary>
    ''' Whole-file read: the window is the header's own extent, so only the optional steps can
    ''' change the result.
    ''' </summary>
    Public Function lecturaDatosBinaria(ByVal path As String,
                                        Optional ByVal _PasoX As Integer = 0,
                                        Optional ByVal _PasoY As Integer = 0) As clsMallaSingle
        Dim miMalla As clsMallaSingle = LecturaCabeceraBinaria(path)
        If miMalla Is Nothing Then Return Nothing
        '
        Return lecturaDatosBinariaAux(path, miMalla,
                                      miMalla.xMin, miMalla.yMin,
                                      miMalla.xMax, miMalla.yMax, _PasoX, _PasoY)
    End Function
    ''' <summary>
    ''' Fills the header grid miMalla with the file cells the window covers, then optionally
    ''' decimates to coarser steps. Requested steps must be whole multiples of the file's steps,
    ''' else Nothing: with a file step of 5, 20 is accepted and 12 is not. The window is snapped
    ''' outward to the requested steps before the file's row and column ranges are taken. Any
    ''' exception once the file is opened returns Nothing.
    ''' </summary>
    Private Function lecturaDatosBinariaAux(ByVal path As String, ByVal miMalla As clsMallaSingle,
                                           ByVal xMin As Single, ByVal yMin As Single,
                                           ByVal xMax As Single, ByVal yMax As Single,
                                           ByVal _PasoX As Integer, ByVal _PasoY As Integer) As clsMallaSingle
        Dim _Filas As Integer
        Dim miColus As Integer
        Dim miDatos(100) As Byte
        Dim Fila_Ini As Integer
        Dim Fila_Fin As Integer
        Dim Colu_Ini As Integer
        Dim Colu_Fin As Integer
        Dim nMetros As Single
        Dim miMalla_AUX As clsMallaSingle
        Dim MiFile As IO.FileStream
        Dim jj As Integer
        Dim ii As Integer
        Dim nPasoX_Mall As Integer
        Dim nPasoY_Mall As Integer
        Dim m As Integer
        Dim k As Integer
        Dim nPaso_Cabe As Integer
        Dim nPaso_Datos As Integer
        Dim byteDesp01 As Integer
        Dim byteDesp02 As Integer
        Dim byteBloque As Integer
        Dim nDespla As Integer

        _Filas = miMalla.Filas
        miColus = miMalla.Colus
        ' nPasoX_Mall and nPasoY_Mall are Integer, so the multiple check and the decimation
        ' factors below assume whole-number file steps.
        nPasoX_Mall = miMalla.PasoMallaX
        nPasoY_Mall = miMalla.PasoMallaY
        ' A zero in either requested step discards both and uses the file's own steps.
        If _PasoX = 0 Or _PasoY = 0 Then
            _PasoX = nPasoX_Mall : _PasoY = nPasoY_Mall
        Else
            If _PasoX Mod nPasoX_Mall <> 0 Then Return Nothing
            If _PasoY Mod nPasoY_Mall <> 0 Then Return Nothing
        End If
        '
        xMin = normalizaUTM_defecto(xMin, _PasoX)
        yMin = normalizaUTM_defecto(yMin, _PasoY)
        xMax = normalizaUTM_exceso(xMax, _PasoX)
        yMax = normalizaUTM_exceso(yMax, _PasoY)
        ' The file's row and column ranges are taken here, while miMalla still describes the whole
        ' file; after actualizalimites below, miMalla describes only the window.
        Colu_Ini = miMalla.numColu(xMin)
        Fila_Ini = miMalla.numFila(yMin)
        Colu_Fin = miMalla.numColu(xMax)
        Fila_Fin = miMalla.numFila(yMax)
        '** Ajustamos malla al rectángulo estudio
        Dim MaxZ As Single = miMalla.ValorMax
        Dim MinZ As Single = miMalla.ValorMin
        ' miMalla now becomes the result: its extent moves to the window, its matrix is cleared to
        ' 0, and its range is reset so the read loop rebuilds it from non-null cells.
        miMalla.actualizalimites(xMin, yMin, xMax, yMax)
        miMalla.iniMatriz(0)
        miMalla.ValorMax = Single.MinValue
        miMalla.ValorMin = Single.MaxValue
        Try
            '** Abrimos el archivo para lectura
            MiFile = IO.File.Open(path, IO.FileMode.Open, IO.FileAccess.Read)
            '** Nos desplazamos al inicio de los datos binarios de la malla
            MiFile.Seek(148, SeekOrigin.Begin)
            '** Leemos en nMetros los datos que vamos necesitando
            byteBloque = 4 * miColus
            ' Offsets use the file's full column count held in miColus. With 100 columns and a
            ' window of columns 11 to 30, a row is 400 bytes, 40 bytes lie before the window and
            ' 280 after it.
            byteDesp01 = 4 * (Colu_Ini - 1)
            byteDesp02 = 4 * (miColus - Colu_Fin)
            ' The first seek jumps from the end of the header over Fila_Ini - 1 whole rows plus
            ' the cells left of the window.
            nDespla = byteBloque * (Fila_Ini - 1) + byteDesp01
            MiFile.Seek(nDespla, SeekOrigin.Current)
            ' Window rows fill matrix rows 1 upward in file order; cells equal to the null value
            ' are stored but kept out of ValorMin and ValorMax.
            For ii = 1 To miMalla.Filas
                For jj = 1 To miMalla.Colus
                    MiFile.Read(miDatos, 0, 4)
                    nMetros = BitConverter.ToSingle(miDatos, 0)
                    If nMetros <> miMalla.ValorNulo Then
                        miMalla.ValorMin = fMin(nMetros, miMalla.ValorMin)
                        miMalla.ValorMax = fMax(nMetros, miMalla.ValorMax)
                    End If
                    miMalla.aMatriz(ii, jj) = nMetros
                Next
                ' After each window row the pointer skips the rest of that row and the leading
                ' cells of the next: 280 + 40 = 320 bytes in the example, so 40 + 80 + 320 puts
                ' the next read at 440 = 400 + 40. This lines up only when actualizalimites leaves
                ' Colus equal to Colu_Fin - Colu_Ini + 1.
                nDespla = byteDesp02 + byteDesp01
                MiFile.Seek(nDespla, SeekOrigin.Current)
            Next
            '
            MiFile.Close()
            ' At the file's own steps, the refilled header grid itself is returned.
            If _PasoX = nPasoX_Mall And _PasoY = nPasoY_Mall Then Return miMalla
            '
            miMalla_AUX = New clsMallaSingle(miMalla.xMin, miMalla.yMin,
                                             miMalla.xMax, miMalla.yMax,
                                             _PasoX, _PasoY, miMalla.ValorNulo, True)
            ' Coarser steps are taken by decimation, not averaging: with a factor of 4, rows and
            ' columns 1, 5, 9 and so on are copied into the new grid, starting from the window's
            ' first cell.
            nPaso_Cabe = _PasoX \ nPasoX_Mall
            nPaso_Datos = _PasoY \ nPasoY_Mall
            m = 1
            For ii = 1 To miMalla.Filas Step nPaso_Datos
                k = 1
                For jj = 1 To miMalla.Colus Step nPaso_Cabe
                    miMalla_AUX.aMatriz(m, k) = miMalla.aMatriz(ii, jj)
                    k += 1
                Next
                m += 1
            Next
        Catch myException As Exception
            Return Nothing
        End Try
        Return miMalla_AUX
    End Function
#End Region

#End Region

#Region " Módulos míos de RASTER"

    ''' <summary>
    ''' Dispatches on nMetodo between inverse-distance and kriging fill of miRaster; an unknown
    ''' method returns False without touching the raster.
    ''' </summary>
    Public Function calculaRaster(ByVal nMetodo As Byte,
                                  ByVal numVecinos As Integer,
                                  ByRef miRaster As clsMallaPoly) As Boolean
        Select Case nMetodo
            Case ProcRaster.nInterpola
                Return calculaRasterInterpola(numVecinos, miRaster)
            Case ProcRaster.nKriggin
                Return calculaRasterKriggin(numVecinos, miRaster)
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Fills every cell of miRaster. Cells that puntoDentro rejects, and inside cells with no
    ''' candidate neighbours, get -9999; the rest take the inverse-distance average of the
    ''' neighbours from devuelveVecinos, whose distances are in cell units. A single neighbour, such
    ''' as the same-cell point devuelveVecinos returns alone at distance 0, is copied directly, so
    ''' no division by zero occurs there.
    ''' </summary>
    Public Function calculaRasterInterpola(ByVal numVecinos As Integer,
                                           ByRef miRaster As clsMallaPoly) As Boolean
        Dim ValorEsta As Single
        Dim vecinos As ArrayList
        Dim nDist As Double
        Dim zPro As Single
        Dim sInv As Single
        '
        Dim vecino As vPuntoVecino
        Dim ii As Integer
        Dim jj As Integer
        Dim sesule As Boolean
        '
        For ii = 1 To miRaster.Filas
            For jj = 1 To miRaster.Colus
                ValorEsta = CSng(-9999)
                sesule = miRaster.puntoDentro(ii, jj)
                If sesule Then
                    vecinos = devuelveVecinos(numVecinos, miRaster, ii, jj)
                    If vecinos.Count = 1 Then
                        vecino = vecinos.Item(0)
                        ValorEsta = vecino.miPunto.z
                    ElseIf vecinos.Count > 1 Then
                        sInv = 0.0
                        zPro = 0.0
                        For Each vecino In vecinos
                            nDist = vecino.nDistancia
                            sInv += 1 / nDist
                            zPro += vecino.miPunto.z / nDist
                        Next
                        ValorEsta = zPro / sInv
                    End If
                End If
                miRaster.aMatriz(ii, jj) = ValorEsta
            Next
        Next

    End Function
    ''' <summary>
    ''' Same linear-variogram system as calculaValorPorKriggin, but per raster cell. SS and C0 are
    ''' estimated once for the whole raster before the loop, neighbours come from devuelveVecinos,
    ''' and the distances to the target are measured to the cell's column jj and row ii, the same
    ''' cell units as those neighbours' positions. Cells outside, and inside cells with no
    ''' neighbours, get -9999.
    ''' </summary>
    Public Function calculaRasterKriggin(ByVal numVecinos As Integer,
                                         ByRef miRaster As clsMallaPoly) As Boolean
        Dim ValorEsta As Single
        Dim vecinos As ArrayList
        Dim matriz(,) As Double
        Dim xy0() As Double
        Dim sesule As Boolean
        Dim ii As Integer
        Dim jj As Integer
        Dim iii As Integer
        Dim jjj As Integer
        Dim VecinoPlus As vPuntoVecino
        Dim Vecino_J As vPuntoVecino
        Dim miNumVecinos As Integer = numVecinos
        Dim vecino As vPuntoVecino
        '
        Dim C0 As Single
        Dim SS As Single

        '*** Obtenemos los parámetros del variograma esférico
        parametrosVariograma(miRaster, SS, C0)
        For ii = 1 To miRaster.Filas
            For jj = 1 To miRaster.Colus
                ValorEsta = CSng(-9999)
                sesule = miRaster.puntoDentro(ii, jj)
                If sesule Then
                    vecinos = devuelveVecinos(numVecinos, miRaster, ii, jj)
                    ' And binds tighter than OrElse, so this reads as one neighbour, or several
                    ' under a flat variogram; either way the nearest neighbour's z is copied.
                    If vecinos.Count = 1 OrElse
                       vecinos.Count > 1 And SS = 0 Then
                        vecino = vecinos.Item(0)
                        ValorEsta = vecino.miPunto.z
                    ElseIf vecinos.Count > 1 Then
                        miNumVecinos = fMin(miNumVecinos, vecinos.Count)
                        '*** Calculamos las C(i,j) de las ecuaciones del kriggin
                        ReDim matriz(miNumVecinos + 2, miNumVecinos + 3)
                        ReDim xy0(miNumVecinos + 2)
                        '
                        For iii = 1 To miNumVecinos
                            VecinoPlus = vecinos.Item(iii - 1)
                            For jjj = 1 To miNumVecinos
                                Vecino_J = vecinos.Item(jjj - 1)
                                matriz(iii, jjj) = distPuntoPunto(VecinoPlus.miPunto.x, VecinoPlus.miPunto.y,
                                                                  Vecino_J.miPunto.x, Vecino_J.miPunto.y)
                                matriz(iii, jjj) = C0 + SS * matriz(iii, jjj)
                                matriz(jjj, iii) = matriz(iii, jjj)
                            Next
                            matriz(iii, miNumVecinos + 1) = 1.0
                            matriz(miNumVecinos + 1, iii) = 1.0
                            xy0(iii) = distPuntoPunto(VecinoPlus.miPunto.x, VecinoPlus.miPunto.y, jj, ii)
                            xy0(iii) = C0 + SS * xy0(iii)
                        Next
                        matriz(miNumVecinos + 1, miNumVecinos + 1) = False
                        xy0(miNumVecinos + 1) = 1.0
                        For iii = 1 To miNumVecinos + 1
                            matriz(iii, miNumVecinos + 2) = xy0(iii)
                        Next
                        '--
                        If Not MetodoNewton(matriz, xy0) Then
                            vecino = vecinos.Item(0)
                            ValorEsta = vecino.miPunto.z
                        Else
                            ValorEsta = 0
                            For iii = 1 To miNumVecinos
                                VecinoPlus = vecinos.Item(iii - 1)
                                ValorEsta += CSng(xy0(iii) * VecinoPlus.miPunto.z)
                            Next
                        End If
                    End If
                End If
                miRaster.aMatriz(ii, jj) = ValorEsta
            Next
        Next
    End Function
    ''' <summary>
    ''' Lists the raster points nearest to cell (nFila, nColu) in cell units. Each point is mapped
    ''' to a row and column, through numFila and numColu when ConUTM is set or by rounding its y and
    ''' x otherwise. Because those are integers, a distance below 0.71 can only be 0, so a point in
    ''' the same cell is returned alone, checked before its nID. Other points, except those with nID
    ''' 255, are sorted and the first numVecinos kept; the result can be empty but is never Nothing.
    ''' </summary>
    Public Function devuelveVecinos(ByVal numVecinos As Integer,
                                    ByVal miRaster As clsMallaPoly,
                                    ByVal nFila As Integer,
                                    ByVal nColu As Integer) As ArrayList
        Dim ListaDentro As New ArrayList
        Dim lista As New ArrayList
        Dim comparado As IComparer
        Dim vecino As vPuntoVecino
        Dim jj As Integer
        Dim nDist As Double
        Dim ii As Integer
        Dim kk As Integer
        Dim mini As Integer
        Dim miVeci_Uno_Ampliado As vPuntoVecino

        '** Si hay un punto a menos de 0.71 celdas lo devolvemos solo
        comparado = New comparaVecinos
        For Each vecino In miRaster.Puntos
            If miRaster.ConUTM Then
                ii = miRaster.numFila(vecino.miPunto.y)
                jj = miRaster.numColu(vecino.miPunto.x)
            Else
                ii = CInt(vecino.miPunto.y)
                jj = CInt(vecino.miPunto.x)
            End If
            nDist = distPuntoPunto(nColu, nFila, jj, ii)
            If nDist < 0.71 Then
                ListaDentro.Add(New vPuntoVecino(jj, ii, vecino.miPunto.z, nDist))
                Return ListaDentro
            Else
                If vecino.nID <> 255 Then
                    lista.Add(New vPuntoVecino(jj, ii, vecino.miPunto.z, nDist))
                End If
            End If
        Next
        If lista.Count > 0 Then
            lista.Sort(comparado)
            mini = fMin(numVecinos, lista.Count)
            kk = 0
            For Each miVeci_Uno_Ampliado In lista
                If kk >= mini Then Exit For
                ListaDentro.Add(miVeci_Uno_Ampliado)
                kk += 1
            Next
        End If

        Return ListaDentro

    End Function
    ''' <summary>
    ''' Raster overload of the variogram fit, with the same two-point line and clamping as the list
    ''' overload, computed over all of miRaster.Puntos in their stored coordinates and with n taken
    ''' from miRaster.Count.
    ''' </summary>
    Public Function parametrosVariograma(ByRef miRaster As clsMallaPoly,
                                         ByRef SS As Single,
                                         ByRef C0 As Single) As Boolean
        Dim SumDist As Double = 0.0
        Dim SumDist_Mini As Double = 0.0
        Dim VecinoPlus As vPuntoVecino
        Dim miVecino As New vPuntoVecino
        Dim distancia As Double
        Dim nDistMini As Double
        Dim vecino2 As vPuntoVecino
        Dim misumay As Single = 0.0
        Dim miVarianza As Double = 0.0
        Dim miSuma As Single = 0.0
        Dim numerador As Double = 0.0
        Dim numVecinos As Integer = miRaster.Count

        SS = 0.0 : C0 = 0.0
        If numVecinos <= 1 Then
            SS = 0.0 : C0 = 0.0 : Return True
        End If
        '
        For Each VecinoPlus In miRaster.Puntos
            misumay += VecinoPlus.miPunto.z
            miSuma += CSng(VecinoPlus.miPunto.z ^ 2.0)
            '
            nDistMini = Single.MaxValue
            For Each vecino2 In miRaster.Puntos
                If VecinoPlus.miPunto.x <> vecino2.miPunto.x AndAlso
                   VecinoPlus.miPunto.y <> vecino2.miPunto.y AndAlso
                   VecinoPlus.miPunto.z <> vecino2.miPunto.z Then
                    distancia = distPuntoPunto(VecinoPlus.miPunto.x, VecinoPlus.miPunto.y,
                                               vecino2.miPunto.x, vecino2.miPunto.y)
                    If distancia < nDistMini Then
                        nDistMini = distancia
                        miVecino = vecino2
                    End If
                    SumDist += distancia
                End If
            Next
            SumDist_Mini += nDistMini
            numerador += (VecinoPlus.miPunto.z - miVecino.miPunto.z) ^ 2.0
        Next
        SumDist /= numVecinos * (numVecinos - 1)
        SumDist_Mini /= numVecinos
        numerador /= (numVecinos * 2)
        miVarianza = (miSuma / numVecinos) - (misumay / numVecinos) ^ 2.0
        '
        SS = (miVarianza - numerador) / (SumDist - SumDist_Mini)
        C0 = (numerador * SumDist - miVarianza * SumDist_Mini) / (SumDist - SumDist_Mini)
        '
        SS = fMax(SS, 0)
        C0 = fMax(C0, 0)
        '
        Return True
    End Function
#End Region

#Region " Módulos míos GENERICOS valUnique"

    ''' <summary>
    ''' Allocates a grid over the polygon's bounding box at step nPaso, with 0 as the null value and
    ''' a range of 1 to 3, then lets the Sub overload label it: 1 for outline cells, 2 for cells
    ''' inside clockwise parts or found inside the polygon, and 3 for the other parts and the
    ''' outside.
    ''' </summary>
    Public Function delimitaPoligono(ByVal miPoli As clsShapePoligono, ByVal nPaso As Integer) As clsMallaSingle
        Dim aMatriz As clsMallaSingle
        aMatriz = New clsMallaSingle(miPoli.xMin, miPoli.yMin,
                                     miPoli.xMax, miPoli.yMax, nPaso, nPaso, 0, True)
        aMatriz.ValorNulo = 0
        aMatriz.ValorMin = 1
        aMatriz.ValorMax = 3

        delimitaPoligono(aMatriz, miPoli) : Return aMatriz
    End Function
    ''' <summary>
    ''' Labels aMatriz in four passes: trace every edge as 1, flood each part's inside from an
    ''' interior cell, flood from the four corners as outside, then settle cells still unlabelled.
    ''' Flood fills spread only over cells equal to ValorNulo, so the 1s and earlier fills act as
    ''' walls. The last pass tests for 0 directly, so it relies on ValorNulo being 0, as the
    ''' function overload sets it.
    ''' </summary>
    Public Sub delimitaPoligono(ByRef aMatriz As clsMallaSingle,
                                ByRef miPoli As clsShapePoligono)
        '****************************************************************************************
        '** Procedimiento para delimitar una malla con el objetivo de "valUnique" de un polígono
        '** CON EL OBJETO DE HACER UN PRIMER BLOQUE A PARTIR DE LA LISTA DE PUNTOS
        '****************************************************************************************
        Dim Segme As clsShapePart
        Dim referenco As PointF
        Dim seFuera As Boolean
        Dim nRespu As Boolean
        Dim ListaDentro As ArrayList
        Dim miPuntoLista As Point
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim nPos As Integer
        Dim iIni As Integer
        Dim jIni As Integer
        Dim iFin As Integer
        Dim jFin As Integer
        Dim dI As Integer
        Dim dJ As Integer
        Dim nSalto As Integer
        Dim nOrdenMin As Integer
        Dim nOrdenMax As Integer
        Dim xx As Single
        Dim yy As Single
        '
        For Each Segme In miPoli.Enumera
            '** Recorremos los puntos del polígono para trazar
            '** el contorno en la malla
            For kk = 1 To Segme.Count - 1
                ' Each consecutive pair of part vertices becomes one edge in cell indices; no edge
                ' joins the last vertex back to the first here.
                referenco = Segme.Item(kk - 1)
                iIni = aMatriz.numFila(CSng(referenco.Y))
                jIni = aMatriz.numColu(CSng(referenco.X))
                referenco = Segme.Item(kk)
                iFin = aMatriz.numFila(CSng(referenco.Y))
                jFin = aMatriz.numColu(CSng(referenco.X))
                '
                dI = iFin - iIni
                dJ = jFin - jIni
                ' Edges are drawn by stepping one cell at a time along the longer axis and
                ' rounding the other. From row 1, column 1 to row 3, column 7, columns 1 to 7 get
                ' rows 1, 1, 2, 2, 2, 3, 3, so the outline has no gaps along its main direction; a
                ' zero-length edge marks its single cell.
                If dI = 0 And dJ = 0 Then
                    ii = iIni : jj = jIni : aMatriz(ii, jj) = 1
                ElseIf Math.Abs(dI) > Math.Abs(dJ) Then
                    ' es el rango mayor del Y
                    nSalto = CInt(IIf(dI < 0, -1, +1))
                    For nPos = iIni To iFin Step nSalto
                        ' Calculamos la jj correspondiente a la ii
                        ii = nPos
                        jj = CInt(Round(jIni + dJ / dI * (nPos - iIni)))
                        aMatriz(ii, jj) = 1
                    Next
                Else
                    ' es el rango mayor del X
                    nSalto = CInt(IIf(dJ < 0, -1, +1))
                    For nPos = jIni To jFin Step nSalto
                        ' Calculamos la ii correspondiente a la jj
                        ii = CInt(Round(iIni + dI / dJ * (nPos - jIni)))
                        jj = nPos
                        aMatriz(ii, jj) = 1
                    Next
                End If
            Next
        Next

        '** Para cada parte buscamos una celda interior y rellenamos
        '** con 2 si es clockwise o con 3 si no lo es
        For Each Segme In miPoli.Enumera
            '** Verificamos si el centro interior está dentro del polígono
            referenco = funTopoPlus.buscaCentroInterior(Segme)
            ' buscaCentroInterior's point is checked with puntoDentro; a part whose point falls
            ' outside it is not filled here and is left to the last pass.
            seFuera = Not funTopoPlus.puntoDentro(referenco.X, referenco.Y, Segme)
            If Not seFuera Then
                ii = aMatriz.numFila(CSng(referenco.Y))
                jj = aMatriz.numColu(CSng(referenco.X))
                '** Si cae sobre el contorno buscamos la celda vecina dentro más cercana
                If aMatriz.aMatriz(ii, jj) = 1 Then
                    ' When the interior point lands on the outline, rings around it are searched
                    ' with buscaListaDeDistintos for a cell whose coordinates lie inside the part,
                    ' widening by one ring each round until one is found.
                    nOrdenMin = 1 : nOrdenMax = 1 : nRespu = False
                    Do
                        ListaDentro = buscaListaDeDistintos(aMatriz, ii, jj, nOrdenMin, nOrdenMax)
                        For Each miPuntoLista In ListaDentro
                            If funTopoPlus.puntoDentro(aMatriz.X_UTM(miPuntoLista.X), aMatriz.Y_UTM(miPuntoLista.Y), Segme) Then
                                '** Encontrado un punto vecino dentro
                                ii = miPuntoLista.Y : jj = miPuntoLista.X
                                nRespu = True
                                Exit For
                            End If
                        Next
                        nOrdenMin = nOrdenMax : nOrdenMax += 1
                    Loop Until nRespu
                End If
                ' Clockwise parts are filled with 2 and the others with 3, the fill stopping at
                ' the outline's 1s.
                If Segme.Clockwise Then
                    mojaAzucarillo(aMatriz, ii, jj, aMatriz.ValorNulo, 2)
                Else
                    mojaAzucarillo(aMatriz, ii, jj, aMatriz.ValorNulo, 3)
                End If
            End If
        Next

        '** Las esquinas quedan fuera
        mojaAzucarillo(aMatriz, 1, 1, aMatriz.ValorNulo, 3)
        mojaAzucarillo(aMatriz, 1, aMatriz.Colus, aMatriz.ValorNulo, 3)
        mojaAzucarillo(aMatriz, aMatriz.Filas, aMatriz.Colus, aMatriz.ValorNulo, 3)
        mojaAzucarillo(aMatriz, aMatriz.Filas, 1, aMatriz.ValorNulo, 3)
        ' Last pass over interior cells still at 0. A cell whose four neighbours share one label
        ' takes it; any other is tested against the whole polygon and flooded with 2 or 3 from
        ' there. The border rows and columns are skipped, so the neighbour reads stay inside the
        ' grid.
        For ii = 2 To aMatriz.Filas - 1
            For jj = 2 To aMatriz.Colus - 1
                If aMatriz(ii, jj) = 0 Then
                    '** Caso caparazón un punto
                    For kk = 1 To 3
                        If aMatriz(ii - 1, jj) = kk And
                           aMatriz(ii, jj + 1) = kk And
                           aMatriz(ii + 1, jj) = kk And
                           aMatriz(ii, jj - 1) = kk Then _
                            aMatriz(ii, jj) = CByte(kk)
                    Next
                End If
                '** Caso caparazón multi punto
                If aMatriz(ii, jj) = 0 Then
                    xx = aMatriz.X_UTM(jj)
                    yy = aMatriz.Y_UTM(ii)
                    If funTopoPlus.puntoDentro(xx, yy, miPoli) Then
                        mojaAzucarillo(aMatriz, ii, jj, aMatriz.ValorNulo, 2)
                    Else
                        mojaAzucarillo(aMatriz, ii, jj, aMatriz.ValorNulo, 3)
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Fills cells with nVal outward from (ii, jj) by rays rather than a queue. It casts rays along
    ''' the four axes and four diagonals, then follows eight knight-move chains and fills two rays
    ''' from each chain step, and finally restarts from the far end of long chains. A ray stops at
    ''' any cell already holding a positive value, and a diagonal step also stops when both cells
    ''' flanking it equal nLin, so a diagonal outline cannot be slipped through.
    ''' </summary>
    Public Sub rellenaPoligono(ByRef aMatriz As clsMallaSingle,
                               ByVal ii As Integer, ByVal jj As Integer,
                               ByVal nVal As Integer, ByVal nVeces As Byte,
                               ByVal nLin As Integer)
        '****************************************************************************************
        Static nFuerza As Integer
        ' ListaCuadra counts the steps taken along each of the eight knight-move chains and
        ' ListaLados the cells each chain filled; index 0 is not used.
        Dim ListaCuadra(8) As Integer
        Dim ListaLados(8) As Integer
        Dim nFila As Integer
        Dim nColu As Integer
        Dim nCase As Byte
        Dim LimiFila As Integer
        Dim LimiColu As Integer
        Dim II2 As Integer
        Dim JJ2 As Integer
        '
        LimiFila = aMatriz.Filas
        LimiColu = aMatriz.Colus
        '
        If Not (InterCerrado(1, ii, LimiFila) And InterCerrado(1, jj, LimiColu)) Then _
            Exit Sub
        '** Contador de llamadas encadenadas
        If nVeces = 0 Then
            ' nFuerza counts chained calls across one whole fill: a top-level call passes nVeces =
            ' 0 to reset it, recursive calls pass 1 to add one, and once it exceeds 64 no further
            ' restart begins.
            nFuerza = 0
        Else
            nFuerza += nVeces
        End If
        '
        nColu = jj + 1
        ' Diagonal rays: each _estoyYa call also passes the previous cell, so a step is refused
        ' when both cells beside the diagonal hold nLin.
        For nFila = ii + 1 To LimiFila
            If nColu > LimiColu Then Exit For
            If _estoyYa(aMatriz, nFila, nColu, nFila - 1, nColu - 1, nLin) Then Exit For
            aMatriz(nFila, nColu) = nVal
            nColu += 1
        Next
        nColu = jj - 1
        For nFila = ii + 1 To LimiFila
            If nColu < 1 Then Exit For
            If _estoyYa(aMatriz, nFila, nColu, nFila - 1, nColu + 1, nLin) Then Exit For
            aMatriz(nFila, nColu) = nVal
            nColu -= 1
        Next
        '
        nColu = jj + 1
        nFila = ii - 1
        Do While nFila >= 1
            If nColu > LimiColu Then Exit Do
            If _estoyYa(aMatriz, nFila, nColu, nFila + 1, nColu - 1, nLin) Then Exit Do
            aMatriz(nFila, nColu) = nVal
            nColu += 1
            nFila -= 1
        Loop
        nColu = jj - 1
        nFila = ii - 1
        Do While nFila >= 1
            If nColu < 1 Then Exit Do
            If _estoyYa(aMatriz, nFila, nColu, nFila + 1, nColu + 1, nLin) Then Exit Do
            aMatriz(nFila, nColu) = nVal
            nColu -= 1
            nFila -= 1
        Loop
        '
        For nFila = ii To LimiFila
            If _estoyYa(aMatriz, nFila, jj, , , nLin) Then Exit For
            aMatriz(nFila, jj) = nVal
        Next
        ' The ray along increasing rows started at ii itself, so the start cell is filled there,
        ' and the remaining axis rays begin one cell away so as not to test it again.
        For nFila = ii - 1 To 1 Step -1
            If _estoyYa(aMatriz, nFila, jj, , , nLin) Then Exit For
            aMatriz(nFila, jj) = nVal
        Next
        '
        For nColu = jj + 1 To LimiColu
            If _estoyYa(aMatriz, ii, nColu, , , nLin) Then Exit For
            aMatriz(ii, nColu) = nVal
        Next
        For nColu = jj - 1 To 1 Step -1
            If _estoyYa(aMatriz, ii, nColu, , , nLin) Then Exit For
            aMatriz(ii, nColu) = nVal
        Next
        '
        '**----------------------------
        nCase = 1
        ' Chain 1 steps (row - 2, column + 1). From each chain cell it fills a ray toward row 1
        ' and a diagonal ray, and chains 2 to 8 repeat this for the other seven knight moves. A
        ' chain ends at the grid edge, on an nLin cell, or when neither of the two cells linking
        ' it back toward the start holds nVal.
        II2 = ii
        JJ2 = jj
        Do
            II2 -= 2
            JJ2 += 1
            If II2 < 1 Or JJ2 > LimiColu Then Exit Do
            If aMatriz(II2, JJ2) = nLin Then Exit Do
            If aMatriz(II2, JJ2 - 1) <> nVal And
               aMatriz(II2 + 1, JJ2) <> nVal Then Exit Do
            ' 1
            nColu = JJ2
            For nFila = II2 To 1 Step -1
                If _estoyYa(aMatriz, nFila, nColu, , , nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
            Next
            ' 2
            nColu = JJ2 + 1
            For nFila = II2 - 1 To 1 Step -1
                If nColu > LimiColu Then Exit For
                If _estoyYa(aMatriz, nFila, nColu, nFila + 1, nColu - 1, nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
                nColu += 1
            Next
            '
            ListaCuadra(nCase) += 1
        Loop
        '**----------------------------
        nCase = 2
        ' Chain 2 steps (row - 1, column + 2) and fills along its row toward the last column.
        II2 = ii
        JJ2 = jj
        Do
            II2 -= 1
            JJ2 += 2
            If II2 < 1 Or JJ2 > LimiColu Then Exit Do
            If aMatriz(II2, JJ2) = nLin Then Exit Do
            If aMatriz(II2, JJ2 - 1) <> nVal And
               aMatriz(II2 + 1, JJ2) <> nVal Then Exit Do
            ' 1
            nFila = II2
            For nColu = JJ2 To LimiColu
                If _estoyYa(aMatriz, nFila, nColu, , , nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
            Next
            ' 2
            nColu = JJ2 + 1
            For nFila = II2 - 1 To 1 Step -1
                If nColu > LimiColu Then Exit For
                If _estoyYa(aMatriz, nFila, nColu, nFila + 1, nColu - 1, nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
                nColu += 1
            Next
            '
            ListaCuadra(nCase) += 1
        Loop
        '**----------------------------
        nCase = 3
        ' Chain 3 steps (row + 1, column + 2) and fills along its row toward the last column.
        II2 = ii
        JJ2 = jj
        Do
            II2 += 1
            JJ2 += 2
            If II2 > LimiFila Or JJ2 > LimiColu Then Exit Do
            If aMatriz(II2, JJ2) = nLin Then Exit Do
            If aMatriz(II2, JJ2 - 1) <> nVal And
               aMatriz(II2 - 1, JJ2) <> nVal Then Exit Do
            ' 1
            nFila = II2
            For nColu = JJ2 To LimiColu
                If _estoyYa(aMatriz, nFila, nColu, , , nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
            Next
            ' 2
            nColu = JJ2 + 1
            For nFila = II2 + 1 To LimiFila
                If nColu > LimiColu Then Exit For
                If _estoyYa(aMatriz, nFila, nColu, nFila - 1, nColu - 1, nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
                nColu += 1
            Next
            '
            ListaCuadra(nCase) += 1
        Loop
        '**----------------------------
        nCase = 4
        ' Chain 4 steps (row + 2, column + 1) and fills along its column toward the last row.
        II2 = ii
        JJ2 = jj
        Do
            II2 += 2
            JJ2 += 1
            If II2 > LimiFila Or JJ2 > LimiColu Then Exit Do
            If aMatriz(II2, JJ2) = nLin Then Exit Do
            If aMatriz(II2, JJ2 - 1) <> nVal And
               aMatriz(II2 - 1, JJ2) <> nVal Then Exit Do
            ' 1
            nColu = JJ2
            For nFila = II2 To LimiFila
                If _estoyYa(aMatriz, nFila, nColu, , , nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
            Next
            ' 2
            nColu = JJ2 + 1
            For nFila = II2 + 1 To LimiFila
                If nColu > LimiColu Then Exit For
                If _estoyYa(aMatriz, nFila, nColu, nFila - 1, nColu - 1, nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
                nColu += 1
            Next
            '
            ListaCuadra(nCase) += 1
        Loop
        '**----------------------------
        nCase = 5
        ' Chain 5 steps (row + 2, column - 1) and fills along its column toward the last row.
        II2 = ii
        JJ2 = jj
        Do
            II2 += 2
            JJ2 -= 1
            If II2 > LimiFila Or JJ2 < 1 Then Exit Do
            If aMatriz(II2, JJ2) = nLin Then Exit Do
            If aMatriz(II2, JJ2 + 1) <> nVal And
               aMatriz(II2 - 1, JJ2) <> nVal Then Exit Do
            ' 1
            nColu = JJ2
            For nFila = II2 To LimiFila
                If _estoyYa(aMatriz, nFila, nColu, , , nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
            Next
            ' 2
            nColu = JJ2 - 1
            For nFila = II2 + 1 To LimiFila
                If nColu < 1 Then Exit For
                If _estoyYa(aMatriz, nFila, nColu, nFila - 1, nColu + 1, nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
                nColu -= 1
            Next
            '
            ListaCuadra(nCase) += 1
        Loop
        '**----------------------------
        nCase = 6
        ' Chain 6 steps (row + 1, column - 2) and fills along its row toward column 1.
        II2 = ii
        JJ2 = jj
        Do
            II2 += 1
            JJ2 -= 2
            If II2 > LimiFila Or JJ2 < 1 Then Exit Do
            If aMatriz(II2, JJ2) = nLin Then Exit Do
            If aMatriz(II2, JJ2 + 1) <> nVal And
               aMatriz(II2 - 1, JJ2) <> nVal Then Exit Do
            ' 1
            nFila = II2
            For nColu = JJ2 To 1 Step -1
                If _estoyYa(aMatriz, nFila, nColu, , , nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
            Next
            ' 2
            nColu = JJ2 - 1
            For nFila = II2 + 1 To LimiFila
                If nColu < 1 Then Exit For
                If _estoyYa(aMatriz, nFila, nColu, nFila - 1, nColu + 1, nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
                nColu -= 1
            Next
            '
            ListaCuadra(nCase) += 1
        Loop
        '**----------------------------
        nCase = 7
        ' Chain 7 steps (row - 1, column - 2) and fills along its row toward column 1.
        II2 = ii
        JJ2 = jj
        Do
            II2 -= 1
            JJ2 -= 2
            If II2 < 1 Or JJ2 < 1 Then Exit Do
            If aMatriz(II2, JJ2) = nLin Then Exit Do
            If aMatriz(II2, JJ2 + 1) <> nVal And
               aMatriz(II2 + 1, JJ2) <> nVal Then Exit Do
            ' 1
            nFila = II2
            For nColu = JJ2 To 1 Step -1
                If _estoyYa(aMatriz, nFila, nColu, , , nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
            Next
            ' 2
            nColu = JJ2 - 1
            For nFila = II2 - 1 To 1 Step -1
                If nColu < 1 Then Exit For
                If _estoyYa(aMatriz, nFila, nColu, nFila + 1, nColu + 1, nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
                nColu -= 1
            Next
            '
            ListaCuadra(nCase) += 1
        Loop
        '**----------------------------
        nCase = 8
        ' Chain 8 steps (row - 2, column - 1) and fills along its column toward row 1.
        II2 = ii
        JJ2 = jj
        Do
            II2 -= 2
            JJ2 -= 1
            If II2 < 1 Or JJ2 < 1 Then Exit Do
            If aMatriz(II2, JJ2) = nLin Then Exit Do
            If aMatriz(II2, JJ2 + 1) <> nVal And
               aMatriz(II2 + 1, JJ2) <> nVal Then Exit Do
            ' 1
            nColu = JJ2
            For nFila = II2 To 1 Step -1
                If _estoyYa(aMatriz, nFila, nColu, , , nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
            Next
            ' 2
            nColu = JJ2 - 1
            For nFila = II2 - 1 To 1 Step -1
                If nColu < 1 Then Exit For
                If _estoyYa(aMatriz, nFila, nColu, nFila + 1, nColu + 1, nLin) Then Exit For
                aMatriz(nFila, nColu) = nVal
                ListaLados(nCase) += 1
                nColu -= 1
            Next
            '
            ListaCuadra(nCase) += 1
        Loop

        '** Seguimos rellenando desde los extremos de las direcciones más largas
        If nFuerza > 64 Then _
            Exit Sub
        ' Chains that made more than two steps and filled more than one cell restart the fill from
        ' their end cell, which lies ListaCuadra steps of that chain's knight move from (ii, jj).
        ' The nFuerza check after each recursive call cancels the remaining restarts once the
        ' budget is spent.
        For nCase = 1 To 8
            nColu = ListaCuadra(nCase)
            If ListaCuadra(nCase) > 2 And ListaLados(nCase) > 1 Then
                Select Case nCase
                    Case 1
                        II2 = ii - nColu * 2
                        JJ2 = jj + nColu * 1
                    Case 2
                        II2 = ii - nColu * 1
                        JJ2 = jj + nColu * 2
                    Case 3
                        II2 = ii + nColu * 1
                        JJ2 = jj + nColu * 2
                    Case 4
                        II2 = ii + nColu * 2
                        JJ2 = jj + nColu * 1
                    Case 5
                        II2 = ii + nColu * 2
                        JJ2 = jj - nColu * 1
                    Case 6
                        II2 = ii + nColu * 1
                        JJ2 = jj - nColu * 2
                    Case 7
                        II2 = ii - nColu * 1
                        JJ2 = jj - nColu * 2
                    Case 8
                        II2 = ii - nColu * 2
                        JJ2 = jj - nColu * 1
                End Select
                Try
                    rellenaPoligono(aMatriz, II2, JJ2, nVal, 1, nLin)
                    If nFuerza > 64 Then _
                        Exit For
                Catch ex As Exception
                    Stop
                End Try
            End If
        Next

    End Sub
    ''' <summary>
    ''' Reports whether a ray must stop at (i, j): any positive value counts as taken. When the
    ''' previous cell (ii, jj) is given, the step is also refused if (i, jj) and (ii, j), the two
    ''' cells flanking the diagonal move, both equal nLin. With the defaults of -1 only the value
    ''' test applies.
    ''' </summary>
    Private Function _estoyYa(ByRef aMatriz As clsMallaSingle,
                              ByVal i As Integer, ByVal j As Integer,
                              Optional ByVal ii As Integer = -1, Optional ByVal jj As Integer = -1,
                              Optional ByVal nLin As Integer = 1) As Boolean
        Dim jubilado As Boolean
        '
        jubilado = aMatriz(i, j) > 0
        If ii > -1 And jj > -1 And Not jubilado Then _
            jubilado = aMatriz(i, jj) = nLin And aMatriz(ii, j) = nLin
        Return jubilado
    End Function
    ''' <summary>
    ''' Queue flood fill over a boolean grid: from (iii, jjj) it sets to bVal every 4-connected cell
    ''' that differs from bVal. Lista is the queue and iinicio its read position. A cell can be
    ''' queued more than once, and later copies are skipped because it already equals bVal when
    ''' read. The return is Nothing, which reads as False.
    ''' </summary>
    Public Function mojaAzucarillo(ByRef aMatriz As clsMallaBool,
                                   ByVal iii As Integer,
                                   ByVal jjj As Integer,
                                   ByVal bVal As Boolean) As Boolean
        Dim i As Integer
        Dim ii As Integer
        Dim j As Integer
        Dim jj As Integer
        Dim Lista As New ArrayList
        Dim iinicio As Integer

        ' Points hold X as the column and Y as the row, the same convention the search helpers in
        ' this module use.
        Lista.Add(New Point(jjj, iii))
        iinicio = 0
        Dim miPunto As Point

        Do
            miPunto = Lista.Item(iinicio)
            i = miPunto.Y : j = miPunto.X
            If InterCerrado(1, i, aMatriz.Filas) AndAlso
               InterCerrado(1, j, aMatriz.Colus) AndAlso
               aMatriz.aMatriz(i, j) <> bVal Then
                '--
                ii = i - 1 : jj = j
                If aMatriz.aMatriz(ii, jj) <> bVal Then
                    Lista.Add(New Point(jj, ii))
                End If
                ii = i : jj = j - 1
                If aMatriz.aMatriz(ii, jj) <> bVal Then
                    Lista.Add(New Point(jj, ii))
                End If
                jj = j + 1
                If aMatriz.aMatriz(ii, jj) <> bVal Then
                    Lista.Add(New Point(jj, ii))
                End If
                '
                ii = i + 1 : jj = j
                If aMatriz.aMatriz(ii, jj) <> bVal Then
                    Lista.Add(New Point(jj, ii))
                End If
                '--
                aMatriz.aMatriz(i, j) = bVal
            End If
            iinicio += 1
        Loop While iinicio < Lista.Count
        '--
        Return Nothing
    End Function
    ''' <summary>
    ''' Queue flood fill that turns the 4-connected region of cells equal to nValIni, starting at
    ''' (iii, jjj), into nValFin. Equal values return at once, because the cells would never change
    ''' and the queue would keep growing. If the start cell does not hold nValIni, nothing changes.
    ''' </summary>
    Public Function mojaAzucarillo(ByRef aMatriz As clsMallaSingle,
                                   ByVal iii As Integer, ByVal jjj As Integer,
                                   ByVal nValIni As Single, ByVal nValFin As Single) As Boolean
        Dim i As Integer
        Dim ii As Integer
        Dim j As Integer
        Dim jj As Integer
        Dim miPuntoINT As vPuntoInt
        Dim Lista As New ArrayList
        Dim iinicio As Integer
        Dim ll As Integer

        If nValIni = nValFin Then
            Return True
        End If
        Lista.Add(New vPuntoInt(iii, jjj)) : iinicio = 0

        Do
            miPuntoINT = Lista.Item(iinicio)
            i = miPuntoINT.nIi : j = miPuntoINT.nJj
            If InterCerrado(1, i, aMatriz.Filas) AndAlso
                InterCerrado(1, j, aMatriz.Colus) AndAlso
               aMatriz.aMatriz(i, j) = nValIni Then
                '--
                ii = i - 1 : jj = j
                If aMatriz.aMatriz(ii, jj) = nValIni Then
                    Lista.Add(New vPuntoInt(ii, jj))
                End If
                ii = i : jj = j - 1
                If aMatriz.aMatriz(ii, jj) = nValIni Then
                    Lista.Add(New vPuntoInt(ii, jj))
                End If
                jj = j + 1
                If aMatriz.aMatriz(ii, jj) = nValIni Then
                    Lista.Add(New vPuntoInt(ii, jj))
                End If
                '
                ii = i + 1 : jj = j
                If aMatriz.aMatriz(ii, jj) = nValIni Then
                    Lista.Add(New vPuntoInt(ii, jj))
                End If
                aMatriz.aMatriz(i, j) = nValFin
                '
                '** Purgamos la lista cuando crece demasiado
                If iinicio > 100000 Then
                    ' Once the read position passes 100000, queued entries whose in-grid cell no
                    ' longer holds nValIni are dropped and reading restarts from the front
                    ' (iinicio is set to -1, then incremented to 0), which stops stale duplicates
                    ' from piling up.
                    For ll = Lista.Count - 1 To 0 Step -1
                        miPuntoINT = Lista.Item(ll)
                        i = miPuntoINT.nIi : j = miPuntoINT.nJj
                        If InterCerrado(1, i, aMatriz.Filas) AndAlso
                            InterCerrado(1, j, aMatriz.Colus) AndAlso
                            aMatriz.aMatriz(i, j) <> nValIni Then
                            Lista.RemoveAt(ll)
                        End If
                    Next
                    iinicio = -1
                End If
            End If
            iinicio += 1
        Loop While iinicio < Lista.Count

        Return Nothing
    End Function
    ''' <summary>
    ''' Turns each True region of aBOOL into a polygon. For each True cell buscaVecinoOptimo
    ''' proposes a start point and calculaEnvolvente traces its outline; outlines of more than 10
    ''' points become polygons, kept only if the scanned cell's coordinates lie inside and the area
    ''' reaches AreaMini. Large, compact ones also get ring parts from calculaAnulares. The region
    ''' is then flooded to False so its other cells do not start a new trace.
    ''' </summary>
    Public Function sacaPolisDeMalla(ByVal aBOOL As clsMallaBool,
                                     ByVal nCeldas As Integer) As ArrayList
        Dim ListaOut As New ArrayList
        Dim ii As Integer
        Dim jj As Integer
        Dim MiPunto As vPuntoInt
        Dim hay4SubPolis As Boolean
        Dim miPoli As clsShapePoligono = Nothing
        Dim miSubPoli As clsShapePart
        Dim miLista As ArrayList = Nothing
        Dim ListaAnu As ArrayList
        Dim compa As Single
        ' AreaMini assumes square cells, using PasoMallaX for both sides: nCeldas = 4 with a step
        ' of 10 gives 400.
        Dim AreaMini As Double = nCeldas * aBOOL.PasoMallaX ^ 2

        For ii = 1 To aBOOL.Filas
            For jj = 1 To aBOOL.Colus
                If aBOOL.aMatriz(ii, jj) Then
                    MiPunto = aBOOL.buscaVecinoOptimo(ii, jj)
                    ' A start point whose bbb is False skips only this cell; the scan carries on
                    ' with the next column.
                    If Not MiPunto.bbb Then Continue For
                    hay4SubPolis = True
                    miLista = funCurvas.calculaEnvolvente(MiPunto, aBOOL)
                    If miLista.Count > 10 Then
                        miPoli = funShapes.creaPoligono(funShapes.SHAPEFILETYPE.typePolygon, miLista)
                        If funTopoPlus.puntoDentro(aBOOL.X_UTM(jj), aBOOL.Y_UTM(ii), miPoli) Then
                        Else
                            miPoli = Nothing
                            hay4SubPolis = False
                        End If
                        '
                        If miPoli IsNot Nothing AndAlso miPoli.Area >= AreaMini Then
                            compa = CSng(miPoli.Area / miPoli.Perimetro)
                            ' Compactness is area over perimeter. A 100 by 100 square gives 10000
                            ' / 400 = 25, which does not pass, so only shapes rounder or larger
                            ' than that, and at least twice the minimum area, get ring parts.
                            If miPoli.Area >= (2 * AreaMini) And compa > 25 Then
                                ListaAnu = funCurvas.calculaAnulares(miPoli, aBOOL, nCeldas)
                                If ListaAnu IsNot Nothing AndAlso ListaAnu.Count > 0 Then
                                    For Each miSubPoli In ListaAnu
                                        miPoli.Add(miSubPoli, 2)
                                    Next
                                    miPoli.calculos()
                                End If
                            End If
                            ListaOut.Add(miPoli)
                        End If
                        miPoli = Nothing
                    End If
                    ' When the scanned cell fell outside the traced polygon, hay4SubPolis is False
                    ' and the region is not cleared, so other cells of it can start another trace.
                    ' Outlines of 10 points or fewer still clear their region, which discards it.
                    If hay4SubPolis Then
                        mojaAzucarillo(aBOOL, MiPunto.nIi, MiPunto.nJj, False)
                    End If
                    miLista = Nothing
                End If
            Next
        Next

        Return ListaOut
    End Function
    ''' <summary>
    ''' Replaces in place every cell whose value exactly equals one of aValores with nValor. The
    ''' comparison is exact Single equality, and True is returned in every case.
    ''' </summary>
    Public Function sustituyeValoresX(ByRef esaMalla As clsMallaSingle,
                                      ByVal aValores() As Single, ByVal nValor As Single) As Boolean
        Dim ii As Integer
        Dim jj As Integer
        Dim nVal As Single
        Dim nValAS As Single
        '
        For ii = 1 To esaMalla.Filas
            For jj = 1 To esaMalla.Colus
                nVal = esaMalla.aMatriz(ii, jj)
                For Each nValAS In aValores
                    If nVal = nValAS Then
                        esaMalla.aMatriz(ii, jj) = nValor : Exit For
                    End If
                Next
            Next
        Next
        '
        Return True
    End Function
    ''' <summary>
    ''' Searches square rings of radius 1 to nOrdenMax around (iii, jjj), walking one ring side
    ''' after another, and returns the first matching cell as a Point with X the column and Y the
    ''' row. If no ring yields one, the start cell itself comes back, which callers can detect by
    ''' comparing coordinates.
    ''' </summary>
    Public Function buscaDistintoCercano(ByVal aMatriz As clsMallaBool,
                                         ByVal iii As Integer,
                                         ByVal jjj As Integer,
                                         Optional ByVal nOrdenMax As Integer = 20) As Point
        Dim iMin As Integer
        Dim iMax As Integer
        Dim jMin As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim ll As Integer
        Dim Val As Boolean
        Dim miVecino As Point

        ' Clamping with fMax and fMin folds a ring that crosses the edge onto the border row or
        ' column, so near an edge the same cells can be tested in more than one ring.
        Val = aMatriz(iii, jjj)
        For ll = 1 To nOrdenMax
            iMin = fMax(1, iii - ll)
            jMin = fMax(1, jjj - ll)
            iMax = fMin(jjj + ll, aMatriz.Colus)
            For jj = jMin To iMax
                If aMatriz.Matriz(iMin, jj) <> Val Then
                    miVecino = New Point(jj, iMin)
                    Return miVecino
                End If
            Next
            '-
            jj = fMin(jjj + ll, aMatriz.Colus)
            jMin = fMax(1, iii - ll + 1)
            iMax = fMin(iii + ll - 1, aMatriz.Filas)
            For ii = jMin To iMax
                If aMatriz.Matriz(ii, jj) <> Val Then
                    miVecino = New Point(jj, ii)
                    Return miVecino
                End If
            Next
            '-
            iMin = fMin(iii + ll, aMatriz.Filas)
            jMin = fMax(1, jjj - ll)
            iMax = fMin(jjj + ll, aMatriz.Colus)
            For jj = iMax To jMin Step -1
                If aMatriz.Matriz(iMin, jj) <> Val Then
                    miVecino = New Point(jj, iMin)
                    Return miVecino
                End If
            Next
            '-
            jj = fMax(1, jjj - ll)
            jMin = fMax(1, iii - ll + 1)
            iMax = fMin(iii + ll - 1, aMatriz.Filas)
            For ii = iMax To jMin Step -1
                If aMatriz.Matriz(ii, jj) = Val Then
                    miVecino = New Point(jj, ii)
                    Return miVecino
                End If
            Next
        Next

        miVecino = New Point(jjj, iii)
        Return miVecino

    End Function
    ''' <summary>
    ''' Collects, over rings nOrdenMin to nOrdenMax around (iii, jjj), the cells each side's test
    ''' accepts, as Points with X the column and Y the row. The result is returned by assigning to
    ''' the function name, so it is empty, never Nothing, when nothing matches. delimitaPoligono
    ''' calls it with overlapping ranges (1 to 1, 1 to 2, 2 to 3 and so on), so a cell can show up
    ''' again across calls.
    ''' </summary>
    Public Function buscaListaDeDistintos(ByVal aMatriz As clsMallaSingle,
                                          ByVal iii As Integer, ByVal jjj As Integer,
                                          ByVal nOrdenMin As Integer, ByVal nOrdenMax As Integer) As ArrayList
        Dim iMin As Integer
        Dim iMax As Integer
        Dim jMin As Integer
        Dim jMax As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim ll As Integer
        Dim Val As Single

        Val = aMatriz(iii, jjj)
        buscaListaDeDistintos = New ArrayList
        'Recorremos los ll vecinos cercanos al punto dado
        For ll = nOrdenMin To nOrdenMax
            '** Busca en la línea inferior
            iMin = fMax(1, iii - ll)
            jMin = fMax(1, jjj - ll)
            jMax = fMin(jjj + ll, aMatriz.Colus)
            For jj = jMin To jMax
                If aMatriz.Matriz(iMin, jj) <> Val Then buscaListaDeDistintos.Add(New Point(jj, iMin))
            Next
            '-
            jMax = fMin(jjj + ll, aMatriz.Colus)
            jMin = fMax(1, iii - ll + 1)
            iMax = fMin(iii + ll - 1, aMatriz.Filas)
            For ii = jMin To iMax
                If aMatriz.Matriz(ii, jMax) <> Val Then
                    buscaListaDeDistintos.Add(New Point(jMax, ii))
                End If
            Next
            '-
            iMax = fMin(iii + ll, aMatriz.Filas)
            jMax = fMax(1, jjj - ll)
            jMin = fMin(jjj + ll, aMatriz.Colus)
            For jj = jMin To jMax Step -1
                If aMatriz.Matriz(iMax, jj) <> Val Then
                    buscaListaDeDistintos.Add(New Point(jj, iMax))
                End If
            Next
            '-
            jMax = fMax(1, jjj - ll)
            jMin = fMax(1, iii - ll + 1)
            iMax = fMin(iii + ll - 1, aMatriz.Filas)
            For ii = iMax To jMin Step -1
                If aMatriz.Matriz(ii, jMax) = Val Then
                    buscaListaDeDistintos.Add(New Point(jMax, ii))
                End If
            Next
        Next

    End Function
    ''' <summary>
    ''' Picks the value that dominates the neighbourhood of (iii, jjj), ignoring the cell's own
    ''' value. Counts of every other value on rings 1 to ll build up across rings; after ring ll, a
    ''' value counted at least 4 * ll times wins, and among several the last with the highest count
    ''' is returned. With ll = 1, a value seen in 5 of the 8 surrounding cells comes back at once.
    ''' </summary>
    Public Function buscaValorDistintoCercano(ByVal aMatriz As clsMallaSingle,
                                              ByVal iii As Integer,
                                              ByVal jjj As Integer,
                                              Optional ByVal nOrdenMax As Integer = 20) As Single
        Dim lVal As ArrayList
        Dim lVeces As ArrayList
        Dim Val As Single
        Dim veces As Integer
        Dim veMaxo As Integer
        Dim iMin As Integer
        Dim iMax As Integer
        Dim jMin As Integer
        Dim indi As Integer
        Dim limW As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim ll As Integer
        '
        Val = aMatriz(iii, jjj)
        lVal = New ArrayList
        lVeces = New ArrayList

        For ll = 1 To nOrdenMax
            iMin = fMax(1, iii - ll)
            jMin = fMax(1, jjj - ll)
            iMax = fMin(jjj + ll, aMatriz.Colus)
            'Recorremos los ll vecinos cercanos al punto dado
            For jj = jMin To iMax
                buscaBuscaAux(Val, aMatriz.Matriz(iMin, jj), lVal, lVeces)
            Next
            '-
            jj = fMin(jjj + ll, aMatriz.Colus)
            jMin = fMax(1, iii - ll + 1)
            iMax = fMin(iii + ll - 1, aMatriz.Filas)
            For ii = jMin To iMax
                buscaBuscaAux(Val, aMatriz.Matriz(ii, jj), lVal, lVeces)
            Next
            '-
            iMin = fMin(iii + ll, aMatriz.Filas)
            jMin = fMax(1, jjj - ll)
            iMax = fMin(jjj + ll, aMatriz.Colus)
            For jj = iMax To jMin Step -1
                buscaBuscaAux(Val, aMatriz.Matriz(iMin, jj), lVal, lVeces)
            Next
            '-
            jj = fMax(1, jjj - ll)
            jMin = fMax(1, iii - ll + 1)
            iMax = fMin(iii + ll - 1, aMatriz.Filas)
            For ii = iMax To jMin Step -1
                buscaBuscaAux(Val, aMatriz.Matriz(ii, jj), lVal, lVeces)
            Next
            '
            limW = ll * 4 : veMaxo = -1
            For indi = 0 To lVeces.Count - 1
                veces = CInt(lVeces(indi))
                If veces >= limW Then
                    limW = veces : veMaxo = indi
                End If
            Next
            If veMaxo >= 0 Then
                Return CSng(lVal(veMaxo))
            End If
        Next

        'Si no se encontró, gana el más repetido
        veMaxo = -1 : limW = ll
        ' After the For loop ll holds nOrdenMax + 1, so this fallback accepts the most counted
        ' value seen at least that many times: with nOrdenMax = 3, four sightings. Otherwise the
        ' cell's own value comes back, which means no replacement.
        For indi = 0 To lVeces.Count - 1
            veces = CInt(lVeces(indi))
            If veces >= limW Then
                limW = veces : veMaxo = indi
            End If
        Next
        If veMaxo >= 0 Then
            Return CSng(lVal(veMaxo))
        End If

        Return Val

    End Function
    ''' <summary>
    ''' Tallies nValAux in the parallel lists aVal and aVeces, skipping the centre value nVal;
    ''' ArrayList.IndexOf finds an earlier entry of the same value through Equals on the boxed
    ''' Single.
    ''' </summary>
    Private Sub buscaBuscaAux(ByVal nVal As Single, ByVal nValAux As Single, ByRef aVal As ArrayList, ByRef aVeces As ArrayList)
        Dim oInd As Integer
        '
        If nVal = nValAux Then Exit Sub
        oInd = aVal.IndexOf(nValAux)
        If oInd >= 0 Then
            aVeces(oInd) = CInt(aVeces(oInd)) + 1
        Else
            aVal.Add(nValAux) : aVeces.Add(1)
        End If
    End Sub
    ''' <summary>
    ''' Counts the 4-connected region of cells holding exactly the same value as (iii, jjj), marking
    ''' each counted cell True in aBOOL. Cells already True are neither counted nor crossed, so a
    ''' shared aBOOL lets a caller visit each region once.
    ''' </summary>
    Public Function cuentaVecinosIguales(ByRef aBOOL As clsMallaBool,
                                         ByVal aMatriz As clsMallaSingle,
                                         ByVal iii As Integer,
                                         ByVal jjj As Integer) As Integer
        Dim i As Integer
        Dim ii As Integer
        Dim j As Integer
        Dim jj As Integer
        Dim miPunto As Point
        Dim Lista As New ArrayList
        Dim iinicio As Integer
        Dim val As Single
        Dim contador As Integer

        val = aMatriz.aMatriz(iii, jjj)
        Lista.Add(New Point(jjj, iii))
        contador = 0
        iinicio = 0

        Do
            miPunto = Lista.Item(iinicio)
            i = miPunto.Y : j = miPunto.X
            If InterCerrado(1, i, aMatriz.Filas) AndAlso
               InterCerrado(1, j, aMatriz.Colus) AndAlso
               Not aBOOL.aMatriz(i, j) AndAlso
               aMatriz.aMatriz(i, j) = val Then
                '--
                ii = i - 1 : jj = j
                If Not aBOOL.aMatriz(ii, jj) AndAlso
                   aMatriz.aMatriz(ii, jj) = val Then
                    Lista.Add(New Point(jj, ii))
                End If
                ii = i : jj = j - 1
                If Not aBOOL.aMatriz(ii, jj) AndAlso
                   aMatriz.aMatriz(ii, jj) = val Then
                    Lista.Add(New Point(jj, ii))
                End If
                jj = j + 1
                If Not aBOOL.aMatriz(ii, jj) AndAlso
                   aMatriz.aMatriz(ii, jj) = val Then
                    Lista.Add(New Point(jj, ii))
                End If
                '
                ii = i + 1 : jj = j
                If Not aBOOL.aMatriz(ii, jj) AndAlso
                   aMatriz.aMatriz(ii, jj) = val Then
                    Lista.Add(New Point(jj, ii))
                End If
                '--
                aBOOL.aMatriz(i, j) = True
                contador += 1
            End If
            iinicio += 1
        Loop While iinicio < Lista.Count

        Return contador

    End Function
    ''' <summary>
    ''' Same region walk as cuentaVecinosIguales, but returns the region's cells as Points (X
    ''' column, Y row). The list is empty when the start cell lies outside the grid or is already
    ''' marked.
    ''' </summary>
    Public Function devuelveVecinosIguales(ByRef aBOOL As clsMallaBool,
                                           ByVal aMatriz As clsMallaSingle,
                                           ByVal iii As Integer,
                                           ByVal jjj As Integer) As ArrayList
        Dim ListaL As New ArrayList
        Dim Lista As New ArrayList
        Dim i As Integer
        Dim ii As Integer
        Dim j As Integer
        Dim jj As Integer
        Dim miPunto As Point
        Dim iinicio As Integer
        Dim val As Single
        Dim contador As Integer

        val = aMatriz.aMatriz(iii, jjj)
        Lista.Add(New Point(jjj, iii))
        contador = 0
        iinicio = 0

        Do
            miPunto = Lista.Item(iinicio)
            i = miPunto.Y : j = miPunto.X
            If InterCerrado(1, i, aMatriz.Filas) AndAlso
               InterCerrado(1, j, aMatriz.Colus) AndAlso
               Not aBOOL.aMatriz(i, j) AndAlso
               aMatriz.aMatriz(i, j) = val Then
                '--
                ii = i - 1 : jj = j
                If Not aBOOL.aMatriz(ii, jj) AndAlso
                   aMatriz.aMatriz(ii, jj) = val Then
                    Lista.Add(New Point(jj, ii))
                End If
                ii = i : jj = j - 1
                If Not aBOOL.aMatriz(ii, jj) AndAlso
                   aMatriz.aMatriz(ii, jj) = val Then
                    Lista.Add(New Point(jj, ii))
                End If
                jj = j + 1
                If Not aBOOL.aMatriz(ii, jj) AndAlso
                   aMatriz.aMatriz(ii, jj) = val Then
                    Lista.Add(New Point(jj, ii))
                End If
                '
                ii = i + 1 : jj = j
                If Not aBOOL.aMatriz(ii, jj) AndAlso
                   aMatriz.aMatriz(ii, jj) = val Then
                    Lista.Add(New Point(jj, ii))
                End If
                '--
                aBOOL.aMatriz(i, j) = True
                contador += 1
                ListaL.Add(miPunto)
            End If
            iinicio += 1
        Loop While iinicio < Lista.Count

        Return ListaL

    End Function
    ''' <summary>
    ''' Absorbs small patches of equal value into their surroundings. Each pass clears aMatriz and
    ''' walks every unvisited region; a region with no more cells than the current limit is
    ''' recoloured with the dominant value buscaValorDistintoCercano finds within a radius equal to
    ''' the region size. Passes continue while any region changed or the limit is still below
    ''' nCeldas, and the loop ends after a pass at nCeldas that changes nothing.
    ''' </summary>
    Public Function filtraPequesPorTam(ByRef aMallaB As clsMallaSingle,
                                       ByVal nCeldas As Integer) As Boolean
        Dim ListaLimi() As Integer = {1, 2, 3, nCeldas}
        Dim aMatriz As clsMallaBool
        Dim Seguir As Boolean
        Dim ii As Integer
        Dim jj As Integer
        Dim iMax As Integer
        Dim jMax As Integer
        Dim nVal As Single
        Dim ValMalla As Single
        Dim q_lista As ArrayList
        Dim pipi As Integer
        Dim Indice As Integer
        Dim miPunto As Point

        aMatriz = New clsMallaBool(aMallaB.xMin, aMallaB.yMin, aMallaB.xMax, aMallaB.yMax,
                                   aMallaB.PasoMallaX, aMallaB.PasoMallaY, False)
        ' Indice walks ListaLimi and then stays on its last entry: nCeldas = 10 gives passes
        ' limited to 1, 2, 3 and then 10 repeatedly until a pass changes nothing.
        Seguir = True : Indice = 0
        Do While Seguir
            aMatriz.iniMatriz(False)
            Seguir = False
            '--
            For ii = 1 To aMallaB.Filas
                For jj = 1 To aMallaB.Colus
                    If Not aMatriz.aMatriz(ii, jj) Then
                        nVal = aMallaB.aMatriz(ii, jj)
                        q_lista = devuelveVecinosIguales(aMatriz, aMallaB, ii, jj)
                        If q_lista.Count <= ListaLimi(Indice) Then
                            pipi = q_lista.Count
                            ' The search radius equals the patch size, so a one-cell patch looks
                            ' only at ring 1. A returned value equal to the patch's own means
                            ' nothing dominant was found and the patch stays.
                            ValMalla = buscaValorDistintoCercano(aMallaB, ii, jj, pipi)
                            If ValMalla <> nVal Then
                                For Each miPunto In q_lista
                                    iMax = miPunto.Y : jMax = miPunto.X
                                    If InterCerrado(1, iMax, aMallaB.Filas) AndAlso
                                       InterCerrado(1, jMax, aMallaB.Colus) Then
                                        aMallaB.aMatriz(iMax, jMax) = ValMalla
                                    End If
                                Next
                                Seguir = True
                            End If
                        End If
                    End If
                Next
            Next
            '
            Seguir = Seguir Or ListaLimi(Indice) < nCeldas
            Indice = fMin(Indice + 1, ListaLimi.Count - 1)
        Loop
        '
    End Function
#End Region

#Region " Estructuras"

    ''' <summary>
    ''' Grid cell position with nIi as the row and nJj as the column; bbb is the flag
    ''' sacaPolisDeMalla reads to accept a start point, and this constructor leaves it False.
    ''' </summary>
    Public Structure vPuntoInt
        Public nIi As Integer
        Public nJj As Integer
        Public nNn As Integer
        Public bbb As Boolean

        Public Sub New(ByVal i As Integer, ByVal j As Integer)
            nIi = i
            nJj = j
            bbb = False
            nNn = 0
        End Sub
    End Structure

    ''' <summary>
    ''' A neighbour candidate: its point, its distance to the query point, and whether it is a null
    ''' marker. nID is set by none of the constructors and is read by devuelveVecinos on raster
    ''' points.
    ''' </summary>
    Public Structure vPuntoVecino
        Public nID As Integer
        Public miPunto As punto3D
        Public nDistancia As Double
        Public esNulo As Boolean

        ''' <summary>
        ''' Null-marker constructor: the argument is ignored, so New vPuntoVecino(False) also builds
        ''' a null marker, and its distance of Single.MaxValue makes it sort last and fail any
        ''' nPreci test.
        ''' </summary>
        Public Sub New(ByVal SoyNulo As Boolean)
            miPunto.x = 0
            miPunto.y = 0
            miPunto.z = 0
            nDistancia = Single.MaxValue
            esNulo = True
        End Sub
        Public Sub New(ByVal _xx As Single, ByVal _yy As Single, ByVal _zz As Single, ByVal _dd As Double)
            miPunto.x = _xx
            miPunto.y = _yy
            miPunto.z = _zz
            nDistancia = _dd
            esNulo = False
        End Sub
        Public Sub New(ByVal _punto As punto3D, ByVal _dd As Double)
            Me.New(_punto.x, _punto.y, _punto.z, _dd)
        End Sub
    End Structure

    ''' <summary>
    ''' Orders vPuntoVecino entries by ascending nDistancia for ArrayList.Sort, so neighbour lists
    ''' come out nearest first; arguments of any other type compare as 0.
    ''' </summary>
    Private Class comparaVecinos
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim nResul As Integer = 0
            Dim nDistX As Double
            Dim nDistY As Double
            Dim miVecino As vPuntoVecino

            If TypeOf x Is vPuntoVecino And TypeOf y Is vPuntoVecino Then
                miVecino = CType(x, vPuntoVecino)
                nDistX = miVecino.nDistancia
                miVecino = CType(y, vPuntoVecino)
                nDistY = miVecino.nDistancia
                ' Equal distances give 1 in both orders, so entries at the same distance end up in
                ' no defined order after sorting.
                If nDistX >= nDistY Then Return 1
                Return -1
            End If
            Return nResul
        End Function
    End Class

#End Region

End Module
