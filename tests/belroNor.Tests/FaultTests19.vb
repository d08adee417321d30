Imports System.Drawing
Imports System.Windows.Forms
Imports belroNor

Public Class FaultTests19
    ' The pump-curve editor loads whole: its curve grid lists the curves it was given, and no
    ' blank row (one Mono adds while the view admits new rows) breaks its Load.
    <Fact>
    Public Sub CurvasBombaMuestraSusCurvas()
        Dim lista As New clsListadoCurvas
        Dim c As New clsCurvaBomba With {.Nombre = "B1"}
        c.add(New PointF(36, 30))
        lista.addCurva(c)
        Dim errores As New List(Of String)
        Dim anota As Threading.ThreadExceptionEventHandler = Sub(o, e) errores.Add(e.Exception.Message)
        AddHandler Application.ThreadException, anota
        Try
            Using f As New frmCurvasBomba(1, lista, 1)
                f.Show()
                Application.DoEvents()
                Assert.Empty(errores)
                Dim grid = CType(GetType(frmCurvasBomba).GetProperty("DataGridView_1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), DataGridView)
                Assert.Contains("B1", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(If(IsDBNull(r.Cells("Nombre").Value), "", r.Cells("Nombre").Value))))
                f.Close()
            End Using
        Finally
            RemoveHandler Application.ThreadException, anota
        End Try
    End Sub
End Class
