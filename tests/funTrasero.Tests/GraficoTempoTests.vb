Imports System.Windows.Forms
Imports funTrasero

Public Class GraficoTempoTests
    ' Shows frmGraficoTempo on the monthly table, with or without its date field marked for the time axis, runs
    ' usa on it and returns the errors that the form's events raised meanwhile.
    Private Shared Function ErroresAlUsar(conEjeTemporal As Boolean, usa As Action(Of frmGraficoTempo)) As List(Of Exception)
        Dim tabla = FormsOpenTests.TablaMensual()
        If Not conEjeTemporal Then
            For Each c As funGene.clsCampo In tabla.camposTabla(False) : c.ParaEjeTemporal = False : Next
        End If
        Dim periodo As New funDeclara.ListadoSeriesTempo With {.FechaInicio = #1/1/2000#, .FechaFinal = #12/1/2001#, .TratamientoTemporal = funDeclara.Tratamiento_Temporal.mensual, .Intervalo = 1}
        Return FormsOpenTests.ErroresAlUsar(Function() New frmGraficoTempo("Lluvia", 1, "Fecha", "mm", tabla, periodo), usa)
    End Function

    ' A table with no field for the time axis gives no chart: the window still resizes and its series are
    ' still ticked without an error.
    <Fact>
    Public Sub SinCampoTemporalSeRedimensionaYSeMarcanSeries()
        Dim errores = ErroresAlUsar(False,
            Sub(f)
                f.Size = New Drawing.Size(f.Width + 40, f.Height + 30)
                FormsOpenTests.Busca(Of braraZo.ctlCheckedListBox)(f, "Lista_0").SetItemChecked(0, True)
            End Sub)
        Assert.Empty(errores)
    End Sub

    ' The tool bar button that applies the texts takes no focus: the title just typed reaches the chart.
    <Fact>
    Public Sub ElTituloEscritoLlegaAlGraficoAlAplicar()
        Dim titulo As String = Nothing
        Assert.Empty(ErroresAlUsar(True,
            Sub(f)
                FormsOpenTests.Busca(Of TextBox)(f, "txtDatos_0").Text = "Lluvia mensual"
                CType(FormsOpenTests.Busca(Of ToolStrip)(f, "ToolStrip1").Items("ToolStripButton2"), ToolStripButton).PerformClick()
                titulo = f.ElGrafico.TituloGrafico.Texto
            End Sub))
        Assert.Equal("Lluvia mensual", titulo)
    End Sub

    ' A double click on the series list before any series is picked opens nothing and raises no error.
    <Fact>
    Public Sub DobleClicSinSerieElegidaNoFalla()
        Assert.Empty(ErroresAlUsar(True,
            Sub(f)
                Dim lista = FormsOpenTests.Busca(Of braraZo.ctlCheckedListBox)(f, "Lista_0")
                lista.ClearSelected()
                GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lista, {New MouseEventArgs(MouseButtons.Left, 2, 5, lista.Height - 5, 0)})
            End Sub))
    End Sub
End Class
