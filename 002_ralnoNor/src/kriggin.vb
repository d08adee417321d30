' Interpolates the z values of a point cloud onto a grid by ordinary kriging, only in the cells
' that a mask grid marks with 1 or 2. calcula_raster gets the variance from varianza and turns it
' into a linear variogram in parametrosvariograma, with nugget C0 and slope SS. For each cell it
' then solves a kriging system over the nearest points with sistema_newton and stores the result
' in rasterz. mallaZ separately builds a grid from points listed row by row.
Imports System.Math
Imports brimeTec

Public Class kriggin

    ''' <summary>
    ''' rasterz receives the estimates and shares the mask's extent and cell size, so the row and
    ''' column found on poligono_acu also index rasterz; increment, the mask's X step, is used for
    ''' both axes.
    ''' </summary>
    Public nube As New Points3D, rasterz As clsMallaSingle, poligono_acu As clsMallaSingle, increment As Integer
    Public Sub New(ByVal mnube As Points3D, ByVal limiteAcuifero As clsMallaSingle)
        nube = mnube
        increment = limiteAcuifero.PasoMallaX
        poligono_acu = limiteAcuifero
        rasterz = New clsMallaSingle(limiteAcuifero.xMin, limiteAcuifero.yMin, limiteAcuifero.xMax, limiteAcuifero.yMax, increment, increment, -9999, True)
    End Sub

    ''' <summary>
    ''' Population variance as the mean of z squared minus the squared mean; for z = 1 and 3 it is
    ''' 10/2 - 2^2 = 1.
    ''' </summary>
    Private Function varianza(ByVal mnube As Points3D) As Single
        Dim xm As Single = 0, xm2 As Single = 0

        For i = 1 To mnube.numelementos
            xm += mnube.getpoint(i).z
            xm2 += mnube.getpoint(i).z * mnube.getpoint(i).z
        Next
        varianza = xm2 / mnube.numelementos - (xm / mnube.numelementos) ^ 2
    End Function

    ''' <summary>
    ''' Nearest-neighbour pairs give the semivariance ddsvv0 at the mean nearest distance distmedia.
    ''' VAR is placed at distmedias, the mean distance between all points, which counts each ordered
    ''' pair and so is divided by N(N-1).
    ''' </summary>
    Public Sub parametrosvariograma(ByVal mnube As Points3D, ByVal VAR As Single, ByRef SS As Single, ByRef C0 As Single)
        Dim distmedias As Single = 0, distmedia As Single = 0, ddsvv0 As Single = 0

        For i = 1 To mnube.numelementos
            Dim distmin As Single = Single.MaxValue, iid As Integer = 1  '2 encontrar el punto más cercano a la estacion observada y la suma de todas las distancias al resto de puntos
            For j = 1 To mnube.numelementos
                If (j <> i) Then
                    Dim distaux As Single = Sqrt((mnube.getpoint(i).x - mnube.getpoint(j).x) ^ 2 + (mnube.getpoint(i).y - mnube.getpoint(j).y) ^ 2)
                    If (distmin > distaux) Then
                        distmin = distaux
                        iid = j
                    End If
                    distmedias += distaux
                End If
            Next
            distmedia += distmin
            ddsvv0 += (mnube.getpoint(i).z - mnube.getpoint(iid).z) ^ 2
        Next
        distmedias /= (mnube.numelementos * (mnube.numelementos - 1))
        distmedia /= (mnube.numelementos)
        ddsvv0 /= (mnube.numelementos * 2)
        ' Line through (distmedia, ddsvv0) and (distmedias, VAR): with (1, 2) and (5, 10) this
        ' gives SS = 8/4 = 2 and C0 = (10 - 10)/4 = 0; negative values are then raised to zero.
        SS = (VAR - ddsvv0) / (distmedias - distmedia)
        C0 = (ddsvv0 * distmedias - VAR * distmedia) / (distmedias - distmedia)
        If (SS < 0) Then
            SS = 0
        End If
        If (C0 < 0) Then
            C0 = 0
        End If
    End Sub

    Public Sub calcula_raster()
        Dim cnord As Integer, valoraca As Single, n As Integer = 10, C0 As Single
        If nube.numelementos < n Then
            n = nube.numelementos
        End If

        Dim SS As Single, VAR As Single
        VAR = varianza(nube)
        parametrosvariograma(nube, VAR, SS, C0)
        cnord = 0
        For yp = rasterz.yMin To rasterz.yMax Step increment
            For xp = rasterz.xMin To rasterz.xMax Step increment
                Dim yd As Integer, xd As Integer, valoraca2 As Integer
                yd = poligono_acu.numFila(yp)
                xd = poligono_acu.numColu(xp)
                valoraca2 = poligono_acu.aMatriz(yd, xd)
                If (valoraca2 <> 1 And valoraca2 <> 2) Then
                    rasterz.valor(yd, xd) = -9999
                    cnord += 1 : Continue For
                End If

                Dim dist(n + 1) As Single, disp(n + 1) As Integer, dist0 As Single
                For k = 1 To n
                    dist(k) = Single.MaxValue
                    disp(k) = Integer.MaxValue
                Next

                For k = 1 To nube.numelementos '2 ordenar la distancia con las n estaciones mas proximas
                    dist0 = Sqrt((xp - nube.getpoint(k).x) ^ 2 + (yp - nube.getpoint(k).y) ^ 2)
                    ' Keeps dist in ascending order: the first slot farther than dist0 takes the
                    ' point, later slots shift down and the farthest one drops. With n = 3 and 2,
                    ' 5, MaxValue, a point at 3 gives 2, 3, 5.
                    For i = 1 To n
                        If (dist0 < dist(i)) Then
                            For j = n To i Step -1
                                dist(j) = dist(j - 1)
                                disp(j) = disp(j - 1)
                            Next
                            dist(i) = dist0
                            disp(i) = k
                            Exit For
                        End If
                    Next
                Next

                ' Entries 1..n hold C0 + SS * distance between neighbours. Row and column n+1 hold
                ' ones with a zero corner so that the weights must sum to 1. Column n+2 carries
                ' the right-hand side for the solver.
                Dim A(n + 1, n + 2) As Single, B(n + 1) As Single

                For i = 1 To n '3 creacion de matriz de coeficientes
                    For j = 1 To n
                        A(i, j) = Sqrt((nube.getpoint(disp(i)).x - nube.getpoint(disp(j)).x) ^ 2 + (nube.getpoint(disp(i)).y - nube.getpoint(disp(j)).y) ^ 2)
                        A(i, j) = C0 + SS * A(i, j)
                        A(j, i) = A(i, j)
                    Next
                    A(i, n + 1) = 1
                    A(n + 1, i) = 1

                    B(i) = Sqrt((xp - nube.getpoint(disp(i)).x) ^ 2 + (yp - nube.getpoint(disp(i)).y) ^ 2)
                    B(i) = C0 + SS * B(i)
                Next

                A(n + 1, n + 1) = 0
                B(n + 1) = 1
                For i = 1 To n + 1
                    A(i, n + 2) = B(i)
                Next
                ' B comes back holding the n weights followed by the Lagrange multiplier.
                B = sistema_newton(n + 1, A, B)
                valoraca = 0
                For i = 1 To n
                    valoraca += B(i) * nube.getpoint(disp(i)).z
                Next

                rasterz.valor(yd, xd) = valoraca
                cnord += 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Gauss-Jordan elimination on the augmented matrix, with the right-hand side in column
    ''' CALNP+1. For each column J, the unused row with the largest absolute entry becomes the
    ''' pivot; it is flagged in KF, stored in KI, and column J is removed from every other row.
    ''' Finally, unknown J is that row's right-hand side over its pivot. A and B are changed in
    ''' place.
    ''' </summary>
    Private Function sistema_newton(ByVal CALNP As Integer, ByVal A(,) As Single, ByVal B() As Single) As Single()
        Dim KF(CALNP + 1) As Single, I As Integer, I0 As Integer, K As Integer, KI(CALNP + 1) As Integer, KP As Single

        For I = 1 To CALNP  ' Coefficients of CALNP unknowns
            KF(I) = 0.0
        Next
        I0 = 0
        For J = 1 To CALNP
            KP = 0.0
            For I = 1 To CALNP
                If KF(I) <> 1.0 Then
                    If Abs(A(I, J)) > Abs(KP) Then
                        KP = A(I, J)
                        I0 = I
                    End If
                End If
            Next
            KF(I0) = 1.0   ' Searching for the leading coefficient.
            KI(J) = I0
            For K = 1 To CALNP
                If K <> I0 Then
                    For I = J + 1 To CALNP + 1  ' Rearrangement of the
                        A(K, I) = A(K, I) - A(I0, I) * A(K, J) / KP
                        ' remaining CALNP-J rows.
                    Next
                End If
            Next
        Next
        For J = 1 To CALNP
            I0 = KI(J)
            B(J) = A(I0, CALNP + 1) / A(I0, J)
        Next

        sistema_newton = B
    End Function

    ''' <summary>
    ''' Fills a new grid over the mask's extent row by row from points 1, 2, 3 ... in order, so the
    ''' cloud needs at least Filas * Colus points listed by row.
    ''' </summary>
    Public Function mallaZ(ByVal mraster_z As Points3D) As clsMallaSingle
        Dim contador As Integer, cont As Integer, conte As Integer
        Dim MalladeTrabajoCini As New clsMallaSingle(poligono_acu.xMin, poligono_acu.yMin, poligono_acu.xMax, poligono_acu.yMax, increment, increment, -9999, True)

        contador = 1
        For cont = 1 To MalladeTrabajoCini.Filas
            For conte = 1 To MalladeTrabajoCini.Colus
                MalladeTrabajoCini.valor(cont, conte) = mraster_z.getpoint(contador).z
                contador += 1
            Next
        Next
        mallaZ = MalladeTrabajoCini
    End Function

End Class
