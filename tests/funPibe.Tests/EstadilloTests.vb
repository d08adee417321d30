Imports System.Windows.Forms
Imports funPibe

Public Class EstadilloTests
    ' The sheet of a piezometer with no readings yet opens with a row for each of its default times
    ' (up to the end of pumping), ready for the first levels; the missing first level threw in
    ' cargaMedidasEnTabla and the grid stayed empty.
    <Fact>
    Public Sub EstadilloSinLecturasSeAbreConSusTiempos()
        Dim oEnsayo = ensayoConEscalones(180, 4, 360, 8, 540, 12)
        Dim oPiezo As New clsPuntoObserva(oEnsayo)
        Using f As New frmEstadillo(oEnsayo, oPiezo, 0, IO.Path.GetTempPath()) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            Assert.Equal(f.Medidas.Count, CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView).Rows.Count)
        End Using
    End Sub
End Class
