Partial Public Module funMDT

    ''' <summary>Cálculo de las celdas de un raster (como el Metodo de calculaValorPromedio).</summary>
    Public Enum ProcRaster As Byte
        nInterpola = 0   ' inverso de la distancia
        nKriggin = 1     ' krigeado
    End Enum

    ''' <summary>Suavizado de una malla en filtraMalla.</summary>
    Public Enum SuaveMethod As Byte
        nInterpola = 0
    End Enum

    ''' <summary>
    ''' Resuelve el sistema lineal de n = UBound(matriz, 1) - 1 ecuaciones con índices desde 1:
    ''' coeficientes en matriz(1..n, 1..n) y términos independientes en la columna n + 1. La
    ''' solución queda en xy0(1..n). Eliminación con pivote parcial; False si el sistema es singular.
    ''' </summary>
    Public Function MetodoNewton(ByVal matriz(,) As Double, ByRef xy0() As Double) As Boolean
        Dim n As Integer = UBound(matriz, 1) - 1
        Dim a(n, n + 1) As Double
        For i As Integer = 1 To n
            For j As Integer = 1 To n + 1
                a(i, j) = matriz(i, j)
            Next
        Next
        For k As Integer = 1 To n
            Dim nPiv As Integer = k
            For i As Integer = k + 1 To n
                If Math.Abs(a(i, k)) > Math.Abs(a(nPiv, k)) Then nPiv = i
            Next
            If Math.Abs(a(nPiv, k)) < 1.0E-12 Then Return False
            If nPiv <> k Then
                For j As Integer = k To n + 1
                    Dim t As Double = a(k, j) : a(k, j) = a(nPiv, j) : a(nPiv, j) = t
                Next
            End If
            For i As Integer = k + 1 To n
                Dim f As Double = a(i, k) / a(k, k)
                If f <> 0 Then
                    For j As Integer = k To n + 1
                        a(i, j) -= f * a(k, j)
                    Next
                End If
            Next
        Next
        For i As Integer = n To 1 Step -1
            Dim s As Double = a(i, n + 1)
            For j As Integer = i + 1 To n
                s -= a(i, j) * xy0(j)
            Next
            xy0(i) = s / a(i, i)
        Next
        Return True
    End Function

End Module
