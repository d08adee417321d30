''' <summary>
''' Writes whole numbers in base 64 and reads them back, to keep coordinate lists short in text
''' fields (digits A-Z a-z 0-9 + /, most significant first; 0 is "A", 64 is "BA"). Neither
''' separator of those lists, "&amp;" or "#", is a digit.
''' </summary>
Public Class clsCambioBase
    Private Const DIGITOS As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"

    Public Function Decimal2Base(ByVal nValor As Long) As String
        Dim sRes As String = ""
        Dim bNegativo As Boolean = nValor < 0
        nValor = Math.Abs(nValor)
        Do
            sRes = DIGITOS.Chars(CInt(nValor Mod 64)) & sRes
            nValor \= 64
        Loop While nValor > 0
        Return If(bNegativo, "-" & sRes, sRes)
    End Function

    Public Function Base2Decimal(ByVal sValor As String) As Long
        Dim nRes As Long = 0
        sValor = sValor.Trim
        Dim bNegativo As Boolean = sValor.StartsWith("-")
        If bNegativo Then sValor = sValor.Substring(1)
        For Each c As Char In sValor
            Dim n As Integer = DIGITOS.IndexOf(c)
            If n < 0 Then Throw New FormatException("'" & sValor & "' no es un número en base 64")
            nRes = nRes * 64 + n
        Next
        Return If(bNegativo, -nRes, nRes)
    End Function
End Class
