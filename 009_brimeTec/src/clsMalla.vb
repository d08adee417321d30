' Models a rectangular grid of values laid over a coordinate rectangle, with a regular step in X
' and Y. The element type can be any comparable numeric type. actualizalimites snaps the rectangle
' to the steps and derives Filas and Colus. iniMatriz then sizes the matrix with a one-cell border
' ring around the 1-based interior. The indexer, numColu/numFila, vecinoMasCercano and X_UTM/Y_UTM
' translate between coordinates and cell indices, and each in-range, non-null write through the
' indexer widens ValorMax/ValorMin.
Imports System.Drawing.Drawing2D

Imports funGene
Imports funGene.funGene
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funCadenas

Imports System.Drawing.Imaging
Imports System.Drawing

''' <summary>
''' Rows run along Y and columns along X. Interior cells use indices 1..Filas and 1..Colus, while
''' row and column 0 and Filas+1/Colus+1 form the border that iniMatriz fills with ValorNulo.
''' </summary>
Public MustInherit Class clsMalla(Of tipoNumerico As {IComparable})
    Inherits clsGeoRectangulo

    Public Property Nombre As String

    ''' <summary>
    ''' Shared with derived classes, which read it directly as aMatriz(row, column) without the
    ''' bounds check of the indexer.
    ''' </summary>
    Public aMatriz(,) As tipoNumerico
    ''' <summary>
    ''' Marks cells with no data; border cells, out-of-range reads and the min/max update all go by
    ''' this value.
    ''' </summary>
    Private nValNul As tipoNumerico          ' Valor que se asume como sin dato

    Private nValMin As tipoNumerico          ' Valor minimo y maximo
    Private nValMax As tipoNumerico
    Private nFil As Int32   '   Filas / Columnas de la matriz
    Private nCol As Int32
    ''' <summary>
    ''' Both steps default to 25 coordinate units and must be non-zero, since actualizalimites
    ''' divides by them and takes Mod with them.
    ''' </summary>
    Private _PasoX As Int32 = 25    '   Paso de malla en X
    Private _PasoY As Int32 = 25    '   Paso de malla en Y

    ''' <summary>
    ''' Replacing the array does not change Filas, Colus, ValorMax or ValorMin, so callers must keep
    ''' them consistent with the new array.
    ''' </summary>
    Public Property Matriz() As tipoNumerico(,)
        Get
            Return aMatriz
        End Get
        Set(ByVal value(,) As tipoNumerico)
            aMatriz = value
        End Set
    End Property

    Public Property Colus As Integer
        Get
            Return nCol
        End Get
        Set(ByVal value As Integer)
            nCol = value
        End Set
    End Property

    Public Property Filas As Integer
        Get
            Return nFil
        End Get
        Set(ByVal value As Integer)
            nFil = value
        End Set
    End Property

    ''' <summary>
    ''' Reads outside the interior 1..Filas, 1..Colus return ValorNulo instead of throwing, and
    ''' writes outside it are ignored.
    ''' </summary>
    Default Public Property valor(ByVal nIi As Int32, ByVal nJj As Int32) As tipoNumerico
        Get
            If InterCerrado(1, nIi, Filas) And InterCerrado(1, nJj, Colus) Then
                Return aMatriz(nIi, nJj)
            Else
                Return nValNul
            End If
        End Get
        Set(ByVal value As tipoNumerico)
            If InterCerrado(1, nIi, Filas) And InterCerrado(1, nJj, Colus) Then
                aMatriz(nIi, nJj) = value
                ' Only non-null values widen the range. It starts from whatever ValorMax/ValorMin
                ' already hold, which is the type's default (zero) until they are set. The range
                ' never shrinks when a cell is overwritten.
                If value.CompareTo(ValorNulo) <> 0 Then
                    Me.nValMax = fMax(value, nValMax)
                    Me.nValMin = fMin(value, nValMin)
                End If
            End If
        End Set
    End Property

    Public Property ValorMax As tipoNumerico
        Get
            Return nValMax
        End Get
        Set(ByVal value As tipoNumerico)
            nValMax = value
        End Set
    End Property

    Public Property ValorMin As tipoNumerico
        Get
            Return nValMin
        End Get
        Set(ByVal value As tipoNumerico)
            nValMin = value
        End Set
    End Property


    Public Property ValorNulo As tipoNumerico
        Get
            Return nValNul
        End Get
        Set(ByVal value As tipoNumerico)
            nValNul = value
        End Set
    End Property

    Public Property PasoMallaX() As Integer       ' Paso de malla en X
        Get
            Return _PasoX
        End Get
        Set(ByVal value As Integer)
            _PasoX = value
        End Set
    End Property

    Public Property PasoMallaY() As Integer       ' Paso de malla en Y
        Get
            Return _PasoY
        End Get
        Set(ByVal value As Integer)
            _PasoY = value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The steps are stored before actualizalimites runs, because the limits are snapped to them
    ''' and Filas/Colus are derived from them.
    ''' </summary>
    Protected Sub New(ByVal _mallaX1 As Single, ByVal _mallaY1 As Single, _
                      ByVal _mallaX3 As Single, ByVal _mallaY3 As Single, _
                      ByVal _PasoX As Integer, ByVal _PasoY As Integer)
        MyBase.New()
        Me._PasoX = _PasoX
        Me._PasoY = _PasoY
        actualizalimites(_mallaX1, _mallaY1, _mallaX3, _mallaY3)
    End Sub

    '    actualizaDimensiones: calcula los limites de la molla (xMin, yMin), (xMax, yMax)
    '   el numero de filas (nFil) y el numero de columnas (nCol)
    Public Overloads Sub actualizalimites()
        ' Recomputes Filas and Colus from the current inherited limits using the current steps,
        ' for example after PasoMallaX or PasoMallaY change.
        actualizalimites(xMin, yMin, xMax, yMax)
    End Sub

    Public Overloads Sub actualizalimites(ByVal _mallaX1 As Single, ByVal _mallaY1 As Single, _
                                          ByVal _mallaX3 As Single, ByVal _mallaY3 As Single)

        ' Corners may be given in either order; min/max sort them, so corners 1 and 3 can be
        ' either diagonal.
        Dim _xMin As Single = fMin(_mallaX1, _mallaX3)
        Dim _xMax As Single
        Dim _yMin As Single = fMin(_mallaY1, _mallaY3)
        Dim _yMax As Single

        _xMax = fMax(_mallaX1, _mallaX3)
        _yMax = fMax(_mallaY1, _mallaY3)

        ' Minimums that are not multiples of the step are moved through normalizaUTM_defecto, and
        ' maximums through normalizaUTM_exceso. Limits already on a multiple are kept as they are.
        If _xMin Mod _PasoX <> 0 Then _xMin = normalizaUTM_defecto(_xMin, _PasoX)
        If _yMin Mod _PasoY <> 0 Then _yMin = normalizaUTM_defecto(_yMin, _PasoY)

        If _xMax Mod _PasoX <> 0 Then _xMax = normalizaUTM_exceso(_xMax, _PasoX)
        If _yMax Mod _PasoY <> 0 Then _yMax = normalizaUTM_exceso(_yMax, _PasoY)

        xMin = _xMin : yMin = _yMin
        xMax = _xMax : yMax = _yMax
        ' Counts include both ends: xMin 1000, xMax 1100 and step 25 give CInt(100 / 25) + 1 = 5
        ' columns, at 1000, 1025, 1050, 1075 and 1100.
        nFil = CInt((_yMax - _yMin) / _PasoY) + 1
        nCol = CInt((_xMax - _xMin) / _PasoX) + 1
    End Sub

    Public Function estoyDentro(ByVal nIi As Int32, ByVal nJj As Int32) As Boolean
        estoyDentro = InterCerrado(1, nIi, nFil) And InterCerrado(1, nJj, nCol)
    End Function

    Public Function estoyDentroMargen(ByVal nIi As Int32, ByVal nJj As Int32) As Boolean
        ' The same test as estoyDentro, widened by one cell on each side so that the border ring
        ' created by iniMatriz counts as inside.
        estoyDentroMargen = InterCerrado(0, nIi, nFil + 1) And InterCerrado(0, nJj, nCol + 1)
    End Function

    Public Function iniMatriz() As Boolean
        ' Call only after the limits are set, since the size comes from Filas and Colus. Interior
        ' cells keep the type's default; only the border is set to ValorNulo.
        ReDim aMatriz(Filas + 1, Colus + 1)

        Dim i, j As Integer

        For i = 0 To Filas + 1
            aMatriz(i, 0) = ValorNulo
            aMatriz(i, Colus + 1) = ValorNulo
        Next

        For j = 1 To Colus
            aMatriz(0, j) = ValorNulo
            aMatriz(Filas + 1, j) = ValorNulo
        Next

    End Function

    Public Function invertidaEnY() As tipoNumerico(,)
        Dim nI As Integer
        Dim nJ As Integer
        Dim aMat(Filas + 1, Colus + 1) As tipoNumerico

        ' Row nI goes to row Filas - nI + 1, so with 4 rows, row 1 becomes row 4. The border ring
        ' of the new array keeps the type's default rather than ValorNulo.
        For nI = 1 To Filas
            For nJ = 1 To Colus
                aMat(Filas - nI + 1, nJ) = aMatriz(nI, nJ)
            Next
        Next

        Return aMat
    End Function

    ''' <summary>
    ''' Rounds the coordinate to the nearest multiple of the step, then counts steps from xMin. With
    ''' xMin 1000 and step 25, x 1037 gives 41.48, rounded to 41, so the cell is at 1025 and the
    ''' column is 1 + 25/25 = 2. The result is not clamped.
    ''' </summary>
    Public Function numColu(ByVal nXX As Double) As Integer
        'numero mas cercano que cumple [nXX = lMin + (nJj-1)*lDif]
        Dim nCeldaX As Integer = Math.Round(nXX / _PasoX) * _PasoX
        numColu = 1 + (nCeldaX - xMin) / _PasoX
    End Function

    Public Function numFila(ByVal nYY As Double) As Integer
        'numero mas cercano que cumple [nYY = lMin + (nIi-1)*lDif]
        Dim nCeldaY As Integer = Math.Round(nYY / _PasoY) * _PasoY
        numFila = 1 + (nCeldaY - yMin) / _PasoY
    End Function

    ''' <summary>
    ''' The returned Point holds the column in X and the row in Y, so callers index aMatriz(punto.Y,
    ''' punto.X).
    ''' </summary>
    Public Function vecinoMasCercano(ByVal nXX As Double, ByVal nYY As Double) As Point
        '    siVecinoMasCercano: Dada una pareja de puntos de coordenadas (nXX,nYY),
        '              convierte esas coordenadas en una pareja de enteros y se asegura
        '                   de que no sale del intervlo admisible.

        Dim nI As Integer = numColu(nXX)
        Dim nJ As Integer = numFila(nYY)

        ' aseguramos que no salgan del intervalo admisible
        nI = fMax(1, fMin(nI, Colus))
        ' Clamping maps any point outside the grid to the nearest edge cell; for example, a column
        ' of 0 becomes 1.
        nJ = fMax(1, fMin(nJ, Filas))

        vecinoMasCercano = New Point(nI, nJ)
    End Function


    Public Function X_UTM(ByVal nJj As Int32) As Single
        ' Inverse of numColu for interior columns: column 2 with xMin 1000 and step 25 gives 1025.
        ' Y_UTM does the same with yMin and the Y step.
        X_UTM = xMin + (nJj - 1) * _PasoX
    End Function

    Public Function Y_UTM(ByVal nIi As Int32) As Single
        Y_UTM = yMin + (nIi - 1) * _PasoY
    End Function

    ''' <summary>
    ''' Each derived grid reports how many palette entries it needs and builds the palette. In
    ''' clsMallaDiv and clsMallaNumerica, lAlgo adds one to the count.
    ''' </summary>
    Public MustOverride Function numerosColores(ByVal lAlgo As Boolean) As Integer
    Public MustOverride Function ImagenColores(Optional ByVal lValNul As Boolean = False) As ColorPalette

End Class
