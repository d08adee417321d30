Imports System.Windows.Forms
Imports funPibe

Public Class EstadilloTests
    ' The sheet of a piezometer with no readings yet opens with a row for each of its default times
    ' up to the end of pumping (0 to 480 min, then 540), ready for the first levels.
    <Fact>
    Public Sub EstadilloSinLecturasSeAbreConSusTiempos()
        Dim oEnsayo = ensayoConEscalones(180, 4, 360, 8, 540, 12)
        Dim oPiezo As New clsPuntoObserva(oEnsayo)
        Using f As New frmEstadillo(oEnsayo, oPiezo, 0, IO.Path.GetTempPath()) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            Assert.Equal(35, CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView).Rows.Count)
        End Using
    End Sub

    ' A minute typed in the grid below the earlier ones puts its reading just after the reading
    ' already at that minute; the other readings keep their minutes, all in ascending order.
    <Fact>
    Public Sub MinutoFueraDeOrdenOcupaSuSitio()
        Dim oEnsayo = ensayoConEscalones(240, 4)
        Dim oPiezo As New clsPuntoObserva(oEnsayo) With {.HayMedidas = True}
        oPiezo.LasMedidas = New ArrayList From {medida(0, 47), medida(5, 47.41F), medida(60, 47.66F), medida(240, 47.9F)}
        Using f As New frmEstadillo(oEnsayo, oPiezo, 0, IO.Path.GetTempPath()) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            Dim grid = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
            grid.CurrentCell = grid.Rows(3).Cells("Minuto")
            grid.BeginEdit(True)
            grid.EditingControl.Text = "5"
            grid.EndEdit() : Application.DoEvents()
            Assert.Equal({0, 5, 5.1F, 60}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CSng(r.Cells("Minuto").Value)))
            Assert.Equal({47, 47.41F, 47.9F, 47.66F}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CSng(r.Cells("Nivel").Value)))
        End Using
    End Sub

    ' A minute confirmed with Enter in the grid takes its place among the earlier readings, and
    ' the other readings keep their minutes.
    <Fact>
    Public Sub MinutoConfirmadoConIntroOcupaSuSitio()
        Dim oEnsayo = ensayoConEscalones(240, 4)
        Dim oPiezo As New clsPuntoObserva(oEnsayo) With {.HayMedidas = True}
        oPiezo.LasMedidas = New ArrayList From {medida(0, 47), medida(5, 47.41F), medida(60, 47.66F), medida(240, 47.9F)}
        Using f As New frmEstadillo(oEnsayo, oPiezo, 0, IO.Path.GetTempPath()) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            Dim grid = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
            grid.CurrentCell = grid.Rows(2).Cells("Minuto")
            grid.BeginEdit(True)
            grid.EditingControl.Text = "1"
            grid.EditingControl.PreProcessControlMessage(Message.Create(grid.EditingControl.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero))
            Application.DoEvents()
            Assert.Equal({0, 1, 5, 240}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CSng(r.Cells("Minuto").Value)))
            Assert.Equal({47, 47.66F, 47.41F, 47.9F}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CSng(r.Cells("Nivel").Value)))
        End Using
    End Sub
End Class
