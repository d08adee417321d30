Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

Public Class DepuraSerieTests
    ' A 90-day level series with two wrong readings (days 30 and 31): Aplicar marks them and SerieTempo
    ' gives them back as nulls.
    <Fact>
    Public Sub DepurarNivelMarcaLosDatosErroneos()
        Dim v(90) As Single
        ' The level varies by at most 0.02 around 250, so 240 and 240.5 on days 30 and 31 stand
        ' far outside it.
        For i As Integer = 1 To 90 : v(i) = CSng(250 + 0.02 * Math.Sin(i / 5.0)) : Next
        v(30) = 240 : v(31) = 240.5F
        Dim nivel As New clsSerieDatosTempo("Nivel", #1/1/2020#, v, Tratamiento_Temporal.diario) With {.Unidades = "m"}
        Dim proyecto As New clsProyectoTrasero(nivel, GetType(clsSerieDatosTempo).Assembly)
        proyecto.AddSerie(nivel)
        Dim grafico As New clsGrafico("Nivel", proyecto)
        ' EnEdicion marks this series as the one under edit, which frmDepuraSerie works on.
        grafico.AddSerie(New clsRepresentaSerie(nivel) With {.EnEdicion = True, .TipoRepresentacion = Tipo_Representacion.Puntos})
        Using f As New frmDepuraSerie(proyecto, grafico, False) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            FormsOpenTests.Busca(Of Button)(f, "cmdOK_21").PerformClick()
            Dim depurada = f.SerieTempo
            ' All 90 days are checked, so a value nulled anywhere else also fails the test.
            Assert.Equal({30, 31}, Enumerable.Range(1, 90).Where(Function(i) depurada(i) = depurada.ValorNulo))
        End Using
    End Sub
End Class
