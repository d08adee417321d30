''' <summary>
''' Nube de puntos 3D
''' </summary>
Public Class clsNubePuntos
    Inherits funGene.clsGeoRectangulo

    Private sNombre As String
    Private misPuntosXYZ As System.Collections.Generic.List(Of funGene.funDeclara.punto3D)
    ''' <summary>
    ''' A z equal to this is stored but left out of nValMin and nValMax.
    ''' </summary>
    Private nValNul As Single
    Private nValMin As Single
    Private nValMax As Single
    ''' <summary>
    ''' Smallest nonzero rounded distance to the running minimum on each axis; Integer.MaxValue
    ''' until a point gives one.
    ''' </summary>
    Private nPasoX As Integer
    Private nPasoY As Integer

    Public Property Nombre() As String
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return misPuntosXYZ.Count
        End Get
    End Property

    Public ReadOnly Property Puntos() As System.Collections.Generic.List(Of funGene.funDeclara.punto3D)
        Get
            Return misPuntosXYZ
        End Get
    End Property

    ''' <summary>
    ''' Stays Integer.MaxValue while neither axis has a step, as with a single point;
    ''' nubeDePuntosToMalla uses it as the cell size on both axes.
    ''' </summary>
    Public ReadOnly Property PasoMin() As Integer
        Get
            Return funGene.funMates.fMin(nPasoX, nPasoY)
        End Get
    End Property

    Public Property ValorMax() As Single
        Get
            Return nValMax
        End Get
        Set(ByVal value As Single)
            nValMax = value
        End Set
    End Property

    Public Property ValorMin() As Single
        Get
            Return nValMin
        End Get
        Set(ByVal value As Single)
            nValMin = value
        End Set
    End Property

    Public Property ValorNulo() As Single
        Get
            Return nValNul
        End Get
        Set(ByVal value As Single)
            nValNul = value
        End Set
    End Property

    Sub New()
        Call iniciaClase()
    End Sub

    Protected Sub iniciaClase()
        misPuntosXYZ = New System.Collections.Generic.List(Of funGene.funDeclara.punto3D)
        ' Inverted range, so the first non-null z sets both ends through fMin and fMax.
        nValMin = Single.MaxValue
        nValMax = Single.MinValue
        nValNul = -10000
        nPasoX = Integer.MaxValue
        nPasoY = Integer.MaxValue
    End Sub

    Public Function Add(ByVal elPunto As funGene.funDeclara.punto3D) As Boolean
        ' The first point sets the bounds to itself and yields no step, since there is no earlier
        ' minimum to measure from.
        If misPuntosXYZ.Count = 0 Then
            BND.xMin = elPunto.x
            BND.yMin = elPunto.y
            BND.xMax = elPunto.x
            BND.yMax = elPunto.y
        Else
            ' The step is the distance from the minimum before it is widened, rounded to Integer.
            ' For x = 100, 105, 103 it becomes 5 and then 3. A point equal to the current minimum
            ' gives 0 and is ignored, as are gaps under 0.5.
            Dim nPasoX1 As Integer = Math.Abs(BND.xMin - elPunto.x)
            ' Distances are measured only to the minimum, so for x = 100, 110, 115 the step stays
            ' 10 although 110 and 115 are 5 apart.
            If nPasoX1 > 0 And nPasoX1 < nPasoX Then
                nPasoX = nPasoX1
            End If
            Dim nPasoY1 As Integer = Math.Abs(BND.yMin - elPunto.y)
            If nPasoY1 > 0 And nPasoY1 < nPasoY Then
                nPasoY = nPasoY1
            End If

            BND.xMin = funGene.funMates.fMin(elPunto.x, BND.xMin)
            BND.yMin = funGene.funMates.fMin(elPunto.y, BND.yMin)

            BND.xMax = funGene.funMates.fMax(elPunto.x, BND.xMax)
            BND.yMax = funGene.funMates.fMax(elPunto.y, BND.yMax)
        End If
        ' A null z still widens the bounds and is stored; only the z range skips it.
        If elPunto.z <> nValNul Then
            nValMin = funGene.funMates.fMin(elPunto.z, nValMin)
            nValMax = funGene.funMates.fMax(elPunto.z, nValMax)
        End If
        misPuntosXYZ.Add(elPunto)
        Return True
    End Function
    ''' <summary>
    ''' Recomputes the x/y bounds from every stored point; the steps are not recomputed, and an
    ''' empty cloud leaves the bounds inverted at Single.MaxValue and Single.MinValue.
    ''' </summary>
    Public Sub ReBound()
        BND.xMin = Single.MaxValue
        BND.yMin = Single.MaxValue
        BND.xMax = Single.MinValue
        BND.yMax = Single.MinValue
        For Each p As funGene.funDeclara.punto3D In misPuntosXYZ
            If p.x < BND.xMin Then
                BND.xMin = p.x
            End If
            If p.y < BND.yMin Then
                BND.yMin = p.y
            End If
            If p.x > BND.xMax Then
                BND.xMax = p.x
            End If
            If p.y > BND.yMax Then
                BND.yMax = p.y
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unlike clsMallaSingle.actualizaParametros, an empty cloud, or one with only null z values,
    ''' leaves the range inverted rather than 0..0.
    ''' </summary>
    Public Sub actualizaParametros()
        nValMax = Single.MinValue
        nValMin = Single.MaxValue
        For Each p As funGene.funDeclara.punto3D In misPuntosXYZ
            If p.z <> nValNul Then
                nValMax = funGene.funMates.fMax(p.z, nValMax)
                nValMin = funGene.funMates.fMin(p.z, nValMin)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a grid over the cloud's bounds with square cells of PasoMin, initialised with
    ''' ValorNulo through the constructor's default SeInicia, then writes every point with
    ''' metePunto3D. The range is copied from the cloud, not recomputed from the cells, and where
    ''' several points fall in one cell the last one written wins.
    ''' </summary>
    Public Function nubeDePuntosToMalla() As clsMallaSingle
        Dim miMa As New clsMallaSingle(xMin, yMin, xMax, yMax, PasoMin, PasoMin, ValorNulo)

        miMa.Nombre = Nombre
        miMa.HusoUTM = HusoUTM

        miMa.ValorMin = ValorMin
        miMa.ValorMax = ValorMax

        With miMa
            For Each p As funGene.funDeclara.punto3D In Puntos
                .metePunto3D(p)
            Next
        End With

        Return miMa
    End Function


End Class
