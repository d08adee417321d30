Public Module funExtensiones

    <System.Runtime.CompilerServices.Extension()> _
    Public Function PadFillCenter(ByVal sCadenaIni As String, ByVal total As Integer) As String

        'Devuelve una cadena a x caracteres colocando en primer lugar los blancos
        ' y en segundo lugar cogiendo los que empiezan por el final
        Dim aux As String
        Dim nIni As Integer
        aux = New String(" "c, total) & sCadenaIni & New String(" "c, total)
        nIni = (aux.Length - total) \ 2 'Empieza en el centro
        Return aux.Substring(nIni, total)

    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function PadFillLeft(ByVal sCadenaIni As String, ByVal total As Integer) As String

        'Devuelve una cadena a x caracteres colocando en primer lugar los blancos
        ' y en segundo lugar cogiendo los que empiezan por el final
        Return (sCadenaIni & New String(" "c, total)).Substring(0, total)


    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function PadFillRight(ByVal sCadenaIni As String, ByVal total As Integer) As String

        'Devuelve una cadena a x caracteres colocando en primer lugar los blancos
        ' y en segundo lugar cogiendo los que empiezan por el final
        Dim aux As String
        Dim nIni As Integer
        aux = New String(" "c, total) & sCadenaIni
        nIni = (aux.Length - total)
        Return aux.Substring(nIni, total)

    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToNumber(ByVal sCadena As String) As Double

        'Convierte una cadena a número de forma adecuada
        Dim nNum As Double = 0

        If sCadena Is Nothing Then sCadena = ""
        sCadena = sCadena.Trim

        If sCadena.Length > 0 Then
            sCadena = CambiaComita2(sCadena)
            If IsNumeric(sCadena) Then
                nNum = CDbl(sCadena)
            ElseIf IsNumeric(sCadena.Substring(0, 1)) Then
                nNum = Val(sCadena)
            End If
            If isNaN(nNum) Then nNum = 0
        End If

        Return nNum

    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToUpperFirst(ByVal sCadenaIni As String) As String

        'Devuelve una cadena, poniendo en mayusculas la primera letra (si existe)
        Dim aux As String
        Dim sCadena As String

        sCadena = sCadenaIni
        If sCadena.Trim.Length > 0 Then
            aux = sCadena.Substring(0, 1)
            sCadena = aux.ToUpper & sCadena.Substring(1)
        End If

        Return sCadena

    End Function


    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToTotalDays(ByVal esaFecha As Date) As Long

        Return DateDiff(DateInterval.Day, #1/1/1000#, esaFecha)

    End Function

    Public Function FromTotalDays(ByVal nValor As Long) As Date

        Return DateAdd(DateInterval.Day, nValor, #1/1/1000#)

    End Function

End Module
