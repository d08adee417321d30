''' <summary>
''' Holds a grid of Single values on top of clsMalla and adds filling with one value, recomputing
''' the value range, writing 3D points into cells, and a ring search for a cell that meets a height
''' condition. buscaVecinoConValor walks square rings outward from a cell and asks
''' buscaVecinoConValorAux about each cell on the ring. That helper accepts a cell only if
''' cuentaVecinosConMasValor and VecinosConOtroValor also accept it, and the first accepted cell
''' ends the search. ValorNulo marks empty cells and is skipped when the range is recomputed.
''' clsMallaPoly adds a polygon and a list of collected points, tested either in map coordinates or
''' by codes read from the grid's own cells.
''' </summary>
Public Class clsMallaSingle
    Inherits clsMalla(Of Single)

    ''' <summary>
    ''' Stores the null value before calling iniMatriz so that iniMatriz can compare its fill value
    ''' against it; with SeInicia False neither this iniMatriz nor the base one is called here, and
    ''' ValorMin and ValorMax are not set.
    ''' </summary>
    Sub New(ByVal mallaX1 As Single, ByVal mallaY1 As Single,
            ByVal mallaX3 As Single, ByVal mallaY3 As Single,
            ByVal nPasoX As Integer, ByVal nPasoY As Integer,
            Optional ByVal _ValNulo As Single = 0, _
            Optional ByVal SeInicia As Boolean = True)
        MyBase.New(mallaX1, mallaY1, mallaX3, mallaY3, nPasoX, nPasoY)
        ValorNulo = _ValNulo
        If SeInicia = True Then
            iniMatriz(_ValNulo)
        End If
    End Sub

    ''' <summary>
    ''' Runs the base initialisation and then sets the range from the fill value; any exception
    ''' makes it return False instead of propagating.
    ''' </summary>
    Public Overloads Function iniMatriz(Optional ByVal nValor As Single = 0) As Boolean
        Try

            MyBase.iniMatriz()
            ' A zero fill skips the fill loop, so the cells keep whatever MyBase.iniMatriz left,
            ' and the range is set to 0..0.
            If nValor <> 0 Then
                ' Filling with a real value gives a one-value range; filling with the null value
                ' leaves no valid cell, so the range is set inverted (min above max) for later
                ' comparisons to narrow.
                If nValor <> ValorNulo Then
                    ValorMax = nValor
                    ValorMin = nValor
                Else
                    ValorMin = Single.MaxValue
                    ValorMax = Single.MinValue
                End If
                ' Indices run from 0 to Filas+1 and Colus+1, so the border ring around the
                ' interior 1..Filas, 1..Colus is filled too; VecinosConOtroValor reads that ring.
                For II As Integer = 0 To Filas + 1
                    For JJ As Integer = 0 To Colus + 1
                        Matriz(II, JJ) = nValor
                    Next
                Next

            Else
                ValorMin = 0
                ValorMax = 0
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Recalcula ValorMin y ValorMax con las celdas interiores (1 a Filas, 1 a Colus) que no
    ''' tienen el valor nulo. Sin ninguna, los deja en 0.
    ''' </summary>
    Public Sub actualizaParametros()
        Dim nMin As Single = Single.MaxValue, nMax As Single = Single.MinValue
        For II As Integer = 1 To Filas
            For JJ As Integer = 1 To Colus
                Dim nV As Single = Matriz(II, JJ)
                If nV <> ValorNulo Then
                    If nV < nMin Then nMin = nV
                    If nV > nMax Then nMax = nV
                End If
            Next
        Next
        If nMin > nMax Then nMin = 0 : nMax = 0
        ValorMin = nMin
        ValorMax = nMax
    End Sub

    ''' <summary>
    ''' Tests rings of radius n = 1, 2, … nOrdenMax around (i, j) and returns the first cell that
    ''' buscaVecinoConValorAux accepts; the centre is never tested. The search also stops at the
    ''' first ring that would leave the interior, so for a cell 3 rows from the edge only n = 1 and
    ''' 2 are searched.
    ''' </summary>
    Public Function buscaVecinoConValor(ByVal i As Integer, ByVal j As Integer, ByVal nCota As Single, Optional ByVal nOrdenMax As Integer = 20) As funMDT.vPuntoInt
        Dim bbb As Boolean = False
        Dim II As Integer
        Dim ii2 As Integer = i
        Dim JJ As Integer
        Dim jj2 As Integer = j
        Dim n As Integer = 1
        Dim Cota2 As Single
        Dim o As funMDT.vPuntoInt
        While n <= nOrdenMax
            If 1 <= i - n And i + n <= Filas And 1 <= j - n And j + n <= Colus Then
                ' The bound handed to the helper is reset to ValorMax for each ring; it only
                ' changes when a cell is accepted, and that ends the search.
                Cota2 = ValorMax
                'Los 4 flancos
                For JJ = j - n To j + n
                    ' The four loops walk the ring clockwise: top row left to right, right column
                    ' down, bottom row right to left, left column up. Each of the 8n cells is
                    ' visited once; for n = 1 that is 3 + 1 + 3 + 1 = 8.
                    II = i - n
                    If buscaVecinoConValorAux(II, JJ, nCota, ii2, jj2, Cota2) = True Then
                        bbb = True
                        Exit While
                    End If
                Next
                ' This outer loop runs once with JJ = j + n, as its twin does with j - n; the
                ' column loops skip the corners, which the row loops already cover.
                For JJ = j + n To j + n
                    For II = i - n + 1 To i + n - 1
                        If buscaVecinoConValorAux(II, JJ, nCota, ii2, jj2, Cota2) = True Then
                            bbb = True
                            Exit While
                        End If
                    Next
                Next
                For JJ = j + n To j - n Step -1
                    II = i + n
                    If buscaVecinoConValorAux(II, JJ, nCota, ii2, jj2, Cota2) = True Then
                        bbb = True
                        Exit While
                    End If
                Next
                For JJ = j - n To j - n
                    For II = i + n - 1 To i - n + 1 Step -1
                        If buscaVecinoConValorAux(II, JJ, nCota, ii2, jj2, Cota2) = True Then
                            bbb = True
                            Exit While
                        End If
                    Next
                Next
            Else
                Exit While
            End If
            n += 1
        End While
        ' When nothing is accepted, the returned position is (i, j) itself with bbb False, so
        ' callers must check bbb rather than the position.
        o.nIi = ii2
        o.nJj = jj2
        o.nNn = 0
        o.bbb = bbb And (ii2 * jj2 > 0)
        Return o
    End Function

    ''' <summary>
    ''' Accepts a cell only if it passes InterAbiertoMax against nCota and the current bound nCota2,
    ''' has more than 6 in cuentaVecinosConMasValor, and is flagged by VecinosConOtroValor; on
    ''' acceptance its position and value go back through the ByRef arguments. A rejected cell
    ''' reaches End Function without a Return, so the result is False, the Boolean default.
    ''' </summary>
    Private Function buscaVecinoConValorAux(ByVal ii As Integer, ByVal jj As Integer, ByVal nCota As Single, ByRef ii2 As Integer, ByRef jj2 As Integer, ByRef nCota2 As Single) As Boolean
        If funGene.funMates.InterAbiertoMax(nCota, Matriz(ii, jj), nCota2) Then 'Escoge el maximo
            'Comprueba si es un canto... que esté rodeado
            Dim nVec As Integer = cuentaVecinosConMasValor(ii, jj, nCota)
            ' More than 6 means at least 7: with only ring 1 available that is 7 or 8 of its 8
            ' cells; with both rings, any cumulative count from 7 to 24.
            If nVec > 6 Then
                'Comprueba si tiene algún vecino con otro valor
                If VecinosConOtroValor(ii, jj, nCota) Then
                    ii2 = ii
                    jj2 = jj
                    nCota2 = Matriz(ii, jj)
                    Return True
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Counts cells with value at least nCota on ring 1 (8 cells), then ring 2 (16 cells),
    ''' cumulatively. After each ring the total must reach 2r, else the result is 0: 3 on ring 1
    ''' passes (3 ≥ 2), then 0 on ring 2 gives 3 &lt; 4 and returns 0. A ring that would leave the
    ''' interior ends the count with the total so far, so a cell on row 1 scores 0 and one on row 2
    ''' at most 8.
    ''' </summary>
    Private Function cuentaVecinosConMasValor(ByVal i As Integer, ByVal j As Integer, ByVal nCota As Single) As Integer

        Dim II, JJ As Integer
        Dim acumPositivos As Integer = 0
        Dim r As Integer = 1
        While r <= 2
            If 1 <= i - r And i + r <= Filas And 1 <= j - r And j + r <= Colus Then
                'las 4 filas
                For JJ = j - r To j + r
                    II = i - r
                    If nCota <= (Matriz(II, JJ)) Then
                        acumPositivos = acumPositivos + 1
                    End If

                Next
                For JJ = j + r To j + r
                    For II = i - r + 1 To i + r - 1
                        If nCota <= (Matriz(II, JJ)) Then
                            acumPositivos = acumPositivos + 1
                        End If

                    Next
                Next
                For JJ = j + r To j - r Step -1
                    II = i + r
                    If nCota <= (Matriz(II, JJ)) Then
                        acumPositivos = acumPositivos + 1
                    End If

                Next
                For JJ = j - r To j - r
                    For II = i + r - 1 To i - r + 1 Step -1
                        If nCota <= (Matriz(II, JJ)) Then
                            acumPositivos = acumPositivos + 1
                        End If

                    Next
                Next

                If acumPositivos < r * 2 Then
                    acumPositivos = 0
                    Exit While
                End If

            Else
                Exit While
            End If
            r += 1
        End While
        Return acumPositivos

    End Function

    ''' <summary>
    ''' Checks only the 8 cells of ring 1 (the While runs once) and returns True at the first one
    ''' that passes InterAbierto with ValorNulo and nCota as outer arguments. Its bounds allow rows
    ''' 0 and Filas+1 and columns 0 and Colus+1, the border filled by iniMatriz, so it works for
    ''' interior cells next to the edge.
    ''' </summary>
    Private Function VecinosConOtroValor(ByVal i As Integer, ByVal j As Integer, ByVal nCota As Single) As Boolean
        Dim bbb As Boolean = False

        Dim II, JJ As Integer
        Dim r As Integer = 1
        While r <= 1
            If 0 <= i - r And i + r <= Filas + 1 And 0 <= j - r And j + r <= Colus + 1 Then
                'las 4 filas
                For JJ = j - r To j + r
                    II = i - r
                    If funGene.funMates.InterAbierto(ValorNulo, Matriz(II, JJ), nCota) Then
                        bbb = True
                        Exit While
                    End If
                Next
                For JJ = j + r To j + r
                    For II = i - r + 1 To i + r - 1
                        If funGene.funMates.InterAbierto(ValorNulo, Matriz(II, JJ), nCota) Then
                            bbb = True
                            Exit While
                        End If
                    Next
                Next
                For JJ = j + r To j - r Step -1
                    II = i + r
                    If funGene.funMates.InterAbierto(ValorNulo, Matriz(II, JJ), nCota) Then
                        bbb = True
                        Exit While
                    End If
                Next
                For JJ = j - r To j - r
                    For II = i + r - 1 To i - r + 1 Step -1
                        If funGene.funMates.InterAbierto(ValorNulo, Matriz(II, JJ), nCota) Then
                            bbb = True
                            Exit While
                        End If
                    Next
                Next
            Else
                Exit While
            End If
            r += 1
        End While
        Return bbb
    End Function

    ''' <summary>
    ''' Row comes from the point's y and column from its x. ValorMin and ValorMax are not touched,
    ''' so the range stays as it was until actualizaParametros runs or it is set directly. A later
    ''' point in the same cell replaces the earlier value. The result is always True.
    ''' </summary>
    Public Function metePunto3D(ByVal elPunto As funGene.funDeclara.punto3D) As Boolean

        Dim xi As Integer = numFila(elPunto.y)
        Dim yj As Integer = numColu(elPunto.x)

        aMatriz(xi, yj) = elPunto.z
        Return True

    End Function

    Public Overrides Function numerosColores(ByVal lAlgo As Boolean) As Integer
        ' lAlgo adds one extra entry, as in clsMallaNumerica.
        numerosColores = 256
        If lAlgo Then numerosColores = numerosColores + 1
    End Function

    Public Overrides Function ImagenColores(Optional ByVal lValNul As Boolean = False) As System.Drawing.Imaging.ColorPalette
        ' No palette of its own; callers must handle a missing palette, as with clsMallaNumerica.
        Return Nothing
    End Function

End Class

''' <summary>
''' Grid laid over a polygon's bounding box that collects vPuntoVecino points inside the polygon.
''' With ConUTM True, inside is tested geometrically; with False, funMDT.delimitaPoligono runs on
''' the grid at construction and inside is read from cell codes 1, 2 and 4, where 4 marks a cell
''' whose point was collected.
''' </summary>
Public Class clsMallaPoly
    Inherits clsMallaSingle

    Private miPoligono As clsShapePoligono
    ''' <summary>
    ''' Collected points in insertion order; Puntos returns this same list, so changes made through
    ''' it show here and in Count.
    ''' </summary>
    Private misPuntos As ArrayList
    Private bConUTM As Boolean
    Public ReadOnly Property ConUTM() As Boolean
        Get
            Return bConUTM
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return misPuntos.Count
        End Get
    End Property

    Public ReadOnly Property Poligono() As clsShapePoligono
        Get
            Return miPoligono
        End Get
    End Property

    Public ReadOnly Property Puntos() As System.Collections.ArrayList
        Get
            Return misPuntos
        End Get
    End Property

    Sub New(ByVal esePoligono As clsShapePoligono, ByVal nPasoX As Integer, ByVal nPasoY As Integer, _
           Optional ByVal _ValNulo As Single = 0, _
            Optional ByVal SeInicia As Boolean = True, Optional ByVal ConUTM As Boolean = True)
        MyBase.New(esePoligono.xMin, esePoligono.yMin, esePoligono.xMax, esePoligono.yMax, nPasoX, nPasoY, _ValNulo, SeInicia)
        miPoligono = esePoligono
        misPuntos = New ArrayList
        bConUTM = ConUTM

        ' Only code mode reads cells to test inside; in UTM mode the cells are never consulted by
        ' puntoDentro or metePuntoPaLaSaca.
        If bConUTM = False Then
            Call funMDT.delimitaPoligono(Me, esePoligono)
        End If

    End Sub

    ''' <summary>
    ''' In UTM mode the row and column become map coordinates through Y_UTM and X_UTM and are tested
    ''' against the polygon; otherwise the cell code decides.
    ''' </summary>
    Public Function puntoDentro(ByVal nFila As Integer, ByVal nColu As Integer) As Boolean
        If bConUTM = True Then
            Dim nX As Double = X_UTM(nColu)
            Dim nY As Double = Y_UTM(nFila)
            Return funTopoPlus.puntoDentro(nX, nY, miPoligono)
        Else
            ' The Single cell value is rounded to Integer, so 0.6 reads as 1; code 4 counts as
            ' inside, so collected cells stay inside.
            Dim nCota As Integer = Me(nFila, nColu)
            Return nCota = 1 Or nCota = 2 Or nCota = 4
        End If
    End Function

    ''' <summary>
    ''' The same fields miPunto.x and miPunto.y are map coordinates in UTM mode but column and row
    ''' indices in code mode; the result is True only when the point was added.
    ''' </summary>
    Public Function metePuntoPaLaSaca(ByVal elPunto As funMDT.vPuntoVecino, ByVal comprobarRepes As Boolean) As Boolean
        If bConUTM = True Then
            If miPoligono IsNot Nothing Then
                If funTopoPlus.puntoDentro(elPunto.miPunto.x, elPunto.miPunto.y, miPoligono) = True Then
                    ' OrElse skips the linear yaEsta scan when comprobarRepes is False, so
                    ' duplicates are then allowed; with the check, each add costs a pass over
                    ' every point collected so far.
                    If comprobarRepes = False OrElse yaEsta(elPunto) = False Then
                        Call misPuntos.Add(elPunto)
                        Return True
                    End If
                End If
            End If
        Else
            ' comprobarRepes is not consulted here: writing 4 into the cell makes a second point
            ' in the same cell fail the 1-or-2 test.
            Dim nCota As Integer = Me(elPunto.miPunto.y, elPunto.miPunto.x)
            If nCota = 1 Or nCota = 2 Then
                Call misPuntos.Add(elPunto)
                Me(elPunto.miPunto.y, elPunto.miPunto.x) = 4
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Only x and y are compared, exactly, so points at one position with other fields different
    ''' count as the same.
    ''' </summary>
    Public Function yaEsta(ByVal elPunto As funMDT.vPuntoVecino) As Boolean
        For Each P As funMDT.vPuntoVecino In misPuntos
            If P.miPunto.x = elPunto.miPunto.x AndAlso P.miPunto.y = elPunto.miPunto.y Then
                Return True
            End If
        Next
        Return False
    End Function

End Class
