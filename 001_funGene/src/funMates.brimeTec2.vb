Partial Public Module funMates

    ''' <summary>
    ''' 1 for True and 0 for False, as the project files store flags in numbers.
    ''' </summary>
    Public Function cBool2Byte(ByVal bValor As Boolean) As Byte
        Return If(bValor, CByte(1), CByte(0))
    End Function

End Module
