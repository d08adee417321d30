Imports funPibe
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Datos
    Function medida(nMinu As Single, nNivel As Single?) As oMedida
        Return New oMedida With {.Minu = nMinu, .Nivel = nNivel, .Observa = "", .Util = True}
    End Function

    Function ensayoConEscalones(ParamArray escalones() As Single) As clsEnsayoBombeo
        Dim oEnsayo As New clsEnsayoBombeo(Nothing) With {.FechaInicio = New Date(2024, 1, 1)}
        For i As Integer = 0 To escalones.Length - 1 Step 2
            oEnsayo.aBombeo.Add(New funGene.funDeclara.vDatos With {.nHasta = escalones(i), .nDatoS = escalones(i + 1), .bUtil = True})
        Next
        Return oEnsayo
    End Function
End Module

Public Class InterpretaTests
    Private Function interpretaCon(ParamArray medidas() As oMedida) As clsInterpreta
        Dim oEnsayo As New clsEnsayoBombeo(Nothing)
        Dim oPunto As New clsPuntoObserva(oEnsayo) With {.HayMedidas = True}
        oPunto.LasMedidas = New ArrayList(medidas)
        Return New clsInterpreta(oEnsayo) With {.PuntoObserva = oPunto}
    End Function

    <Fact>
    Public Sub SerieMedidaEsDescensoDesdeLaPrimeraLectura()
        Dim oInter = interpretaCon(medida(0, 10), medida(60, 10.5F), medida(120, Nothing), medida(1440, 12))
        Assert.True(oInter.hayDatos())
        Assert.Equal(New Drawing.PointF(0, 0), oInter.SerieMedida.valor(1))
        Assert.Equal(0.5F, oInter.SerieMedida.valor(2).Y, 4)
        Assert.Equal(-9999.0F, oInter.SerieMedida.valor(3).Y)
        oInter.cargaSerieMedida(False)
        Assert.Equal(New Drawing.PointF(1, 2), oInter.SerieMedida.valor(4))
    End Sub

    <Fact>
    Public Sub SinEstadilloNoHayDatos()
        Dim oInter = interpretaCon(medida(0, 10), medida(60, 11))
        oInter.PuntoObserva.HayMedidas = False
        oInter.PuntoObserva = oInter.PuntoObserva
        Assert.False(oInter.hayDatos())
    End Sub

    <Fact>
    Public Sub CurvaNecesitaSeisPuntosYSeLimpiaSola()
        Dim oInter = interpretaCon(medida(0, 10), medida(60, 11))
        Dim xx() As Single = {0, 1, 2, 3, 4, 5, 6}
        oInter.cargaSerieCurvaSimulada(xx, xx)
        Assert.True(oInter.hayCurva())
        oInter.limpiaSeries(3)
        Assert.False(oInter.hayCurva())
        Assert.True(oInter.hayDatos())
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
End Class

Public Class EnsayoTests
    <Fact>
    Public Sub CaudalPorEscalones()
        Dim oEnsayo = ensayoConEscalones(60, 5, 120, 8)
        Assert.Equal(5.0F, oEnsayo.asignaCaudal(60))
        Assert.Equal(8.0F, oEnsayo.asignaCaudal(61))
        Assert.Equal(0.0F, oEnsayo.asignaCaudal(121))
    End Sub

    <Fact>
    Public Sub CaudalCiclicoSoloEnHorasDeBombeo()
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
        Dim laTabla As New Data.DataTable
        For Each c In {"Nivel", "Descenso", "Fecha", "Hora", "Caudal", "Observa"}
            laTabla.Columns.Add(c, GetType(String))
        Next
        laTabla.Columns.Add("SN", GetType(Boolean)) : laTabla.Columns.Add("Minuto", GetType(Single))
        Dim lasMedidas As New ArrayList From {medida(0, 10), medida(61, 11), medida(130, Nothing)}
        cargaMedidasEnTabla(0, oEnsayo, lasMedidas, laTabla)
        Assert.Equal(New String() {"5", "8", "0"}, laTabla.Rows.Cast(Of Data.DataRow).Select(Function(r) r("Caudal").ToString).ToArray())
        Assert.Equal("1", laTabla.Rows(1)("Descenso"))
        Assert.False(CBool(laTabla.Rows(2)("SN")))
    End Sub

    <Fact>
    Public Sub GraficoSeRefrescaConElNuevoBombeo()
        Dim oEnsayo = ensayoConEscalones(60, 5)
        Dim oInter As New clsInterpreta(oEnsayo)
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
        preparaMatriz(ensayoConEscalones(20, 5), lasMedidas)
        Assert.Equal(New Single() {1, 5, 10, 20}, lasMedidas.Cast(Of oMedida).Select(Function(m) m.Minu).ToArray())
    End Sub

    <Fact>
    Public Sub MedidasPorDefectoOrdenadasDesdeCero()
        Dim lasMedidas = medidasPorDefecto().Cast(Of oMedida).Select(Function(m) m.Minu).ToList()
        Assert.Equal(0.0F, lasMedidas(0))
        Assert.Equal(lasMedidas.OrderBy(Function(m) m).ToList(), lasMedidas)
    End Sub
End Class

Public Class DeclaraTests
    <Fact>
    Public Sub MedidasSeOrdenanPorTiempo()
        Dim lista As New ArrayList From {medida(30, 1), medida(5, 2), medida(10, 3)}
        lista.Sort(New comparaMedidas)
        Assert.Equal(New Single() {5, 10, 30}, lista.Cast(Of oMedida).Select(Function(m) m.Minu).ToArray())
    End Sub

    <Fact>
    Public Sub MetodoFueraDeRangoEsTheis()
        Assert.Equal("Hantush", EnumToString(metodo_interpreta.Hantush))
        Assert.Equal("Theis", EnumToString(CType(9, metodo_interpreta)))
    End Sub

    <Fact>
    Public Sub IdiomaDesconocidoVuelveAEspañol()
        funDeclara.IdiomaDeLaLibreria = "en-US"
        Assert.NotEqual("segundos", APLI_PIBE_ITEM_SEGUNDOS)
        funDeclara.IdiomaDeLaLibreria = "fr-FR"
        Assert.Equal("es-ES", funDeclara.IdiomaDeLaLibreria)
        Assert.Equal("segundos", APLI_PIBE_ITEM_SEGUNDOS)
    End Sub
End Class

Public Class FormulariosTests
    <Fact>
    Public Sub FormulariosLeenSusRecursos()
        Dim oEnsayo = ensayoConEscalones(60, 5)
        Dim oInter As New clsInterpreta(oEnsayo)
        Using fCurva As New frmCurvaCarac(oEnsayo, oInter, False)
        End Using
    End Sub
End Class
