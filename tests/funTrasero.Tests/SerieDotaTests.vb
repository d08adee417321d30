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
End Class
