' Builds, binds and styles the form's input grids: a twelve-month demand table, a 24-hour
' distribution table, a six-row tariff table and four condition tables. All of them share a look
' from marcaTendencia or marcaTendencia2 and column layouts from the agregarEstiloDataGrid
' routines. crearDataSet has to run first, because cargaTablaCondicion and excepcionTarifa2 work
' on the tables and grids it creates. cargaTablaCondicion refills one condition table from
' lasCondiciones by period and type, and keeps a matching expression in sExpreBool.
' cambiaVisualControles shows the period tabs according to aVar(5) and colours each one by whether
' any condition uses its period.
Imports funGrafoMuni.clsGrafoEle
Imports funGene

Partial Public Class frmProEleNodo_2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Styles the monthly demand grid after crearDataSet has bound it, so Columns(0) and Columns(1)
    ''' already exist. The month column is fixed and tinted. The demand column is the one the user
    ''' edits.
    ''' </summary>
    Private Sub agregarEstiloDataGrid_11()
        With DataGridView_11
            With .Columns(0)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 70
                .HeaderText = funTrasero.funDeclara.APLI_TRASERO_UNIS_MES.ToUpperFirst
                .CellTemplate.Style.BackColor = Color.FromArgb(255, 255, 236, 221)
                ' The selection colours are set equal to the normal ones, so selecting a month
                ' cell shows no highlight and the read-only column keeps a steady look.
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = DataGridView_11.DefaultCellStyle.ForeColor
            End With
            With .Columns(1)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .Width = 100
                ' The vbCrLf splits the header over two lines, so the grid's header row must be
                ' tall enough to show both.
                .HeaderText = "Demandas mensuales" & vbCrLf & "(m³/día)"
            End With
        End With
    End Sub
    ''' <summary>
    ''' Uses the same layout as the monthly grid, applied to the 24 rows from crearDataSet. Column 0
    ''' holds the Integer hour 1 to 24, and column 1 holds the editable percentage.
    ''' </summary>
    Private Sub agregarEstiloDataGrid_12()
        With DataGridView_12
            With .Columns(0)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 50
                .HeaderText = "Horas" & vbCrLf & "(1 a 24)"
                .CellTemplate.Style.BackColor = Color.FromArgb(255, 255, 236, 221)
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = DataGridView_12.DefaultCellStyle.ForeColor
            End With
            With .Columns(1)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .Width = 300
                .HeaderText = "Distribución en 24 horas" & vbCrLf & "(%)"
            End With
        End With
    End Sub
    ''' <summary>
    ''' Styles the tariff grid. Column 0 shows the row number 1 to 6 written by crearDataSet, and
    ''' columns 1 and 2 take power and energy prices. excepcionTarifa2 later overrides the cell
    ''' style of row 2, column 1, and copies column 2's cell style back when it unlocks that cell.
    ''' </summary>
    Private Sub agregarEstiloDataGrid_21()
        With DataGridView_21
            With .Columns(0)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 35
                .HeaderText = ""
                .CellTemplate.Style.BackColor = Color.FromArgb(255, 255, 236, 221)
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = DataGridView_21.DefaultCellStyle.ForeColor
            End With
            With .Columns(1)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .Width = 90
                .HeaderText = "Potencia" & vbCrLf & "(€/kW año)"
            End With
            With .Columns(2)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .Width = 75
                .HeaderText = "Energía" & vbCrLf & "(€/kWh)"
            End With
        End With
    End Sub
    ''' <summary>
    ''' Styles a condition grid purely by position. The column order must therefore stay ID,
    ''' NumeroDepo, Deposito, PorEncima, Capacidad, EsDeposito, as created in crearDataSet; adding
    ''' or moving a column there shifts every block here. ncol is increased after each block, so
    ''' each block styles the next column.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal elGrid As DataGridView)
        Dim ncol As Integer = 0
        With elGrid
            'Id
            With .Columns(ncol)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                ' The ID column holds laC.nId from cargaTablaCondicion and is hidden, so its width
                ' is kept at the minimum.
                .Width = .MinimumWidth
                .Visible = False
            End With
            ncol += 1
            'Super
            With .Columns(ncol)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Visible = False
                .Width = 50
                .HeaderText = ""
            End With
            ncol += 1
            'Depo
            With .Columns(ncol)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 120
                .HeaderText = "Depósito o Conducción"
            End With
            ncol += 1
            'El ">="
            With .Columns(ncol)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                ' The cast needs the generated column to be a DataGridViewTextBoxColumn, which a
                ' String data column gets; any other column type throws InvalidCastException.
                ' MaxInputLength 1 limits the comparison-sign cell to a single character.
                CType(elGrid.Columns(ncol), DataGridViewTextBoxColumn).MaxInputLength = 1
                .ReadOnly = True
                .Width = 20
                .HeaderText = ""
            End With
            ncol += 1
            'Capacidad
            With .Columns(ncol)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Format = "#,###,##0.00"
                .ReadOnly = True
                .Width = 83
                ' Holds the tank capacity for a tank, or the text Abierta or Cerrada for a conduit
                ' (both written by cargaTablaCondicion), which is why the header names both.
                .HeaderText = "Cap. (m3) o Estado"
            End With
            ncol += 1
            'EsDeposito
            With .Columns(ncol)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 15
                .HeaderText = ""
                ' EsDeposito is a Boolean column, so its generated column would show as check
                ' boxes; hiding it keeps the flag in each row without showing it.
                .Visible = False
            End With
        End With
    End Sub
    ''' <summary>
    ''' Hides the whole tab area when aVar(5) is below 2. Otherwise it shows one tab per available
    ''' period and colours each tab by whether lasCondiciones holds a condition for that period.
    ''' </summary>
    Private Sub cambiaVisualControles()
        If aVar(5) < 2 Then
            panTitulo_2.Visible = False
            panPestas.Visible = False
            GroupBox6.Visible = False
            GroupBox9.Visible = False
        Else
            ' The panels are shown and brought to the front only on the switch from hidden to
            ' visible, so repeated calls leave the z-order unchanged.
            If Not panPestas.Visible Then
                panTitulo_2.Visible = True
                panPestas.Visible = True
                GroupBox6.Visible = True
                GroupBox9.Visible = True
                panTitulo_2.BringToFront()
                panPestas.BringToFront()
                GroupBox6.BringToFront()
                GroupBox9.BringToFront()
            End If
            ' Thresholds: 2 shows tabs 1 and 2, 3 to 5 add tab 3, and 6 or more shows all six.
            ' Example: aVar(5) = 4 shows tabs 1, 2 and 3.
            optPesta_1.Visible = (aVar(5) >= 2)
            optPesta_2.Visible = (aVar(5) >= 2)
            optPesta_3.Visible = (aVar(5) >= 3)
            optPesta_4.Visible = (aVar(5) >= 6)
            optPesta_5.Visible = (aVar(5) >= 6)
            optPesta_6.Visible = (aVar(5) >= 6)
            If aVar(5) >= 2 Then
                ' arrBool covers indices 0 to 6 and is indexed directly by nPeri, so an nPeri
                ' outside that range throws IndexOutOfRangeException. Period 0 conditions (those
                ' listed in tables 1 and 2) mark index 0, which no tab reads. Example: conditions
                ' with nPeri 1 and 3 give blue tabs 1 and 3, and pink tabs 2, 4, 5 and 6.
                Dim arrBool(6) As Boolean
                Dim foeCorSiSi As Color = Color.DarkBlue
                Dim backCorSiSi As Color = Color.LightBlue
                Dim foeCorSiNo As Color = Color.Maroon
                Dim backCorSiNo As Color = Color.LightPink
                For Each laC As funGrafoMuni.laCondicion In lasCondiciones
                    arrBool(laC.nPeri) = True
                Next
                optPesta_1.ForeColor = If(arrBool(1), foeCorSiSi, foeCorSiNo)
                optPesta_1.BackColor = If(arrBool(1), backCorSiSi, backCorSiNo)
                optPesta_2.ForeColor = If(arrBool(2), foeCorSiSi, foeCorSiNo)
                optPesta_2.BackColor = If(arrBool(2), backCorSiSi, backCorSiNo)
                optPesta_3.ForeColor = If(arrBool(3), foeCorSiSi, foeCorSiNo)
                optPesta_3.BackColor = If(arrBool(3), backCorSiSi, backCorSiNo)
                optPesta_4.ForeColor = If(arrBool(4), foeCorSiSi, foeCorSiNo)
                optPesta_4.BackColor = If(arrBool(4), backCorSiSi, backCorSiNo)
                optPesta_5.ForeColor = If(arrBool(5), foeCorSiSi, foeCorSiNo)
                optPesta_5.BackColor = If(arrBool(5), backCorSiSi, backCorSiNo)
                optPesta_6.ForeColor = If(arrBool(6), foeCorSiSi, foeCorSiNo)
                optPesta_6.BackColor = If(arrBool(6), backCorSiSi, backCorSiNo)
                foeCorSiSi = Nothing : backCorSiSi = Nothing
                foeCorSiNo = Nothing : backCorSiNo = Nothing
            End If

        End If
    End Sub
    ''' <summary>
    ''' Refills one of the four condition tables from lasCondiciones and shows the table's
    ''' expression in the matching label. nTabla must be 1 to 4. Above 4 nothing happens; at 0 or
    ''' below, Rows.Clear is reached while elDataTable is still Nothing.
    ''' </summary>
    Private Sub cargaTablaCondicion(ByVal nTabla As Integer)
        Dim elDataTable As DataTable = Nothing : Dim elLabel As Label = Nothing
        Dim nDespl As Integer, nTic As Integer      'Para las dos columnas de que dispongo
        ' Odd tables take conditions whose nTipo Mod 10 is 1, and even tables those where it is 2.
        ' Tables 1 and 2 read period 0, while tables 3 and 4 read the current nPeriodo. Example:
        ' nTabla 3 with nPeriodo 4 lists conditions with nPeri 4 and an nTipo such as 21.
        nDespl = If(nTabla Mod 2 = 1, 1, 2)     '1=La primera ; 2=La segunda
        nTic = If(nTabla <= 2, 0, nPeriodo)
        If nTabla = 1 Then
            elDataTable = miTabla_1 : elLabel = lblBool_1
        ElseIf nTabla = 2 Then
            elDataTable = miTabla_2 : elLabel = lblBool_2
        ElseIf nTabla = 3 Then
            elDataTable = miTabla_3 : elLabel = lblBool_3
        ElseIf nTabla = 4 Then
            elDataTable = miTabla_4 : elLabel = lblBool_4
        End If
        If nTabla <= 4 Then
            elDataTable.Rows.Clear()
            Dim dr As DataRow, bBool As Boolean
            Dim nPosi As Integer        '0,1,2,3,4,5,6,7,8  ;   nPosi=nTic*2+(nDespl-1), nTic=0,1,2,3,4,5,6,7,8
            For Each laC As funGrafoMuni.laCondicion In lasCondiciones
                If nTic = laC.nPeri And nDespl = laC.nTipo Mod 10 Then
                    bBool = laC.SoyDeposito
                    dr = elDataTable.NewRow() : dr("ID") = laC.nId
                    ' nDepo counts from 1 while _miGrafo is indexed from 0, hence the minus one.
                    ' The item must be a clsGrafoEle, or CType throws.
                    dr("Deposito") = CType(_miGrafo.Item(laC.nDepo - 1), clsGrafoEle).Texto
                    ' A tank row shows its comparison sign from sCondi and its capacity. Any other
                    ' element shows only a state: nCondi 11 gives Abierta, and every other value
                    ' gives Cerrada.
                    If bBool Then   'Es un depósito
                        dr("PorEncima") = funGrafoMuni.laCondicion.sCondi(laC.nCondi)
                        dr("Capacidad") = laC.nCapa
                    Else
                        dr("PorEncima") = ""
                        dr("Capacidad") = If(laC.nCondi = 11, "Abierta", "Cerrada")
                    End If
                    dr("EsDeposito") = bBool
                    elDataTable.Rows.Add(dr) : dr = Nothing
                End If
            Next
            ' Each period owns two neighbouring slots in sExpreBool, the even slot for the first
            ' table and the odd slot for the second. Example: nTabla 4 with nPeriodo 3 gives nTic
            ' 3, nDespl 2 and nPosi 7.
            nPosi = nTic * 2 + If(nDespl = 1, 0, 1)
            If elDataTable.Rows.Count = 0 Then
                sExpreBool(nPosi) = ""
            Else
                ' A default expression is built only when the slot is empty, so an existing
                ' expression is kept on reload even if the row count changed. The slot is cleared
                ' only when no rows remain. Example: three rows in an odd table give "1 y 2 y 3",
                ' and in an even table "1 o 2 o 3".
                If sExpreBool(nPosi) = "" Then
                    Dim sCoyuntu As String = "1"
                    For fi As Integer = 2 To elDataTable.Rows.Count
                        sCoyuntu &= If(nDespl = 1, " y ", " o ") & fi.ToString
                    Next
                    sExpreBool(nPosi) = sCoyuntu
                End If
            End If
            elLabel.Text = sExpreBool(nPosi)
        End If
    End Sub
    ''' <summary>
    ''' Creates the three fixed input tables and the four condition tables, and binds each one to
    ''' its grid. Each fixed table is named after its grid's Tag and read back from the DataSet by
    ''' that name, so the Tag and the table name must match.
    ''' </summary>
    Private Sub crearDataSet()
        Dim dr As DataRow, ds As New DataSet("MiDataSet")

        DataGridView_11.Tag = "Datos_1"
        miTablaDemandasMes = New DataTable(DataGridView_11.Tag.ToString)
        miTablaDemandasMes.Columns.Add(New DataColumn("Mes", GetType(String)))
        miTablaDemandasMes.Columns.Add(New DataColumn("Demanda", GetType(String)))
        ds.Tables.Add(miTablaDemandasMes)
        ' Adds one row per month, named from aMeses(1) to aMeses(12) in upper case. Demanda is
        ' left empty for input, and because both columns are String, whatever the user types is
        ' stored as text.
        For fi As Integer = 1 To 12
            dr = miTablaDemandasMes.NewRow()
            dr("Mes") = funTrasero.funDeclara.aMeses(fi).ToUpper
            miTablaDemandasMes.Rows.Add(dr) : dr = Nothing
        Next

        ' Turning off AllowDelete and AllowNew fixes the row count at 12. The styling call comes
        ' after binding because the grid generates its columns from the bound view.
        dv_1 = ds.Tables(DataGridView_11.Tag.ToString).DefaultView
        dv_1.AllowDelete = False
        dv_1.AllowNew = False
        DataGridView_11.DataSource = dv_1
        agregarEstiloDataGrid_11()

        DataGridView_12.Tag = "Datos_2"
        miTablaDemandasDia = New DataTable(DataGridView_12.Tag.ToString)
        miTablaDemandasDia.Columns.Add(New DataColumn("Hora", GetType(Integer)))
        miTablaDemandasDia.Columns.Add(New DataColumn("Demanda", GetType(String)))
        ds.Tables.Add(miTablaDemandasDia)
        ' Adds 24 rows with the Integer hours 1 to 24, whose row count is then fixed by dv_2 in
        ' the same way.
        For fi As Integer = 1 To 24
            dr = miTablaDemandasDia.NewRow()
            dr("Hora") = fi
            miTablaDemandasDia.Rows.Add(dr) : dr = Nothing
        Next

        dv_2 = ds.Tables(DataGridView_12.Tag.ToString).DefaultView
        dv_2.AllowDelete = False
        dv_2.AllowNew = False
        DataGridView_12.DataSource = dv_2
        agregarEstiloDataGrid_12()

        DataGridView_21.Tag = "Datos_21"
        miTablaTarifas = New DataTable(DataGridView_21.Tag.ToString)
        miTablaTarifas.Columns.Add(New DataColumn("Numero", GetType(Integer)))
        miTablaTarifas.Columns.Add(New DataColumn("Potencia", GetType(String)))
        miTablaTarifas.Columns.Add(New DataColumn("Energia", GetType(String)))
        ds.Tables.Add(miTablaTarifas)
        ' Adds six tariff rows numbered 1 to 6. excepcionTarifa2 then shows only the first few of
        ' them.
        For fi As Integer = 1 To 6
            dr = miTablaTarifas.NewRow()
            dr("Numero") = fi
            miTablaTarifas.Rows.Add(dr) : dr = Nothing
        Next

        dv_21 = ds.Tables(DataGridView_21.Tag.ToString).DefaultView
        dv_21.AllowDelete = False
        dv_21.AllowNew = False
        DataGridView_21.DataSource = dv_21
        '************************************************************************************************************************************************************************
        '************************************************************************************************************************************************************************
        '************************************************************************************************************************************************************************
        '************************************************************************************************************************************************************************
        miTabla_1 = New DataTable("Tabla_1")
        'ID, Numero, Depo, PorEncima, Capacidad, EsDeposito
        miTabla_1.Columns.Add("ID", GetType(Integer))
        ' The four condition tables share one schema, whose column order agregarEstiloDataGrid
        ' depends on. They are not added to ds, and each is bound through its own DefaultView with
        ' no AllowNew or AllowDelete limits set here.
        miTabla_1.Columns.Add(New DataColumn("NumeroDepo", GetType(Integer)))
        miTabla_1.Columns.Add(New DataColumn("Deposito", GetType(String)))
        miTabla_1.Columns.Add(New DataColumn("PorEncima", GetType(String)))
        miTabla_1.Columns.Add(New DataColumn("Capacidad", GetType(String)))
        miTabla_1.Columns.Add(New DataColumn("EsDeposito", GetType(Boolean)))
        DataGridView_1.DataSource = miTabla_1.DefaultView

        miTabla_2 = New DataTable("Tabla_2")
        'ID, Numero, Depo, PorEncima, Capacidad, EsDeposito
        miTabla_2.Columns.Add("ID", GetType(Integer))
        miTabla_2.Columns.Add(New DataColumn("NumeroDepo", GetType(Integer)))
        miTabla_2.Columns.Add(New DataColumn("Deposito", GetType(String)))
        miTabla_2.Columns.Add(New DataColumn("PorEncima", GetType(String)))
        miTabla_2.Columns.Add(New DataColumn("Capacidad", GetType(String)))
        miTabla_2.Columns.Add(New DataColumn("EsDeposito", GetType(Boolean)))
        DataGridView_2.DataSource = miTabla_2.DefaultView

        miTabla_3 = New DataTable("Tabla_3")
        'ID, Numero, Depo, PorEncima, Capacidad, EsDeposito
        miTabla_3.Columns.Add("ID", GetType(Integer))
        miTabla_3.Columns.Add(New DataColumn("NumeroDepo", GetType(Integer)))
        miTabla_3.Columns.Add(New DataColumn("Deposito", GetType(String)))
        miTabla_3.Columns.Add(New DataColumn("PorEncima", GetType(String)))
        miTabla_3.Columns.Add(New DataColumn("Capacidad", GetType(String)))
        miTabla_3.Columns.Add(New DataColumn("EsDeposito", GetType(Boolean)))
        DataGridView_3.DataSource = miTabla_3.DefaultView

        miTabla_4 = New DataTable("Tabla_4")
        'ID, Numero, Depo, PorEncima, Capacidad, EsDeposito
        miTabla_4.Columns.Add("ID", GetType(Integer))
        miTabla_4.Columns.Add(New DataColumn("NumeroDepo", GetType(Integer)))
        miTabla_4.Columns.Add(New DataColumn("Deposito", GetType(String)))
        miTabla_4.Columns.Add(New DataColumn("PorEncima", GetType(String)))
        miTabla_4.Columns.Add(New DataColumn("Capacidad", GetType(String)))
        miTabla_4.Columns.Add(New DataColumn("EsDeposito", GetType(Boolean)))
        DataGridView_4.DataSource = miTabla_4.DefaultView

        ' This drops only the local reference; the tables stay reachable through the fields and
        ' the bound views.
        ds = Nothing
    End Sub
    ''' <summary>
    ''' Shows the first nMaxi tariff rows and hides the rest. It also makes row 2's power cell
    ''' either blank and locked (nIndex 2) or editable with a remembered value.
    ''' </summary>
    Private Sub excepcionTarifa2(ByVal nIndex As Integer)
        ' The Static initialiser runs once per form instance, on the first call. aa starts at 0 if
        ' row 2's power cell is empty, or at the table's value otherwise, and keeps its value
        ' between calls.
        Static aa As Double = If(DataGridView_21.Rows(1).Cells(1).Value.ToString = "", 0, miTablaTarifas.Rows(1).Item(1))
        ' nIndex 4 shows three rows, like nIndex 3, and any other index shows that many rows.
        ' Example: nIndex 4 with six rows hides rows 4, 5 and 6.
        Dim nMaxi As Integer = If(nIndex = 4, 3, nIndex)
        braraZo.funParaDataGridView.activaCelda(DataGridView_21, 0, 1)
        ' fi counts from 1, so Rows(fi - 1) is row number fi. The loop stops at 2, so the first
        ' row is always left visible.
        For fi As Integer = DataGridView_21.Rows.Count To 2 Step -1
            If fi > nMaxi Then
                DataGridView_21.Rows(fi - 1).Visible = False
            Else
                DataGridView_21.Rows(fi - 1).Visible = True
            End If
        Next
        Dim laDGV_Row As DataGridViewRow = DataGridView_21.Rows(1)
        ' For nIndex 2, row 2's power cell is blanked, locked and tinted like column 0. aa is not
        ' refreshed in this branch, so it keeps what the last call with another index stored, and
        ' the next such call puts that value back into the blank cell.
        If nIndex = 2 Then
            laDGV_Row.Cells(1).Value = ""
            laDGV_Row.Cells(1).ReadOnly = True
            laDGV_Row.Cells(1).Style.BackColor = Color.FromArgb(255, 255, 236, 221)
            laDGV_Row.Cells(1).Style.SelectionBackColor = laDGV_Row.Cells(1).Style.BackColor
            laDGV_Row.Cells(1).Style.SelectionForeColor = DataGridView_21.DefaultCellStyle.ForeColor
        Else
            aa = If(DataGridView_21.Rows(1).Cells(1).Value.ToString = "", aa, miTablaTarifas.Rows(1).Item(1))
            ' This second assignment repeats the one above it. An empty power cell in row 2 takes
            ' the remembered value, otherwise row 2 keeps its own. Example: a remembered
            ' 40.123456789 puts 40.123457 in row 2 after rounding.
            aa = If(DataGridView_21.Rows(1).Cells(1).Value.ToString = "", aa, miTablaTarifas.Rows(1).Item(1))
            ' The restored cell takes its colours from the energy cell of the same row, which
            ' undoes the tint set by the nIndex 2 branch.
            laDGV_Row.Cells(1).Value = Math.Round(aa, 6)
            laDGV_Row.Cells(1).ReadOnly = False
            laDGV_Row.Cells(1).Style.BackColor = laDGV_Row.Cells(2).Style.BackColor
            laDGV_Row.Cells(1).Style.SelectionBackColor = laDGV_Row.Cells(2).Style.BackColor
            laDGV_Row.Cells(1).Style.SelectionForeColor = laDGV_Row.Cells(2).Style.ForeColor
        End If
    End Sub
    ''' <summary>
    ''' Gives a grid its common look: one cell selected at a time, bold column headers, fixed row
    ''' and header sizes, and columns stretched to fill the width.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid
            .Font = Me.Font
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowCellToolTips = False
            ' The tariff grid gets a 40-pixel header row and every other grid 45 pixels, room for
            ' the two-line headers set in the agregarEstiloDataGrid routines.
            .ColumnHeadersHeight = If(oGrid Is DataGridView_21, 40, 45)
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(Me.Font, FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersVisible = True
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.[False]
            .RowTemplate.Height = 17
            .RowsDefaultCellStyle.SelectionBackColor = oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = System.Drawing.SystemColors.Window
        End With
    End Sub
    ''' <summary>
    ''' A compact variant: whole-row selection, no row headers, 8-point bold headers, and 7.5-point
    ''' rows 14 pixels high. With AllowUserToAddRows off, the grid shows no blank new-row line even
    ''' when its bound view allows new rows.
    ''' </summary>
    Private Sub marcaTendencia2(ByVal oGrid As DataGridView)
        With oGrid
            .Font = Me.Font
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ShowCellToolTips = False
            .ReadOnly = False
            .AllowUserToAddRows = False
            .ColumnHeadersHeight = 30
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font.Name, 8, FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersVisible = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.[False]
            .RowTemplate.Height = 14
            .RowsDefaultCellStyle.Font = New Font(Me.Font.Name, 7.5)
            .RowsDefaultCellStyle.SelectionBackColor = oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = System.Drawing.SystemColors.Window
        End With
    End Sub
End Class
