Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

''' <summary>
''' Dialogs are answered by a Timer ticking every 300 ms. A modal dialog blocks the click that
''' opened it, and the tick runs inside the dialog's own message loop.
''' </summary>
Public Class EstadilloTests
    ' Exported to Excel (the stand-in), a value changed in the table comes back from the sheet, with no
    ' message.
    <Fact>
    Public Sub ElEstadilloVuelveDeExcel()
        Dim avisos As New List(Of String)
        Using f As New frmEstadillo(FormsOpenTests.LluviaMensual(), False) With {.ShowInTaskbar = False},
              cierraAvisos As New Timer With {.Interval = 300, .Enabled = True}
            AddHandler cierraAvisos.Tick, Sub()
                                              ' Each modal form open at a tick is recorded and
                                              ' hidden. Hiding it ends its ShowDialog, so the
                                              ' click returns, and an empty avisos proves that no
                                              ' message appeared.
                                              For Each d In Application.OpenForms.Cast(Of Form).Where(Function(m) m.Modal).ToList()
                                                  avisos.Add(d.Text) : d.Hide()
                                              Next
                                          End Sub
            f.Show() : Application.DoEvents()
            Dim menu = CType(FormsOpenTests.Busca(Of MenuStrip)(f, "MenuStrip1").Items("mnuHer"), ToolStripMenuItem).DropDownItems
            Dim tabla = FormsOpenTests.Busca(Of DataGridView)(f, "DataGridView_1")
            ' The third column of the first row holds the first value of the series.
            Dim original = tabla.Rows(0).Cells(2).Value.ToString
            ' The first Excel item exports the table. The cell is then changed, so the second item
            ' must overwrite 999 with the value read back from the sheet.
            menu("mnuHerExc_0").PerformClick()
            tabla.Rows(0).Cells(2).Value = "999"
            menu("mnuHerExc_1").PerformClick()
            Assert.Empty(avisos)
            Assert.Equal(original, tabla.Rows(0).Cells(2).Value.ToString)
        End Using
    End Sub

    ' Herramientas > Multiplicar por un coeficiente: Aceptar does nothing while the box is empty, as it opens or
    ' emptied, and a coefficient typed then multiplies the values.
    <Fact>
    Public Sub ElCoeficienteVacioNoSeAcepta()
        Dim errores As New List(Of String)
        ' Exceptions thrown by event handlers on the UI thread reach Application.ThreadException
        ' instead of failing the test, so they are collected here.
        Dim anota As Threading.ThreadExceptionEventHandler = Sub(o, e) errores.Add(e.Exception.Message)
        AddHandler Application.ThreadException, anota
        Try
            Using f As New frmEstadillo(FormsOpenTests.LluviaMensual(), False) With {.ShowInTaskbar = False},
                  responde As New Timer With {.Interval = 300, .Enabled = True}
                ' Aceptar is pressed on the box as it opens, then emptied after a 2, then holding 2.
                Dim paso = 0
                AddHandler responde.Tick, Sub()
                                              For Each d In Application.OpenForms.OfType(Of frmCoef).Where(Function(m) m.Visible).ToList()
                                                  Dim caja = FormsOpenTests.Busca(Of TextBox)(d, "TextBox1")
                                                  ' The first tick presses OK on the box as it opens.
                                                  ' The second types 2, empties the box and presses
                                                  ' OK. The third types 2 and presses OK. If an empty
                                                  ' box were accepted, the dialog would close early
                                                  ' and the value would not be doubled.
                                                  paso += 1
                                                  If paso > 1 Then caja.Text = "2"
                                                  If paso = 2 Then caja.Text = ""
                                                  FormsOpenTests.Busca(Of Button)(d, "OK_Button").PerformClick()
                                              Next
                                          End Sub
                f.Show() : Application.DoEvents()
                Dim tabla = FormsOpenTests.Busca(Of DataGridView)(f, "DataGridView_1")
                Dim original = CSng(tabla.Rows(0).Cells(2).Value)
                ' The click blocks while frmCoef is open, and the timer's ticks answer it
                ' meanwhile.
                CType(FormsOpenTests.Busca(Of MenuStrip)(f, "MenuStrip1").Items("mnuHer"), ToolStripMenuItem).DropDownItems("mnuHerMul").PerformClick()
                Assert.Empty(errores)
                ' Three decimal places allow for the value passing through Single and the grid's
                ' text.
                Assert.Equal(2 * original, CSng(tabla.Rows(0).Cells(2).Value), 3)
            End Using
        Finally
            ' Removing the handler in Finally keeps a failed test from leaving it attached to the
            ' shared application event.
            RemoveHandler Application.ThreadException, anota
        End Try
    End Sub
End Class
