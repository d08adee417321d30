''' <summary>
''' Small numeric helpers: maximum and minimum of any comparable type (numbers, dates), interval
''' tests, rounding to a multiple, angle conversions and "T"/"F" text for booleans.
''' </summary>
Public Module funMates

#Region "Máximos y mínimos"
    ''' <summary>
    ''' The larger of the two. With mixed numeric types VB infers the wider one (Integer and Double
    ''' give Double). Dates work as well. On a tie the first is returned.
    ''' </summary>
    Public Function fMax(Of T As IComparable)(ByVal a As T, ByVal b As T) As T
        If b.CompareTo(a) > 0 Then Return b
        Return a
    End Function

    ''' <summary>
    ''' The smaller of the two. On a tie the first is returned.
    ''' </summary>
    Public Function fMin(Of T As IComparable)(ByVal a As T, ByVal b As T) As T
        If b.CompareTo(a) < 0 Then Return b
        Return a
    End Function

    ''' <summary>
    ''' Late-bound form for callers that pass Object values (Option Strict Off): the values are
    ''' compared with the ordinary VB comparison.
    ''' </summary>
    Public Function fMax(ByVal a As Object, ByVal b As Object) As Object
        If b > a Then Return b
        Return a
    End Function

    Public Function fMin(ByVal a As Object, ByVal b As Object) As Object
        If b < a Then Return b
        Return a
    End Function

    ''' <summary>
    ''' The largest of all values given. An empty list returns the default of T.
    ''' </summary>
    Public Function fMaxAll(Of T As IComparable)(ByVal ParamArray valores() As T) As T
        If valores Is Nothing OrElse valores.Length = 0 Then Return Nothing
        Dim ret As T = valores(0)
        For i As Integer = 1 To valores.Length - 1
            ret = fMax(ret, valores(i))
        Next
        Return ret
    End Function

    ''' <summary>
    ''' The smallest of all values given. An empty list returns the default of T.
    ''' </summary>
    Public Function fMinAll(Of T As IComparable)(ByVal ParamArray valores() As T) As T
        If valores Is Nothing OrElse valores.Length = 0 Then Return Nothing
        Dim ret As T = valores(0)
        For i As Integer = 1 To valores.Length - 1
            ret = fMin(ret, valores(i))
        Next
        Return ret
    End Function
#End Region

#Region "Intervalos"
    ''' <summary>
    ''' Closed interval: a &lt;= x &lt;= b.
    ''' </summary>
    Public Function InterCerrado(Of T As IComparable)(ByVal a As T, ByVal x As T, ByVal b As T) As Boolean
        Return a.CompareTo(x) <= 0 AndAlso x.CompareTo(b) <= 0
    End Function

    ''' <summary>
    ''' Open interval: a &lt; x &lt; b.
    ''' </summary>
    Public Function InterAbierto(Of T As IComparable)(ByVal a As T, ByVal x As T, ByVal b As T) As Boolean
        Return a.CompareTo(x) < 0 AndAlso x.CompareTo(b) < 0
    End Function

    ''' <summary>
    ''' Open at the maximum: a &lt;= x &lt; b.
    ''' </summary>
    Public Function InterAbiertoMax(Of T As IComparable)(ByVal a As T, ByVal x As T, ByVal b As T) As Boolean
        Return a.CompareTo(x) <= 0 AndAlso x.CompareTo(b) < 0
    End Function

    ''' <summary>
    ''' Open at the minimum: a &lt; x &lt;= b.
    ''' </summary>
    Public Function InterAbiertoMin(Of T As IComparable)(ByVal a As T, ByVal x As T, ByVal b As T) As Boolean
        Return a.CompareTo(x) < 0 AndAlso x.CompareTo(b) <= 0
    End Function
#End Region

#Region "Redondeos"
    ''' <summary>
    ''' Moves nValor to a multiple of nMultiplo: nModo 1 rounds up (ceiling), 2 rounds down (floor);
    ''' any other mode, or a multiple of 0, returns nValor unchanged. ajusta(1, 123, 10) = 130,
    ''' ajusta(2, 123, 10) = 120, ajusta(2, -123, 10) = -130.
    ''' </summary>
    Public Function ajusta(ByVal nModo As Byte, ByVal nValor As Integer, ByVal nMultiplo As Integer) As Integer
        Return CInt(ajusta(nModo, CDbl(nValor), CDbl(nMultiplo)))
    End Function

    Public Function ajusta(ByVal nModo As Byte, ByVal nValor As Double, ByVal nMultiplo As Double) As Double
        If nMultiplo = 0 Then Return nValor
        nMultiplo = Math.Abs(nMultiplo)
        Select Case nModo
            Case 1 : Return Math.Ceiling(nValor / nMultiplo) * nMultiplo
            Case 2 : Return Math.Floor(nValor / nMultiplo) * nMultiplo
            Case Else : Return nValor
        End Select
    End Function
#End Region

#Region "Conversiones"
    Public Function isNaN(ByVal nValor As Double) As Boolean
        Return Double.IsNaN(nValor)
    End Function

    Public Function deg2rad(ByVal nGrados As Double) As Double
        Return nGrados * Math.PI / 180.0
    End Function

    Public Function rad2deg(ByVal nRadianes As Double) As Double
        Return nRadianes * 180.0 / Math.PI
    End Function

    ''' <summary>
    ''' Splits a decimal angle into sign, degrees, minutes and seconds. sSigno is "-" for a
    ''' negative angle and "" otherwise; the three parts are always positive. The seconds are
    ''' rounded to nDecimales, and a rounding that reaches 60 carries into minutes and degrees.
    ''' -3.5125 gives "-", 3, 30, 45.
    ''' </summary>
    Public Sub GradoMinutoSegundo(ByVal nValor As Double, ByRef sSigno As String,
                                  ByRef nGrados As Integer, ByRef nMinutos As Integer, ByRef nSegundos As Single,
                                  Optional ByVal nDecimales As Integer = 0)
        Dim nAbs As Double = Math.Abs(nValor)
        Dim nSeg As Double

        sSigno = If(nValor < 0, "-", "")
        nDecimales = Math.Max(0, Math.Min(nDecimales, 15))
        nGrados = CInt(Math.Floor(nAbs))
        nMinutos = CInt(Math.Floor((nAbs - nGrados) * 60.0))
        nSeg = Math.Round(((nAbs - nGrados) * 60.0 - nMinutos) * 60.0, nDecimales)
        If nSeg >= 60.0 Then
            nSeg -= 60.0
            nMinutos += 1
        End If
        If nMinutos >= 60 Then
            nMinutos -= 60
            nGrados += 1
        End If
        nSegundos = CSng(nSeg)
    End Sub

    ''' <summary>
    ''' "T" for True and "F" for False, as the project files store flags.
    ''' </summary>
    Public Function cBool2String(ByVal bValor As Boolean) As String
        Return If(bValor, "T", "F")
    End Function

    ''' <summary>
    ''' Reads a flag written by cBool2String. Also accepts "True", "V"/"Verdadero", "S"/"Sí", "Y",
    ''' "1" and "-1"; anything else, blank or Nothing gives False.
    ''' </summary>
    Public Function cString2Bool(ByVal sValor As String) As Boolean
        If sValor Is Nothing Then Return False
        Select Case sValor.Trim.ToUpperInvariant
            Case "T", "TRUE", "V", "VERDADERO", "S", "SI", "SÍ", "Y", "YES", "1", "-1"
                Return True
            Case Else
                Return False
        End Select
    End Function
#End Region

End Module
