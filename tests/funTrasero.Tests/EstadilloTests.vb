Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

Public Class EstadilloTests
    ' Exported to Excel (the stand-in), a value changed in the table comes back from the sheet, with no
    ' message.
    <Fact>
    Public Sub ElEstadilloVuelveDeExcel()
        Dim avisos As New List(Of String)
        Using f As New frmEstadillo(FormsOpenTests.LluviaMensual(), False) With {.ShowInTaskbar = False},
              cierraAvisos As New Timer With {.Interval = 300, .Enabled = True}
            AddHandler cierraAvisos.Tick, Sub()
                                              For Each d In Application.OpenForms.Cast(Of Form).Where(Function(m) m.Modal).ToList()
                                                  avisos.Add(d.Text) : d.Hide()
                                              Next
                                          End Sub
            f.Show() : Application.DoEvents()
            Dim menu = CType(FormsOpenTests.Busca(Of MenuStrip)(f, "MenuStrip1").Items("mnuHer"), ToolStripMenuItem).DropDownItems
            Dim tabla = FormsOpenTests.Busca(Of DataGridView)(f, "DataGridView_1")
            Dim original = tabla.Rows(0).Cells(2).Value.ToString
            menu("mnuHerExc_0").PerformClick()
            tabla.Rows(0).Cells(2).Value = "999"
            menu("mnuHerExc_1").PerformClick()
            Assert.Empty(avisos)
            Assert.Equal(original, tabla.Rows(0).Cells(2).Value.ToString)
        End Using
    End Sub
End Class
