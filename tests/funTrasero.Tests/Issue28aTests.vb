Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

Public Class Issue28aTests
    ' Five years of monthly rain, from index 1 as the library's vectors run.
    Private Shared Function LluviaMensual() As clsSerieDatosTempo
        Dim v(60) As Single
        For i As Integer = 1 To 60 : v(i) = CSng(60 + 45 * Math.Sin(i * Math.PI / 6) + i Mod 5) : Next
        Return New clsSerieDatosTempo("Lluvia", #1/1/2000#, v, Tratamiento_Temporal.mensual) With {.Unidades = "mm"}
    End Function

    Private Shared Function Busca(Of T As Control)(f As Form, nombre As String) As T
        Return CType(f.Controls.Find(nombre, True)(0), T)
    End Function

    ' A 90-day level series with two wrong readings (days 30 and 31): Aplicar marks them and SerieTempo
    ' gives them back as nulls. The marks were one element long and both threw IndexOutOfRangeException.
    <Fact>
    Public Sub DepurarNivelMarcaLosDatosErroneos()
        Dim v(90) As Single
        For i As Integer = 1 To 90 : v(i) = CSng(250 + 0.02 * Math.Sin(i / 5.0)) : Next
        v(30) = 240 : v(31) = 240.5F
        Dim nivel As New clsSerieDatosTempo("Nivel", #1/1/2020#, v, Tratamiento_Temporal.diario) With {.Unidades = "m"}
        Dim proyecto As New clsProyectoTrasero(nivel, GetType(clsSerieDatosTempo).Assembly)
        proyecto.AddSerie(nivel)
        Dim grafico As New clsGrafico("Nivel", proyecto)
        grafico.AddSerie(New clsRepresentaSerie(nivel) With {.EnEdicion = True, .TipoRepresentacion = Tipo_Representacion.Puntos})
        Using f As New frmDepuraSerie(proyecto, grafico, False) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            Busca(Of Button)(f, "cmdOK_21").PerformClick()
            Dim depurada = f.SerieTempo
            Assert.Equal({30, 31}, Enumerable.Range(1, 90).Where(Function(i) depurada(i) = depurada.ValorNulo))
        End Using
    End Sub

    ' Exported to Excel (the stand-in), a value changed in the table comes back from the sheet; the
    ' import read the dates as day numbers from a start date never set, and said the series had no data.
    <Fact>
    Public Sub ElEstadilloVuelveDeExcel()
        Dim avisos As New List(Of String)
        Using f As New frmEstadillo(LluviaMensual(), False) With {.ShowInTaskbar = False},
              cierraAvisos As New Timer With {.Interval = 300, .Enabled = True}
            AddHandler cierraAvisos.Tick, Sub()
                                              For Each d In Application.OpenForms.Cast(Of Form).Where(Function(m) m.Modal).ToList()
                                                  avisos.Add(d.Text) : d.Hide()
                                              Next
                                          End Sub
            f.Show() : Application.DoEvents()
            Dim menu = CType(Busca(Of MenuStrip)(f, "MenuStrip1").Items("mnuHer"), ToolStripMenuItem).DropDownItems
            Dim tabla = Busca(Of DataGridView)(f, "DataGridView_1")
            Dim original = tabla.Rows(0).Cells(2).Value.ToString
            menu("mnuHerExc_0").PerformClick()
            tabla.Rows(0).Cells(2).Value = "999"
            menu("mnuHerExc_1").PerformClick()
            Assert.Empty(avisos)
            Assert.Equal(original, tabla.Rows(0).Cells(2).Value.ToString)
        End Using
    End Sub

    ' Grouping asked for 2001 to 2003 gives that period, not the source's 2000 to 2004.
    <Fact>
    Public Sub AgruparTomaElPeriodoPedido()
        Dim lluvia = LluviaMensual()
        Using f As New frmAgrupaSerie(lluvia, lluvia.Nombre) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            Busca(Of DateTimePicker)(f, "DateTimePicker_11").Value = #1/1/2001#
            Busca(Of DateTimePicker)(f, "DateTimePicker_12").Value = #12/31/2003#
            Busca(Of Button)(f, "BAceptar_1").PerformClick()
            Assert.Equal(#1/1/2001#, f.Tempo.FechaInicio)
            Assert.Equal(2003, f.Tempo.FechaFinal.Year)
        End Using
    End Sub
End Class
