Imports System.Runtime.CompilerServices

''' <summary>
''' Searches in arrays and splitting of texts into arrays.
''' </summary>
Public Module funMatriz

    ''' <summary>
    ''' Index of the first element equal to valor (Equals, so strings are compared exactly), or -1
    ''' when it is not there or the array is Nothing. EnMatriz({"bmp", "jpg"}, "jpg") = 1.
    ''' </summary>
    Public Function EnMatriz(Of T)(ByVal matriz() As T, ByVal valor As T) As Integer
        If matriz Is Nothing Then Return -1
        For i As Integer = 0 To matriz.Length - 1
            If Object.Equals(matriz(i), valor) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Splits a text into an array whose element 0 is "" and whose pieces start at index 1, so
    ''' Length - 1 is the number of pieces: TrozosEnMatriz("1 2 3", " ") gives {"", "1", "2", "3"}.
    ''' With a blank separator runs of blanks count as one and blanks at the ends are ignored; with
    ''' any other separator empty pieces are kept ("a||b" by "|" gives {"", "a", "", "b"}).
    ''' Nothing or "" gives {""}.
    ''' </summary>
    <Extension()>
    Public Function TrozosEnMatriz(ByVal sCadena As String, ByVal sSeparador As String) As String()
        Dim lista As New List(Of String)
        lista.Add("")
        If Not String.IsNullOrEmpty(sCadena) Then
            If String.IsNullOrEmpty(sSeparador) Then
                lista.Add(sCadena)
            ElseIf sSeparador.Trim = "" Then
                lista.AddRange(sCadena.Split(New String() {sSeparador}, StringSplitOptions.RemoveEmptyEntries))
            Else
                lista.AddRange(sCadena.Split(New String() {sSeparador}, StringSplitOptions.None))
            End If
        End If
        Return lista.ToArray
    End Function

    ''' <summary>
    ''' Looks for nValor in an array sorted in either direction. Returns the index of an element
    ''' equal to it, or -1. In both cases idxInf and idxSup are left at the pair of consecutive
    ''' indexes whose values enclose nValor (idxSup = idxInf + 1), to interpolate between them;
    ''' outside the range they are the first two or the last two indexes. An exact match leaves
    ''' both at its index. The array runs from index 0 (callers that fill from 1 find their
    ''' values at the same indexes).
    ''' </summary>
    Public Function EnMatrizOrden(ByVal matriz() As Double, ByVal nValor As Double,
                                  Optional ByRef idxInf As Integer = 0, Optional ByRef idxSup As Integer = 0) As Integer
        idxInf = -1 : idxSup = -1
        If matriz Is Nothing OrElse matriz.Length = 0 Then Return -1
        Dim nUlt As Integer = matriz.Length - 1
        For i As Integer = 0 To nUlt
            If matriz(i) = nValor Then
                idxInf = i : idxSup = i
                Return i
            End If
        Next
        If nUlt = 0 Then
            idxInf = 0 : idxSup = 0
            Return -1
        End If
        For i As Integer = 0 To nUlt - 1
            If Math.Min(matriz(i), matriz(i + 1)) < nValor AndAlso nValor < Math.Max(matriz(i), matriz(i + 1)) Then
                idxInf = i : idxSup = i + 1
                Return -1
            End If
        Next
        Dim bCreciente As Boolean = matriz(nUlt) >= matriz(0)
        If (nValor < matriz(0)) = bCreciente Then
            idxInf = 0 : idxSup = 1
        Else
            idxInf = nUlt - 1 : idxSup = nUlt
        End If
        Return -1
    End Function

    Public Function EnMatrizOrden(ByVal matriz() As Single, ByVal nValor As Double,
                                  Optional ByRef idxInf As Integer = 0, Optional ByRef idxSup As Integer = 0) As Integer
        If matriz Is Nothing Then Return EnMatrizOrden(CType(Nothing, Double()), nValor, idxInf, idxSup)
        Return EnMatrizOrden(Array.ConvertAll(matriz, Function(x) CDbl(x)), CDbl(CSng(nValor)), idxInf, idxSup)
    End Function

End Module
