Imports System.Windows.Forms
Imports brimeTec
Imports brimeTec.funGrafos

Public Class frmCurvaLlenadoGrafoTests
    ' A changed equation, then Cancelar answered "Yes, save the changes": the dialog ends with
    ' OK, so its caller keeps the curve.
    <Fact>
    Public Sub CancelAnsweredYesToSaveEndsWithOk()
        Dim grafo As New clsCapaGrafo("Cuenca")
        Dim nodo As New clsGrafoEleNodo(TipoNodos.Presa)
        grafo.Add(nodo, False)
        Using frm As New frmCurvaLlenadoGrafo(grafo, nodo, False)
            Dim pulsa = Sub(sNombre As String) CType(frm.Controls.Find(sNombre, True)(0), Button).PerformClick()
            AddHandler frm.Shown, Sub()
                                      CType(frm.Controls.Find("optCurva_1", True)(0), RadioButton).Checked = True
                                      pulsa("btnArriba_0")
                                      pulsa("btnAceptar_0")
                                  End Sub
            Dim resultado As DialogResult
            ProyectoTests.Avisos(Sub() resultado = frm.ShowDialog(), "Yes")
            Assert.Equal(DialogResult.OK, resultado)
            Assert.Equal(110, frm.A)
        End Using
    End Sub

    ' The grid's pop-up menu opened on a table just shown, before any cell is clicked (no
    ' current cell under Mono), opens with insert and export offered and delete not.
    <Fact>
    Public Sub PopupMenuOpensBeforeAnyCellIsClicked()
        Dim grafo As New clsCapaGrafo("Cuenca")
        Dim nodo As New clsGrafoEleNodo(TipoNodos.Presa)
        grafo.Add(nodo, False)
        nodo.Variable(0) = 2
        nodo.EstosSonMisValores.AddRange({New Drawing.PointF(0, 0), New Drawing.PointF(10, 5)})
        Using frm As New frmCurvaLlenadoGrafo(grafo, nodo, False)
            frm.Show()
            Dim grid = CType(frm.Controls.Find("DataGridView_1", True)(0), DataGridView)
            grid.ContextMenuStrip.Show(grid, New Drawing.Point(5, 5))
            Dim menu = grid.ContextMenuStrip.Items
            Assert.Equal({False, True, True}, {menu("mnuPopInc_0").Enabled, menu("mnuPopInc_1").Enabled, menu("mnuHerExc_0").Enabled})
            grid.ContextMenuStrip.Close()
        End Using
    End Sub

    ' A table of three points exported to the workbook and imported back from it: the grid
    ' holds the three imported points, not the old ones followed by them.
    <Fact>
    Public Sub ImportFromWorkbookReplacesThePoints()
        Dim grafo As New clsCapaGrafo("Cuenca")
        Dim nodo As New clsGrafoEleNodo(TipoNodos.Presa)
        grafo.Add(nodo, False)
        nodo.Variable(0) = 2
        nodo.EstosSonMisValores.AddRange({New Drawing.PointF(0, 0), New Drawing.PointF(10, 5), New Drawing.PointF(20, 12)})
        Using frm As New frmCurvaLlenadoGrafo(grafo, nodo, False)
            Dim grid = CType(frm.Controls.Find("DataGridView_1", True)(0), DataGridView)
            Dim filas As New List(Of Single)
            ProyectoTests.Avisos(Sub()
                                     frm.Show()
                                     grid.ContextMenuStrip.Items("mnuHerExc_0").PerformClick()
                                     grid.ContextMenuStrip.Items("mnuHerExc_1").PerformClick()
                                     filas = CType(grid.DataSource, DataView).Table.Rows.Cast(Of DataRow).Select(Function(r) CSng(r("H"))).ToList
                                     frm.Close()
                                 End Sub, "No")
            Assert.Equal({0.0F, 10.0F, 20.0F}, filas)
        End Using
    End Sub
End Class
