Imports funPibe

Public Class InterpretaTests
    ''' <summary>
    ''' Builds a test with no pumping steps and one observation point holding these readings,
    ''' flagged as measured and set as the interpretation's point.
    ''' </summary>
    Private Function interpretaCon(ParamArray medidas() As oMedida) As clsInterpreta
        Dim oEnsayo As New clsEnsayoBombeo(Nothing)
        Dim oPunto As New clsPuntoObserva(oEnsayo) With {.HayMedidas = True}
        oPunto.LasMedidas = New ArrayList(medidas)
        Return New clsInterpreta(oEnsayo) With {.PuntoObserva = oPunto}
    End Function

    <Fact>
    Public Sub SerieMedidaEsDescensoDesdeLaPrimeraLectura()
        ' Readings at 0, 60, 120 (no level) and 1440 min.
        Dim oInter = interpretaCon(medida(0, 10), medida(60, 10.5F), medida(120, Nothing), medida(1440, 12))
        Assert.True(oInter.hayDatos())
        ' Index 1 holds the first reading, so drawdown starts at 0: 10.5 − 10 gives 0.5 next, and
        ' a missing level gives −9999.
        Assert.Equal(New Drawing.PointF(0, 0), oInter.SerieMedida.valor(1))
        Assert.Equal(0.5F, oInter.SerieMedida.valor(2).Y, 4)
        Assert.Equal(-9999.0F, oInter.SerieMedida.valor(3).Y)
        oInter.cargaSerieMedida(False)
        ' After cargaSerieMedida(False), 1440 min reads as X = 1 and 12 − 10 as Y = 2.
        Assert.Equal(New Drawing.PointF(1, 2), oInter.SerieMedida.valor(4))
    End Sub

    <Fact>
    Public Sub SinEstadilloNoHayDatos()
        Dim oInter = interpretaCon(medida(0, 10), medida(60, 11))
        oInter.PuntoObserva.HayMedidas = False
        ' The point is set again so the cleared HayMedidas is read once more.
        oInter.PuntoObserva = oInter.PuntoObserva
        Assert.False(oInter.hayDatos())
    End Sub

    <Fact>
    Public Sub CurvaNecesitaSeisPuntosYSeLimpiaSola()
        Dim oInter = interpretaCon(medida(0, 10), medida(60, 11))
        Dim xx() As Single = {0, 1, 2, 3, 4, 5, 6}
        oInter.cargaSerieCurvaSimulada(xx, xx)
        Assert.True(oInter.hayCurva())
        ' limpiaSeries(3) drops the curve but keeps the measured series.
        oInter.limpiaSeries(3)
        Assert.False(oInter.hayCurva())
        Assert.True(oInter.hayDatos())
        ' Six points give no curve; seven did.
        oInter.cargaSerieCurvaSimulada(New Single() {0, 1, 2, 3, 4, 5}, New Single() {0, 1, 2, 3, 4, 5})
        Assert.False(oInter.hayCurva())
    End Sub

    <Fact>
    Public Sub NombreDaNombreALasSeries()
        Dim oInter = interpretaCon(medida(0, 10))
        oInter.Nombre = "I1"
        Assert.StartsWith("I1 (", oInter.SerieMedida.Nombre)
        Assert.NotEqual(oInter.SerieMedida.Nombre, oInter.SerieCurvaSimulada.Nombre)
    End Sub

    <Fact>
    Public Sub CopiaDaSuNombreALasSeries()
        Dim oInter = interpretaCon(medida(0, 10))
        oInter.Nombre = "I1"
        ' The clone's series carry the name too.
        Assert.StartsWith("I1 (", oInter.clonaClase().SerieMedida.Nombre)
    End Sub
End Class
