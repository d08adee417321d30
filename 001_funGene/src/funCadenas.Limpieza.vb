Partial Public Module funCadenas

    ''' <summary>
    ''' The text with each character that may not stand in an XML element name (anything but
    ''' letters, digits, "_", "-" and ".") replaced by cPon; the result serves as file name and,
    ''' with its spaces made "_", as the file's root element. Nothing gives "".
    ''' </summary>
    Public Function QuitaCaracterParaXML(ByVal sCadena As String, ByVal cPon As Char) As String
        If sCadena Is Nothing Then Return ""
        Dim sb As New System.Text.StringBuilder(sCadena.Length)
        For Each c As Char In sCadena
            If Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "-"c OrElse c = "."c Then
                sb.Append(c)
            Else
                sb.Append(cPon)
            End If
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The text from its first digit on ("PN 16" gives "16"); a text without digits gives "".
    ''' </summary>
    Public Function QuitaCharHastaPrimerNumero(ByVal sCadena As String) As String
        If sCadena Is Nothing Then Return ""
        For nI As Integer = 0 To sCadena.Length - 1
            If Char.IsDigit(sCadena(nI)) Then Return sCadena.Substring(nI)
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Removes the characters that the Like operator reads as patterns ([ ] # ? *), so that a text
    ''' typed by the user can be searched literally inside "*...*".
    ''' </summary>
    Public Function quitaParaLike(ByVal sTexto As Object) As String
        Dim sCad As String = If(sTexto Is Nothing OrElse IsDBNull(sTexto), "", CStr(sTexto))
        For Each c As Char In "[]#?*"
            sCad = sCad.Replace(c, "")
        Next
        Return sCad
    End Function
End Module
