Imports System.Windows.Forms
Imports funCroquis

Public Class SelectorCroquisTests
    ' A project holding three made-up wells, as a caller fills it.
    Private Shared Function proyectoConPozos() As clsProyectoCroquis
        Dim p As New clsProyectoCroquis(GetType(SelectorCroquisTests).Assembly, New funGene.clsArchivo, New funGene.clsArchivo)
        For i = 1 To 3
            Dim c As New clsPozoCroquis(p) With {.NombreCroquis = "Sondeo " & i, .ProfundidadPozo = 50 + 10 * i, .NivelPiezometrico = 10 + i, .IDE = i}
            c.Hoja = "2317" : c.Octante = "4" : c.Punto = "000" & i
            p.LosCroquis.Add(c)
        Next
        Return p
    End Function

    ' The selector lists the three wells and nothing else, with the first one current, and its
    ' Load raises nothing.
    <Fact>
    Public Sub SelectorListaLosPozosSinFilasEnBlanco()
        Dim p = proyectoConPozos()
        Dim errores = PintaCroquisTests.erroresDe(Sub()
                                                 Using f = frmSelecCroquis.Instance(p)
                                                     f.Show()
                                                     Application.DoEvents()
                                                     Dim rejilla = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
                                                     Assert.Equal({"Sondeo 1", "Sondeo 2", "Sondeo 3"}, rejilla.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("NOMBRE").Value)).ToArray())
                                                     Assert.Same(p.LosCroquis(0), f.CroquisSeleccinado)
                                                 End Using
                                             End Sub)
        Assert.Empty(errores)
    End Sub

    ' The 'Croquis seleccionado' box draws the current well's sketch, and is cleared when the
    ' current well is one without sketch data.
    <Fact>
    Public Sub SelectorDibujaElCroquisDelPozoActual()
        Dim p = proyectoConPozos()
        p.LosCroquis(0) = PintaCroquisTests.pozoConCroquis(p)
        Dim oscuro As Func(Of Drawing.Color, Boolean) = Function(c) c.R < 150 AndAlso c.G < 150 AndAlso c.B < 150
        Using f = frmSelecCroquis.Instance(p)
            f.Show()
            Application.DoEvents()
            Dim caja = CType(f.Controls.Find("picMapa", True)(0), PictureBox)
            Assert.True(PintaCroquisTests.pixeles(caja, oscuro) > 100)
            Dim rejilla = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
            rejilla.CurrentCell = rejilla.Item(1, 1)
            Assert.Equal(0, PintaCroquisTests.pixeles(caja, oscuro))
        End Using
    End Sub

    ' Filtrar on NOMBRE, then Filtrar with an empty text: the first well is current again, the box
    ' draws its sketch and the counter shows its place.
    <Fact>
    Public Sub FiltrarMuestraElPozoActual()
        Dim p = proyectoConPozos()
        p.LosCroquis(0) = PintaCroquisTests.pozoConCroquis(p)
        Using f = frmSelecCroquis.Instance(p)
            f.Show()
            Application.DoEvents()
            Dim barra = CType(f.Controls.Find("ToolStrip1", True)(0), ToolStrip)
            CType(barra.Items("cmbCampos"), ToolStripComboBox).SelectedItem = "NOMBRE"
            For Each texto In {"2", ""}
                barra.Items("ToolStripTextBox2").Text = texto
                barra.Items("cmdBoton_22").PerformClick()
            Next
            Application.DoEvents()
            Assert.Same(p.LosCroquis(0), f.CroquisSeleccinado)
            Assert.Matches("^1 .* 3$", barra.Items("ToolStripTextBox1").Text)
            Assert.True(PintaCroquisTests.pixeles(CType(f.Controls.Find("picMapa", True)(0), PictureBox), Function(c) c.R < 150 AndAlso c.G < 150 AndAlso c.B < 150) > 100)
        End Using
    End Sub
End Class
