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
            Dim grid = Inserta150(f)
            Assert.Equal({0, 5, 60, 150, 240}, Columna(grid, "Minuto").Cast(Of Single))
        End Using
    End Sub

    ' In that sheet, with the 240-min reading current and selected, "Insertar medida" from the Edición menu.
    Private Shared Function Inserta150(f As frmEstadillo) As DataGridView
        Dim grid = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
        grid.CurrentCell = grid.Rows(3).Cells("Hora")
        grid.Rows(3).Selected = True
        Elige(f, "Insertar medida")
        Return grid
    End Function

    ' Opens the sheet's menu sMenu (mnuEdi, Edición, unless said), as a click on it does, and clicks its item sItem.
    Private Shared Sub Elige(f As frmEstadillo, sItem As String, Optional sMenu As String = "mnuEdi")
        Dim mnu = CType(CType(f.Controls.Find("MenuStrip1", True)(0), MenuStrip).Items(sMenu), ToolStripMenuItem)
        mnu.ShowDropDown()
        mnu.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = sItem).PerformClick()
        mnu.HideDropDown()
    End Sub

    ' A right-click on the grid at p, then a click on the item sItem of the pop-up menu it opens.
    Private Shared Sub Emergente(f As frmEstadillo, grid As DataGridView, p As Drawing.Point, sItem As String)
        raton(grid, "MouseClick", MouseButtons.Right, p)
        Dim mnuPop = CType(GetType(frmEstadillo).GetProperty("mnuPop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), ContextMenuStrip)
        mnuPop.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = sItem).PerformClick()
        mnuPop.Close()
    End Sub

    ' The values of the grid's column sColumna, row by row.
    Private Shared Function Columna(grid As DataGridView, sColumna As String) As Object()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(sColumna).Value).ToArray()
    End Function

    ' The centre of the cell of grid row nFila in the column sColumna ("" for the row's header).
    Private Shared Function Centro(grid As DataGridView, sColumna As String, nFila As Integer) As Drawing.Point
        Dim r = grid.GetCellDisplayRectangle(If(sColumna = "", -1, grid.Columns(sColumna).Index), nFila, False)
        Return New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
    End Function

    ' The grid as shown has no current cell, nor after readings are selected by their row headers: the
    ' Edición menu opens ("Seleccionar fila" then selects nothing), and "Eliminar medida", from it or from
    ' the pop-up of a right-click on a row header, deletes the readings selected.
    <Fact>
    Public Sub EliminarMedidaSinCeldaActual()
        Using f = AbreEstadillo()
            Dim grid = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
            Elige(f, "Seleccionar fila")
            grid.Rows(1).Selected = True : grid.Rows(2).Selected = True
            Assert.Null(grid.CurrentCell)
            Elige(f, "Eliminar medida")
            Assert.Equal({0, 240}, Columna(grid, "Minuto").Cast(Of Single))
            grid.Rows(1).Selected = True
            Emergente(f, grid, Centro(grid, "", 1), "Eliminar medida")
            Assert.Equal({0}, Columna(grid, "Minuto").Cast(Of Single))
        End Using
    End Sub

    ' A reading deleted from the pop-up of a right-click on its level's cell, current and so opened for
    ' edit: the other readings keep their levels.
    <Fact>
    Public Sub EliminarMedidaConEdicionAbiertaConservaLosNiveles()
        Using f = AbreEstadillo()
            Dim grid = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
            grid.CurrentCell = grid.Rows(1).Cells("Nivel")
            grid.BeginEdit(True)
            Emergente(f, grid, Centro(grid, "Nivel", 1), "Eliminar medida")
            Application.DoEvents()
            Assert.Equal({47, 47.66F, 47.9F}, Columna(grid, "Nivel").Cast(Of Single))
        End Using
    End Sub

    ' With a reading's Hora cell current, as the menu asks: "Cortar nivel" clears the level of the 240-min
    ' reading and "Pegar nivel" gives it to one inserted at 150 min (last in the table, not in the grid),
    ' its drawdown recomputed.
    <Fact>
    Public Sub CortarYPegarNivel()
        Using f = AbreEstadillo()
            Dim grid = Inserta150(f)
            grid.CurrentCell = grid.Rows(4).Cells("Hora")
            Elige(f, "Cortar nivel")
            grid.CurrentCell = grid.Rows(3).Cells("Hora")
            Elige(f, "Pegar nivel")
            Assert.Equal({47.0F, 47.41F, 47.66F, 47.9F, DBNull.Value}, Columna(grid, "Nivel"))
            Assert.Equal(0.9F, CSng(grid.Rows(3).Cells("Descenso").Value), 3)
        End Using
    End Sub

    ' The spring's sheet: a double-click on a reading's Hora opens the date-and-time panel at its time,
    ' and Aceptar on a later time gives the reading the minutes from the test's start, in its sorted
    ' place, to be saved.
    <Fact>
    Public Sub HoraDelManantialDesdeElPanel()
        Dim oEnsayo = ensayoConEscalones(1440, 4)
        oEnsayo.nDuracion = 2880
        oEnsayo.elManantial = New clsPuntoObserva(oEnsayo) With {.HayMedidas = True}
        oEnsayo.elManantial.LasMedidas = New ArrayList From {medida(0, 6.2F), medida(120, 6), medida(510, 5.7F), medida(1440, 5.1F)}
        Using f As New frmEstadillo(oEnsayo, oEnsayo.elManantial, 1, IO.Path.GetTempPath()) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            Dim grid = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
            Dim panel = CType(f.Controls.Find("DateTimePicker_1", True)(0), DateTimePicker)
            grid.CurrentCell = grid.Rows(1).Cells("Hora")
            raton(grid, "MouseDoubleClick", MouseButtons.Left, Centro(grid, "Hora", 1))
            Assert.Equal(oEnsayo.FechaInicio.AddMinutes(120), panel.Value)
            panel.Value = oEnsayo.FechaInicio.AddMinutes(600)
            CType(f.Controls.Find("cmdOK_1", True)(0), Button).PerformClick()
            Assert.Equal({0, 510, 600, 1440}, Columna(grid, "Minuto").Cast(Of Single))
            Elige(f, "Guardar", "mnuArc")
            Assert.Contains(600.0F, f.Medidas.Cast(Of oMedida).Select(Function(m) m.Minu))
        End Using
    End Sub
End Class
