Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

Public Class AgrupaSerieTests
    ' Grouping asked for 2001 to 2003 gives that period, not the source's 2000 to 2004.
    <Fact>
    Public Sub AgruparTomaElPeriodoPedido()
        Dim lluvia = FormsOpenTests.LluviaMensual()
        Using f As New frmAgrupaSerie(lluvia, lluvia.Nombre) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            FormsOpenTests.Busca(Of DateTimePicker)(f, "DateTimePicker_11").Value = #1/1/2001#
            FormsOpenTests.Busca(Of DateTimePicker)(f, "DateTimePicker_12").Value = #12/31/2003#
            FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").PerformClick()
            Assert.Equal(#1/1/2001#, f.Tempo.FechaInicio)
            Assert.Equal(2003, f.Tempo.FechaFinal.Year)
        End Using
    End Sub
End Class
