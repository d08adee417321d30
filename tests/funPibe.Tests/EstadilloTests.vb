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

    ' A piezometer's sheet with readings at 0, 5, 60 and 240 min, shown as its caller opens it.
    Private Shared Function AbreEstadillo() As frmEstadillo
        Dim oEnsayo = ensayoConEscalones(240, 4)
        Dim oPiezo As New clsPuntoObserva(oEnsayo) With {.HayMedidas = True}
        oPiezo.LasMedidas = New ArrayList From {medida(0, 47), medida(5, 47.41F), medida(60, 47.66F), medida(240, 47.9F)}
        Dim f As New frmEstadillo(oEnsayo, oPiezo, 0, IO.Path.GetTempPath()) With {.ShowInTaskbar = False}
        f.Show() : Application.DoEvents()
        Return f
    End Function

    ' In that sheet the minute of grid row nFila is typed as sMinuto and the edit ended by termina.
    ' Returns the grid's minutes, then its levels.
    Private Shared Function EditaMinuto(nFila As Integer, sMinuto As String, termina As Action(Of DataGridView)) As Single()()
        Using f = AbreEstadillo()
            Dim grid = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
            grid.CurrentCell = grid.Rows(nFila).Cells("Minuto")
            grid.BeginEdit(True)
            grid.EditingControl.Text = sMinuto
            termina(grid) : Application.DoEvents()
            Return {"Minuto", "Nivel"}.Select(Function(c) grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CSng(r.Cells(c).Value)).ToArray()).ToArray()
        End Using
    End Function

    ' A minute typed in the grid below the earlier ones puts its reading just after the reading
    ' already at that minute; the other readings keep their minutes, all in ascending order.
    <Fact>
    Public Sub MinutoFueraDeOrdenOcupaSuSitio()
        Dim columnas = EditaMinuto(3, "5", Sub(grid) grid.EndEdit())
        Assert.Equal({0, 5, 5.1F, 60}, columnas(0))
        Assert.Equal({47, 47.41F, 47.9F, 47.66F}, columnas(1))
    End Sub

    ' A minute confirmed with Enter or an arrow key, pressed as an X key reaches the grid's editor
    ' under Mono (queued for it, then dispatched), takes its place among the earlier readings with no
    ' exception, and the other readings keep their minutes.
    <Theory, InlineData(Keys.Enter), InlineData(Keys.Down)>
    Public Sub MinutoConfirmadoConTeclaOcupaSuSitio(tecla As Keys)
        Dim fallo As Exception = Nothing
        Dim anota As Threading.ThreadExceptionEventHandler = Sub(s, e) fallo = e.Exception
        Dim aUI = GetType(Control).Assembly
        AddHandler Application.ThreadException, anota
        Dim encola = aUI.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static,
            Nothing, {GetType(IntPtr), aUI.GetType("System.Windows.Forms.Msg"), GetType(IntPtr), GetType(IntPtr)}, Nothing)
        Dim columnas = EditaMinuto(2, "1", Sub(grid) encola.Invoke(Nothing, {grid.EditingControl.Handle, &H100, New IntPtr(tecla), IntPtr.Zero}))
        RemoveHandler Application.ThreadException, anota
        Assert.Null(fallo)
        Assert.Equal({0, 1, 5, 240}, columnas(0))
        Assert.Equal({47, 47.66F, 47.41F, 47.9F}, columnas(1))
    End Sub

    ' The Edit menu's item captioned "Insertar medida" inserts a reading: with the 240-min reading
    ' current, one at 150 min, midway from the reading before.
    <Fact>
    Public Sub InsertarMedidaInsertaUnaLectura()
        Using f = AbreEstadillo()
            Dim grid = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
            grid.CurrentCell = grid.Rows(3).Cells("Minuto")
            grid.Rows(3).Selected = True
            Dim mnuEdi = CType(CType(f.Controls.Find("MenuStrip1", True)(0), MenuStrip).Items("mnuEdi"), ToolStripMenuItem)
            mnuEdi.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "Insertar medida").PerformClick()
            Assert.Equal({0, 5, 60, 150, 240}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CSng(r.Cells("Minuto").Value)))
        End Using
    End Sub
End Class
