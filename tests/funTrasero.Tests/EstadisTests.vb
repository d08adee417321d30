Imports funTrasero
Imports funTrasero.funDeclara

Public Class EstadisTests
    <Fact>
    Public Sub MeanSkipsMissingValuesAndIndexZero()
        Assert.Equal(3.0F, funEstadis.MEDIA(New Single() {100, 2, -9999, 4}))
        Assert.Equal(-9999.0F, funEstadis.MEDIA(New Single() {1, -9999}))
    End Sub

    <Fact>
    Public Sub MovingMeanIsCentredAndShrinksAtEnds()
        Dim r = funEstadis.MEDMOV(2, New Single() {0, 1, 2, 6, -9999})
        Assert.Equal(1.5F, r(1))
        Assert.Equal(3.0F, r(2))
        Assert.Equal(4.0F, r(3))
        Assert.Equal(6.0F, r(4))
    End Sub

    ' An AR(1) series about 10, x(1) = 10, with the noise given, set as the module's working series.
    Private Shared Function SerieAR1(ruido As Func(Of Integer, Double)) As Single()
        Dim x(48) As Single
        x(1) = 10
        For i As Integer = 2 To 48
            x(i) = CSng(10 + 0.8 * (x(i - 1) - 10) + ruido(i))
        Next
        Dim oTempo As New ListadoSeriesTempo With {.FechaInicio = #1/1/2000#, .FechaFinal = #12/1/2003#, .TratamientoTemporal = Tratamiento_Temporal.mensual, .Intervalo = 1}
        Assert.True(funEstadis.calculosIniciales(New clsSerieDatosTempo("AR1", #1/1/2000#, x, Tratamiento_Temporal.mensual), oTempo))
        Return x
    End Function

    ' The refinement moves the first estimates: the MA(1) fit leaves smaller residuals than the mean alone
    ' (theta = 0). Where the ARMA(1,1) steps diverge, they are taken back and the search still ends.
    <Fact>
    Public Sub ArmaRefinesTheInitialEstimates()
        Dim x = SerieAR1(Function(i) 2 * Math.Sin(i * i)), desv As Double
        For i As Integer = 2 To 48 : desv += Math.Abs(x(i) - funEstadis.MED) / 48 : Next
        Dim ECM() As Single = Nothing, RESUL(,) As Single = Nothing, nOpt As Integer
        Assert.True(funEstadis.armaPaso1(0, 1, ECM, RESUL, nOpt))
        Assert.True(ECM(1) < desv)
        SerieAR1(Function(i) ((i * 37) Mod 11 - 5) * 0.4)
        Assert.True(funEstadis.armaPaso1(1, 1, ECM, RESUL, nOpt))
    End Sub

    ' Generating past the end of the record: 60 months from a 48-month ARMA(1,1) search.
    <Fact>
    Public Sub ArmaGeneratesMoreValuesThanTheRecordHolds()
        SerieAR1(Function(i) 2 * Math.Sin(i * i))
        Dim ECM() As Single = Nothing, RESUL(,) As Single = Nothing, nOpt As Integer
        Assert.True(funEstadis.armaPaso1(1, 1, ECM, RESUL, nOpt))
        Dim serieGen As New clsSerieDatosTempo("Generada", #1/1/2004#, #12/1/2008#, Tratamiento_Temporal.mensual)
        Assert.True(funEstadis.armaPaso2(1, 1, nOpt, RESUL, 60, serieGen))
        Assert.Equal(60, serieGen.NumeroDatos)
    End Sub
End Class
