Partial Public Module funTrasero

    ''' <summary>
    ''' Number of divisions between nMin and nMax that splits nTotal into the most even whole
    ''' steps: the one with the least leftover |nTotal - j * round(nTotal / j)|; on a tie the
    ''' smaller count.
    ''' </summary>
    Public Function fDivisionMejor(ByVal nTotal As Integer, ByVal nMin As Integer, ByVal nMax As Integer) As Integer
        Dim nMejor As Integer = nMin, nResto As Double = Double.MaxValue
        For j As Integer = nMin To nMax
            Dim r As Double = Math.Abs(nTotal - j * Math.Round(nTotal / j))
            If r < nResto Then nResto = r : nMejor = j
        Next
        Return nMejor
    End Function

    ''' <summary>
    ''' Number of groups of nGrupo slots that nTotal slots fill; an incomplete last group counts
    ''' as one more.
    ''' </summary>
    Public Function ajustePrimo(ByVal nTotal As Integer, ByVal nGrupo As Integer) As Integer
        If nGrupo <= 0 Then Return nTotal
        Return nTotal \ nGrupo + If(nTotal Mod nGrupo > 0, 1, 0)
    End Function

    ''' <summary>
    ''' Sorts the array in ascending order from index nDesde to its end and returns it.
    ''' </summary>
    Public Function QuickSort(ByVal aDatos() As Single, ByVal nDesde As Integer) As Single()
        If aDatos IsNot Nothing AndAlso aDatos.Length > nDesde Then Array.Sort(aDatos, nDesde, aDatos.Length - nDesde)
        Return aDatos
    End Function

    ''' <summary>
    ''' The text with every character that an XML name cannot hold (all but letters, digits,
    ''' '_', '-' and '.') replaced by cPor.
    ''' </summary>
    Public Function QuitaCaracterParaXML(ByVal sTexto As String, ByVal cPor As Char) As String
        If sTexto Is Nothing Then Return ""
        Dim sb As New System.Text.StringBuilder(sTexto.Length)
        For Each c As Char In sTexto
            sb.Append(If(Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "-"c OrElse c = "."c, c, cPor))
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The value as text without the characters that Like reads as patterns ([ ] ? # *).
    ''' Nothing or DBNull give "".
    ''' </summary>
    Public Function quitaParaLike(ByVal oValor As Object) As String
        If oValor Is Nothing OrElse IsDBNull(oValor) Then Return ""
        Dim s As String = oValor.ToString
        For Each c As String In {"[", "]", "?", "#", "*"}
            s = s.Replace(c, "")
        Next
        Return s
    End Function

    ''' <summary>
    ''' Reads a number written with a comma or a point as decimal separator. Text that is not a
    ''' number gives -9999, the null the tables use. Callers pass bMensaje False.
    ''' </summary>
    Public Function cadena2numero(ByVal sCadena As String, ByVal bMensaje As Boolean) As Single
        Dim d As Double
        If sCadena IsNot Nothing AndAlso Double.TryParse(sCadena.Trim.Replace(","c, "."c), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return CSng(d)
        Return VALOR_NULO
    End Function
End Module
