Imports System.Globalization
Imports System.Runtime.CompilerServices

''' <summary>
''' String helpers: decimal separators, limited-precision number text, XML text, alignment and
''' cutting of long texts.
''' </summary>
Public Module funCadenas

    ''' <summary>
    ''' Puts the decimal separator of the current culture into a number written with either a
    ''' comma or a point, so that CDbl, CSng and IsNumeric read it in any culture. Only a text that
    ''' holds one kind of separator, once, is changed: "1,5" or "1.5" become "1,5" under a Spanish
    ''' culture and "1.5" under an English one; "1.234,5" is left as it is. Nothing gives "".
    ''' </summary>
    Public Function CambiaComita2(ByVal sCadena As String) As String
        If sCadena Is Nothing Then Return ""
        Dim sDec As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim nComas As Integer = sCadena.Length - sCadena.Replace(",", "").Length
        Dim nPuntos As Integer = sCadena.Length - sCadena.Replace(".", "").Length
        If nComas = 1 AndAlso nPuntos = 0 AndAlso sDec <> "," Then
            Return sCadena.Replace(",", sDec)
        ElseIf nPuntos = 1 AndAlso nComas = 0 AndAlso sDec <> "." Then
            Return sCadena.Replace(".", sDec)
        End If
        Return sCadena
    End Function

    ''' <summary>
    ''' A number as text with at most nCifras significant digits (at least 1). Values from 1E-4 up
    ''' are written in fixed notation, those of more than nCifras whole digits rounded to a whole
    ''' number (a distance of 25 m with 1 digit is "25", not "3E+01"); smaller ones (except 0) in
    ''' scientific notation ("1.2346E-05"). With bQuitaCeros the trailing zeros of the decimals are dropped
    ''' (12.5 and not 12.500); otherwise all nCifras digits are kept. NaN and infinities give their
    ''' culture's text ("NaN", "Infinito"), which the numeric table columns of the callers read back.
    ''' </summary>
    Public Function fFormatoLimitado(ByVal nValor As Double, ByVal nCifras As Integer, Optional ByVal bQuitaCeros As Boolean = False) As String
        If Double.IsNaN(nValor) OrElse Double.IsInfinity(nValor) Then Return nValor.ToString
        nCifras = Math.Max(1, Math.Min(nCifras, 15))
        If nValor = 0 Then Return "0"

        Dim nAbs As Double = Math.Abs(nValor)
        Dim nExpo As Integer = CInt(Math.Floor(Math.Log10(nAbs)))
        Dim sRet As String
        If nAbs >= 0.0001 Then
            Dim nDecimales As Integer = Math.Max(0, nCifras - 1 - nExpo)
            nValor = Math.Round(nValor, Math.Min(nDecimales, 15))
            sRet = nValor.ToString("F" & nDecimales.ToString)
            If bQuitaCeros Then sRet = quitaCerosDecimales(sRet)
        Else
            Dim sMantisa As String = If(bQuitaCeros, "0." & New String("#"c, nCifras - 1), "0." & New String("0"c, nCifras - 1))
            If nCifras = 1 Then sMantisa = "0"
            sRet = nValor.ToString(sMantisa & "E+00")
        End If
        Return sRet
    End Function

    Private Function quitaCerosDecimales(ByVal sCadena As String) As String
        Dim sDec As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        If sCadena.Contains(sDec) Then
            sCadena = sCadena.TrimEnd("0"c)
            If sCadena.EndsWith(sDec) Then sCadena = sCadena.Substring(0, sCadena.Length - sDec.Length)
        End If
        Return sCadena
    End Function

    ''' <summary>
    ''' Text read from an XML node (InnerXml): the five predefined entities and numeric character
    ''' references are turned back into characters ("a &amp;amp; b" gives "a &amp; b"). Nothing gives "".
    ''' </summary>
    <Extension()>
    Public Function leeCadenaXML(ByVal sCadena As String) As String
        If sCadena Is Nothing Then Return ""
        If sCadena.IndexOf("&"c) < 0 Then Return sCadena
        Return System.Net.WebUtility.HtmlDecode(sCadena)
    End Function

    ''' <summary>
    ''' The text without any occurrence of cQuita. Nothing gives "".
    ''' </summary>
    <Extension()>
    Public Function QuitaCaracter(ByVal sCadena As String, ByVal cQuita As Char) As String
        If sCadena Is Nothing Then Return ""
        Return sCadena.Replace(cQuita.ToString, "")
    End Function

    ''' <summary>
    ''' The value as text, right-aligned in nAncho characters; a longer text keeps its last
    ''' nAncho characters.
    ''' </summary>
    Public Function AlinDerecha(ByVal oValor As Object, ByVal nAncho As Integer) As String
        ' CStr writes an enum as its number, which is how the record writers store codes.
        Dim sCadena As String = CStr(oValor)
        If nAncho <= 0 Then Return ""
        If sCadena.Length > nAncho Then Return sCadena.Substring(sCadena.Length - nAncho)
        Return sCadena.PadLeft(nAncho)
    End Function

    ''' <summary>
    ''' The value as text, left-aligned in nAncho characters; a longer text is cut to nAncho.
    ''' </summary>
    Public Function AlinIzquierda(ByVal oValor As Object, ByVal nAncho As Integer) As String
        Dim sCadena As String = If(oValor Is Nothing, "", oValor.ToString)
        If nAncho <= 0 Then Return ""
        If sCadena.Length > nAncho Then Return sCadena.Substring(0, nAncho)
        Return sCadena.PadRight(nAncho)
    End Function

    ''' <summary>
    ''' The value as text, centred in nAncho characters (an odd spare blank goes to the right); a
    ''' longer text is cut to nAncho.
    ''' </summary>
    Public Function AlinCentro(ByVal oValor As Object, ByVal nAncho As Integer) As String
        Dim sCadena As String = If(oValor Is Nothing, "", oValor.ToString)
        If nAncho <= 0 Then Return ""
        If sCadena.Length >= nAncho Then Return sCadena.Substring(0, nAncho)
        Dim nIzda As Integer = (nAncho - sCadena.Length) \ 2
        Return (New String(" "c, nIzda) & sCadena).PadRight(nAncho)
    End Function

    ''' <summary>
    ''' Tidies a number already formatted: surrounding blanks go, and a negative zero ("-0",
    ''' "-0,00") loses its sign. Nothing gives "".
    ''' </summary>
    Public Function MiFormato(ByVal sCadena As String) As String
        If sCadena Is Nothing Then Return ""
        sCadena = sCadena.Trim
        If sCadena.StartsWith("-") AndAlso sCadena.Substring(1).Trim("0"c, ","c, "."c, " "c) = "" Then
            sCadena = sCadena.Substring(1)
        End If
        Return sCadena
    End Function

    ''' <summary>
    ''' Breaks a text into lines joined by sSeparador (vbCr when empty). A line is cut at its last
    ''' blank within the first nMinimo characters, or else at the first blank after them, and never
    ''' holds more than nMaximo: without such a blank, a rest longer than nMaximo is cut at its last
    ''' blank before nMaximo, or at nMaximo. The blank where a line is cut is dropped.
    ''' CortaCadena("uno dos tres", 3, 7, "|") gives "uno|dos|tres"; CortaCadena("Serie que completa",
    ''' 12, 100, "|") gives "Serie que|completa".
    ''' </summary>
    Public Function CortaCadena(ByVal sCadena As String, ByVal nMinimo As Integer, ByVal nMaximo As Integer,
                                Optional ByVal sSeparador As String = "") As String
        If sCadena Is Nothing Then Return ""
        If sSeparador = "" Then sSeparador = vbCr
        nMaximo = Math.Max(1, nMaximo)
        nMinimo = Math.Max(1, Math.Min(nMinimo, nMaximo))

        Dim sb As New System.Text.StringBuilder
        Dim sResto As String = sCadena
        Do While sResto.Length > nMinimo
            Dim nCorte As Integer = sResto.LastIndexOf(" "c, nMinimo)
            If nCorte <= 0 Then nCorte = sResto.IndexOf(" "c, nMinimo)
            If nCorte < 0 OrElse nCorte > nMaximo Then
                If sResto.Length <= nMaximo Then Exit Do
                nCorte = sResto.LastIndexOf(" "c, nMaximo)
            End If
            If nCorte > 0 Then
                sb.Append(sResto.Substring(0, nCorte)).Append(sSeparador)
                sResto = sResto.Substring(nCorte + 1)
            Else
                sb.Append(sResto.Substring(0, nMaximo)).Append(sSeparador)
                sResto = sResto.Substring(nMaximo)
            End If
        Loop
        sb.Append(sResto)
        Return sb.ToString
    End Function

End Module
