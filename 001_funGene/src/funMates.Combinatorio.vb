Partial Public Module funMates

    ''' <summary>
    ''' 1 for True and 0 for False, as the project files store flags in numbers.
    ''' </summary>
    Public Function cBool2Byte(ByVal bValor As Boolean) As Byte
        Return If(bValor, CByte(1), CByte(0))
    End Function

    ''' <summary>
    ''' Número combinatorio n sobre k como mantisa (la devuelta) por 10 ^ nExpo, para que n
    ''' grandes no desborden: 10 sobre 3 da 1.2 y nExpo = 2.
    ''' </summary>
    Public Function numCombinatorio(ByVal n As Integer, ByVal k As Integer, ByRef nExpo As Integer) As Double
        If k < 0 OrElse k > n Then nExpo = 0 : Return 0
        Dim nLog As Double = 0
        For i As Integer = 1 To Math.Min(k, n - k)
            nLog += Math.Log10(n - i + 1) - Math.Log10(i)
        Next
        nExpo = CInt(Math.Floor(nLog + 0.000000001))
        Return Math.Pow(10, nLog - nExpo)
    End Function

End Module
