Imports funTrasero
Imports funTrasero.funDeclara

Public Class ArmaxTests
    ' The ARMAX wizard offers 0 to 6 moving-average terms: with none, the second step still fits the
    ' chosen AR and transfer terms, and must say so.
    <Fact>
    Public Sub ElPaso2SinMediaMovilDevuelveElModelo()
        Dim oTempo As New ListadoSeriesTempo With {.FechaInicio = #1/1/2000#, .FechaFinal = #12/1/2004#, .TratamientoTemporal = Tratamiento_Temporal.mensual, .Intervalo = 1}
        ' Index 0 is left at 0, so caudal(1) takes lluvia(0) = 0 as its previous rain.
        Dim lluvia(60) As Single, caudal(60) As Single
        For i As Integer = 1 To 60
            ' A 12-month sine plus a ripple of period 7 keeps the rain from being a pure sinusoid.
            lluvia(i) = CSng(50 + 40 * Math.Sin(i * Math.PI / 6) + (i Mod 7) * 3)
            ' Flow depends on this month's and last month's rain plus a constant.
            caudal(i) = CSng(0.4 * lluvia(i) + 0.3 * lluvia(i - 1) + 5)
        Next
        Dim oLluvia As New clsSerieDatosTempo("Lluvia", #1/1/2000#, lluvia, Tratamiento_Temporal.mensual)
        Dim oCaudal As New clsSerieDatosTempo("Caudal", #1/1/2000#, caudal, Tratamiento_Temporal.mensual)
        ' The ARMAX steps are called only after calculosIniciales succeeds on the rain.
        Assert.True(funEstadis.calculosIniciales(oLluvia, oTempo))

        Dim DS(,) As Single = Nothing, COCRU() As Single = Nothing, DAT1() As Single = Nothing, DAT2() As Single = Nothing
        Dim MEDQ, STDQ As Single, ECM(,) As Single = Nothing, VARR(,) As Single = Nothing, AIC(,) As Single = Nothing
        Dim nModelo As Integer, misSeriesXY As ArrayList = Nothing
        ' The ByRef outputs start as Nothing and are filled here. DS, COCRU, DAT1, DAT2, MEDQ and
        ' STDQ are then handed unchanged to armaxPaso2, so the two steps must run in this order.
        Assert.True(funEstadis.armaxPaso1(oCaudal, oTempo, 1, 1, 0, False, caudal(1), DS, COCRU, DAT1, DAT2, MEDQ, STDQ, ECM, VARR, AIC, nModelo, misSeriesXY))

        Dim ECM2() As Single = Nothing, VARR2() As Single = Nothing, AIC2() As Single = Nothing, RESUL(,) As Single = Nothing
        ' nOrdenMA starts at -1, so reading 0 afterwards shows that armaxPaso2 wrote it.
        Dim nOrdenMA As Integer = -1, PHI() As Single = Nothing, OMEGA() As Single = Nothing
        Assert.True(funEstadis.armaxPaso2(1, 1, 0, caudal(1), DS, COCRU, DAT1, DAT2, MEDQ, STDQ, False, ECM2, VARR2, AIC2, RESUL, nOrdenMA, PHI, OMEGA))
        Assert.Equal(0, nOrdenMA)
        ' Two OMEGA weights match the two rain lags, current and previous, used to build the flow.
        Assert.Equal(2, OMEGA.Length)
    End Sub
End Class
