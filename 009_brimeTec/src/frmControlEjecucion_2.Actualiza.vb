' The form keeps a list of time milestones (minute, hour, day, month), shows them in a read-only
' grid and shows two of them in label sets. actualizaGrid creates the table `miTabla` and the view
' `dv_1`, which is sorted by ID and bound to DataGridView_1, and then styles the columns.
' cargaTabla refills that table from `_laListaHitos`, and cambiaLinea uses the ID to find and
' select a row. Because `miTabla` and `dv_1` are created only in actualizaGrid, it must run before
' cargaTabla or cambiaLinea.
Imports funGene.funMates
Imports funGene.funVarios
Imports funGene.funExtensiones

Imports funTrasero.funDeclara

Partial Public Class frmControlEjecucion_2
    Inherits braraZo.ctlFormRelleno


    Private Sub actualizaGrid()
        Dim miDat As New DataSet("MiDataSet")
        ' The table is named after the grid's Tag. The lookup into `miDat.Tables` below and the
        ' Tag comparisons in the styling methods use the same string, so the Tag must be set and
        ' must not change.
        miTabla = New DataTable(DataGridView_1.Tag.ToString)

        miTabla.Columns.Add("ID", GetType(Integer))
        ' These columns are Byte, so every milestone value written by cargaTabla must fit in the
        ' range 0 to 255.
        miTabla.Columns.Add("Minuto", GetType(Byte))
        miTabla.Columns.Add("Hora", GetType(Byte))
        miTabla.Columns.Add("Dia", GetType(Byte))
        miTabla.Columns.Add("Mes", GetType(Byte))

        miDat.Tables.Add(miTabla)

        Call marcaTendencia(Me.DataGridView_1)

        dv_1 = miDat.Tables(DataGridView_1.Tag.ToString).DefaultView
        ' The view is read-only for the user. cargaTabla turns AllowNew on only while it refills
        ' the table.
        dv_1.AllowDelete = False
        dv_1.AllowEdit = False
        dv_1.AllowNew = False

        ' Sorting on ID is required because cambiaLinea calls `dv_1.Find`, which searches on the
        ' view's sort key.
        dv_1.Sort = "ID"

        Me.DataGridView_1.DataSource = dv_1

        Dim cm As CurrencyManager
        cm = CType(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)

        Call escribeEnReg(cm)

        Call agregarEstiloDataGrid(Me.DataGridView_1)

        miDat = Nothing
    End Sub

    ''' <summary>
    ''' When `nCuala` is 1 the first label set is written. Any other value, including 0, writes the
    ''' `_2` labels.
    ''' </summary>
    Public Sub actualizaLabels(ByVal nCuala As Byte, _
                               ByVal nMinuto As Integer, _
                               ByVal nHora As Integer, _
                               ByVal nDia As Integer, _
                               ByVal nMes As Integer)
        If nCuala = 1 Then
            Me.lblMin.Text = "Minuto: " & nMinuto.ToString
            Me.lblHor.Text = "Hora: " & nHora.ToString
            Me.lblDia.Text = "Día: " & nDia.ToString
            Me.lblMes.Text = "Mes: " & nMes.ToString
        Else
            Me.lblMin_2.Text = "Minuto: " & nMinuto.ToString
            Me.lblHor_2.Text = "Hora: " & nHora.ToString
            Me.lblDia_2.Text = "Día: " & nDia.ToString
            Me.lblMes_2.Text = "Mes: " & nMes.ToString
        End If
    End Sub

    ''' <summary>
    ''' This overload unpacks a milestone and passes its four parts to the overload above.
    ''' </summary>
    Public Sub actualizaLabels(ByVal nCuala As Byte, _
                               ByVal elHito As vHitoTempo)
        Call actualizaLabels(nCuala, elHito.nMinuto, elHito.nHora, elHito.nDia, elHito.nMes)
    End Sub

    Public Sub actualizaVariables(ByVal eseGrafo As clsCapaGrafo, _
                                  ByVal NTS As Integer, ByVal NCON As Integer, ByVal APORT(,) As Single, ByVal TIPAPO() As Byte, ByVal COTA() As Single, _
                                  ByVal ARCORES As Integer, ByVal RESARCO() As Integer, ByVal PRESION() As Single)

        ' Arrays are reference types, so the form keeps the caller's arrays rather than copies of
        ' them.
        Me.eseGrafoOriginal = eseGrafo
        Me.NTS = NTS
        Me.NCON = NCON
        Me.APORT = APORT
        Me.TIPAPO = TIPAPO
        Me.COTA = COTA
        Me.ARCORES = ARCORES
        Me.RESARCO = RESARCO
        Me.PRESION = PRESION
    End Sub

    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        Dim cCual As String = Grid.Tag.ToString
        Dim nContaCol As Integer = 0
        Dim columna As DataGridViewColumn

        ' Styling is applied only when the grid is DataGridView_1, matched by Tag. The fixed
        ' indices 0 to 4 assume the column order built in actualizaGrid: ID, Minuto, Hora, Dia,
        ' Mes.
        If cCual = DataGridView_1.Tag.ToString Then
            nContaCol = 0
            columna = DataGridView_1.Columns(nContaCol)
            With columna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = .MinimumWidth
                ' The ID column stays in the grid for lookups but is hidden from the user.
                .Visible = False
            End With

            nContaCol += 1
            columna = DataGridView_1.Columns(nContaCol)
            With columna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 78
            End With

            nContaCol += 1
            columna = DataGridView_1.Columns(nContaCol)
            With columna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 78
            End With

            nContaCol += 1
            columna = DataGridView_1.Columns(nContaCol)
            With columna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 78
            End With

            nContaCol += 1
            columna = DataGridView_1.Columns(nContaCol)
            With columna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 78
            End With

            ' Header titles are set after the widths. The titles for day and month come from
            ' shared unit names, with the first letter in upper case.
            Call agregarEstiloGrid_Titulos(Grid)
        End If
    End Sub

    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Dim cCual As String = Grid.Tag.ToString
        Dim nContaCol As Integer = 0

        If cCual = DataGridView_1.Tag.ToString Then
            ' Counting starts at 1, so the hidden ID column at index 0 keeps its default header.
            nContaCol += 1
            DataGridView_1.Columns(nContaCol).HeaderText = "Minuto"
            nContaCol += 1
            DataGridView_1.Columns(nContaCol).HeaderText = "Hora"
            nContaCol += 1
            DataGridView_1.Columns(nContaCol).HeaderText = ToUpperFirst(APLI_TRASERO_UNIS_DIA)
            nContaCol += 1
            DataGridView_1.Columns(nContaCol).HeaderText = ToUpperFirst(APLI_TRASERO_UNIS_MES)
        End If
    End Sub

    Private Sub cambiaLinea(ByVal miGrid As DataGridView, ByVal nIDE As Integer)
        Dim NumFil As Integer
        If miGrid Is DataGridView_1 Then
            ' Find returns the row position of the ID in the sorted view, or -1 when the ID is
            ' absent. For any other grid, `NumFil` stays at 0.
            NumFil = dv_1.Find(nIDE)
        End If

        ' The row position is checked against 0 and the last row index before it is used. Column 1
        ' is made current because column 0 is hidden, and a hidden cell cannot be made current.
        If InterCerrado(0, NumFil, miGrid.Rows.Count - 1) Then
            miGrid.Select()
            miGrid.Rows(NumFil).Selected = True
            miGrid.CurrentCell = miGrid.Rows(NumFil).Cells(1)
        End If
    End Sub

    Private Sub cargaTabla()
        Dim contaID As Integer = 0
        Dim fil As DataRow

        ' The table is cleared before it is refilled, so IDs restart at 1 on every call. For
        ' example, three milestones get IDs 1, 2 and 3 in list order, which matches the view's ID
        ' sort.
        miTabla.Rows.Clear()
        dv_1.AllowNew = True

        For Each elHito As vHitoTempo In Me._laListaHitos
            contaID += 1
            fil = miTabla.NewRow
            fil("ID") = contaID
            fil("Minuto") = elHito.nMinuto
            fil("Hora") = elHito.nHora
            fil("Dia") = elHito.nDia
            fil("Mes") = elHito.nMes
            miTabla.Rows.Add(fil)
            fil = Nothing
        Next
        dv_1.AllowNew = False
    End Sub

    ''' <summary>
    ''' This returns the `bHayCambios` flag as it stands. The flag is set elsewhere in the class.
    ''' </summary>
    Public Function DaButi() As Boolean
        Return bHayCambios
    End Function

End Class
