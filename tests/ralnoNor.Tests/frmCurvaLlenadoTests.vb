Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports ralnoNor

Public Class frmCurvaLlenadoTests

    ' The filling curve goes to Excel twice in a row; a level with no reserve yet is exported as
    ' a blank cell, and Excel stays open with the data.
    <Fact>
    Public Sub ExportaAExcelConUnHueco()
        Dim t As New DataTable
        t.Columns.Add("Reserva(hm³)", GetType(Single)) : t.Columns.Add("Cota(msnm)", GetType(Single))
        t.Rows.Add(0, 100) : t.Rows.Add(DBNull.Value, 105) : t.Rows.Add(10, 110)
        Using f As New frmCurvaLlenado("Prueba", t, False)
            f.Show()
            Application.DoEvents()
            Dim fl = BindingFlags.NonPublic Or BindingFlags.Instance
            For vez = 1 To 2
                f.btnHerra_1.PerformClick()
                Dim excel = CType(GetType(frmCurvaLlenado).GetField("oExcelApli", fl).GetValue(f), Excel.Application)
                Assert.True(excel IsNot Nothing AndAlso excel.Visible)
                Dim hoja = CType(GetType(frmCurvaLlenado).GetField("oExcelHoja", fl).GetValue(f), Excel.Worksheet)
                Assert.Equal(105.0, CDbl(CType(hoja.Cells(3, 2), Excel.Range).Value2))
                Assert.Equal(10.0, CDbl(CType(hoja.Cells(4, 1), Excel.Range).Value2))
            Next
            f.cerrarExcel()
        End Using
    End Sub
End Class
