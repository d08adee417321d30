''*****************************************************************************************************************************
''*****************************************************************************************************************************
''************************************* F U N C I O N   D E  U T I L I D A D E S ********************************************
''*****************************************************************************************************************************
Public Module funFechas

    ''' <summary>
    ''' Converts "YYYYMMDD" to "DD/MM/YYYY". Strings shorter than 8 come back unchanged, and
    ''' characters after the eighth are dropped.
    ''' </summary>
    Public Function CadenaFecha(ByRef sFecha As String) As String
        '----------
        'MySql->VB
        '----------
        If Len(sFecha) >= 8 Then
            CadenaFecha = Mid$(sFecha, 7, 2) & "/" & Mid$(sFecha, 5, 2) & "/" & Mid$(sFecha, 1, 4)
        Else
            CadenaFecha = sFecha
        End If
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Public Function FechaCadena(ByRef sFecha As String) As String
        '----------
        '=>MySql
        '----------
        'dandole formato a la fecha para la cadena SQL
        If Len(sFecha) = 9 Then
            ' Input is "DD/MM/YYYY", and 9 characters means a one-digit day. Because sFecha is ByRef,
            ' the caller's string is padded too.
            sFecha = "0" & sFecha
        End If
        ' Output is "YYYYMMDD".
        FechaCadena = Mid$(sFecha, 7, 4) & Mid$(sFecha, 4, 2) & Mid$(sFecha, 1, 2)
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Public Function ValFecha(ByRef fecha As String) As Long
        '------------------------------------------------------------------------------
        'La constante: vbSunday, vbFirstJan1 no se requieren, pues son 
        'los valores por defecto
        ValFecha = DateDiff(DateInterval.Day, CDate(CadenaFecha("01000101")), CDate(fecha))
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Reads a date written with Format(fecha, "dd/MM/yyyy"), day first whatever the culture, with a
    ''' literal slash or the current culture's date separator. Other text throws FormatException.
    ''' </summary>
    Public Function LeeFechaDiaMesAnyo(ByVal sFecha As String) As Date
        Return Date.ParseExact(sFecha, {"dd'/'MM'/'yyyy", "dd/MM/yyyy"}, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None)
    End Function
    '-----------------------------------------------------------------------------------------------------------------
End Module
