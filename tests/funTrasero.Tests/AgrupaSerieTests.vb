Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

''' <summary>
''' Each test drives frmAgrupaSerie as a user would. It shows the form, finds controls by name, sets
''' them, presses Aceptar, and then reads the period and grouping that the form leaves in f.Tempo.
''' </summary>
Public Class AgrupaSerieTests
    ' Grouping asked for 2001 to 2003 gives that period, not the source's 2000 to 2004.
    <Fact>
    Public Sub AgruparTomaElPeriodoPedido()
        Dim lluvia = FormsOpenTests.LluviaMensual()
        Using f As New frmAgrupaSerie(lluvia, lluvia.Nombre) With {.ShowInTaskbar = False}
            ' DoEvents lets the form's load-time setup run before the test overwrites the pickers.
            f.Show() : Application.DoEvents()
            FormsOpenTests.Busca(Of DateTimePicker)(f, "DateTimePicker_11").Value = #1/1/2001#
            FormsOpenTests.Busca(Of DateTimePicker)(f, "DateTimePicker_12").Value = #12/31/2003#
            FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").PerformClick()
            Assert.Equal(#1/1/2001#, f.Tempo.FechaInicio)
            ' Only the year of the end is checked, so the test does not depend on the day to which
            ' the form rounds the final date.
            Assert.Equal(2003, f.Tempo.FechaFinal.Year)
        End Using
    End Sub

    ' Monthly rain Oct 2010 - Sep 2012 (10, 20, ... 240 mm) grouped into hydrological years gives two years,
    ' 1 October to 30 September, with their sums 780 and 2220 mm.
    <Fact>
    Public Sub AgruparEnAnosHidrologicosCierraEl30DeSeptiembre()
        Dim v(24) As Single
        ' Index 0 stays unused, as in the series vectors, so v(1) = 10 for October 2010 and v(24)
        ' = 240.
        For m As Integer = 1 To 24 : v(m) = 10 * m : Next
        Dim lluvia As New clsSerieDatosTempo("Lluvia", #10/1/2010#, v, Tratamiento_Temporal.mensual) With {.TipoSerieTemporal = Tipo_Serie_Temporal.Precipitación}
        Using f As New frmAgrupaSerie(lluvia, lluvia.Nombre) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            ' This option picks the hydrological-year grouping that the test's header describes.
            FormsOpenTests.Busca(Of RadioButton)(f, "optTipoDat_14").Checked = True
            FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").PerformClick()
            Assert.Equal(#9/30/2012#, f.Tempo.FechaFinal)
            ' Skip(1) drops slot 0. The first year sums months 1 to 12: 10 × 78 = 780. The second
            ' sums months 13 to 24: 10 × 222 = 2220.
            Assert.Equal({780.0F, 2220.0F}, lluvia.obtenerDatosVector(f.Tempo).Skip(1))
        End Using
    End Sub

    ' Monthly rain Oct 2008 - Sep 2009 (10, 20, ... 120 mm) grouped by 3 months gives four quarters, the last one
    ' ending on 30 September, with their sums.
    <Fact>
    Public Sub AgruparEnTrimestresDaLosCuatroConSusSumas()
        Dim v(12) As Single
        ' The quarters from October 2008 sum 10+20+30 = 60, then 40+50+60 = 150, then 240 and 330.
        For m As Integer = 1 To 12 : v(m) = 10 * m : Next
        Dim lluvia As New clsSerieDatosTempo("Lluvia", #10/1/2008#, v, Tratamiento_Temporal.mensual) With {.TipoSerieTemporal = Tipo_Serie_Temporal.Precipitación}
        Using f As New frmAgrupaSerie(lluvia, lluvia.Nombre) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            ' The interval box set to 3 groups every three months of the monthly source.
            FormsOpenTests.Busca(Of TextBox)(f, "txtDatos_11").Text = "3"
            FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").PerformClick()
            ' agrupaSerie builds a new grouped series from the source and the period the form
            ' accepted, rather than reading through the source as the previous test does.
            Dim trimestres = funSeries.agrupaSerie(lluvia, f.Tempo)
            ' Twelve months from 1 October 2008 make the last quarter July to September, so the
            ' grouped series closes on 30 September 2009.
            Assert.Equal(#9/30/2009#, trimestres.FechaFinal)
            Assert.Equal({60.0F, 150.0F, 240.0F, 330.0F}, trimestres.obtenerDatosVector().Skip(1))
        End Using
    End Sub
End Class
