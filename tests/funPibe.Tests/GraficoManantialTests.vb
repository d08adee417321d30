Imports funPibe

Public Class GraficoManantialTests
    ' Spring chart of a three-step test (7, 12 and 16.2 l/s, i.e. about 600 to 1400 m3/day, for
    ' three days) whose spring falls from 432 to 294 m3/day over five days: the axes take in the
    ' spring's readings, and a fitted curve that comes after the chart was built joins it on refresh.
    <Fact>
    Public Sub GraficoManantialAbarcaElManantialYRecibeLaCurvaAjustada()
        Dim oEnsayo As New clsEnsayoBombeo(Nothing) With {.FechaInicio = New Date(2024, 3, 12, 9, 0, 0)}
        Dim aCaudal() As Single = {7, 12, 16.2F}
        For i As Integer = 0 To 2
            oEnsayo.aBombeo.Add(New funGene.funDeclara.vDatos With {.nDesde = 1440 * i, .nHasta = 1440 * (i + 1), .nDatoS = aCaudal(i), .bUtil = True})
        Next
        oEnsayo.elManantial = New clsPuntoObserva(oEnsayo) With {.HayMedidas = True}
        oEnsayo.elManantial.LasMedidas = New ArrayList
        For d As Integer = 0 To 5
            oEnsayo.elManantial.LasMedidas.Add(medida(1440 * d, 5 - 0.32F * d))
        Next
        Dim oInter As New clsInterpreta(oEnsayo) With {.PuntoObserva = oEnsayo.PozoBombeo, .bAFECC = True}

        Dim elGrafico = creaGrafico(oEnsayo, oInter, False)
        Assert.True(elGrafico.EjeY.ZoomMin <= 294.0F)
        Assert.True(elGrafico.EjeX.ZoomMax >= 5.0F)

        oInter.cargaSerieCurvaSimulada(New Single() {0, 1, 2, 3, 4, 5, 6}, New Single() {432, 400, 370, 340, 315, 294, 280})
        Assert.True(refrescaGrafico(oEnsayo, oInter, elGrafico))
        Assert.NotNull(funTrasero.funGraficos.buscaSeriePorTag(elGrafico, sSerie2))
    End Sub

    ' A spring read nine times over six days, on its own interpretation: the stored-volume series
    ' (in minutes as the point's loaders leave it) is drawn in days like the rest, so the X axis
    ' runs to 6, not 8640, also when the point is set again and the chart refreshed; drawn, its
    ' green line shows on the second axis.
    <Fact>
    Public Sub GraficoManantialLlevaElVolumenEnDias()
        Dim oEnsayo = ensayoConEscalones(180, 4, 360, 8, 540, 12)
        oEnsayo.elManantial = New clsPuntoObserva(oEnsayo) With {.HayMedidas = True}
        oEnsayo.elManantial.LasMedidas = New ArrayList
        For Each nMinu As Single In {0, 720, 1440, 2880, 4320, 5040, 5760, 7200, 8640}
            oEnsayo.elManantial.LasMedidas.Add(medida(nMinu, 6 - nMinu / 2000))
        Next
        Dim oInter As New clsInterpreta(oEnsayo) With {.PuntoObserva = oEnsayo.elManantial, .bAFECC = True}
        Dim elGrafico = creaGrafico(oEnsayo, oInter, True)
        Assert.Equal(6.0F, elGrafico.EjeX.ZoomMax)
        oInter.PuntoObserva = oEnsayo.elManantial
        Assert.True(refrescaGrafico(oEnsayo, oInter, elGrafico))
        Assert.Equal(6.0F, CType(funTrasero.funGraficos.buscaSeriePorTag(elGrafico, sSerie3).SerieDatos, funTrasero.clsSerieDatosXY).X_max)
        Using bmp As New Drawing.Bitmap(600, 400), lienzo = Drawing.Graphics.FromImage(bmp)
            elGrafico.dibujarClase(lienzo, New Drawing.RectangleF(0, 0, 600, 400), True, 0, 1)
            Assert.Contains(Enumerable.Range(0, 600 * 400), Function(p) bmp.GetPixel(p Mod 600, p \ 600).ToArgb = Drawing.Color.Green.ToArgb)
        End Using
    End Sub
End Class
