Imports funPibe

Public Class EnsayoTests
    <Fact>
    Public Sub CaudalPorEscalones()
        ' Minute 60 still belongs to the first step (5), minute 61 to the second (8), and past the
        ' last end at 120 the flow is 0.
        Dim oEnsayo = ensayoConEscalones(60, 5, 120, 8)
        Assert.Equal(5.0F, oEnsayo.asignaCaudal(60))
        Assert.Equal(8.0F, oEnsayo.asignaCaudal(61))
        Assert.Equal(0.0F, oEnsayo.asignaCaudal(121))
    End Sub

    <Fact>
    Public Sub CaudalCiclicoSoloEnHorasDeBombeo()
        ' The assertions fit aHoraMes as daily pumping hours per month. January's 8 hours cover
        ' minute 480 but not 481, 1 February at 03:00 is past February's 2 hours, and a time
        ' beyond 367 days lies outside the single year of numAgnus.
        Dim oEnsayo As New clsEnsayoBombeo(Nothing) With {.FechaInicio = New Date(2024, 1, 31), .bCICLO = True, .caudalCiclico = 3, .numAgnus = 1}
        oEnsayo.aHoraMes(1) = 8 : oEnsayo.aHoraMes(2) = 2
        Assert.Equal(3.0F, oEnsayo.asignaCaudal(480))
        Assert.Equal(0.0F, oEnsayo.asignaCaudal(481))
        Assert.Equal(0.0F, oEnsayo.asignaCaudal(1440 + 180))
        Assert.Equal(0.0F, oEnsayo.asignaCaudal(367 * 1440 + 10))
    End Sub

    <Fact>
    Public Sub PuntosSeNumeranYSeBuscanPorCodigo()
        Dim oEnsayo As New clsEnsayoBombeo(Nothing)
        ' The pumping well is point 0 from construction. After renumeraPuntos the added point gets
        ' IDE 2, while estaElPunto returns its list index 1, or -1 when no point matches the
        ' sheet, octant and number.
        Assert.Same(oEnsayo.PozoBombeo, oEnsayo.misPuntos(0))
        Dim oPiezo As New clsPuntoObserva(oEnsayo) With {.Hoja = "2527", .Octante = "3", .Punto = "0012"}
        oEnsayo.misPuntos.Add(oPiezo)
        oEnsayo.renumeraPuntos()
        Assert.Equal(2, oPiezo.IDE)
        Assert.Equal(1, oEnsayo.estaElPunto(New funHidro.clsPuntoDalronia("2527", "3", "0012")))
        Assert.Equal(-1, oEnsayo.estaElPunto(New funHidro.clsPuntoDalronia("2527", "3", "0013")))
    End Sub

    <Fact>
    Public Sub EstadilloLlevaElCaudalDeCadaEscalon()
        Dim oEnsayo = ensayoConEscalones(60, 5, 120, 8)
        ' cargaMedidasEnTabla fills columns by these names, so the table needs the text columns
        ' plus SN as Boolean and Minuto as Single.
        Dim laTabla As New Data.DataTable
        For Each c In {"Nivel", "Descenso", "Fecha", "Hora", "Caudal", "Observa"}
            laTabla.Columns.Add(c, GetType(String))
        Next
        laTabla.Columns.Add("SN", GetType(Boolean)) : laTabla.Columns.Add("Minuto", GetType(Single))
        Dim lasMedidas As New ArrayList From {medida(0, 10), medida(61, 11), medida(130, Nothing)}
        ' Readings at 0, 61 and 130 get their step's flow: 5, 8, and 0 past the end at 120. The
        ' second drawdown is 11 − 10 = 1 from the first level, and the reading without a level has
        ' SN false.
        cargaMedidasEnTabla(0, oEnsayo, lasMedidas, laTabla)
        Assert.Equal(New String() {"5", "8", "0"}, laTabla.Rows.Cast(Of Data.DataRow).Select(Function(r) r("Caudal").ToString).ToArray())
        Assert.Equal("1", laTabla.Rows(1)("Descenso"))
        Assert.False(CBool(laTabla.Rows(2)("SN")))
    End Sub

    ' A test begun at midnight on the 1st: its first reading, and the one a month later at the same
    ' hour, show their date and hour.
    <Fact>
    Public Sub EstadilloFechaEnLaPrimeraFilaYAlCambiarDeMes()
        Dim laTabla As New Data.DataTable
        For Each c In {"Nivel", "Descenso", "Fecha", "Hora", "Caudal", "Observa"}
            laTabla.Columns.Add(c, GetType(String))
        Next
        laTabla.Columns.Add("SN", GetType(Boolean)) : laTabla.Columns.Add("Minuto", GetType(Single))
        ' 44640 minutes is 31 days, so the second reading falls on 1 February at 00:00 and must
        ' show its date.
        cargaMedidasEnTabla(0, ensayoConEscalones(60, 5), New ArrayList From {medida(0, 10), medida(44640, 11), medida(44650, 11)}, laTabla)
        Assert.Equal({"01/01/2024", "00:00"}, {laTabla.Rows(0)("Fecha"), laTabla.Rows(0)("Hora")})
        Assert.Equal({"01/02/2024", "00:00"}, {laTabla.Rows(1)("Fecha"), laTabla.Rows(1)("Hora")})
    End Sub

    ' A point that shares its readings with another (an uncloned copy) and is then copied with its
    ' own list: both keep the readings.
    <Fact>
    Public Sub CopiaConDatosDeUnaListaCompartidaLaConserva()
        Dim oEnsayo = ensayoConEscalones(60, 5)
        Dim oPunto As New clsPuntoObserva(oEnsayo) With {.LasMedidas = New ArrayList From {medida(0, 10), medida(30, 11)}}
        Dim oCopia As New clsPuntoObserva(oEnsayo)
        ' Copying first with False and then with True must not empty the list the two points held
        ' in common.
        oCopia.copiaClase(oPunto, False)
        oCopia.copiaClase(oPunto, True)
        Assert.Equal(2, oPunto.LasMedidas.Count)
        Assert.Equal(2, oCopia.LasMedidas.Count)
    End Sub

    <Fact>
    Public Sub GraficoSeRefrescaConElNuevoBombeo()
        Dim oEnsayo = ensayoConEscalones(60, 5)
        Dim oInter As New clsInterpreta(oEnsayo)
        ' creaGrafico builds the flow series up to the end of pumping at minute 60. After a step
        ' to 200 is added, refrescaGrafico must rebuild the series, so it is looked up again and
        ' must reach 200.
        Dim elGrafico As funTrasero.clsGrafico = creaGrafico(oEnsayo, oInter, True)
        Dim serieCaudal = funTrasero.funGraficos.buscaSeriePorTag(elGrafico, sSerieCaudal)
        Assert.Equal(60.0F, CType(serieCaudal.SerieDatos, funTrasero.clsSerieDatosXY).X_max)
        oEnsayo.aBombeo.Add(New funGene.funDeclara.vDatos With {.nDesde = 60, .nHasta = 200, .nDatoS = 2})
        Assert.True(refrescaGrafico(oEnsayo, oInter, elGrafico))
        serieCaudal = funTrasero.funGraficos.buscaSeriePorTag(elGrafico, sSerieCaudal)
        Assert.Equal(200.0F, CType(serieCaudal.SerieDatos, funTrasero.clsSerieDatosXY).X_max)
    End Sub

    <Fact>
    Public Sub MatrizSeRecortaAlFinDelBombeo()
        Dim lasMedidas As New ArrayList From {medida(1, 0), medida(5, 0), medida(10, 0), medida(30, 0)}
        ' Pumping ends at minute 20, so the readings end at 20 instead of 30 while the earlier
        ' readings stay.
        preparaMatriz(ensayoConEscalones(20, 5), lasMedidas)
        Assert.Equal(New Single() {1, 5, 10, 20}, lasMedidas.Cast(Of oMedida).Select(Function(m) m.Minu).ToArray())
    End Sub

    <Fact>
    Public Sub MedidasPorDefectoOrdenadasDesdeCero()
        ' The default readings start at minute 0 and are already ascending, which is checked
        ' against their own sorted copy.
        Dim lasMedidas = medidasPorDefecto().Cast(Of oMedida).Select(Function(m) m.Minu).ToList()
        Assert.Equal(0.0F, lasMedidas(0))
        Assert.Equal(lasMedidas.OrderBy(Function(m) m).ToList(), lasMedidas)
    End Sub
End Class
