' Event handlers for a dialog that edits one arc's properties: Load sizes the form by arc type,
' wires the alignment buttons, disables inputs when read-only, then calls iniciaVariables and
' finally sets bMeMeto so that earlier change events are ignored. Text boxes validate and clamp
' their values on LostFocus into shared fields such as aVar, nTXx and nRotacion. The radio groups
' switch between a single value and a per-period tariff grid, whose row count follows aVar(5) and
' whose data lives in miTablaTarifas. Every exit path sets bCerrarForm before closing, so
' FormClosing prompts only when the user closes the window directly.
Imports funciones = funGene.funMates
Imports funGene
Imports funGrafos
Imports belroNor
Imports braraZo
Imports funWinGrafos
Imports funTrasero
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing

Partial Public Class frmProEleArco_2
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView_11_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_11.CellEndEdit
        Dim nFil As Integer = e.RowIndex
        Dim nCol As Integer = e.ColumnIndex
        ' The number of editable tariff rows is aVar(5), except that 4 counts as 3 rows. For
        ' example, aVar(5)=2 allows rows 0 and 1, so an edit in row 0 can spill into row 1.
        Dim nTantos As Integer = If(aVar(5) = 4, 3, aVar(5))

        ' bMeMeto is only set at the end of Load, so cell edits made while the form is being
        ' filled are not validated or flagged as changes.
        If bMeMeto Then
            Dim sNew As String = miTablaTarifas.Rows(nFil).Item(nCol).ToString
            ' Work is done only when the committed text differs from sTexto, so leaving a cell
            ' unchanged does not mark the arc as modified.
            If sNew <> sTexto Then
                ' Column 0 is neither validated nor propagated, but a changed value there still
                ' sets the change flag below.
                If nCol > 0 Then
                    'validamos el nuevo valor
                    If Not IsNumeric(sNew) Then sNew = "0"
                    ' Non-numeric input has already been replaced by "0", so an entry such as
                    ' "abc" ends up stored as 0.
                    Dim nNew As Double = sNew.ToNumber
                    If nCol = 1 Then
                        ' Column 1 is clamped to 0..1000 and every other column to 0..10. For
                        ' example, 1500 typed in column 1 becomes 1000, and 12 in column 2 becomes
                        ' 10.
                        nNew = FMax(0, FMin(nNew, 1000))
                    Else
                        nNew = FMax(0, FMin(nNew, 10))
                    End If
                    ' The clamped value is written back to the cell rounded to six decimals.
                    miTablaTarifas.Rows(nFil).Item(nCol) = Math.Round(nNew, 6).ToString

                    'actualizamos celdas de tarifas futuras si y solo si no ha metido datos
                    '------------------------------------------------------------------------------------------------
                    If nFil < (nTantos - 1) AndAlso Not IsNumeric(miTablaTarifas.Rows(nFil + 1).Item(nCol)) Then
                        ' The next row receives this value only while its cell is still empty or
                        ' non-numeric, so a value the user typed there is never overwritten.
                        miTablaTarifas.Rows(nFil + 1).Item(nCol) = nNew.ToString
                    End If
                    '------------------------------------------------------------------------------------------------
                End If

                bHayCambiosEnEle = True
            End If
        End If
    End Sub

    Private Sub DataGridView_CellBeginEdit(ByVal sender As Object,
                                           ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) _
        Handles DataGridView_1.CellBeginEdit, DataGridView_2.CellBeginEdit
    End Sub

    Private Sub DataGridView_1_CellDoubleClick(ByVal sender As Object,
                                               ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles DataGridView_1.CellDoubleClick,
                DataGridView_2.CellDoubleClick,
                DataGridView_3.CellDoubleClick,
                DataGridView_4.CellDoubleClick
        ' Double-clicking a grid runs the same action as its paired cmdOpe_x2 button; any grid
        ' other than 1 to 3 is routed to cmdOpe_42.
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

    Private Sub DataGridView_CellEndEdit(ByVal sender As Object,
                                         ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles DataGridView_1.CellEndEdit, DataGridView_2.CellEndEdit
    End Sub

    Private Sub DataGridView_11_EditingControlShowing(ByVal sender As Object,
                                                      ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) _
        Handles DataGridView_11.EditingControlShowing
        ' The grid's editing control is assumed to be a TextBox; it is tagged with its grid so
        ' validar_KeyPress can reach it.
        Dim oTBox As TextBox = CType(e.Control, TextBox)
        oTBox.Tag = sender
        e.CellStyle.BackColor = oColorSelSi
        ' WinForms reuses the editing control between cells, so the handler is removed before it
        ' is added again to avoid filtering each key more than once.
        RemoveHandler oTBox.KeyPress, AddressOf validar_KeyPress
        AddHandler oTBox.KeyPress, AddressOf validar_KeyPress
    End Sub

    Private Sub frmProEleArco_2_FormClosing(ByVal sender As Object,
                                            ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        ' A direct close (title bar, Alt+F4) goes through the cancel logic, which may ask about
        ' unsaved changes; if the user picks Cancel there, bCerrarForm stays False and the close
        ' is aborted.
        If Not bCerrarForm Then
            ToolStripButton4_Click(ToolStripButton4, New EventArgs)
            If Not bCerrarForm Then e.Cancel = True
        End If
    End Sub

    Private Sub frmProEleArco_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        ' Without an arc there is nothing to edit, so the form closes through the cancel path at
        ' once.
        If _miArco Is Nothing Then
            ToolStripButton4_Click(sender, New System.EventArgs)
            Exit Sub
        End If
        'cuestiones de forma
        If _miArco.TipoArco = TipoArcos.Conduccion Then
            ' The design size is scaled by the current autoscale dimensions relative to 6x13. For
            ' example, a width dimension of 7 gives 560*7/6 ≈ 653. Conduction arcs get the taller
            ' 610 layout; other arc types get 320.
            Me.Size = New Size(CInt(560 * CurrentAutoScaleDimensions.Width / 6), CInt(610 * CurrentAutoScaleDimensions.Height / 13))
            Me.MinimumSize = New Size(560, 610)
        Else
            Me.Size = New Size(CInt(560 * CurrentAutoScaleDimensions.Width / 6), CInt(320 * CurrentAutoScaleDimensions.Height / 13))
            Me.MinimumSize = New Size(560, 320)
        End If

        MaximizeBox = False
        Text = "Propiedades del arco (" + _miArco.Nombre + "): " + _miArco.Texto
        lblBool_1.Text = "" : lblBool_2.Text = "" : lblBool_3.Text = "" : lblBool_4.Text = ""

        ToolStripSeparator1.Visible = False
        ToolStripDropDownButton1.Visible = False
        ToolStripDropDownButton2.Visible = False
        ToolStripButton3.Visible = False
        ToolStripSeparator2.Visible = False
        ToolStripButton2.Visible = False
        ToolStripButton6.Visible = False
        panArranque.Visible = False

        ' The nine alignment buttons are collected into btnAlin with their array index, so one
        ' handler serves them all; Load runs once, so the handlers are attached only once.
        btnAlin(0) = btnAlin_0 : btnAlin(1) = btnAlin_1 : btnAlin(2) = btnAlin_2
        btnAlin(3) = btnAlin_3 : btnAlin(4) = btnAlin_4 : btnAlin(5) = btnAlin_5
        btnAlin(6) = btnAlin_6 : btnAlin(7) = btnAlin_7 : btnAlin(8) = btnAlin_8
        For n As Integer = 0 To 8 Step 1
            btnAlin(n).Index = n
            AddHandler btnAlin(n).Click, AddressOf btnAlin_Click
            AddHandler btnAlin(n).MouseEnter, AddressOf btnAlin_MouseEnter
            AddHandler btnAlin(n).MouseLeave, AddressOf btnAlin_MouseLeave
        Next

        'si es solo lectura deshabilitamos los controles
        If bSoloLectura Then
            ' Read-only mode hides the save button and disables every direct child control on the
            ' first two tab pages.
            ToolStripButton1.Visible = False
            For Each oControl As Control In TabPage_1.Controls
                oControl.Enabled = False
            Next
            For Each oControl As Control In TabPage_2.Controls
                oControl.Enabled = False
            Next
        End If

        GroupBox7.Visible = False : GroupBox7.Location = New Point(Panel1.Left, Panel1.Top - 40)

        'configuracion de variables
        '------------------------------------------------------------------
        If Not _miGrafo Is Nothing And Not _miArco Is Nothing Then
            ' iniciaVariables needs both the graph and the arc; if either is missing the form is
            ' cancelled instead.
            iniciaVariables()
        Else
            ToolStripButton4_Click(sender, New System.EventArgs)
        End If
        ' From here on, the change and validation handlers that check bMeMeto become active.
        bMeMeto = True
    End Sub

    Private Sub optCalcuEle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles optCalcuEle_0.CheckedChanged, optCalcuEle_1.CheckedChanged
        If bMeMeto Then
            Dim oCtl As RadioButton = CType(sender, RadioButton)
            ' Unchecking also raises CheckedChanged; only the button being checked is handled.
            If oCtl.Name = "" Or Not oCtl.Checked Then Exit Sub
            Dim n As Integer = getIndex(oCtl.Name)

            ' This Static value keeps the last period count across calls, so switching back to
            ' per-period mode restores it.
            Static sTmp As Single = aVar(5)

            ' The two options are made mutually exclusive by hand, which also raises this handler
            ' for the other button; that call exits early because it is unchecked.
            If n = 0 Then optCalcuEle_1.Checked = False _
            Else optCalcuEle_0.Checked = False
            txtDatos_24.Enabled = n = 0
            Panel5.Enabled = n = 1
            GroupBox3.Enabled = n = 1
            DataGridView_11.Enabled = n = 1
            If n = 0 Then
                ' In single-value mode the period count is saved, aVar(5) is set to 0 and all
                ' period options are cleared, so only txtDatos_24 applies.
                sTmp = aVar(5)
                aVar(5) = 0
                optPer_1.Checked = False
                optPer_2.Checked = False
                optPer_3.Checked = False
                optPer_4.Checked = False
                optPer_6.Checked = False

                DataGridView_11.Visible = False
            Else
                If bMeMeto Then
                    ' At least one period is restored. For example, a saved 0 becomes 1, which
                    ' checks optPer_1, and optPer_CheckedChanged then sets aVar(5)=1.
                    sTmp = FMax(1, sTmp)
                    optPer_1.Checked = sTmp = 1
                    optPer_2.Checked = sTmp = 2
                    optPer_3.Checked = sTmp = 3
                    optPer_4.Checked = sTmp = 4
                    optPer_6.Checked = sTmp = 6
                End If
            End If

            cambiaVisualControles()
            'dejo la pesta. principal marcada
            If aVar(5) >= 2 Then
                ' With two or more periods the first period tab is selected, which through
                ' optPesta_CheckedChanged reloads the condition tables.
                optPesta_1.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the handlers gated by bMeMeto, this one also runs while the form is being
    ''' initialised.
    ''' </summary>
    Private Sub optPer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles optPer_1.CheckedChanged, optPer_2.CheckedChanged, optPer_3.CheckedChanged, optPer_4.CheckedChanged, optPer_6.CheckedChanged
        Dim oCtl As RadioButton = DirectCast(sender, RadioButton)
        If oCtl.Name = "" Or Not oCtl.Checked Then Exit Sub
        Dim n As Integer = getIndex(oCtl.Name)
        ' The index in the option's name is the period count. For example, optPer_6 gives
        ' aVar(5)=6 and optPer_4 gives 4, which the tariff grid treats as three rows.
        aVar(5) = n
        DataGridView_11.Visible = True
        agregarEstiloDataGrid_11()
        excepcionTarifa2(n)
        cambiaVisualControles()
    End Sub

    Private Sub optPesta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles optPesta_1.CheckedChanged, optPesta_2.CheckedChanged, optPesta_3.CheckedChanged, optPesta_4.CheckedChanged, optPesta_5.CheckedChanged, optPesta_6.CheckedChanged
        Dim oCtl As RadioButton = CType(sender, RadioButton)
        If oCtl.Name = "" Or Not oCtl.Checked Then Exit Sub
        Dim n As Integer = getIndex(oCtl.Name)
        ' nPeriodo records which period's conditions are shown; the tables only depend on it when
        ' there are two or more periods.
        nPeriodo = n

        If aVar(5) >= 2 Then
            cargaTablaCondicion(3)
            cargaTablaCondicion(4)
        End If
    End Sub

    Private Sub TabControl1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles TabControl1.KeyDown
        ' Pressing Enter in the tariff grid copies the current cell's stored value down one row
        ' under the same row-count and empty-cell rules as CellEndEdit.
        If e.KeyCode = Keys.Enter Then
            If DataGridView_11.Focused Then
                Dim nFil As Integer = DataGridView_11.CurrentCell.RowIndex
                Dim nCol As Integer = DataGridView_11.CurrentCell.ColumnIndex
                Dim nTantos As Integer = If(aVar(5) = 4, 3, aVar(5))

                If nFil < (nTantos - 1) AndAlso Not IsNumeric(miTablaTarifas.Rows(nFil + 1).Item(nCol)) Then
                    miTablaTarifas.Rows(nFil + 1).Item(nCol) = miTablaTarifas.Rows(nFil).Item(nCol)
                    bHayCambiosEnEle = True
                End If
            End If
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles TabControl1.SelectedIndexChanged
        ' This local sTexto is the tab caption; it hides the field compared in
        ' DataGridView_11_CellEndEdit.
        Dim n As Integer, nTab As Integer, sTexto As String = ""
        ' n is the index in the tab page's name, while nTab is the page's position; visibility
        ' depends on n and the caption on nTab.
        n = getIndex(TabControl1.TabPages(TabControl1.SelectedIndex).Name)
        nTab = TabControl1.SelectedIndex
        sTexto = TabControl1.TabPages(nTab).Text
        ' Tabs whose names end in 3 or higher show the print and menu buttons and hide the notes
        ' button.
        Dim bVis As Boolean = n >= 3
        ToolStripSeparator1.Visible = True
        ToolStripDropDownButton1.Visible = bVis
        '------------------------------------------------------------------------
        ToolStripDropDownButton2.Visible = False
        '------------------------------------------------------------------------
        ToolStripButton3.Visible = bVis
        ToolStripButton5.Visible = Not bVis
        ToolStripButton6.Visible = bVis

        If sTexto = "Calibración" Then
            ' On the calibration tab the graph button is shown only when a table is loaded and
            ' Temporal() is true; on other tabs it follows bVis.
            Dim oTabla As clsTabla = DataGrid1.TablaEx
            bVis = oTabla IsNot Nothing AndAlso oTabla.Temporal()
        End If
        ToolStripSeparator2.Visible = bVis
        ToolStripButton2.Visible = bVis

        If n = 2 Then
            ' On the tariff tab the grid is shown only when per-period mode is on (aVar(5) > 0),
            ' and all grids are restyled before the tariff exceptions for the current period count
            ' are applied.
            DataGridView_11.Visible = aVar(5) > 0
            agregarEstiloDataGrid_11()
            agregarEstiloDataGrid(DataGridView_1)
            agregarEstiloDataGrid(DataGridView_2)
            agregarEstiloDataGrid(DataGridView_3)
            agregarEstiloDataGrid(DataGridView_4)
            agregarEstiloDataGrid_11()
            agregarEstiloDataGrid(DataGridView_1)
            agregarEstiloDataGrid(DataGridView_2)
            agregarEstiloDataGrid(DataGridView_3)
            agregarEstiloDataGrid(DataGridView_4)
            If DataGridView_11.Visible Then excepcionTarifa2(aVar(5))
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ToolStripButton1.Click
        ' Taking focus from the active text box lets its LostFocus handler commit the typed value
        ' before meteVaris reads the fields.
        Me.Focus()
        ' If meteVaris returns False the form stays open and nothing is saved.
        If meteVaris() Then
            'guardar cambios arco
            ' bCerrarForm is set before DialogResult so FormClosing does not run the cancel prompt a
            ' second time.
            bCerrarForm = True : DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ToolStripButton4.Click
        ' With pending changes: Yes saves through the save button (which closes only if the data
        ' is accepted), No discards and closes, and Cancel leaves the form open.
        If bHayCambiosEnEle Then
            Dim oDr As System.Windows.Forms.DialogResult
            oDr = MessageBox.Show(APLI_GENE_AVISO93 + "." & vbCrLf & APLI_GENE_AVISO80_1, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            If oDr = System.Windows.Forms.DialogResult.Yes Then
                ToolStripButton1_Click(ToolStripButton1, e)
                Exit Sub
            ElseIf oDr = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        ' bCerrarForm must be set before Close so that FormClosing does not run this prompt again.
        bCerrarForm = True : DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ToolStripDropDownButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ToolStripDropDownButton1.Click
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ToolStripMenuItem1.Click
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ToolStripMenuItem2.Click
        Dim oPrinterSettings As PrinterSettings = Nothing
        ' A Nothing settings object is passed, so PrinterSetup starts without preset printer
        ' settings.
        clsSetupImpresion.PrinterSetup(oPrinterSettings)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ToolStripButton3.Click
        imprimeTabla(DataGrid1)
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ToolStripButton2.Click
        'creamos el grafico con la escala adecuada(temporal)
        If DataGrid1 IsNot Nothing Then
            Dim oTabla As clsTabla = DataGrid1.TablaEx
            ' The table is charted against a "Fecha" axis with "hm3" units; modal forms are not
            ' disposed when closed, so it is disposed explicitly.
            Dim oFrmGrafico As New frmGraficoTempo(oTabla.Titulo, 1, "Fecha", "hm3", oTabla, _miGrafo)
            If oFrmGrafico.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            End If
            oFrmGrafico.Dispose()
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ToolStripButton5.Click
        ' Notes are shown only when the arc has an owner (TuDeQuienEres).
        If Not _miArco.TuDeQuienEres Is Nothing Then muestraNotas(_miArco)
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ToolStripButton6.Click
    End Sub

    Private Sub tsmnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmnu_0.Click, tsmnu_1.Click, tsmnu_2.Click
        Dim oCtl As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If oCtl.Name = "" Then Exit Sub
        Dim n As Integer = getIndex(oCtl.Name)
    End Sub

    Private Sub txtDatos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtDatos_0.KeyDown,
            txtDatos_1.KeyDown, txtDatos_2.KeyDown, txtDatos_3.KeyDown, txtDatos_4.KeyDown, txtDatos_5.KeyDown, txtDatos_6.KeyDown, txtDatos_7.KeyDown, txtDatos_8.KeyDown,
            txtDatos_12.KeyDown, txtDatos_15.KeyDown, txtDatos_16.KeyDown,
            txtDatos_21.KeyDown, txtDatos_22.KeyDown, txtDatos_23.KeyDown, txtDatos_24.KeyDown, txtDatos_25.KeyDown,
            txtDatos_31.KeyDown, txtDatos_32.KeyDown, txtDatos_33.KeyDown, txtDatos_34.KeyDown
        Dim oTBox As TextBox = CType(sender, TextBox)

        Select Case e.KeyCode
            Case Keys.Return
                ' Enter moves to the next tab-stop control, forward through nested containers,
                ' without wrapping at the end.
                Me.SelectNextControl(oTBox, True, True, False, False)
        End Select
    End Sub

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtDatos_1.KeyPress, txtDatos_2.KeyPress, txtDatos_7.KeyPress, txtDatos_8.KeyPress,
                txtDatos_12.KeyPress,
                txtDatos_21.KeyPress, txtDatos_22.KeyPress, txtDatos_23.KeyPress, txtDatos_24.KeyPress, txtDatos_25.KeyPress,
                txtDatos_31.KeyPress, txtDatos_32.KeyPress, txtDatos_33.KeyPress, txtDatos_34.KeyPress
        Dim oTBox As TextBox = CType(sender, TextBox)
        Dim n As Integer = getIndex(oTBox.Name)

        ' The key filter depends on the field index: 1 and 2 accept signed decimals; 7, 21, 33 and
        ' 34 accept integers; the rest of the listed ones accept unsigned decimals; txtDatos_0 is
        ' not filtered.
        Select Case n
            Case 1, 2 : e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos, "") 'solo admite numeros, pto y signo menos
            Case 7, 21, 33, 34 : e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
            Case 8, 12, 22, 23, 24, 25, 31, 32 : e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "") 'solo admite numeros y pto.
        End Select
    End Sub

    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtDatos_0.LostFocus,
            txtDatos_1.LostFocus, txtDatos_2.LostFocus, txtDatos_7.LostFocus, txtDatos_8.LostFocus,
            txtDatos_12.LostFocus,
            txtDatos_21.LostFocus, txtDatos_22.LostFocus, txtDatos_23.LostFocus, txtDatos_24.LostFocus, txtDatos_25.LostFocus,
            txtDatos_31.LostFocus, txtDatos_32.LostFocus, txtDatos_33.LostFocus, txtDatos_34.LostFocus
        Dim oTBox As TextBox = CType(sender, TextBox)
        Dim n As Integer = getIndex(oTBox.Name)

        Dim nValor As Single = CSng(oTBox.Text.ToNumber)
        Dim nMax As Single = 5000
        Dim nMin As Single = -1000
        Dim bLegal As Boolean = True

        ' Fields 12, 33 and 34 may be left empty, in which case -9999 is stored in their aVar
        ' slot; n becomes -1, so no range check or further assignment follows.
        If oTBox.Text = "" AndAlso (n = 12 Or n >= 33) Then
            Select Case n
                Case 12 : aVar(2) = -9999
                Case 33 : aVar(20) = -9999
                Case 34 : aVar(21) = -9999
            End Select
            n = -1 : bLegal = False
        End If

        Select Case n
            Case 0
                ' An empty name is replaced by the last accepted sNombre; otherwise the new text
                ' becomes sNombre. The name is not range-checked.
                If Trim(txtDatos_0.Text).Length <= 0 Then _
                    txtDatos_0.Text = sNombre _
                Else sNombre = txtDatos_0.Text
                bLegal = False 'no meto la legalidad del nombre aqui
            Case 1, 2 : nMin = -1000 : nMax = 1000
            Case 7 : nMin = 1 : nMax = 50
            Case 8 : nMin = 0 : nMax = 1
            Case 12 : nMin = 0.1 : nMax = 100000
            Case 21 : nMin = 0 : nMax = 359
            Case 22, 23 : nMin = 1 : nMax = 10000
            Case 24 : nMin = 0 : nMax = 1000
            Case 25 : nMin = 0.1 : nMax = 100
            Case 31 : nMin = 0.1 : nMax = 100000
            Case 32 : nMin = 0 : nMax = 100000
            Case 33 : nMin = 0 : nMax = 1000
            Case 34 : nMin = 0 : nMax = 1500
        End Select

        'valido error en datos y lo reescribo
        If bLegal Then
            ' Out-of-range values are clamped and written back to the box. For example, 400 in
            ' txtDatos_21 becomes 359, and 0 in txtDatos_7 becomes 1 before being stored in
            ' nPrior.
            nValor = FMax(nMin, FMin(nValor, nMax))
            oTBox.Text = nValor
        End If

        Select Case n
            Case 1 : nTXx = nValor
            Case 2 : nTYy = nValor
            Case 7 : nPrior = CInt(nValor)
            Case 8 : aVar(1) = nValor
            Case 12 : aVar(2) = nValor
            Case 21 : nRotacion = CInt(nValor)
            Case 22 : aVar(3) = nValor
            Case 23 : aVar(4) = nValor
            Case 24 : aVar(10) = nValor
            Case 25 : aVar(11) = nValor
            Case 31 : aVar(6) = nValor
            Case 32 : aVar(7) = nValor
            Case 33 : aVar(20) = nValor
            Case 34 : aVar(21) = nValor
        End Select
        ' This keeps the change flag only while bMeMeto is True; these edits never set it to True
        ' here.
        bHayCambiosEnEle = bMeMeto And bHayCambiosEnEle
    End Sub

End Class
