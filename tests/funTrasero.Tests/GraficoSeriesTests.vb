Imports funTrasero
Imports funTrasero.funDeclara

Public Class GraficoSeriesTests
    ' The legend draws one 40-pixel row per series into a picture as tall as the panel it sets for them, so each
    ' series stands in it once.
    <Fact>
    Public Sub LaLeyendaMuestraCadaSerieUnaVez()
        Dim temperatura As New clsSerieDatosTempo("Temperatura", #1/1/2015#, Enumerable.Range(0, 61).Select(Function(i) CSng(15 + 8 * Math.Sin(i * Math.PI / 6))).ToArray(), Tratamiento_Temporal.mensual)
        Dim proyecto As New clsProyectoTrasero(temperatura, GetType(clsSerieDatosTempo).Assembly)
        proyecto.AddSerie(temperatura)
        Dim g As New clsGrafico(temperatura.Nombre, temperatura)
        g.TituloGrafico.Texto = temperatura.Nombre
        g.AddSerie(temperatura, Tipo_Representacion.Lineas, Drawing.Color.Blue, 1, True, 1)

        Using f = frmGrafico.Instance(proyecto, g)
            f.ShowInTaskbar = False
            f.Show()
            For i As Integer = 1 To 20 : Windows.Forms.Application.DoEvents() : Threading.Thread.Sleep(50) : Next
            Assert.Equal(40 * g.Count + 10, f.picLeyenda.Height)
            Assert.Equal(f.picLeyenda.Height, f.picLeyenda.BackgroundImage.Height)
            f.bCerrarForm = True
            f.Close()
        End Using
    End Sub
End Class
