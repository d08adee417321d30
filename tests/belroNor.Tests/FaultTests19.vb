Imports System.Drawing
Imports System.Windows.Forms
Imports belroNor
' Forms are built on one thread at a time (the assembly's CollectionBehavior, in CurvasBombaTests.vb): Mono's
' WinForms fails natively when two test classes build them at once.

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

    ' Copy pressed, in the editor of a tariffs file, before any row was clicked copies the tariff
    ' shown (the grid has no current cell yet).
    <Fact>
    Public Sub TarifasPersoCopiaSinFilaPulsada()
        TarifasTests.ConEditorDeTarifas(Sub(f, tars, errores)
                                            TarifasTests.Control(Of DataGridView)(f, "DataGridView_1").CurrentCell = Nothing
                                            TarifasTests.Control(Of Button)(f, "btnAccion_3").PerformClick()
                                            Application.DoEvents()
                                            Assert.Empty(errores)
                                            Assert.EndsWith("(bis)", TarifasTests.Control(Of TextBox)(f, "txtDatos_2").Text)
                                        End Sub)
    End Sub
End Class
