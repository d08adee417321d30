' Sets up the tariff editing form and fills it with data. iniFormu tags the five grids, builds
' their layout, attaches header decorators to grids 1 to 3, and then either loads the tariff
' collection through meteDatos or clears everything through limpiaFormu. agregarEstiloDataGrid
' fixes each grid's column widths, alignment, editability and checkbox cells, and then calls
' agregarEstiloGrid_Titulos for the header text. In grid 2 both the styles and the titles depend
' on laTarifaActual, so they change when the current tariff does. The flag bMeMeto is False while
' controls are being filled and True once filling ends, and bHayCambios is reset after every load.
Partial Public Class frmTarifasPerso
    Inherits braraZo.ctlFormRelleno

    Private Sub agregarEstiloDataGrid(Grid As DataGridView)

        Dim objColumna As DataGridViewColumn
        Dim sTitulo As String

        ' Tag must be set before this runs, because ToString on a missing Tag raises
        ' NullReferenceException; iniFormu assigns every Tag before it calls actualizaGrid.
        sTitulo = Grid.Tag.ToString

        ' Grids are told apart by reference, not by Tag, so each branch expects that grid to
        ' already have at least as many columns as it indexes.
        If Grid Is DataGridView_1 Then
            ' ----------------------
            objColumna = Grid.Columns(0)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 38
                ' Styles set on CellTemplate reach the cells created from that template, so they
                ' affect rows added after this call.
                .CellTemplate.Style.BackColor = oColorCeldaFija
                ' The selection colours copy the normal colours, so a fixed column looks the same
                ' when it is selected.
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = Grid.DefaultCellStyle.ForeColor
            End With
            ' ----------------------
            objColumna = Grid.Columns(1)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 95
            End With
            ' ----------------------
            objColumna = Grid.Columns(2)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 50
            End With
            ' ----------------------
            objColumna = Grid.Columns(3)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 50
            End With
            ' ----------------------
            objColumna = Grid.Columns(4)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 50
            End With
            ' ----------------------
            objColumna = Grid.Columns(5)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 50
            End With
            ' ----------------------
            objColumna = Grid.Columns(6)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 54
            End With
            ' ----------------------
            objColumna = Grid.Columns(7)
            With objColumna
                ' Columns 7 and 8 of grid 1 get checkbox cells but stay read-only, so they only
                ' show values.
                .CellTemplate = New DataGridViewCheckBoxCell
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 56
            End With
            ' ----------------------
            objColumna = Grid.Columns(8)
            With objColumna
                .CellTemplate = New DataGridViewCheckBoxCell
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 52
            End With
            ' ----------------------
        ElseIf Grid Is DataGridView_2 Then
            ' ----------------------
            objColumna = Grid.Columns(0)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 60
                ' Freezing column 0 keeps it in view when the extra period columns scroll the grid
                ' sideways.
                .Frozen = True
                .CellTemplate.Style.BackColor = oColorCeldaFija
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = Grid.DefaultCellStyle.ForeColor
            End With
            ' ----------------------
            objColumna = Grid.Columns(1)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                ' Unlike grid 1, the price columns of grid 2 can be edited.
                .ReadOnly = False
                .Width = 72
            End With
            ' ----------------------
            Dim k As Integer = 1
            ' With no current tariff, only columns 0 and 1 are styled. limpiaFormuResto leaves the
            ' form in that state.
            If Not laTarifaActual Is Nothing Then
                ' ahora mira los periodos
                If laTarifaActual.bPotPorPer And laTarifaActual.numPer > 1 Then
                    For i As Integer = 2 To laTarifaActual.numPer
                        k += 1
                        objColumna = Grid.Columns(k)
                        With objColumna
                            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            .SortMode = DataGridViewColumnSortMode.NotSortable
                            .ReadOnly = False
                            .Width = 72
                        End With
                    Next
                End If
                ' ----------------------
                For i As Integer = 1 To laTarifaActual.numPer
                    k += 1
                    objColumna = Grid.Columns(k)
                    With objColumna
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .ReadOnly = False
                        .Width = 65
                    End With
                Next
            End If
            ' ----------------------
        ElseIf Grid Is DataGridView_3 Then
            ' ----------------------
            objColumna = Grid.Columns(0)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 40
                .CellTemplate.Style.BackColor = oColorCeldaFija
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = Grid.DefaultCellStyle.ForeColor
            End With
            ' ----------------------
            objColumna = Grid.Columns(1)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 60
                .CellTemplate.Style.BackColor = oColorCeldaFija
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = Grid.DefaultCellStyle.ForeColor
            End With
            ' ----------------------
            objColumna = Grid.Columns(2)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                ' The first two columns of grid 3 are fixed and read-only. The last two (columns 2
                ' and 3) can be edited.
                .ReadOnly = False
                .Width = 60
            End With
            ' ----------------------
            objColumna = Grid.Columns(3)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .Width = 100
            End With
            ' ----------------------
        ElseIf Grid Is DataGridView_4 Then
            ' ----------------------
            objColumna = Grid.Columns(0)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 75
                .CellTemplate.Style.BackColor = oColorCeldaFija
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = Grid.DefaultCellStyle.ForeColor
            End With
            ' ----------------------
            For i As Integer = 1 To 12
                objColumna = Grid.Columns(i)
                With objColumna
                    .CellTemplate = New DataGridViewCheckBoxCell
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .ReadOnly = False
                    .Width = 22
                End With
                ' ----------------------
            Next
        Else
            ' ----------------------
            objColumna = Grid.Columns(0)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 100
                .CellTemplate.Style.BackColor = oColorCeldaFija
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = Grid.DefaultCellStyle.ForeColor
            End With
            ' ----------------------
            objColumna = Grid.Columns(1)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 60
                .CellTemplate.Style.BackColor = oColorCeldaFija
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = Grid.DefaultCellStyle.ForeColor
            End With
            ' ----------------------
            For i As Integer = 1 To 24
                ' The offset i + 1 skips the two fixed columns, so the checkboxes fill columns 2
                ' to 25.
                objColumna = Grid.Columns(i + 1)
                With objColumna
                    .CellTemplate = New DataGridViewCheckBoxCell
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .ReadOnly = False
                    .Width = 23
                End With
                ' ----------------------
            Next
            objColumna = Grid.Columns(26)
            With objColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 40
                .CellTemplate.Style.BackColor = oColorCeldaFija
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = Grid.DefaultCellStyle.ForeColor

            End With
            ' ----------------------
        End If

        ' Titulitos
        agregarEstiloGrid_Titulos(Grid)

    End Sub
    ''' <summary>
    ''' Header text uses a "|" inside each string. Paired columns share the text before it and
    ''' differ after it, such as &gt; and &lt;=. Grids 4 and 5 get no header text here, and neither
    ''' do column 0 and column 8 of grid 1.
    ''' </summary>
    Private Sub agregarEstiloGrid_Titulos(Grid As DataGridView)

        Dim sTitulo As String

        sTitulo = Grid.Tag.ToString
        If Grid Is DataGridView_1 Then
            ' ----------------------
            Grid.Columns(0).HeaderText = ""
            Grid.Columns(1).HeaderText = funGene.ToUpperFirst(funGene.APLI_GENE_ITEM_NOMBRE)
            Grid.Columns(2).HeaderText = "Tensión" & vbCrLf & "(kV)|>"
            Grid.Columns(3).HeaderText = "Tensión" & vbCrLf & "(kV)|<="
            Grid.Columns(4).HeaderText = "Potencia" & vbCrLf & "(kW)|>"
            Grid.Columns(5).HeaderText = "Potencia" & vbCrLf & "(kW)|<="
            Grid.Columns(6).HeaderText = "Nº Periodos"
            Grid.Columns(7).HeaderText = "Potencia por Periodos"
            ' ----------------------
        ElseIf Grid Is DataGridView_2 Then
            ' Column 1 always carries P1 power. The loops below number their headers with i, so a
            ' title matches the period that agregarEstiloDataGrid styled at the same column.
            Grid.Columns(1).HeaderText = "Potencia" & vbCrLf & "(€/kW/año)|P1"
            If Not laTarifaActual Is Nothing Then
                Dim r As Integer = 1
                ' This uses the same condition and counter scheme as the styling loop. If one
                ' changes, the other must change too, or headers will land on the wrong columns.
                If laTarifaActual.bPotPorPer And laTarifaActual.numPer > 1 Then
                    For i As Integer = 2 To laTarifaActual.numPer
                        r += 1
                        Grid.Columns(r).HeaderText = "Potencia" & vbCrLf & "(€/kW/año)|P" & i.ToString
                    Next
                End If
                For i As Integer = 1 To laTarifaActual.numPer
                    r += 1
                    Grid.Columns(r).HeaderText = "Energía" & vbCrLf & "(€/kWh)|P" & i.ToString
                Next
            End If
            ' ----------------------
        ElseIf Grid Is DataGridView_3 Then
            Grid.Columns(0).HeaderText = "Cos Ø|.."
            Grid.Columns(1).HeaderText = "Intervalo|>="
            Grid.Columns(2).HeaderText = "Intervalo|<"
            Grid.Columns(3).HeaderText = "Coste (€/kVArh)"
        ElseIf Grid Is DataGridView_4 Then
        End If

    End Sub

    ''' <summary>
    ''' Returns False only when bTarifaModificada is set and the user answers Yes. In every other
    ''' case it returns True, and a No answer first moves the current cell back to column 0 of the
    ''' row read before the prompt.
    ''' </summary>
    Private Function auxEvaluaTarifa(ByVal nIndex As Integer) As Boolean

        Dim bContinuar As Boolean = True
        Dim laFila As Integer
        Dim iRegis As Integer = DataGridView_1.Rows.Count

        ' The row is taken before the prompt so a No answer can return to it. It is 0 when the
        ' grid has no rows or no row has been clicked yet.
        laFila = If(iRegis > 0 AndAlso DataGridView_1.CurrentCell IsNot Nothing, DataGridView_1.CurrentCell.RowIndex, 0)

        ' Without pending changes no prompt is shown and the method returns True.
        If bTarifaModificada = True Then
            Dim v As DialogResult
            v = MessageBox.Show(funGene.APLI_GENE_AVISO93 & "." & vbCrLf & funGene.APLI_GENE_AVISO98, funGene.APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            If v = Windows.Forms.DialogResult.Yes Then
                Return False
            ElseIf v = Windows.Forms.DialogResult.No Then
                If laFila >= 0 Then
                    braraZo.funParaDataGridView.activaCelda(DataGridView_1, laFila, 0)
                End If
            End If
        End If

        Return True

    End Function
    ''' <summary>
    ''' The accept button is enabled only for a current tariff whose maximum voltage and maximum
    ''' power are both strictly above their minimums. For example, a minimum of 1 and a maximum of 1
    ''' disables it. The same result is returned to the caller.
    ''' </summary>
    Public Function DaButi() As Boolean

        Dim bValor As Boolean = (Not laTarifaActual Is Nothing AndAlso laTarifaActual.nTensionMax > laTarifaActual.nTensionMin AndAlso laTarifaActual.nPotenciaMax > laTarifaActual.nPotenciaMin)

        BAceptar_1.Enabled = bValor

        Return bValor

    End Function

    Private Sub iniFormu()
        '   de oficio

        chkDatos_4.Visible = False

        ' These four fixed entries are the only choices the combo offers; limpiaFormuResto clears
        ' the selection with index -1.
        With cmbDatos_1
            .Items.Clear()
            .Items.Add("1")
            .Items.Add("2")
            .Items.Add("3")
            .Items.Add("6")
        End With

        ' The tags are assigned before actualizaGrid, since agregarEstiloDataGrid and its title
        ' helper read Grid.Tag.ToString.
        DataGridView_1.Tag = "Tabla_1"
        DataGridView_2.Tag = "Tabla_2"
        DataGridView_3.Tag = "Tabla_3"
        DataGridView_4.Tag = "Tabla_4"
        DataGridView_5.Tag = "Tabla_5"

        actualizaGrid()

        ' Decorators are created only for grids 1 to 3, the grids that get "|" header text in
        ' agregarEstiloGrid_Titulos.
        objREnderer_1 = New braraZo.clsHeaderDecorator(DataGridView_1)
        objREnderer_2 = New braraZo.clsHeaderDecorator(DataGridView_2)
        objREnderer_3 = New braraZo.clsHeaderDecorator(DataGridView_3)

        ' The form starts with editing panels disabled and bEnEdicion False, so nothing can be
        ' edited until something else enables them.
        picAceptar.Visible = False
        panTopRig.Enabled = False
        panCen.Enabled = False
        bEnEdicion = False

        ' The year selector runs from 2010 to the current year. meteDatos later sets its Value
        ' from the file, and a year outside this range makes NumericUpDown raise
        ' ArgumentOutOfRangeException.
        NumericUpDown_1.Minimum = 2010
        NumericUpDown_1.Maximum = Now.Year

        ' lasTarifas must exist here, since ficheroLee is called on it. Its True result chooses
        ' loading and its False result chooses clearing.
        If lasTarifas.ficheroLee Then
            meteDatos(lasTarifas)
        Else
            limpiaFormu()
        End If

        ' meteDatos already resets this flag, but the clearing path does not, so it is reset here
        ' for both.
        bHayCambios = False

    End Sub
    ''' <summary>
    ''' Clears the collection-level data (the tariff list, tax, notes, rent and VAT fields) and then
    ''' the per-tariff controls through limpiaFormuResto. bMeMeto ends True.
    ''' </summary>
    Private Function limpiaFormu() As Boolean

        bMeMeto = False

        ' Limpia
        lasTarifas = Nothing

        ' tabla 1
        miTabla_1.Rows.Clear()

        txtDatos_0.Text = ""
        txtDatos_10.Text = ""
        txtDatos_11.Text = ""
        txtDatos_12.Text = ""

        ' Resto de contrles
        limpiaFormuResto()

        bMeMeto = True

        Return True
    End Function

    ''' <summary>
    ''' Resets only the per-tariff part: the detail text boxes, checkboxes, combo and tables 2 to 5.
    ''' Setting laTarifaActual to Nothing also makes DaButi return False and reduces grid 2 styling
    ''' to its first two columns.
    ''' </summary>
    Private Function limpiaFormuResto() As Boolean

        ' Limpia
        bMeMeto = False
        laTarifaActual = Nothing

        txtDatos_1.Text = ""
        txtDatos_2.Text = ""
        txtDatos_3.Text = ""
        txtDatos_4.Text = ""
        txtDatos_5.Text = ""
        txtDatos_6.Text = ""
        chkDatos_1.Checked = False
        chkDatos_2.Checked = False
        chkDatos_3.Checked = False
        chkDatos_4.Checked = False
        cmbDatos_1.SelectedIndex = -1

        miTabla_2.Rows.Clear()
        miTabla_3.Rows.Clear()
        miTabla_4.Rows.Clear()
        miTabla_5.Rows.Clear()
        bMeMeto = True

        Return True
    End Function

    ''' <summary>
    ''' Applies a read-only list style: whole-row selection, one row at a time, fixed 60-pixel
    ''' headers and 20-pixel rows, and alternating row colours.
    ''' </summary>
    Private Sub marcaTendencia_1(oGrid As DataGridView)

        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .ReadOnly = True
            .ColumnHeadersHeight = 60
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font, FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20
            .RowsDefaultCellStyle.SelectionBackColor = funDeclara.oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 236, 255, 221)
        End With

    End Sub
    ''' <summary>
    ''' Applies an editing style with single-cell selection and no row headers. Header height
    ''' follows the header text: grid 2 has two-line titles built with vbCrLf and gets 60, grid 3
    ''' gets 40, and every other grid gets 33.
    ''' </summary>
    Private Sub marcaTendencia(oGrid As DataGridView)

        Dim miIndex As Integer = funGene.getIndex(oGrid.Name)

        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ShowCellToolTips = False
            If oGrid Is DataGridView_2 Then
                .ColumnHeadersHeight = 60
            ElseIf oGrid Is DataGridView_3 Then
                .ColumnHeadersHeight = 40
            Else
                .ColumnHeadersHeight = 33
            End If

            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font, FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .RowHeadersVisible = False
            .RowHeadersWidth = 4
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False


            .RowTemplate.Resizable = DataGridViewTriState.False
            ' Row height comes from the number funGene.getIndex takes from the grid name. A result
            ' of 4 or more gives 18 pixels, and anything lower gives 16.
            .RowTemplate.Height = If(miIndex > 3, 18, 16)

            .RowsDefaultCellStyle.SelectionBackColor = funDeclara.oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = SystemColors.Window
        End With

    End Sub
    ''' <summary>
    ''' Loads a tariff collection: sets the window title, fills miTabla_1 with one row per tariff,
    ''' copies the collection-wide values into their text boxes and the year selector, and then
    ''' loads the first tariff. bMeMeto is False for the whole fill.
    ''' </summary>
    Private Function meteDatos(esasTarifas As clsTarifas) As Boolean

        Dim elRegis As DataRow
        Dim nRegis As Integer = 0

        bMeMeto = False
        lasTarifas = esasTarifas
        Me.Text = sTitulo & " " & If(lasTarifas Is Nothing, "Ningún fichero de tarifas", lasTarifas.Archivo.NombreCompleto)

        miTabla_1.Rows.Clear()
        ' Each tariff supplies the nine fields Num, Nombre, both voltage limits, both power
        ' limits, Periodos, PotenciaPeriodos and Reactiva. The table is cleared first, so a reload
        ' never duplicates rows.
        For Each laTarifa As clsTarifa In lasTarifas.LasTarifas
            nRegis += 1
            elRegis = miTabla_1.NewRow
            elRegis("Num") = laTarifa.IDE
            elRegis("Nombre") = laTarifa.Nombre
            elRegis("Tension_1") = laTarifa.nTensionMin
            elRegis("Tension_2") = laTarifa.nTensionMax
            elRegis("Potencia_1") = laTarifa.nPotenciaMin
            elRegis("Potencia_2") = laTarifa.nPotenciaMax
            elRegis("Periodos") = laTarifa.numPer
            elRegis("PotenciaPeriodos") = laTarifa.bPotPorPer
            elRegis("Reactiva") = laTarifa.bReactiva

            miTabla_1.Rows.Add(elRegis)

            elRegis = Nothing
        Next

        ' These numbers are written with ToString, so they follow the current culture's number
        ' format.
        txtDatos_0.Text = lasTarifas.Impuesto.ToString
        txtDatos_10.Text = lasTarifas.Observaciones
        txtDatos_11.Text = lasTarifas.Alquiler.ToString
        txtDatos_12.Text = lasTarifas.IVA.ToString

        NumericUpDown_1.Value = lasTarifas.Año

        ' The first tariff is passed to the meteDatos overload that takes a single clsTarifa.
        ' LasTarifas(0) needs the collection to hold at least one tariff.
        meteDatos(lasTarifas.LasTarifas(0))

        ' A fresh load counts as unchanged. bMeMeto is raised last, after every control has been
        ' filled.
        bHayCambios = False
        bMeMeto = True

        Return True

    End Function

End Class
