' Handles the user events of a node properties form: editing the conditions in four condition
' grids, checking cell edits in the miTablaDemandasMes, miTablaDemandasDia and miTablaTarifas
' tables, choosing the cycle and period options, adjusting the toolbar per tab, and accepting or
' cancelling the form. All four condition tables are loaded from the shared lasCondiciones list.
' Each table row is mapped back to that list through its ID column as index ID - 1, and inserts,
' deletes and clears keep every entry's nId equal to its position plus one. Cell edits work in two
' steps: CellBeginEdit saves the old text in sTexto, and CellEndEdit compares against it, limits
' the new value and sets bHayCambiosEnEle only when something changed. bMeMeto is set only at the
' end of Load, and the handlers that test it do nothing while it is false; bCerrarForm decides
' whether FormClosing lets a close through.
Imports funGene
Imports braraZo
Imports System.Drawing.Printing

Partial Public Class frmProEleNodo_2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' nOpe comes from the clicked button's name through getIndex and is treated as a two-digit
    ''' code. The tens digit picks the table and grid (1 to 4), and the units digit picks the action
    ''' (1 insert, 2 modify, 3 delete, 4 clear). For example, cmdOpe_32 gives 32, which selects
    ''' miTabla_3 and DataGridView_3 and runs the modify case.
    ''' </summary>
    Private Sub cmdOpe_Click(sender As Object, e As EventArgs) Handles cmdOpe_11.Click, cmdOpe_12.Click, cmdOpe_13.Click, _
                                                                        cmdOpe_14.Click, cmdOpe_21.Click, cmdOpe_22.Click, _
                                                                        cmdOpe_23.Click, cmdOpe_24.Click, cmdOpe_31.Click, _
                                                                        cmdOpe_32.Click, cmdOpe_33.Click, cmdOpe_34.Click, _
                                                                        cmdOpe_41.Click, cmdOpe_42.Click, cmdOpe_43.Click, _
                                                                        cmdOpe_44.Click

        ' Only insert, delete and clear set this flag. A modification leaves the row count
        ' unchanged, so the boolean expression built at the end does not need rebuilding.
        Dim boHayCambios As Boolean

        Dim laCondi As funGrafoMuni.laCondicion

        Dim nFils As Integer
        Dim fila As Integer
        Dim i As Integer
        Dim j As Integer

        Dim dr As DataRow
        Dim miTabla As DataTable

        Dim oGrid As DataGridView

        Dim sTextoEXP As String
        Dim nOpe As Integer
        Dim cmd As Button = CType(sender, Button)

        '................. 
        nOpe = getIndex(cmd.Name)
        boHayCambios = False

        Dim nTipoCondi As Byte

        ' The cascade tests the tens digit: 41 to 44 select table 4, 31 to 34 table 3, 21 to 24
        ' table 2, and anything lower table 1.
        If nOpe > 40 Then
            miTabla = miTabla_4
            oGrid = DataGridView_4
        ElseIf nOpe > 30 Then
            miTabla = miTabla_3
            oGrid = DataGridView_3
        ElseIf nOpe > 20 Then
            miTabla = miTabla_2
            oGrid = DataGridView_2
        Else
            miTabla = miTabla_1
            oGrid = DataGridView_1
        End If
        '................. 
        If miTabla.Rows.Count > 0 Then
            ' When rows exist but no cell is current, column 2 of the first row is selected, so
            ' the modify and delete cases below have a row to act on.
            If oGrid.CurrentCell Is Nothing Then
                oGrid.CurrentCell = oGrid(2, 0)
            End If
        End If
        '................. 
        Select Case nOpe
            Case 11, 21, 31, 41 'insertar
                '.................
                If miTabla.Rows.Count >= 5 Then
                    ' The limit is checked against the rows of the selected table, not against the
                    ' size of the shared list.
                    MessageBox.Show("Solo se pueden incluir hasta 5 condiciones.", _
                                    "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Tables 2 and 4 (even tens digit) create conditions of type 2, and tables 1 and 3
                ' create type 1. For 31, 31 \ 10 = 3 and 3 Mod 2 = 1, so the type is 1. The new
                ' condition also gets nCondi 0, and nPeri 0 for tables 1 and 2 (nOpe below 30) or
                ' the current nPeriodo for tables 3 and 4.
                nTipoCondi = If((nOpe \ 10) Mod 2 = 0, 2, 1)
                '.................
                With New frmCondiciones(True, _miGrafo, _miNodo, New funGrafoMuni.laCondicion With {.nPeri = If(nOpe < 30, 0, nPeriodo), _
                                                                                                    .nTipo = nTipoCondi, _
                                                                                                    .nCondi = 0})
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        laCondi = .Condicion
                        ' The new nId is one more than the last entry's nId, or 1 for an empty
                        ' list. Delete and clear renumber entries to position plus one, so this
                        ' equals the new entry's position plus one and keeps the ID - 1 lookups
                        ' valid. For example, with entries numbered 1, 2 and 3, the new one gets 4
                        ' and lands at index 3.
                        If lasCondiciones.Count = 0 Then
                            laCondi.nId = 1
                        Else
                            laCondi.nId = lasCondiciones(lasCondiciones.Count - 1).nId + 1
                        End If
                        lasCondiciones.Add(laCondi)
                        ' Only the edited table is reloaded here, because appending to the end of
                        ' the list changes no existing nId.
                        cargaTablaCondicion(nOpe \ 10)
                        boHayCambios = True
                        bHayCambiosEnEle = True
                    End If
                    ' The dialog is closed and disposed whatever it returned, so each button press
                    ' creates and releases its own frmCondiciones.
                    .Close()
                    .Dispose()
                End With
                '.................
            Case 12, 22, 32, 42 'modificar
                If miTabla.Rows.Count > 0 Then
                    If oGrid.CurrentCell IsNot Nothing Then
                        '.................
                        fila = oGrid.CurrentCell.RowIndex
                        ' The grid's row index is used directly as a table row index, and the ID
                        ' column then turns it into a list index. This depends on the grid showing
                        ' the table's rows in stored order. For example, a current row whose ID is
                        ' 4 edits lasCondiciones(3).
                        dr = miTabla.Rows(fila)
                        fila = dr("ID")
                        laCondi = lasCondiciones(fila - 1)
                        '.................
                        With New frmCondiciones(False, _miGrafo, _miNodo, laCondi)
                            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                                laCondi = .Condicion
                                lasCondiciones(fila - 1) = laCondi
                                ' The edited condition keeps its list position, and only this
                                ' table is reloaded. boHayCambios stays false because the row
                                ' count, and so the expression label, is the same after a
                                ' modification. bHayCambiosEnEle still marks the form as changed
                                ' for the close prompt.
                                cargaTablaCondicion(nOpe \ 10)
                                bHayCambiosEnEle = True
                            End If
                            .Close()
                            .Dispose()
                        End With
                        '.................
                    End If
                End If        '.................
            Case 13, 23, 33, 43 'borrar
                If miTabla.Rows.Count > 0 Then
                    If oGrid.CurrentCell IsNot Nothing Then
                        ' i is reused to hold the MessageBox result. Any answer other than OK
                        ' leaves the list untouched.
                        i = MessageBox.Show("Se va a borrar la fila actual de la tabla.", APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If i = DialogResult.OK Then
                            fila = oGrid.CurrentCell.RowIndex
                            dr = miTabla.Rows(fila)
                            fila = dr("ID")
                            ' Removing an entry moves every later entry down one index, so the
                            ' loop that follows rewrites each nId as its index plus one. For
                            ' example, with nIds 1, 2 and 3 and the row with ID 2 deleted, the
                            ' remaining entries become 1 and 2.
                            lasCondiciones.RemoveAt(fila - 1)
                            '.................
                            For i = 0 To lasCondiciones.Count - 1
                                laCondi = lasCondiciones(i)
                                laCondi.nId = i + 1
                                lasCondiciones(i) = laCondi
                            Next
                            '.................
                            For i = 1 To 4
                                ' All four tables are reloaded, not just the current one, because
                                ' renumbering can change IDs shown in any table that draws from
                                ' the shared list.
                                cargaTablaCondicion(i)
                            Next
                            boHayCambios = True
                            bHayCambiosEnEle = True
                        End If
                    End If
                End If
            Case 14, 24, 34, 44 'inicializar 
                If miTabla.Rows.Count > 0 Then
                    i = MessageBox.Show("Se va a borrar el contenido de la tabla.", APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If i = DialogResult.OK Then
                        '.................
                        For i = miTabla.Rows.Count - 1 To 0 Step -1
                            ' Rows are walked from last to first so that higher list indexes are
                            ' removed before lower ones, which keeps each remaining ID - 1 valid
                            ' while the list shrinks. This relies on IDs rising with row order.
                            ' For example, rows with IDs 2 and 5 remove index 4 and then index 1;
                            ' in the other order, the entry with ID 5 would first shift to index
                            ' 3.
                            dr = miTabla.Rows(i)
                            nFils = dr("ID")
                            lasCondiciones.RemoveAt(nFils - 1)
                        Next
                        '.................
                        j = 0
                        ' j advances with i, so each remaining entry gets nId equal to its index
                        ' plus one, matching the renumbering done by delete.
                        For i = 0 To lasCondiciones.Count - 1
                            laCondi = lasCondiciones(i)
                            j = j + 1
                            laCondi.nId = j
                            lasCondiciones(i) = laCondi
                        Next
                        For i = 1 To 4
                            cargaTablaCondicion(i)
                        Next
                        boHayCambios = True
                        bHayCambiosEnEle = True
                    End If
                End If
        End Select
        '................. 
        If boHayCambios Then
            ' nFils is the table number, and j is the row count read after the reload. The label
            ' numbers each row and joins the numbers with " y " for tables 1 and 3 and " o " for
            ' tables 2 and 4. Three rows in table 2 give "1 o 2 o 3", one row gives "1", and no
            ' rows give an empty string.
            nFils = nOpe \ 10
            j = miTabla.Rows.Count
            If j > 0 Then
                sTextoEXP = "1"
                For i = 2 To j
                    sTextoEXP = sTextoEXP & If(nFils = 1 Or nFils = 3, " y ", " o ") & i.ToString
                Next
            Else
                sTextoEXP = ""
            End If
            '.................
            If nFils = 1 Then
                lblBool_1.Text = sTextoEXP
                sExpreBool(0) = sTextoEXP
            End If
            If nFils = 2 Then
                lblBool_2.Text = sTextoEXP
                sExpreBool(1) = sTextoEXP
            End If
            If nFils = 3 Then
                lblBool_3.Text = sTextoEXP
                ' Tables 1 and 2 use the fixed sExpreBool slots 0 and 1. Tables 3 and 4 use a slot
                ' pair chosen by the current period, nPeriodo * 2 and nPeriodo * 2 + 1, so with
                ' nPeriodo 3 table 3 writes slot 6 and table 4 writes slot 7.
                j = nPeriodo * 2
                sExpreBool(j) = sTextoEXP
            End If
            If nFils = 4 Then
                lblBool_4.Text = sTextoEXP
                j = nPeriodo * 2 + 1
                sExpreBool(j) = sTextoEXP
            End If
            '....................
            cambiaVisualControles()
            '....................
        End If
        '.................  

    End Sub
    '------------------------ 
    Private Sub DataGridView_11_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) _
        Handles DataGridView_11.EditingControlShowing, DataGridView_12.EditingControlShowing, DataGridView_21.EditingControlShowing
        '............  
        Dim tb As TextBox = CType(e.Control, TextBox)
        ' The editing control is cast to TextBox, so every editable column of these grids must use
        ' a text box editor. The grid is stored in the text box's Tag. The KeyPress handler is
        ' removed before being added because the grid reuses its editing control between edits,
        ' and each edit would otherwise attach one more handler.
        tb.Tag = sender
        e.CellStyle.BackColor = oColorSelSi
        RemoveHandler tb.KeyPress, AddressOf validar_KeyPress
        AddHandler tb.KeyPress, AddressOf validar_KeyPress
    End Sub


    Private Sub DataGridView_11_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView_11.CellBeginEdit
        ' The cell text before editing is saved in sTexto for CellEndEdit to compare against. The
        ' same field serves every grid, since only one cell is edited at a time.
        If Not bMeMeto Then Exit Sub
        sTexto = miTablaDemandasMes.Rows(e.RowIndex)(e.ColumnIndex).ToString
    End Sub

    Private Sub DataGridView_11_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_11.CellEndEdit
        '............
        Dim nFil As Integer = e.RowIndex
        Dim nCol As Integer = e.ColumnIndex
        If Not bMeMeto Then Exit Sub
        '............
        Dim sTexto1 As String
        Dim fObjetivo As Single
        '............
        sTexto1 = miTablaDemandasMes.Rows(nFil)(nCol).ToString
        '.....................
        If sTexto1 <> sTexto Then
            ' Only column 1 is checked here. Non-numeric text becomes 0, and the value is held by
            ' fMin and fMax to 0 through 1000000, so "abc" is stored as 0 and 2500000 as 1000000.
            ' A change in any column still sets bHayCambiosEnEle.
            If nCol = 1 Then
                If Not IsNumeric(sTexto1) Then sTexto1 = "0"
                fObjetivo = ToNumber(sTexto1)
                fObjetivo = fMax(0, fMin(fObjetivo, 1000000))
                miTablaDemandasMes.Rows(nFil)(nCol) = fObjetivo.ToString
                ' After a value is stored, it is also copied into the next row if that cell is not
                ' numeric yet, so entering a value pre-fills the row below. Rows run 0 to 11 here,
                ' so row 11 has no successor to fill.
                If nFil < 11 Then
                    If Not IsNumeric(miTablaDemandasMes.Rows(nFil + 1)(nCol)) Then
                        miTablaDemandasMes.Rows(nFil + 1)(nCol) = fObjetivo.ToString
                    End If
                End If
                '.........
            End If
            bHayCambiosEnEle = True
        End If
    End Sub
    Private Sub DataGridView_11_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_11.CellContentClick

    End Sub
    Private Sub DataGridView_12_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView_12.CellBeginEdit
        If Not bMeMeto Then Exit Sub
        ' This takes the same snapshot as the other CellBeginEdit handlers, here from
        ' miTablaDemandasDia.
        sTexto = miTablaDemandasDia.Rows(e.RowIndex)(e.ColumnIndex).ToString
    End Sub
    Private Sub DataGridView_12_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_12.CellEndEdit
        '............
        Dim nFil As Integer = e.RowIndex
        Dim nCol As Integer = e.ColumnIndex
        If Not bMeMeto Then Exit Sub
        '............
        Dim sTexto1 As String
        Dim fObjetivo As Single
        '............
        sTexto1 = miTablaDemandasDia.Rows(nFil)(nCol).ToString
        '.....................
        If sTexto1 <> sTexto Then
            If nCol = 1 Then
                If Not IsNumeric(sTexto1) Then sTexto1 = "0"
                fObjetivo = ToNumber(sTexto1)
                ' Column 1 of this table is held to 0 through 100 and rounded to two decimals, so
                ' 250 is stored as 100. Rows run 0 to 23, so the fill-down stops at row 23.
                ' sumaDemanDia is called after each accepted column 1 change.
                fObjetivo = fMax(0, fMin(fObjetivo, 100))
                fObjetivo = Math.Round(fObjetivo, 2)
                '.........
                miTablaDemandasDia.Rows(nFil)(nCol) = fObjetivo.ToString
                If nFil < 23 Then
                    If Not IsNumeric(miTablaDemandasDia.Rows(nFil + 1)(nCol)) Then
                        miTablaDemandasDia.Rows(nFil + 1)(nCol) = fObjetivo.ToString
                    End If
                End If
                '.........
                sumaDemanDia()
            End If
            bHayCambiosEnEle = True
        End If
    End Sub

    Private Sub DataGridView_21_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView_21.CellBeginEdit
        If Not bMeMeto Then Exit Sub
        sTexto = miTablaTarifas.Rows(e.RowIndex)(e.ColumnIndex).ToString
    End Sub
    Private Sub DataGridView_21_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_21.CellEndEdit
        '............
        Dim nFil As Integer = e.RowIndex
        Dim nCol As Integer = e.ColumnIndex
        ' The tariff row count comes from aVar(5): a value of 4 gives 3 rows, and any other value
        ' is used as is. With aVar(5) = 6, the last row that can be filled from above is row 5;
        ' with aVar(5) = 4, it is row 2.
        Dim j As Integer = CInt(If(aVar(5) = 4, 3, aVar(5)))
        If Not bMeMeto Then Exit Sub
        '............
        Dim sTexto1 As String
        Dim fObjetivo As Double
        '............
        sTexto1 = miTablaTarifas.Rows(nFil)(nCol).ToString
        '.....................
        If sTexto1 <> sTexto Then
            ' Every column after the first is numeric. Column 1 is held to 0 through 1000, the
            ' other columns to 0 through 10, and the stored value is rounded to six decimals.
            ' Column 0 is compared but not rewritten.
            If nCol > 0 Then
                If Not IsNumeric(sTexto1) Then sTexto1 = "0"
                fObjetivo = ToNumber(sTexto1)
                If nCol = 1 Then
                    fObjetivo = fMax(0, fMin(fObjetivo, 1000))
                Else
                    fObjetivo = fMax(0, fMin(fObjetivo, 10))
                End If
                '.........
                miTablaTarifas.Rows(nFil)(nCol) = Math.Round(fObjetivo, 6).ToString
                If nFil < j - 1 Then
                    If Not IsNumeric(miTablaTarifas.Rows(nFil + 1)(nCol)) Then
                        miTablaTarifas.Rows(nFil + 1)(nCol) = fObjetivo.ToString
                    End If
                End If
            End If
            bHayCambiosEnEle = True
        End If
    End Sub

    ''' <summary>
    ''' DataGridView_1 and DataGridView_2 map to their own tables, and any other sender maps to
    ''' miTabla_3.
    ''' </summary>
    Private Sub DataGridView_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        Dim oGrid As DataGridView = CType(sender, DataGridView)
        Dim miTabla As DataTable

        If Not bMeMeto Then Exit Sub

        If oGrid Is DataGridView_1 Then
            miTabla = miTabla_1
        ElseIf oGrid Is DataGridView_2 Then
            miTabla = miTabla_2
        Else
            miTabla = miTabla_3
        End If

        sTexto = miTabla.Rows(e.RowIndex)(e.ColumnIndex).ToString
    End Sub

    Private Sub DataGridView_1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_1.CellDoubleClick, DataGridView_2.CellDoubleClick, _
                                              DataGridView_3.CellDoubleClick, DataGridView_4.CellDoubleClick
        ' A double-click becomes the modify action for the grid's own table by passing that
        ' table's modify button; DataGridView_3, for example, runs case 32.
        If sender Is DataGridView_1 Then
            cmdOpe_Click(cmdOpe_12, e)
        ElseIf sender Is DataGridView_2 Then
            cmdOpe_Click(cmdOpe_22, e)
        ElseIf sender Is DataGridView_3 Then
            cmdOpe_Click(cmdOpe_32, e)
        Else
            cmdOpe_Click(cmdOpe_42, e)
        End If
    End Sub

    Private Sub DataGridView_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs)
        '............
        Dim nFil As Integer = e.RowIndex
        Dim nCol As Integer = e.ColumnIndex
        Dim oGrid As DataGridView = CType(sender, DataGridView)
        Dim miTabla As DataTable
        '............
        If Not bMeMeto Then Exit Sub
        '............
        Dim sTexto1 As String
        Dim fTmp As Double
        '............
        If oGrid Is DataGridView_1 Then
            miTabla = miTabla_1
        ElseIf oGrid Is DataGridView_2 Then
            miTabla = miTabla_2
        Else
            miTabla = miTabla_3
        End If
        '...........
        sTexto1 = miTabla.Rows(nFil)(nCol).ToString
        '.....................
        If sTexto1 <> sTexto Then
            ' Column 2 holds a comparison sign. Empty text becomes ">", longer text is cut to its
            ' first character, and anything other than ">" or "<" becomes ">", so "<=" is stored
            ' as "<" and "=" as ">". Column 3 is numeric and held to 0 through 100000000.
            If nCol = 2 Then
                If sTexto1 = "" Then sTexto1 = ">"
                If sTexto1.Length > 1 Then sTexto1 = sTexto1.Substring(0, 1)
                '...............
                If Not (sTexto1.Contains(">") Or sTexto1.Contains("<")) Then sTexto1 = ">"
                '...............
                miTabla.Rows(nFil)(nCol) = sTexto1
            ElseIf nCol = 3 Then
                If Not IsNumeric(sTexto1) Then sTexto1 = "0"
                fTmp = ToNumber(sTexto1)
                fTmp = fMax(0, fMin(fTmp, 100000000))
                miTabla.Rows(nFil)(nCol) = fTmp.ToString
                '......................
            End If
            '.........
            bHayCambiosEnEle = True
        End If
    End Sub

    Private Sub DataGridView_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
        '............  
        Dim tb As TextBox = CType(e.Control, TextBox)
        ' This applies the same text box setup as the demand and tariff grids, here to the
        ' condition grids.
        tb.Tag = sender
        e.CellStyle.BackColor = oColorSelSi
        RemoveHandler tb.KeyPress, AddressOf validar_KeyPress
        AddHandler tb.KeyPress, AddressOf validar_KeyPress
    End Sub

    Private Sub frmProEleNodo_2_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Accept and cancel set bCerrarForm before calling Close, so those closes pass straight
        ' through. Any other close, such as the window's close box, runs the cancel routine
        ' instead. If that leaves bCerrarForm false, because the user chose Cancel or chose Yes
        ' and meteVaris rejected the data, the close is cancelled.
        If bCerrarForm Then Exit Sub
        ToolStripButton4_Click(ToolStripButton4, New EventArgs)
        If Not bCerrarForm Then e.Cancel = True
    End Sub

    Private Sub frmProEleNodo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer
        '................ 
        If _miNodo IsNot Nothing AndAlso _miNodo.TipoNodo = funGrafos.TipoNodos.Sondeo Then
            ' Sizes are given for a 6 by 13 auto-scale base and scaled to the current dimensions,
            ' with Sondeo nodes 610 units tall and other nodes 475. For example, at 7 by 15 a
            ' Sondeo node gets 653 by 704. The minimum size uses the unscaled values.
            Size = New Size(CInt(560 * CurrentAutoScaleDimensions.Width / 6), CInt(610 * CurrentAutoScaleDimensions.Height / 13))
            MinimumSize = New Size(560, 610)
        Else
            Size = New Size(CInt(560 * CurrentAutoScaleDimensions.Width / 6), CInt(475 * CurrentAutoScaleDimensions.Height / 13))
            MinimumSize = New Size(560, 475)
        End If
        '................ 
        If _miNodo IsNot Nothing Then Text = "Propiedades del nodo (" & _miNodo.Nombre & "): " & _miNodo.Texto
        '................ 
        lblBool_1.Text = ""
        lblBool_2.Text = ""
        lblBool_3.Text = ""
        lblBool_4.Text = ""
        '................ 
        ToolStripSeparator1.Visible = False
        ' Toolbar items that depend on the active tab start hidden, and
        ' TabControl1_SelectedIndexChanged shows them again per tab.
        ToolStripDropDownButton1.Visible = False
        ToolStripDropDownButton2.Visible = False
        ToolStripButton3.Visible = False
        ToolStripSeparator2.Visible = False
        ToolStripButton2.Visible = False
        ToolStripButton6.Visible = False
        '................ 
        panArranque.Visible = False
        '................ 
        chkDatos_2.Visible = False
        '..........................
        btnAlin(0) = btnAlin_0
        ' The nine btnAlin buttons are collected into an array and given their Index before the
        ' shared Click, MouseEnter and MouseLeave handlers are attached. Because this runs in
        ' Load, each handler is attached once per form instance.
        btnAlin(1) = btnAlin_1
        btnAlin(2) = btnAlin_2
        btnAlin(3) = btnAlin_3
        btnAlin(4) = btnAlin_4
        btnAlin(5) = btnAlin_5
        btnAlin(6) = btnAlin_6
        btnAlin(7) = btnAlin_7
        btnAlin(8) = btnAlin_8
        '.........................
        For i = 0 To 8
            btnAlin(i).Index = i
            AddHandler btnAlin(i).Click, AddressOf btnAlin_Click
            AddHandler btnAlin(i).MouseEnter, AddressOf btnAlin_MouseEnter
            AddHandler btnAlin(i).MouseLeave, AddressOf btnAlin_MouseLeave
        Next
        '................ 
        If bSoloLectura Then
            ' In read-only mode, the accept button is hidden and the direct child controls of the
            ' first two tab pages are disabled. Controls inside nested containers become unusable
            ' along with their disabled parent.
            ToolStripButton1.Visible = False
            For Each ctl As Control In Me.TabPage_1.Controls
                ctl.Enabled = False
            Next
            '................
            For Each ctl As Control In Me.TabPage_2.Controls
                ctl.Enabled = False
            Next
            '................
        End If
        '................  
        GroupBox7.Visible = False
        ' GroupBox7 is placed 40 units above Panel2, and the two other panels on top of Panel2,
        ' all hidden, so showing one needs only a visibility change.
        GroupBox7.Location = New Point(Panel2.Left, Panel2.Top - 40)
        '................  
        panSondeo.Visible = False
        panSondeo.Location = Panel2.Location
        '................  
        panValvula.Visible = False
        panValvula.Location = Panel2.Location
        '................. 
        If Not _miGrafo Is Nothing And Not _miNodo Is Nothing Then
            ' Without both a graph and a node, the form cannot be filled, so the cancel routine
            ' runs at once. bMeMeto is set only after this, so changes raised while
            ' iniciaVariables fills the controls are ignored by the handlers that test it.
            iniciaVariables()
        Else
            ToolStripButton4_Click(sender, New EventArgs)
        End If
        '................  
        bMeMeto = True
        '................ 
    End Sub
    '-------------------------
    Private Sub optCalcuEle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCalcuEle_0.CheckedChanged, optCalcuEle_1.CheckedChanged
        '................................
        If bMeMeto = False Then Exit Sub
        '................................
        Dim opt As RadioButton = CType(sender, RadioButton)
        '................................
        If opt.Name = "" Or Not opt.Checked Then Exit Sub
        '................................
        Dim j As Integer
        ' j is 0 for the no-cycle option and 1 for the cycle option. The Static aciclo keeps its
        ' value across calls on this form and starts from aVar(5). Choosing no cycles saves the
        ' current count there and sets aVar(5) to 0. Choosing cycles again checks the matching
        ' optPer button, using at least 1, and that button's own handler writes the count back
        ' into aVar(5). For example, with 3 cycles, switching off and on checks optPer_3 and
        ' restores aVar(5) = 3.
        j = getIndex(opt.Name)
        '................................
        Static aciclo As Single = aVar(5)
        '................................
        If j = 0 Then
            ' Each option explicitly unchecks the other, so only one of the two stays checked.
            optCalcuEle_1.Checked = False
        Else
            optCalcuEle_0.Checked = False
        End If
        '................................
        txtDatos_24.Enabled = (j = 0)
        '....................
        Panel9.Enabled = (j = 1)
        ' txtDatos_24 is usable only without cycles; the cycle panel, group and tariff grid are
        ' usable only with cycles. When the count ends at two or more, optPesta_1 is also selected
        ' after the redraw.
        GroupBox3.Enabled = (j = 1)
        DataGridView_21.Enabled = (j = 1)
        '................................
        If j = 0 Then 'no hay ciclos
            ' Unchecking every optPer button means that re-enabling cycles always produces a fresh
            ' CheckedChanged on the chosen button.
            aciclo = aVar(5)
            aVar(5) = 0
            optPer_1.Checked = False
            optPer_2.Checked = False
            optPer_3.Checked = False
            optPer_4.Checked = False
            optPer_6.Checked = False
            '....................
            DataGridView_21.Visible = False
            '................................
        Else
            '................................
            If bMeMeto Then
                '................................
                aciclo = fMax(1, aciclo)
                '................................
                optPer_1.Checked = (aciclo = 1)
                ' If aciclo is not 1, 2, 3, 4 or 6, none of these buttons ends up checked.
                optPer_2.Checked = (aciclo = 2)
                optPer_3.Checked = (aciclo = 3)
                optPer_4.Checked = (aciclo = 4)
                optPer_6.Checked = (aciclo = 6)
                '....................
            End If
            '................................
        End If
        '................................
        cambiaVisualControles()
        '................................
        If aVar(5) >= 2 Then optPesta_1.Checked = True
        '................................
    End Sub
    '-------------------------
    Private Sub optPer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPer_1.CheckedChanged, _
                                                                                                          optPer_2.CheckedChanged, _
                                                                                                          optPer_3.CheckedChanged, _
                                                                                                          optPer_4.CheckedChanged, _
                                                                                                          optPer_6.CheckedChanged
        '................................
        Dim opt As RadioButton = CType(sender, RadioButton)
        '................................
        If opt.Name = "" Or Not opt.Checked Then Exit Sub
        '................................
        Dim j As Integer
        '................................
        j = getIndex(opt.Name)
        '................................
        aVar(5) = j
        '................................
        'mostramos los carriles 
        '................................
        DataGridView_21.Visible = True
        '................................
        agregarEstiloDataGrid_21()
        '................................
        'posibles excepciones del grid que corresponda 
        '................................
        excepcionTarifa2(j)
        '................................
        cambiaVisualControles()
        '................................
    End Sub
    '-------------------------
    Private Sub optPesta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPesta_1.CheckedChanged, _
                                                                                                            optPesta_2.CheckedChanged, _
                                                                                                            optPesta_3.CheckedChanged, _
                                                                                                            optPesta_4.CheckedChanged, _
                                                                                                            optPesta_5.CheckedChanged, _
                                                                                                            optPesta_6.CheckedChanged
        '................................
        Dim opt As RadioButton = CType(sender, RadioButton)
        '................................
        If opt.Name = "" Or Not opt.Checked Then Exit Sub
        '................................
        Dim j As Integer
        '................................
        j = getIndex(opt.Name)
        '................................
        nPeriodo = j
        '................................
        If aVar(5) >= 2 Then '.......................................
            ' nPeriodo is the period given to new conditions in tables 3 and 4 and picks their
            ' sExpreBool slots. Those two tables are reloaded here only when there are at least
            ' two cycles.
            cargaTablaCondicion(3)
            cargaTablaCondicion(4)
        End If
        '................................
    End Sub

    ''' <summary>
    ''' Enter copies the current cell down to the next row when that cell is not numeric yet. It
    ''' uses the same row limits as the CellEndEdit handlers: 12 rows for miTablaDemandasMes, 24 for
    ''' miTablaDemandasDia, and the aVar(5)-based count for miTablaTarifas. Unlike those handlers,
    ''' the value is copied as is, without limits or rounding.
    ''' </summary>
    Private Sub TabControl1_KeyDown(sender As Object, e As KeyEventArgs) Handles TabControl1.KeyDown
        '.......
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If DataGridView_11.Focused Then
            Dim nFil As Integer = DataGridView_11.CurrentCell.RowIndex
            Dim nCol As Integer = DataGridView_11.CurrentCell.ColumnIndex
            If nFil < 11 Then
                If Not IsNumeric(miTablaDemandasMes.Rows(nFil + 1)(nCol)) Then
                    miTablaDemandasMes.Rows(nFil + 1)(nCol) = miTablaDemandasMes.Rows(nFil)(nCol)
                    bHayCambiosEnEle = True
                End If
            End If
        ElseIf DataGridView_12.Focused Then
            Dim nFil As Integer = DataGridView_12.CurrentCell.RowIndex
            Dim nCol As Integer = DataGridView_12.CurrentCell.ColumnIndex
            If nFil < 23 Then
                If Not IsNumeric(miTablaDemandasDia.Rows(nFil + 1)(nCol)) Then
                    miTablaDemandasDia.Rows(nFil + 1)(nCol) = miTablaDemandasDia.Rows(nFil)(nCol)
                    bHayCambiosEnEle = True
                End If
            End If
        ElseIf DataGridView_21.Focused Then
            Dim nFil As Integer = DataGridView_21.CurrentCell.RowIndex
            Dim nCol As Integer = DataGridView_21.CurrentCell.ColumnIndex
            ' This uses the same row count rule as the tariff CellEndEdit handler, where aVar(5) =
            ' 4 counts as 3 rows.
            Dim nCarriles As Integer = CInt(If(aVar(5) = 4, 3, aVar(5)))
            If nFil < nCarriles - 1 Then
                If Not IsNumeric(miTablaTarifas.Rows(nFil + 1)(nCol)) Then
                    miTablaTarifas.Rows(nFil + 1)(nCol) = miTablaTarifas.Rows(nFil)(nCol)
                    bHayCambiosEnEle = True
                End If
            End If
        End If
    End Sub


    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        '...............
        Dim nIndice As Integer
        Dim boTemp As Boolean
        ' The tab number comes from the selected page's name through getIndex. Tabs 3 and 4 show
        ' the drop-down, print and export buttons and hide the notes button; other tabs do the
        ' reverse.
        nIndice = getIndex(TabControl1.TabPages(TabControl1.SelectedIndex).Name)
        boTemp = (nIndice = 3 Or nIndice = 4)
        '...............
        ToolStripSeparator1.Visible = True
        ToolStripDropDownButton1.Visible = boTemp
        ToolStripDropDownButton2.Visible = False
        ToolStripButton3.Visible = boTemp
        ToolStripButton5.Visible = Not boTemp
        ToolStripButton6.Visible = boTemp
        '...............
        Dim oCtlGrid As ctlDataGrid = gridActiva()
        ' The chart button and its separator are shown when the active grid holds a temporal
        ' table. When gridActiva returns Nothing, boTemp keeps the value from the tab test, so the
        ' buttons then follow tabs 3 and 4.
        If oCtlGrid IsNot Nothing Then
            Dim oTabla As clsTabla = oCtlGrid.TablaEx
            boTemp = (oTabla IsNot Nothing AndAlso oTabla.Temporal())
        End If
        '................
        ToolStripSeparator2.Visible = boTemp
        ToolStripButton2.Visible = boTemp
        '................
        If nIndice = 5 Then
            ' On tab 5, the tariff grid is shown only when aVar(5) is above 0. The tariff grid and
            ' the four condition grids are restyled, and excepcionTarifa2 is applied for the
            ' current cycle count when the tariff grid is visible.
            DataGridView_21.Visible = (aVar(5) > 0)
            '................
            agregarEstiloDataGrid_21()

            agregarEstiloDataGrid(DataGridView_1)
            agregarEstiloDataGrid(DataGridView_2)
            agregarEstiloDataGrid(DataGridView_3)
            agregarEstiloDataGrid(DataGridView_4)
            '................
            agregarEstiloDataGrid_21()

            agregarEstiloDataGrid(DataGridView_1)
            agregarEstiloDataGrid(DataGridView_2)
            agregarEstiloDataGrid(DataGridView_3)
            agregarEstiloDataGrid(DataGridView_4)
            '................
            If DataGridView_21.Visible Then '.------------------------
                excepcionTarifa2(CInt(aVar(5)))
                '................
            End If
            '................
        End If
        '................
    End Sub


    Private Sub TabControl2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl2.SelectedIndexChanged
        Dim boTemp As Boolean
        Dim oCtlGrid As ctlDataGrid
        oCtlGrid = gridActiva()
        ' boTemp starts False here, so without an active grid the chart button stays hidden.
        If oCtlGrid IsNot Nothing Then
            Dim oTabla As clsTabla = oCtlGrid.TablaEx
            boTemp = (oTabla IsNot Nothing AndAlso oTabla.Temporal())
        End If
        ToolStripSeparator2.Visible = boTemp
        ToolStripButton2.Visible = boTemp
        '................
    End Sub

    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        Me.Focus()
        If meteVaris() Then
            ' Set before DialogResult so that FormClosing does not run the cancel prompt a second time.
            ' The form stays open when meteVaris returns False.
            bCerrarForm = True
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub
    ''' <summary>
    ''' With no flagged changes, the form closes as cancelled at once. Otherwise the prompt offers
    ''' three paths: Yes runs the accept path, which closes only if meteVaris succeeds; No closes as
    ''' cancelled; Cancel leaves the form open with bCerrarForm unchanged.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton4.Click
        '................ 
        If Not bHayCambiosEnEle Then
            bCerrarForm = True
            DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
            Exit Sub
        End If
        '................    
        Select Case MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & APLI_GENE_AVISO80_1, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Case Windows.Forms.DialogResult.Yes : ToolStripButton1_Click(ToolStripButton1, e) : Exit Sub
            Case Windows.Forms.DialogResult.No
            Case Windows.Forms.DialogResult.Cancel : Exit Sub
        End Select
        bCerrarForm = True
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub ToolStripDropDownButton1_Click(sender As Object, e As EventArgs) Handles ToolStripDropDownButton1.Click
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        Dim psAjustes As PrinterSettings = Nothing
        ' The setup dialog is started with no settings.
        clsSetupImpresion.PrinterSetup(psAjustes)
    End Sub
    '------------------------
    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        imprimeTabla(gridActiva())
    End Sub

    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        Dim oCtlGrid As ctlDataGrid = gridActiva()
        If oCtlGrid Is Nothing Then Exit Sub
        Dim oTablaPar As clsTabla = oCtlGrid.TablaEx
        ' The active grid's table is passed to frmGraficoTempo along with its Titulo, its Tag text
        ' and the graph. The dialog's result is not acted on, and the dialog is disposed
        ' afterwards.
        With New funTrasero.frmGraficoTempo(oTablaPar.Titulo, 1, "Fecha", oTablaPar.Tag.ToString, oTablaPar, _miGrafo)
            If .ShowDialog(Me) = DialogResult.OK Then
            End If
            .Dispose()
        End With
    End Sub

    Private Sub ToolStripButton5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton5.Click
        ' Notes are shown only when the node's TuDeQuienEres is set.
        If _miNodo.TuDeQuienEres Is Nothing Then Exit Sub
        funGrafos.muestraNotas(_miNodo)
    End Sub
    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        Dim oCtlGrid As ctlDataGrid = gridActiva()
        If oCtlGrid Is Nothing Then Exit Sub
        Dim oTablaPar As clsTabla = oCtlGrid.TablaEx
        ' The active grid's table is exported with its Titulo through tabla2Excel; nothing happens
        ' when no grid is active.
        tabla2Excel(oTablaPar, oTablaPar.Titulo, False, False)
    End Sub

    Private Sub tsmnu_Click(sender As System.Object, e As System.EventArgs) Handles _
tsmnu_0.Click, tsmnu_1.Click, tsmnu_2.Click

        Dim nIndice As Integer
        Dim nOpcion As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If nOpcion.Name = "" Then Exit Sub
        nIndice = getIndex(nOpcion.Name)

    End Sub


    Private Sub txtDatos_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles _
        txtDatos_10.KeyDown, txtDatos_11.KeyDown, txtDatos_12.KeyDown,
        txtDatos_13.KeyDown, txtDatos_14.KeyDown, txtDatos_15.KeyDown,
        txtDatos_17.KeyDown, txtDatos_18.KeyDown, txtDatos_19.KeyDown,
        txtDatos_2.KeyDown, txtDatos_20.KeyDown, txtDatos_21.KeyDown, txtDatos_22.KeyDown,
        txtDatos_23.KeyDown, txtDatos_24.KeyDown, txtDatos_25.KeyDown,
        txtDatos_28.KeyDown, txtDatos_29.KeyDown,
        txtDatos_3.KeyDown, txtDatos_30.KeyDown, txtDatos_31.KeyDown,
        txtDatos_32.KeyDown, txtDatos_33.KeyDown, txtDatos_34.KeyDown,
        txtDatos_4.KeyDown, txtDatos_5.KeyDown, txtDatos_6.KeyDown, txtDatos_7.KeyDown,
        txtDatos_9.KeyDown, txtDatos_0.KeyDown, txtDatos_1.KeyDown

        '................
        Dim oContro As TextBox = CType(sender, TextBox)
        '................
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter moves focus forward to the next tab stop. The call skips nested child
                ' controls and does not wrap from the last control back to the first.
                Me.SelectNextControl(oContro, True, True, False, False)
                '................
        End Select
    End Sub

End Class
