Imports System.Reflection
Imports ralnoNor

Public Class AgregarCurvaLlenadoFormTests

    ' The saving window opened from a filling-curve table keeps that table's grid, data set and
    ' curve type, from which its save fills the new table.
    <Fact>
    Public Sub GuardaLaTablaDeLaVentanaQueLaAbre()
        Dim tabla As New DataTable("latabla")
        tabla.Columns.Add("Reserva(hm³)", GetType(Single)) : tabla.Columns.Add("Cota(msnm)", GetType(Single))
        tabla.Rows.Add(0, 100) : tabla.Rows.Add(5, 110)
        Dim acu As New funDeclara.codigoConNombre With {.codigo = "A1", .nombre = "Acuífero de prueba"}
        Using padre As New TablaCurvaLlenadoManualForm(acu, tabla), f As New AgregarCurvaLlenadoForm(acu, padre, 2)
            Dim campo = Function(sNombre As String) GetType(AgregarCurvaLlenadoForm).GetField(sNombre, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
            Assert.Same(padre.midataset, campo("midataset"))
            Assert.Same(padre.DataGridView1, campo("midatagridview"))
            Assert.Equal(2, campo("mitipocurva"))
        End Using
    End Sub
End Class
