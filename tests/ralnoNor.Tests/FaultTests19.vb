Imports System.Drawing
Imports System.Windows.Forms
Imports ralnoNor
' Forms are built on one thread at a time: Mono's WinForms fails natively when two test classes build them at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class FaultTests19
    ' The filling-curve wizard's analytic step: "Graficamos" opens the curve table it computed
    ' (levels 100 to 110 every 2 m), and that table, given to the curve-use window, shows its
    ' columns.
    <Fact>
    Public Sub CurvaAnaliticaSeMuestraYSeUsa()
        Dim poli = brimeTec.funShapes.creaPoligono(1, New PointF() {New PointF(0, 0), New PointF(0, 2000), New PointF(2000, 2000), New PointF(2000, 0), New PointF(0, 0)})
        Dim acu As New funDeclara.codigoConNombre With {.codigo = "A1", .nombre = "Acuífero de prueba"}
        Using f As New ReservaAnaliticaForm("A1", #1/1/2000#, #12/31/2000#, poli, acu)
            f.Show()
            f.hmNumericUpDown9.Value = 100 : f.htNumericUpDown10.Value = 110 : f.ihNumericUpDown8.Value = 2
            f.Button1.PerformClick()
            Application.DoEvents()
            Dim tablaForm = Application.OpenForms.OfType(Of TablaCurvaLlenadoManualForm).Single
            Dim tabla = CType(tablaForm.DataGridView1.DataSource, DataView).Table
            Assert.Equal(New Single() {100, 102, 104, 106, 108, 110}, tabla.Rows.Cast(Of DataRow).Select(Function(r) CSng(r(1))).ToArray)
            tablaForm.Close()
            Using uso As New frmUsoCurvaLlenado(tabla.Copy)
                uso.Show()
                Application.DoEvents()
                Dim grid = CType(uso.Controls.Find("DataGridView1", True)(0), DataGridView)
                Assert.Equal({"Reserva(hm³)", "Cota(msnm)"}, grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.DataPropertyName).ToArray)
                Assert.Equal(6, grid.Rows.Count)
            End Using
        End Using
    End Sub
End Class
