Partial Public Module funCadenas

    ''' <summary>
    ''' The words of a line, split at spaces and tabs; runs of blanks and a trailing blank give no
    ''' empty items ("1 2 3 " gives 1, 2, 3).
    ''' </summary>
    Public Function devuelveElementos(ByVal sCadena As String) As ArrayList
        Dim lista As New ArrayList
        If sCadena Is Nothing Then Return lista
        lista.AddRange(sCadena.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries))
        Return lista
    End Function

End Module
