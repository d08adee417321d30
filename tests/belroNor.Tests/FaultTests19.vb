Imports System.Drawing
Imports System.Windows.Forms
Imports belroNor

Public Class FaultTests19
    ' The pump-curve editor loads whole: its curve grid lists the curves it was given.
    <Fact>
    Public Sub CurvasBombaMuestraSusCurvas()
        Dim lista As New clsListadoCurvas
        Dim c As New clsCurvaBomba With {.Nombre = "B1"}
        c.add(New PointF(36, 30))
        lista.addCurva(c)
        Using f As New frmCurvasBomba(1, lista, 1)
            f.Show()
            Application.DoEvents()
            Dim grid = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
            Assert.Contains("B1", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(If(IsDBNull(r.Cells("Nombre").Value), "", r.Cells("Nombre").Value))))
            f.Close()
        End Using
    End Sub
End Class
