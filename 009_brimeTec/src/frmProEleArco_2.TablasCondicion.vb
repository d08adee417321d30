' Loads one arc of a graph into this form's controls and sets up the grids used to edit its
' tariffs and its conditions. crearDataSet must run before cargaTablaCondicion, because it creates
' miTabla_1 to miTabla_4 and binds them to their grids. cargaTablaCondicion fills one of those
' tables from lasCondiciones, filtered by period and type. It also keeps a default boolean
' expression per table in sExpreBool. iniciaVariables copies the arc's Variable array into aVar
' and its expressions into sExpreBool. cambiaVisualControles later reads aVar(5) and
' lasCondiciones to decide which period buttons appear and how they are coloured.
Imports funGene
Imports braraZo

Partial Public Class frmProEleArco_2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Styles the first six columns of a condition grid by position, not by name. If the columns
    ''' come from the bound table, indexes 0 to 5 match ID, NumeroDepo, Deposito, PorEncima,
    ''' Capacidad and EsDeposito in the order crearDataSet adds them. Reordering either side applies
    ''' these styles to the wrong data, and a grid with fewer than six columns throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal elGrid As DataGridView)
        Dim nCol As Integer = 0
        With elGrid.Columns(nCol)
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .ReadOnly = True
            ' The ID column stays in the grid but is hidden and shrunk to its minimum, so each row
            ' still carries its condition id.
            .Width = .MinimumWidth
            .Visible = False
        End With

        nCol += 1
        With elGrid.Columns(nCol)
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .ReadOnly = True
            .Visible = False
            .Width = 50
            .HeaderText = ""
        End With

        nCol += 1
        With elGrid.Columns(nCol)
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .ReadOnly = True
            .Width = 120
            .HeaderText = "Depósito o Conducción"
        End With

        nCol += 1
        With elGrid.Columns(nCol)
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .SortMode = DataGridViewColumnSortMode.NotSortable
            ' The cast throws InvalidCastException if column 3 is not a text box column.
            CType(elGrid.Columns(nCol), DataGridViewTextBoxColumn).MaxInputLength = 1
            .ReadOnly = True
            .Width = 20
            .HeaderText = ""
        End With

        nCol += 1
        With elGrid.Columns(nCol)
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Format = "#,###,##0.00"
            .ReadOnly = True
            .Width = 83
            ' The header covers both kinds of row that cargaTablaCondicion writes: a capacity for
            ' deposit rows and "Abierta"/"Cerrada" for the others.
            .HeaderText = "Cap. (m3) o Estado"
        End With

        nCol += 1
        With elGrid.Columns(nCol)
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .ReadOnly = True
            .Width = 15
            .HeaderText = ""
            ' Column 5 holds the EsDeposito flag, which is kept for the code but not shown.
            .Visible = False
        End With

    End Sub
    ''' <summary>
    ''' Shows the period buttons according to aVar(5) and colours each one by whether lasCondiciones
    ''' holds any condition for its period. Buttons 1 and 2 appear from 2, button 3 from 3, and
    ''' buttons 4 to 6 from 6. For example, aVar(5) = 3 shows buttons 1 to 3 only. A period with
    ''' conditions gets dark blue on light blue; an empty one gets maroon on light pink.
    ''' </summary>
    Private Sub cambiaVisualControles()
        Dim bExiste() As Boolean

        Dim oColor1 As Color
        Dim oColor2 As Color
        Dim oColor3 As Color
        Dim oColor4 As Color


        If aVar(5) < 2 Then
            panTitulo_2.Visible = False
            panPestas.Visible = False
            GroupBox6.Visible = False
            GroupBox9.Visible = False
        Else
            ' The panels are shown and brought to the front only when they are hidden, so repeated
            ' calls leave the z-order alone once they are visible.
            If panPestas.Visible = False Then
                panTitulo_2.Visible = True
                panPestas.Visible = True
                GroupBox6.Visible = True
                GroupBox9.Visible = True

                panTitulo_2.BringToFront()
                panPestas.BringToFront()
                GroupBox6.BringToFront()
                GroupBox9.BringToFront()
            End If
            optPesta_1.Visible = aVar(5) >= 2
            optPesta_2.Visible = aVar(5) >= 2
            optPesta_3.Visible = aVar(5) >= 3
            optPesta_4.Visible = aVar(5) >= 6
            optPesta_5.Visible = aVar(5) >= 6
            optPesta_6.Visible = aVar(5) >= 6

            If aVar(5) >= 2 Then
                ' ReDim gives indexes 0 to 6, all False. Period 0, used by tables 1 and 2, fills
                ' slot 0, which no button reads. An nPeri above 6 throws IndexOutOfRangeException.
                ReDim bExiste(6)
                oColor1 = Color.DarkBlue
                oColor2 = Color.LightBlue
                oColor3 = Color.Maroon
                oColor4 = Color.LightPink

                ' With an empty lasCondiciones every slot stays False and all six buttons take the
                ' maroon/pink colours.
                For Each unaCondicion As funGrafoMuni.laCondicion In lasCondiciones
                    bExiste(unaCondicion.nPeri) = True
                Next

                optPesta_1.ForeColor = If(bExiste(1), oColor1, oColor3)
                optPesta_1.BackColor = If(bExiste(1), oColor2, oColor4)

                optPesta_2.ForeColor = If(bExiste(2), oColor1, oColor3)
                optPesta_2.BackColor = If(bExiste(2), oColor2, oColor4)

                optPesta_3.ForeColor = If(bExiste(3), oColor1, oColor3)
                optPesta_3.BackColor = If(bExiste(3), oColor2, oColor4)

                optPesta_4.ForeColor = If(bExiste(4), oColor1, oColor3)
                optPesta_4.BackColor = If(bExiste(4), oColor2, oColor4)

                optPesta_5.ForeColor = If(bExiste(5), oColor1, oColor3)
                optPesta_5.BackColor = If(bExiste(5), oColor2, oColor4)

                optPesta_6.ForeColor = If(bExiste(6), oColor1, oColor3)
                optPesta_6.BackColor = If(bExiste(6), oColor2, oColor4)

                oColor1 = Nothing
                oColor2 = Nothing
                oColor3 = Nothing
                oColor4 = Nothing

            End If

        End If

    End Sub
    ''' <summary>
    ''' Refills one of the four condition tables, where nTabla must be 1 to 4. Odd tables take type
    ''' 1 and even tables take type 2. Tables 1 and 2 use period 0, and tables 3 and 4 use the
    ''' form's current period. For example, nTabla = 4 loads the type 2 conditions of Me.nPeriodo
    ''' into miTabla_4 and writes its expression to lblBool_4.
    ''' </summary>
    Private Sub cargaTablaCondicion(ByVal nTabla As Integer)
        Dim bTiene As Boolean
        Dim nTipo As Integer
        Dim nPeriodo As Integer
        Dim miFila As DataRow
        Dim miLBL As Label = Nothing

        Dim miTabla As DataTable = Nothing

        miLBL = Nothing
        nTipo = If(nTabla Mod 2 = 1, 1, 2)

        ' This local nPeriodo hides the field of the same name, so the field must be reached
        ' through Me.
        nPeriodo = If(nTabla <= 2, 0, Me.nPeriodo)
        If nTabla = 1 Then
            miTabla = Me.miTabla_1
            miLBL = Me.lblBool_1
        ElseIf nTabla = 2 Then
            miTabla = Me.miTabla_2
            miLBL = Me.lblBool_2
        ElseIf nTabla = 3 Then
            miTabla = Me.miTabla_3
            miLBL = Me.lblBool_3
        ElseIf nTabla = 4 Then
            miTabla = Me.miTabla_4
            miLBL = Me.lblBool_4
        End If

        If nTabla <= 4 Then
            With miTabla
                .Rows.Clear()
                For Each unaCondicion As funGrafoMuni.laCondicion In lasCondiciones
                    ' The type is compared modulo 10, so a stored nTipo of 12 matches type 2 and
                    ' 11 matches type 1.
                    If nPeriodo = unaCondicion.nPeri And nTipo = unaCondicion.nTipo Mod 10 Then
                        bTiene = unaCondicion.SoyDeposito
                        miFila = .NewRow()
                        miFila("ID") = unaCondicion.nId
                        ' nDepo is 1-based while the graph is indexed from 0. The cast throws if
                        ' that element is not a clsGrafoEle.
                        miFila("Deposito") = CType(Me._miGrafo.Item(unaCondicion.nDepo - 1), clsGrafoEle).Texto
                        If bTiene Then
                            ' Deposit rows show the text sCondi gives for nCondi, plus the numeric
                            ' capacity. Other rows leave PorEncima empty and show "Abierta" when
                            ' nCondi is 11, and "Cerrada" for any other code.
                            miFila("PorEncima") = funGrafoMuni.laCondicion.sCondi(unaCondicion.nCondi)
                            miFila("Capacidad") = unaCondicion.nCapa
                        Else
                            miFila("PorEncima") = ""
                            miFila("Capacidad") = If(unaCondicion.nCondi = 11, "Abierta", "Cerrada")
                        End If

                        miFila("EsDeposito") = bTiene
                        .Rows.Add(miFila)

                        miFila = Nothing
                    End If

                Next
                ' Each period owns two slots in sExpreBool: 2*period for type 1 and 2*period+1 for
                ' type 2. For example, period 3 with type 2 gives slot 7, so the array needs at
                ' least 2*maxPeriod+2 entries.
                Dim nFilas As Integer = nPeriodo * 2 + If(nTipo = 1, 0, 1)

                ' An empty table clears its expression. A non-empty stored expression is kept as
                ' is, so edited text survives a reload even if the row count changed. Only an
                ' empty slot gets the default, which joins row numbers with " y " for type 1 or "
                ' o " for type 2. For example, three type 1 rows give "1 y 2 y 3".
                If .Rows.Count = 0 Then
                    Me.sExpreBool(nFilas) = ""
                Else
                    If Me.sExpreBool(nFilas) = "" Then
                        Dim sExpre As String = "1"
                        Dim nC As Integer
                        For nC = 2 To .Rows.Count
                            sExpre = sExpre & If(nTipo = 1, " y ", " o ") & nC.ToString
                        Next
                        Me.sExpreBool(nFilas) = sExpre
                    End If
                End If
                miLBL.Text = Me.sExpreBool(nFilas)

            End With
        End If

    End Sub
    ''' <summary>
    ''' Creates the tariff table with exactly six rows numbered 1 to 6 and the four empty condition
    ''' tables, and binds each one to its grid. Potencia and Energia start as DBNull. Their cells
    ''' therefore convert to "" with ToString, which excepcionTarifa2 tests for.
    ''' </summary>
    Private Sub crearDataSet()
        Dim miDSet As DataSet = New DataSet("MiDataSet")

        Me.DataGridView_11.Tag = "Datos_1"
        ' The grid's Tag serves as the table name and is used again to find the table in the
        ' DataSet, so both lookups depend on it being unchanged.
        Me.miTablaTarifas = New DataTable(Me.DataGridView_11.Tag.ToString)
        With Me.miTablaTarifas
            .Columns.Add(New DataColumn("Numero", GetType(Integer)))
            .Columns.Add(New DataColumn("Potencia", GetType(String)))
            .Columns.Add(New DataColumn("Energia", GetType(String)))

        End With
        miDSet.Tables.Add(Me.miTablaTarifas)

        Dim miFila As DataRow
        For nC As Integer = 1 To 6
            miFila = Me.miTablaTarifas.NewRow()
            miFila("Numero") = nC
            Me.miTablaTarifas.Rows.Add(miFila)
            miFila = Nothing
        Next
        Me.dv_1 = miDSet.Tables.Item(Me.DataGridView_11.Tag.ToString).DefaultView()
        ' With delete and new rows blocked on the view, the tariff grid keeps its six rows.
        dv_1.AllowDelete = False
        dv_1.AllowNew = False

        Me.DataGridView_11.DataSource = Me.dv_1

        ' All four condition tables share one schema, because agregarEstiloDataGrid and
        ' cargaTablaCondicion address their columns by the same positions and names.
        Me.miTabla_1 = New DataTable("Tabla_1")
        With Me.miTabla_1
            .Columns.Add("ID", GetType(Integer))
            .Columns.Add(New DataColumn("NumeroDepo", GetType(Integer)))
            .Columns.Add(New DataColumn("Deposito", GetType(String)))
            .Columns.Add(New DataColumn("PorEncima", GetType(String)))
            .Columns.Add(New DataColumn("Capacidad", GetType(String)))
            .Columns.Add(New DataColumn("EsDeposito", GetType(Boolean)))
        End With

        ' Binding to DefaultView lets rows added later by cargaTablaCondicion appear without
        ' rebinding.
        Me.DataGridView_1.DataSource = Me.miTabla_1.DefaultView

        Me.miTabla_2 = New DataTable("Tabla_2")
        With Me.miTabla_2
            .Columns.Add("ID", GetType(Integer))
            .Columns.Add(New DataColumn("NumeroDepo", GetType(Integer)))
            .Columns.Add(New DataColumn("Deposito", GetType(String)))
            .Columns.Add(New DataColumn("PorEncima", GetType(String)))
            .Columns.Add(New DataColumn("Capacidad", GetType(String)))
            .Columns.Add(New DataColumn("EsDeposito", GetType(Boolean)))
        End With

        Me.DataGridView_2.DataSource = Me.miTabla_2.DefaultView

        Me.miTabla_3 = New DataTable("Tabla_3")
        With Me.miTabla_3
            .Columns.Add("ID", GetType(Integer))
            .Columns.Add(New DataColumn("NumeroDepo", GetType(Integer)))
            .Columns.Add(New DataColumn("Deposito", GetType(String)))
            .Columns.Add(New DataColumn("PorEncima", GetType(String)))
            .Columns.Add(New DataColumn("Capacidad", GetType(String)))
            .Columns.Add(New DataColumn("EsDeposito", GetType(Boolean)))
        End With

        Me.DataGridView_3.DataSource = Me.miTabla_3.DefaultView

        Me.miTabla_4 = New DataTable("Tabla_4")
        With Me.miTabla_4
            .Columns.Add("ID", GetType(Integer))
            .Columns.Add(New DataColumn("NumeroDepo", GetType(Integer)))
            .Columns.Add(New DataColumn("Deposito", GetType(String)))
            .Columns.Add(New DataColumn("PorEncima", GetType(String)))
            .Columns.Add(New DataColumn("Capacidad", GetType(String)))
            .Columns.Add(New DataColumn("EsDeposito", GetType(Boolean)))
        End With

        Me.DataGridView_4.DataSource = Me.miTabla_4.DefaultView
        ' This drops only the local reference; the tariff table stays reachable through dv_1.
        miDSet = Nothing
    End Sub
    ''' <summary>
    ''' Grid style with cell selection: 40-pixel bold headers, visible row headers, columns filling
    ''' the width, and fixed 17-pixel rows.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid

            .Font = MyBase.Font
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowCellToolTips = False

            .ColumnHeadersHeight = 40
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(MyBase.Font, System.Drawing.FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .RowHeadersVisible = True
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False

            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 17

            .RowsDefaultCellStyle.SelectionBackColor = Me.oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
            .RowsDefaultCellStyle.BackColor = System.Drawing.SystemColors.Window


        End With
    End Sub
    ''' <summary>
    ''' Compact editable style: full-row selection, no new-row line, no row headers, 30-pixel
    ''' headers in 8 pt bold, and 14-pixel rows in 7.5 pt text.
    ''' </summary>
    Private Sub marcaTendencia2(ByVal oGrid As DataGridView)
        With oGrid

            .Font = MyBase.Font
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ShowCellToolTips = False
            .ReadOnly = False
            .AllowUserToAddRows = False

            .ColumnHeadersHeight = 30
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(MyBase.Font.Name, 8, System.Drawing.FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .RowHeadersVisible = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False

            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 14
            .RowsDefaultCellStyle.Font = New Drawing.Font(MyBase.Font.Name, 7.5)

            .RowsDefaultCellStyle.SelectionBackColor = Me.oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
            .RowsDefaultCellStyle.BackColor = System.Drawing.SystemColors.Window


        End With
    End Sub

    ''' <summary>
    ''' Shows tariff rows up to nIndex, with 4 treated as 3, and hides the rows after it. The loop
    ''' stops at 2, so the first row is never changed. For example, nIndex = 3 hides grid rows 3 to
    ''' 5 and shows rows 1 and 2. With nIndex = 2 the second row's Potencia is cleared and locked in
    ''' the tinted colour. Any other value reopens that cell and styles it like its Energia cell.
    ''' </summary>
    Private Sub excepcionTarifa2(ByVal nIndex As Integer)
        Dim miFila As DataGridViewRow
        Dim nF As Integer
        Dim nIndice As Integer
        ' Static, so this initial value is computed only on the first call per form instance and t
        ' keeps its value between calls.
        Static t As Double = If(Me.DataGridView_11.Rows(1).Cells(1).Value.ToString = "", 0, CDbl(Me.miTablaTarifas.Rows(1)(1)))

        nIndice = If(nIndex = 4, 3, nIndex)
        funParaDataGridView.activaCelda(Me.DataGridView_11, 0, 1)

        For nF = Me.DataGridView_11.Rows.Count To 2 Step -1

            If nF > nIndice Then
                Me.DataGridView_11.Rows(nF - 1).Visible = False
            Else

                Me.DataGridView_11.Rows(nF - 1).Visible = True
            End If
        Next
        miFila = Me.DataGridView_11.Rows(1)
        If nIndex = 2 Then
            miFila.Cells(1).Value = ""
            miFila.Cells(1).ReadOnly = True
            miFila.Cells(1).Style.BackColor = System.Drawing.Color.FromArgb(255, 255, 236, 221) ' colorCeldaBloqueada 
            miFila.Cells(1).Style.SelectionBackColor = miFila.Cells(1).Style.BackColor
            miFila.Cells(1).Style.SelectionForeColor = Me.DataGridView_11.DefaultCellStyle.ForeColor

        Else
            ' CDbl throws InvalidCastException if the stored Potencia text is not numeric.
            t = If(Me.DataGridView_11.Rows(1).Cells(1).Value.ToString = "", t, CDbl(Me.miTablaTarifas.Rows(1)(1)))
            ' An empty second-row Potencia is seeded from the first row. Otherwise its own value
            ' is kept, rounded to 6 decimals.
            If Me.DataGridView_11.Rows(1).Cells(1).Value.ToString = "" Then
                t = CDbl(Me.miTablaTarifas.Rows(0)(1))
            Else
                t = CDbl(Me.miTablaTarifas.Rows(1)(1))
            End If
            miFila.Cells(1).Value = Math.Round(t, 6)
            miFila.Cells(1).ReadOnly = False
            miFila.Cells(1).Style.BackColor = miFila.Cells(2).Style.BackColor
            miFila.Cells(1).Style.SelectionBackColor = miFila.Cells(2).Style.BackColor
            miFila.Cells(1).Style.SelectionForeColor = miFila.Cells(2).Style.ForeColor


        End If


    End Sub

    ''' <summary>
    ''' Copies the arc's text, label placement, coordinates, variables, priority and expressions
    ''' into the form's fields and controls. It then applies the setup specific to the arc type and
    ''' selects the linked nodes in the combos. The change flag is saved first and restored last, so
    ''' the loading itself does not leave the form marked as changed.
    ''' </summary>
    Private Sub iniciaVariables()
        Dim bHayCambios As Boolean
        Dim iTipo As vTipoDuplo
        Dim miGeo As funGene.clsGeoRectangulo
        Dim GEO As System.Drawing.PointF
        Dim nNudos As Single

        bHayCambios = Me.bHayCambiosEnEle
        Me.GroupBox2.Enabled = True
        Me.sNombre = Me._miArco.Texto

        Me.txtDatos_0.Text = Me.sNombre

        Me.bVerTexto = Me._miArco.VerTexto
        Me.chkDatos_0.Checked = Me.bVerTexto

        Me.nTXx = Me._miArco.Simbolo.miTexto.X
        Me.txtDatos_1.Text = Me.nTXx

        Me.nTYy = Me._miArco.Simbolo.miTexto.Y
        Me.txtDatos_2.Text = Me.nTYy

        Me.oAlinea = Me._miArco.Simbolo.miTexto.Alineacion
        Me.btnAlin(Me.oAlinea).Seleccionado = True
        Me.Label3.Text = "Alineación " & Me.oAlinea.ToString

        Me.nRotacion = CInt(Me._miArco.Simbolo.miTexto.Rotacion)
        ' The rotation is bounded by nesting fMin inside fMax, so 400 would give 359 and -10 would
        ' give 0.
        Me.nRotacion = funMates.fMax(0, funMates.fMin(Me.nRotacion, 359))
        Me.txtDatos_21.Text = Me.nRotacion.ToString

        Me.miFuente = Me._miArco.Simbolo.miTexto.Font
        Me.lblFuente.Font = Me.miFuente
        Me.miColorF = Me._miArco.Simbolo.miTexto.ColorFont
        Me.lblFuente.ForeColor = Me.miColorF
        Me.lblFuente.Text = Me.miFuente.Name


        Me.GroupBox5.Enabled = False

        Me.txtDatos_3.Text = Me._miArco.ToString

        Me.txtDatos_4.Text = Me._miArco.Index

        Me.txtDatos_5.Text = Me._miArco.PuntoIni.X
        Me.txtDatos_6.Text = Me._miArco.PuntoIni.Y

        Me.txtDatos_15.Text = Me._miArco.PuntoFin.X
        Me.txtDatos_16.Text = Me._miArco.PuntoFin.Y

        Me.nColumna = Me._miArco.ColumnaAportDeman

        ' ElementoInicial and ElementoFinal are 1-based positions in _miGrafo.
        Me.eseEleIni = Me._miGrafo.Item(Me._miArco.ElementoInicial - 1)
        Me.eseEleFin = Me._miGrafo.Item(Me._miArco.ElementoFinal - 1)
        ' The start element's Cota is shown only when it is a clsGrafoEleNodo.
        If TypeOf (Me.eseEleIni) Is clsGrafoEleNodo Then Me.txtDatos_9.Text = CType(Me.eseEleIni, clsGrafoEleNodo).Cota.ToString
        Me.txtDatos_19.Text = CType(Me.eseEleFin, clsGrafoEleNodo).Cota.ToString
        ' The 30 values are copied into aVar, which cambiaVisualControles later reads through
        ' aVar(5).
        ReDim Me.aVar(29)
        For nC As Integer = 0 To 29
            Me.aVar(nC) = Me._miArco.Variable(nC)

        Next

        Me.nPrior = Me._miArco.Prioridad
        Me.txtDatos_7.Text = Me.nPrior

        Me.chkDatos_2.Checked = aVar(0) = 1
        ' The handler is called directly because assigning Checked its current value raises no
        ' CheckedChanged, and the controls that depend on it must be set either way.
        chkDatos_2_CheckedChanged(Me.chkDatos_2, New System.EventArgs())

        Me.txtDatos_8.Text = aVar(1)

        ' -9999 in aVar(2) marks "no value" and is shown as an empty box.
        Me.txtDatos_12.Text = If(Me.aVar(2) = -9999, "", Me.aVar(2).ToString)
        Me.chkDatos_1.Checked = Me._miArco.bActivo
        ' ReDim creates a new array of the same size, so later edits to sExpreBool do not touch
        ' the arc's own array.
        ReDim Me.sExpreBool(Me._miArco.sExpreBool.GetUpperBound(0))
        For nC As Integer = 0 To Me.sExpreBool.GetUpperBound(0)
            Me.sExpreBool(nC) = Me._miArco.sExpreBool(nC)
        Next

        Me.cmbDatos_0.Enabled = False
        Me.Panel1.Visible = True
        Me.Panel2.Visible = False
        Me.Panel9.Visible = False

        Me.lblCombo_0.Visible = False
        Me.cmbDatos_0.Visible = False
        Me.cmbDatos_1.Enabled = False
        Me.cmbDatos_2.Enabled = False
        Me.lblRotulo_7.Visible = False
        Me.txtDatos_7.Visible = False
        Me.lblUnis_7.Visible = False
        Me.lblRotulo_8.Visible = False
        Me.txtDatos_8.Visible = False
        Me.lblUnis_8.Visible = False
        Me.chkDatos_3.Visible = False
        ' TabPage_2 stays only for Conduccion arcs; TabPage_3 is always removed.
        If Me._miArco.TipoArco <> funGrafos.TipoArcos.Conduccion Then
            Me.TabControl1.TabPages.Remove(Me.TabPage_2)
        End If
        Me.TabControl1.TabPages.Remove(Me.TabPage_3)

        cargaCombo(Me.cmbDatos_1, Me._miGrafo, Me._miArco, 1, True, True, True)
        cargaCombo(Me.cmbDatos_2, Me._miGrafo, Me._miArco, 12, True, True, True)

        ' Among the shown handlers, only Ini_ArcoToma makes cmbDatos_0 visible and fills it, so
        ' the next block acts only for Toma arcs.
        Select Case Me._miArco.TipoArco
            Case funGrafos.TipoArcos.Toma : Call Ini_ArcoToma()
            Case funGrafos.TipoArcos.Conduccion : Call Ini_ArcoConduc()
            Case funGrafos.TipoArcos.Conduccion_obligatoria : Call Ini_ArcoObliga()

        End Select



        If Me.cmbDatos_0.Items.Count > 0 Then
            Me.nNodoRel = Me._miArco.NodoRelacionado
            ' eseEleFin is reused as a scratch variable here and below. After this, it no longer
            ' holds the end element read earlier.
            eseEleFin = Me._miGrafo.Item(Me.nNodoRel - 1)

            ' The ComboBox finds SelectedItem with Equals, so a freshly built vTipoDuplo selects
            ' an entry only if that type compares by value.
            If Not eseEleFin Is Nothing Then Me.cmbDatos_0.SelectedItem = New vTipoDuplo(Me.nNodoRel, CType(Me.eseEleFin, clsGrafoEle).Texto)
        End If

        If Me.cmbDatos_1.Items.Count > 0 Then
            Me.nNodoIni = Me._miArco.ElementoInicial
            eseEleFin = Me._miGrafo.Item(Me.nNodoIni - 1)

            If Not eseEleFin Is Nothing Then Me.cmbDatos_1.SelectedItem = New vTipoDuplo(Me.nNodoIni, CType(Me.eseEleFin, clsGrafoEle).Texto)
        End If


        If Me.cmbDatos_2.Items.Count > 0 Then
            Me.nNodoFin = Me._miArco.ElementoFinal
            eseEleFin = Me._miGrafo.Item(Me.nNodoFin - 1)

            If Not eseEleFin Is Nothing Then Me.cmbDatos_2.SelectedItem = New vTipoDuplo(Me.nNodoFin, CType(Me.eseEleFin, clsGrafoEle).Texto)
        End If
        ' Restores the flag saved at the start, undoing any change the handlers raised while the
        ' controls were being filled.
        Me.bHayCambiosEnEle = bHayCambios

    End Sub

    ''' <summary>
    ''' Sets the form up for a Toma arc. It shows the receptor-node combo, filled by cargaCombo, and
    ''' the priority and coefficient fields. It then moves chkDatos_1 into Panel1 at the position of
    ''' the hidden chkDatos_3.
    ''' </summary>
    Private Sub Ini_ArcoToma()

        Me.lblCombo_0.Visible = True
        Me.cmbDatos_0.Visible = True
        Me.lblCombo_0.Text = "Nodo receptor de filtraciones"
        cargaCombo(Me.cmbDatos_0, Me._miGrafo, Me._miArco, 11, True, True, True)

        Me.lblRotulo_7.Visible = True
        Me.txtDatos_7.Visible = True
        Me.lblUnis_7.Visible = True

        Me.lblRotulo_8.Visible = True
        Me.lblRotulo_8.Text = "Coeficiente de filtraciones"
        Me.txtDatos_8.Visible = True
        Me.lblUnis_8.Visible = True
        ' Adding chkDatos_1 to Panel1 takes it out of its previous container, so its Top and Left
        ' are then measured inside Panel1.
        Panel1.Controls.Add(Me.chkDatos_1)
        Me.chkDatos_1.Top = Me.chkDatos_3.Top
        Me.chkDatos_1.Left = Me.lblRotulo_7.Left

    End Sub


End Class
