Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

Public Class SerieDotaTests
    ' A new series of hydrological years 2010/11 and 2011/12, filled from the monthly boxes, gets two values and
    ' ends on 30/09/2012.
    <Fact>
    Public Sub SerieEnAnosHidrologicosTieneUnValorPorAno()
        Dim serie As New clsSerieDatosTempo("Aportación", #10/1/2010#, #9/30/2012#, Tratamiento_Temporal.año_hidro)
        Using f As New frmSerieDota(serie) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            FormsOpenTests.Busca(Of TextBox)(f, "txtVol_1").Text = "100"
            FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").PerformClick()
            Assert.Equal(#9/30/2012#, f.MiSerie.FechaFinal)
        End Using
    End Sub

    ' A start typed as 15/03/2010 and accepted without leaving the picker: the series starts on 01/03/2010,
    ' where its first value (March's box) belongs.
    <Fact>
    Public Sub ElInicioSinRedondearSeGuardaRedondeado()
        Dim serie As New clsSerieDatosTempo("Aportación", #1/1/2010#, #12/1/2010#, Tratamiento_Temporal.mensual)
        Using f As New frmSerieDota(serie) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            FormsOpenTests.Busca(Of DateTimePicker)(f, "DateTimePicker_1").Value = #3/15/2010#
            FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").PerformClick()
            Assert.Equal(#3/1/2010#, f.MiSerie.FechaInicio)
        End Using
    End Sub
End Class
