Imports funTrasero
Imports funTrasero.funDeclara

Public Class ClimaTests
    ' Thirty months of temperatures repeating every year, January at tEnero, ETP by Thornthwaite at 40°.
    Private Shared Function Etp(ByVal tEnero As Single) As clsSerieDatosTempo
        Dim v(30) As Single
        For i As Integer = 1 To 30 : v(i) = CSng(12 - 10 * Math.Cos((i - 1) * Math.PI / 6)) : Next
        v(1) = tEnero : v(13) = tEnero : v(25) = tEnero
        Dim temp As New clsSerieDatosTempo("Temperatura", #1/1/2000#, v, Tratamiento_Temporal.mensual)
        Dim serieEtp As New clsSerieDatosTempo("ETP", #1/1/2000#, #6/1/2002#, Tratamiento_Temporal.mensual)
        Assert.True(funClima.calculaETP(temp, temp, 40, serieEtp))
        Return serieEtp
    End Function

    ' A January below zero gives no ETP, like one at zero, and leaves the months after it as they were.
    <Fact>
    Public Sub UnMesBajoCeroNoDesplazaLosSiguientes()
        Dim bajoCero = Etp(-2), cero = Etp(0)
        For i As Integer = 1 To 30
            Assert.Equal(cero(i), bajoCero(i))
        Next
    End Sub

    ' The half year after the last whole year takes that year's exponent: same temperatures, same ETP.
    <Fact>
    Public Sub ElAnoIncompletoUsaElExponenteDelAnterior()
        Dim serieEtp = Etp(2)
        For i As Integer = 25 To 30
            Assert.Equal(serieEtp(i - 12), serieEtp(i))
        Next
    End Sub

    ' The heat index needs a whole year of temperatures: 200 days give no ETP, not one that ignores them.
    <Fact>
    Public Sub MenosDeUnAnoDiarioNoDaEtp()
        Dim v(200) As Single
        For i As Integer = 1 To 200 : v(i) = 15 : Next
        Dim temp As New clsSerieDatosTempo("Temperatura", #1/1/2001#, v, Tratamiento_Temporal.diario)
        Dim serieEtp As New clsSerieDatosTempo("ETP", #1/1/2001#, #7/19/2001#, Tratamiento_Temporal.diario)
        Assert.False(funClima.calculaETP(temp, temp, 40, serieEtp))
    End Sub

    ' 365 days from 2 January 2004 fall a 29 February short of a whole year: the year ends with the data.
    <Fact>
    Public Sub UnAnoDiarioConBisiestoDaEtp()
        Dim v(365) As Single
        For i As Integer = 1 To 365 : v(i) = 15 : Next
        Dim temp As New clsSerieDatosTempo("Temperatura", #1/2/2004#, v, Tratamiento_Temporal.diario)
        Dim serieEtp As New clsSerieDatosTempo("ETP", #1/2/2004#, #12/31/2004#, Tratamiento_Temporal.diario)
        Assert.True(funClima.calculaETP(temp, temp, 40, serieEtp))
    End Sub
End Class
