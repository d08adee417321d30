Imports System.Windows.Forms
Imports funTrasero

Public Class GraficoXYTests
    ' Shows frmGraficoXY on the monthly table (month number on X, rain as data), with or without its X field
    ' marked, runs usa on it and returns the errors that the form's events raised meanwhile.
    Private Shared Function ErroresAlUsar(conEjeX As Boolean, usa As Action(Of frmGraficoXY)) As List(Of Exception)
        Dim tabla = FormsOpenTests.TablaMensual()
        If Not conEjeX Then
            For Each c As funGene.clsCampo In tabla.camposTabla(False) : c.ParaEjeX = False : Next
        End If
        Return FormsOpenTests.ErroresAlUsar(Function() New frmGraficoXY("Lluvia", 1, "Mes", "mm", tabla, 0), usa)
    End Function

    ' A table with no field for the X axis gives no chart: the window still resizes, and its series are still
    ' ticked one by one and all at once, without an error.
    <Fact>
    Public Sub SinCampoXSeRedimensionaYSeMarcanSeries()
        Dim errores = ErroresAlUsar(False,
            Sub(f)
                f.Size = New Drawing.Size(f.Width + 40, f.Height + 30)
                FormsOpenTests.Busca(Of braraZo.ctlCheckedListBox)(f, "Lista_0").SetItemChecked(0, True)
                FormsOpenTests.Busca(Of Button)(f, "btnMarcar_2").PerformClick()
            End Sub)
        Assert.Empty(errores)
    End Sub

    ' With no chart (no field for the X axis), Aplicar rótulos, Exportar imagen and a right click on the plot do
    ' nothing and raise no error.
    <Fact>
    Public Sub SinCampoXLosBotonesYElClicDerechoNoFallan()
        Assert.Empty(ErroresAlUsar(False,
            Sub(f)
                Dim barra = FormsOpenTests.Busca(Of ToolStrip)(f, "ToolStrip1")
                CType(barra.Items("ToolStripButton2"), ToolStripButton).PerformClick()
                CType(barra.Items("ToolStripButton4"), ToolStripButton).PerformClick()
                Dim plano = FormsOpenTests.Busca(Of PictureBox)(f, "picMapa")
                GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(plano, {New MouseEventArgs(MouseButtons.Right, 1, plano.Width \ 2, plano.Height \ 2, 0)})
            End Sub))
    End Sub

    ' The tool bar button that applies the texts takes no focus: the title just typed reaches the chart.
    <Fact>
    Public Sub ElTituloEscritoLlegaAlGraficoAlAplicar()
        Dim titulo As String = Nothing
        Assert.Empty(ErroresAlUsar(True,
            Sub(f)
                FormsOpenTests.Busca(Of TextBox)(f, "txtDatos_0").Text = "Lluvia por mes"
                CType(FormsOpenTests.Busca(Of ToolStrip)(f, "ToolStrip1").Items("ToolStripButton2"), ToolStripButton).PerformClick()
                titulo = f.ElGrafico.TituloGrafico.Texto
            End Sub))
        Assert.Equal("Lluvia por mes", titulo)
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
