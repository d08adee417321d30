Partial Public Module funCadenas

    ''' <summary>
    ''' Trozo número nTrozo (desde 1) de sCadena partida por sSepara; si no hay tantos trozos, "".
    ''' ("X.3", ".": 1 da "X", 2 da "3").
    ''' </summary>
    Public Function UnTrozo(ByVal nTrozo As Integer, ByVal sCadena As String, ByVal sSepara As String) As String
        If sCadena Is Nothing OrElse nTrozo < 1 Then Return ""
        Dim aTrozos() As String = Split(sCadena, sSepara)
        If nTrozo > aTrozos.Length Then Return ""
        Return aTrozos(nTrozo - 1)
    End Function

    ''' <summary>Veces que sBusca aparece en sCadena, sin solaparse ("1#2#3#", "#" da 3).</summary>
    Public Function numRepes(ByVal sCadena As String, ByVal sBusca As String) As Integer
        If String.IsNullOrEmpty(sCadena) OrElse String.IsNullOrEmpty(sBusca) Then Return 0
        Return (sCadena.Length - sCadena.Replace(sBusca, "").Length) \ sBusca.Length
    End Function

End Module
