' Shows a layer's attribute table in an editable grid, and edits reach the layer only on accept.
' Assigning LaCapa clones the layer's table, builds a grid DataTable from its fields
' (actualizaGrid, then agregarEstiloDataGrid) and fills it in the clone's current view order
' (cargaTabla). Cell edits are written into the clone through the element ID in hidden column 1.
' The field and join dialogs replace the clone and rebuild the grid, and accept hands the clone to
' the layer and raises HeCambiado. Window closes are turned into the cancel path, which hides the
' form so the shared instance from Instance is kept, while the flag bMeMeto keeps setup steps from
' counting as user actions in the grid handlers.
Imports System.Threading

Public Class frmTabla_2
#Region "Eventos"
    ''' <summary>
    ''' Raised from a row-header double-click with the one-based element ID of that row, not the
    ''' grid row index.
    ''' </summary>
    Public Event CambioEnTabla(ByVal nFila As Integer)
    ''' <summary>
    ''' Raised once accept has handed the edited clone to the layer.
    ''' </summary>
    Public Event HeCambiado()
#End Region

#Region "Variables"
    ''' <summary>
    ''' The single form handed out by Instance; it is replaced only after it has been disposed.
    ''' </summary>
    Private Shared ChildInstance As frmTabla_2 = Nothing

    Private _miCapa As clsCapa
    ''' <summary>
    ''' Clone of the layer's table: cell edits, field changes and joins all go here, and reach the
    ''' layer only through accept.
    ''' </summary>
    Private _miTablaCapa As funGene.clsTabla
    ''' <summary>
    ''' The Sort of this table's DefaultView decides the order in which cargaTabla loads rows;
    ''' header double-clicks change it.
    ''' </summary>
    Private _miTablaCapaDT As DataTable

    Private _titulo As String = ""
    ''' <summary>
    ''' Fields of the clone as clsCampo; field k shows in grid column k + 1, and its Nombre is the
    ''' column name on both sides.
    ''' </summary>
    Private misCampos As ArrayList

    Private _miTabla_1 As DataTable
    Private dv_1 As DataView = Nothing

    ''' <summary>
    ''' Width per grid column index, where 0 means the width is computed from the field size; user
    ''' widths survive a restyle but not a rebuild, since actualizaGrid re-dimensions it.
    ''' </summary>
    Private aAncho() As Integer

    ''' <summary>
    ''' Cell text saved when editing starts, compared at the end of the edit to tell whether
    ''' anything changed.
    ''' </summary>
    Private sTexto As String
    ''' <summary>
    ''' While False, the width, current-cell, edit and search handlers ignore their events, so
    ''' changes the code makes itself are not taken as user actions; Load and cargaTabla set it
    ''' True.
    ''' </summary>
    Private bMeMeto As Boolean

    ''' <summary>
    ''' Lets the next FormClosing through; set just before DialogResult.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private bSoloLeer As Boolean = False
    ''' <summary>
    ''' Set when the user cancels the discard prompt, so the next FormClosing refuses itself once.
    ''' </summary>
    Private bOtraVezNo As Boolean = False
    ''' <summary>
    ''' True after any edit, field change or join not yet applied; DaButi turns it into the Accept
    ''' button's state.
    ''' </summary>
    Private bHayCambios As Boolean

    Private elToolTip As ToolTip

    Private sIdioma As String = "es-ES"
#End Region

#Region "Propiedades"
    Public Property LaCapa() As clsCapa
        Get
            LaCapa = _miCapa
        End Get
        Set(ByVal value As clsCapa)
            ' Nothing loads nothing, yet the flags below are still reset. The previous shapefile
            ' layer's DBF is released before the switch, and the new one is loaded again only if
            ' the layer has elements.
            If Not value Is Nothing Then
                If TypeOf (_miCapa) Is clsCapaShape Then
                    DirectCast(_miCapa, clsCapaShape).capaDBFDescarga()
                End If
                _miCapa = value

                If TypeOf (_miCapa) Is funCapas.IConElementos Then
                    If TypeOf (_miCapa) Is clsCapaShape Then
                        DirectCast(_miCapa, clsCapaShape).capaDBFRecarga()
                    End If
                    ' The table is cloned so edits stay apart from the layer until accept; a DBF
                    ' table is cast first so the call goes through clsTablaDBF.
                    If TypeOf (_miCapa.TablaCapa()) Is clsTablaDBF Then
                        _miTablaCapa = DirectCast(_miCapa.TablaCapa(), clsTablaDBF).clonaClase()
                    Else
                        _miTablaCapa = _miCapa.TablaCapa().clonaClase()
                    End If
                    _miTablaCapaDT = _miTablaCapa.todaLaTabla(True)
                    misCampos = _miTablaCapa.camposTabla(True)
                    Me.Text = _titulo & ": " & _miCapa.Nombre
                Else
                    ' A layer without elements gets no fields, so the grid holds only the hidden
                    ' Orden column and no rows.
                    misCampos = New ArrayList
                    Me.Text = Nothing
                End If
                actualizaGrid()
                cargaTabla()
            End If
            ' Reset on every assignment, so a new layer starts as unchanged and closes go through
            ' the cancel path again.
            bHayCambios = False
            bCerrarForm = False
            bOtraVezNo = False
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds after a dialog has replaced the clone; fields may have been added or removed, so
    ''' the columns are made again and not just the rows.
    ''' </summary>
    Private Sub cambiaTabla()
        _miTablaCapaDT = _miTablaCapa.todaLaTabla(True)
        misCampos = _miTablaCapa.camposTabla(True)
        actualizaGrid()
        cargaTabla()
    End Sub

    Public WriteOnly Property SoloLectura() As Boolean
        Set(ByVal value As Boolean)
            ' Read-only clears and hides the edit check box, and the check box's CheckedChanged
            ' then restyles the grid with every field column read-only.
            If Not bSoloLeer = value Then
                bSoloLeer = value
                Me.chkTab_11.Checked = Not bSoloLeer
                Me.chkTab_11.Visible = Not bSoloLeer
            End If
        End Set
    End Property
#End Region

#Region "Procedimientos"
    Sub New()
        InitializeComponent()
        iniFormu()
    End Sub

    ''' <summary>
    ''' Returns the shared form, making a new one when none exists or the last was disposed, and
    ''' brings it to the front each time.
    ''' </summary>
    Public Shared Function Instance() As frmTabla_2
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmTabla_2()
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    ''' <summary>
    ''' Makes a new DataSet and DataTable for the grid, binds a view of it and styles the columns;
    ''' rows are loaded afterwards by cargaTabla.
    ''' </summary>
    Private Sub actualizaGrid()
        Dim oCampo As funGene.clsCampo

        Dim ds As DataSet = New DataSet("MiDataSet")

        ' Column layout: 0 is Orden and 1 is the element ID, both hidden; grid column k from 2 up
        ' holds field misCampos(k - 1). Field 0 of misCampos (the record number) never gets a
        ' column, so column 1 takes its name and no field of the layer (a field "ID", say) clashes
        ' with it. The Tag set in iniFormu names the table, so it must be set first.
        _miTabla_1 = New DataTable(Me.DataGridView_1.Tag.ToString())
        _miTabla_1.Columns.Add("Orden", GetType(Integer))
        If TypeOf (_miCapa) Is funCapas.IConElementos AndAlso misCampos.Count > 0 Then
            ' Count + 1 slots, indexes 0 to Count, one per grid column: 5 fields give columns 0 to
            ' 5. ReDim also drops any widths the user had set.
            ReDim aAncho(misCampos.Count)
            _miTabla_1.Columns.Add(DirectCast(misCampos.Item(0), funGene.clsCampo).Nombre, GetType(Integer))
            For nCampo As Integer = 1 To misCampos.Count - 1
                oCampo = DirectCast(misCampos.Item(nCampo), funGene.clsCampo)
                Dim oColumn As New DataColumn(oCampo.Nombre)
                ' Each column takes the .NET type mapped from the field's OLE DB type, so values
                ' copied in from the layer table keep their type.
                oColumn.DataType = funGene.funDataBase.TipoOleDB2TipoSystem(oCampo.TipoOleDB)
                _miTabla_1.Columns.Add(oColumn)
                oColumn = Nothing
            Next
        Else
            ReDim aAncho(0)
        End If

        ds.Tables.Add(_miTabla_1)

        marcaTendencia(Me.DataGridView_1)
        dv_1 = ds.Tables(Me.DataGridView_1.Tag.ToString()).DefaultView
        ' Rows are added in Orden order and the view is sorted by Orden, so grid row i is table
        ' row i, whose Orden is i + 1; CellBeginEdit, CellEndEdit and marcaSelect rely on this.
        dv_1.AllowDelete = False
        dv_1.AllowNew = False
        dv_1.Sort = "Orden"
        Me.DataGridView_1.DataSource = dv_1

        agregarEstiloDataGrid(Me.DataGridView_1)

        ds = Nothing
    End Sub
    ''' <summary>
    ''' Styles the bound columns by position. bMeMeto is off meanwhile so ColumnWidthChanged doesn't
    ''' store the widths set here, and it is put back afterwards.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        Dim bMeMetioEste As Boolean = bMeMeto
        bMeMeto = False
        Dim oColumna As DataGridViewColumn
        Dim oCampo As funGene.clsCampo
        Dim nCampo As Integer
        Dim elAncho As Integer

        Dim iColum As Integer = 0
        ' Columns 0 (Orden) and 1 (element ID) are hidden and read-only; grid sorting is off on
        ' every column, because row order comes from the layer table's view.
        oColumna = Me.DataGridView_1.Columns(iColum)
        oColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        oColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        oColumna.SortMode = DataGridViewColumnSortMode.NotSortable
        oColumna.ReadOnly = True
        oColumna.Width = oColumna.MinimumWidth
        oColumna.Visible = False

        If TypeOf (_miCapa) Is funCapas.IConElementos AndAlso misCampos.Count > 0 Then
            iColum += 1
            oColumna = Me.DataGridView_1.Columns(iColum)
            oColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oColumna.SortMode = DataGridViewColumnSortMode.NotSortable
            oColumna.ReadOnly = True
            oColumna.Width = oColumna.MinimumWidth
            oColumna.Visible = False

            For nCampo = 1 To misCampos.Count - 1
                oCampo = DirectCast(misCampos.Item(nCampo), funGene.clsCampo)

                iColum += 1
                oColumna = Me.DataGridView_1.Columns(iColum)
                oColumna.HeaderText = oCampo.MiAlias
                oColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' DBF numeric type N is right-aligned and every other type left-aligned.
                If funGene.funDataBase.TipoOleDB2TipoDBF(oCampo.TipoOleDB) = "N" Then
                    oColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Else
                    oColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                End If
                oColumna.SortMode = DataGridViewColumnSortMode.NotSortable
                ' Editable only when not read-only and edit mode is checked, which is why toggling
                ' the check box restyles the grid.
                oColumna.ReadOnly = (bSoloLeer Or Not Me.chkTab_11.Checked)
                ' A stored width wins. Otherwise the width is 6 pixels per character of field
                ' size, kept between 20 and 200: size 10 gives 60, size 50 gives 300 and so 200,
                ' and size 2 gives 12 and so 20.
                If aAncho(iColum) = 0 Then
                    elAncho = oCampo.Tamaño * 6
                    oColumna.Width = funGene.funMates.fMax(20, funGene.funMates.fMin(elAncho, 200))
                Else
                    oColumna.Width = aAncho(iColum)
                End If
                oColumna.Visible = oCampo.Visible
            Next
        End If
        bMeMeto = bMeMetioEste
    End Sub

    Private Sub cargaTabla()
        ' Clearing first means a reload after a sort change replaces the rows instead of adding to
        ' them.
        _miTabla_1.Rows.Clear()

        Dim oCampo As funGene.clsCampo

        If TypeOf (_miCapa) Is funCapas.IConElementos AndAlso misCampos.Count > 0 Then
            Dim nOrden As Integer = 0 : Dim nId As Integer
            Dim oRow As DataRow
            ' Rows go into the table itself, so the view keeps AllowNew off: under Mono, turning it
            ' on and off again leaves the grid unable to take a current cell.
            ' Rows follow the current sort of the layer table's default view, which the header
            ' double-click sets. Column 0 of that table is the one-based element ID, so element
            ' nId - 1 is checked. Hidden elements are skipped, and Orden counts only the rows
            ' loaded, so it stays consecutive from 1.
            For Each ofila As DataRowView In _miTablaCapaDT.DefaultView
                nId = ofila.Item(0)
                If DirectCast(_miCapa, funCapas.IConElementos).Item(nId - 1).Visible Then
                    nOrden += 1
                    oRow = _miTabla_1.NewRow
                    oRow.Item("Orden") = nOrden
                    oRow.Item(1) = nId
                    For nCampo As Integer = 1 To misCampos.Count - 1
                        oCampo = DirectCast(misCampos.Item(nCampo), funGene.clsCampo)
                        ' Copied by field name, which names both the source column and the grid
                        ' column.
                        oRow(oCampo.Nombre) = ofila(oCampo.Nombre)
                    Next
                    _miTabla_1.Rows.Add(oRow)
                    oRow = Nothing
                End If
            Next
            dv_1.AllowNew = False

            ' Turned on before the current cell moves, so CurrentCellChanged updates the row label
            ' and places the search box.
            bMeMeto = True
            Dim nColumn As Integer
            ' Finds the first visible field; field nColumn sits in grid column nColumn + 1.
            For nColumn = 1 To misCampos.Count - 1
                If DirectCast(misCampos.Item(nColumn), funGene.clsCampo).Visible Then Exit For
            Next
            If Me.DataGridView_1.Rows.Count > 0 Then Me.DataGridView_1.CurrentCell = Me.DataGridView_1.Rows.Item(0).Cells.Item(nColumn + 1)
        End If
    End Sub

    ''' <summary>
    ''' Returns whether changes are pending and enables Accept to match, so Accept is on only while
    ''' there is something to apply.
    ''' </summary>
    Public Function DaButi() As Boolean
        DaButi = bHayCambios
        Me.BAceptar_1.Enabled = DaButi
    End Function
#End Region

#Region "Registros"
    ''' <summary>
    ''' Shows the one-based row number, the preposition text and the row count: position 2 of 10
    ''' rows gives 3, the text, then 10. It is blank when no row is current and does nothing while
    ''' bMeMeto is off.
    ''' </summary>
    Private Sub escribeEnReg(ByVal cm As CurrencyManager)
        If bMeMeto Then
            If Not Me.DataGridView_1.CurrentCell Is Nothing AndAlso Me.DataGridView_1.CurrentCell.RowIndex >= 0 Then
                Me.lblRegistros.Text = (cm.Position + 1).ToString & " " & _
                                    funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_DE & " " & _
                                    cm.Count.ToString
            Else
                Me.lblRegistros.Text = ""
            End If
        End If
    End Sub
#End Region

#Region "Funciones"
    Private Sub iniFormu()
        ' The Tag names the grid's DataTable, and actualizaGrid finds the table in its DataSet by
        ' it; this runs from New and again in Load.
        Me.DataGridView_1.Tag = "TablaCapa"

        bHayCambios = False
    End Sub

    ''' <summary>
    ''' Moves to the first selected element in grid order and puts the current cell on its first
    ''' visible field. It returns that row's one-based Orden, or the current cell's zero-based row
    ''' index when no element is selected.
    ''' </summary>
    Public Function marcaSelect() As Integer
        marcaSelect = Me.DataGridView_1.CurrentCell.RowIndex

        If TypeOf (_miCapa) Is funCapas.IConElementos Then
            Dim dRow As DataRow : Dim nId As Integer
            Dim nColumn As Integer
            For n As Integer = 0 To _miTabla_1.Rows.Count - 1
                dRow = _miTabla_1.Rows.Item(n)
                nId = dRow.Item(1)
                ' Column 1 holds the one-based element ID, so the element is nId - 1.
                If DirectCast(_miCapa, funCapas.IConElementos).Item(nId - 1).Seleccionado Then
                    marcaSelect = dRow("Orden")
                    For nColumn = 1 To misCampos.Count - 1
                        If DirectCast(misCampos.Item(nColumn), funGene.clsCampo).Visible Then Exit For
                    Next
                    Me.DataGridView_1.CurrentCell = Me.DataGridView_1.Rows.Item(marcaSelect - 1).Cells.Item(nColumn + 1)
                    Exit For
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Single-cell selection with fixed header and row heights; users may reorder columns but not
    ''' resize rows.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ColumnHeadersHeight = 30
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = True
            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 18
            .RowsDefaultCellStyle.SelectionBackColor = Color.Goldenrod
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 236, 255, 221)
        End With
    End Sub
#End Region

#Region "Eventos e Idioma"

    ''' <summary>
    ''' Attached to the cell editor by EditingControlShowing, with column nColu holding field nColu
    ''' - 1. For DBF numeric fields the keys are limited to digits, and decimal entry is allowed
    ''' only when the field has decimals.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim nColu As Integer = Me.DataGridView_1.CurrentCell.ColumnIndex
        If nColu > 0 Then
            Dim oCampo As funGene.clsCampo

            oCampo = DirectCast(misCampos.Item(nColu - 1), funGene.clsCampo)
            If funGene.funDataBase.TipoOleDB2TipoDBF(oCampo.TipoOleDB) = "N" Then
                If oCampo.Decimales > 0 Then
                    e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal)
                Else
                    e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros)
                End If
            End If
        End If
    End Sub

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim sBoton As System.Windows.Forms.Button = DirectCast(sender, System.Windows.Forms.Button)
        ' Index from the button name: 1 applies the changes and any other value cancels.
        Dim nBoton As Short = funGene.funMisce.getIndex(sBoton.Name)

        Dim bPuedeSalir As Boolean = True

        Dim cAviso As System.Windows.Forms.DialogResult
        bOtraVezNo = False
        If nBoton = 1 Then
            ' With nothing changed, Accept does nothing and the form stays open.
            bPuedeSalir = DaButi()
            If bPuedeSalir Then
                _miCapa.cambiaTabla(_miTablaCapa)
                RaiseEvent HeCambiado()
                ' Must be set before DialogResult so FormClosing lets the close through instead of
                ' routing it back here.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Exit Sub
            End If
        Else
            ' With pending changes the user chooses: Yes applies them through the accept path, No
            ' drops them, and Cancel keeps the form open and sets bOtraVezNo so the close that led
            ' here is refused.
            If bHayCambios Then
                cAviso = MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO93 & "." & vbCrLf & funGene.funDeclara.APLI_GENE_AVISO80_1, _
                                         funGene.funDeclara.APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, _
                                         MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                If cAviso = Windows.Forms.DialogResult.Yes Then
                    BAceptar_Click(Me.BAceptar_1, e)
                    Exit Sub
                ElseIf cAviso = Windows.Forms.DialogResult.No Then
                Else
                    bOtraVezNo = True
                    Exit Sub
                End If
            End If
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' The shapefile layer's DBF is released whichever way the form leaves; assigning LaCapa
        ' loads it again.
        If TypeOf (_miCapa) Is clsCapaShape Then
            DirectCast(_miCapa, clsCapaShape).capaDBFDescarga()
        End If

        ' Hidden rather than closed, so the shared instance survives.
        Me.Hide()
    End Sub

    Private Sub btnAcc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcc_11.Click, btnAcc_12.Click, btnAcc_13.Click, btnAcc_14.Click
        Dim sBoton As System.Windows.Forms.Button = DirectCast(sender, System.Windows.Forms.Button)
        ' 11 edits the fields and 12 joins another table; on OK either dialog's table replaces the
        ' clone and the grid is rebuilt. 13 exports to Excel and 14 has no action.
        Dim nBoton As Short = funGene.funMisce.getIndex(sBoton.Name)

        Select Case nBoton
            Case 11
                Dim miFormCampos As New frmCamposTabla(_miCapa.Nombre, _miTablaCapa, False)
                If miFormCampos.ShowDialog(Me.Owner) = Windows.Forms.DialogResult.OK Then
                    _miTablaCapa = miFormCampos.MiTabla

                    cambiaTabla()

                    bHayCambios = True
                    DaButi()
                End If
                miFormCampos.Close()
                miFormCampos.Dispose()
            Case 12
                ' When only the DBF header is in memory, the rows are loaded for the join and
                ' released again afterwards.
                Dim bDBFEstaDescargado As Boolean = False
                If TypeOf (_miTablaCapa) Is clsTablaDBF AndAlso _
                    DirectCast(_miTablaCapa, clsTablaDBF).SoloEstaLaCabecera Then
                    If DirectCast(_miTablaCapa, clsTablaDBF).DBFrecarga() Then
                        bDBFEstaDescargado = True
                    End If
                End If
                Dim miForm2Tablas_2 As New frmTabla2Capa_2(False, "", 2)
                ' The join dialog opens only when the table has rows.
                If _miTablaCapa.Tabla.Rows.Count > 0 Then
                    miForm2Tablas_2.MiTabla = _miTablaCapa
                    If miForm2Tablas_2.ShowDialog(Me.Owner) = Windows.Forms.DialogResult.OK Then
                        _miTablaCapa = miForm2Tablas_2.MiTabla

                        cambiaTabla()

                        bHayCambios = True
                        DaButi()
                    End If
                End If
                miForm2Tablas_2.Close()
                miForm2Tablas_2.Dispose()

                If bDBFEstaDescargado Then
                    DirectCast(_miTablaCapa, clsTablaDBF).DBFdescarga()
                End If
            Case 13
                ' The export works on a further clone, so the coordinate columns added here reach
                ' neither the grid nor the layer.
                Dim oT As funGene.clsTabla = _miTablaCapa.clonaClase()
                If TypeOf (_miCapa) Is funCapas.IConElementos AndAlso misCampos.Count > 0 AndAlso _
                    _miCapa.Tipo_Elemento = funCapas.TipoFormas.Puntos Then
                    ' si es una capa de puntos, ponemos las coordenadas
                    Dim oCampo As funGene.clsCampo = _
                        New funGene.clsCampo("__XXX__", "System.Int32", 11, 0, "X_UTM")
                    oT.addCampo(oCampo)
                    ' Row n takes element n's xMin, so table rows and elements are matched by
                    ' position.
                    For nRow As Integer = 0 To oT.Filas - 1
                        oT.valor(nRow, oCampo.Nombre) = DirectCast(_miCapa, funCapas.IConElementos).Item(nRow).xMin
                    Next
                    oCampo = Nothing
                    oCampo = _
                        New funGene.clsCampo("__YYY__", "System.Int32", 11, 0, "Y_UTM")
                    oT.addCampo(oCampo)
                    For nRow As Integer = 0 To oT.Filas - 1
                        oT.valor(nRow, oCampo.Nombre) = DirectCast(_miCapa, funCapas.IConElementos).Item(nRow).yMin
                    Next
                    oCampo = Nothing
                End If
                braraZo.funVarios.tabla2Excel(oT, _miCapa.Nombre)
            Case 14
        End Select
    End Sub

    Private Sub btnDatos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatos_11.Click, btnDatos_12.Click, btnDatos_13.Click, btnDatos_14.Click
        If Not dv_1 Is Nothing Then
            Dim sBoton As System.Windows.Forms.Button = DirectCast(sender, System.Windows.Forms.Button)
            ' 11 goes to the first row, 12 to the previous, 13 to the next and 14 to the last,
            ' each clamped to the rows: previous at 0 stays 0, and next at 4 of 5 rows stays 4.
            Dim nBoton As Short = funGene.funMisce.getIndex(sBoton.Name)

            ' The CurrencyManager bound to dv_1 follows the view's Orden order, the same order the
            ' grid shows.
            Dim cm As CurrencyManager = DirectCast(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)
            Dim nPos As Integer = cm.Position

            Dim nNew As Integer
            Select Case nBoton
                Case 11
                    nNew = 0
                Case 12
                    nNew = funGene.funMates.fMax(0, nPos - 1)
                Case 13
                    nNew = funGene.funMates.fMin(nPos + 1, cm.Count - 1)
                Case 14
                    nNew = cm.Count - 1
            End Select
            cm.Position = nNew
            escribeEnReg(cm)
        End If
    End Sub

    Private Sub chkTab_11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTab_11.CheckedChanged
        ' Restyling makes the field columns' read-only state follow the check box, and lblInfo
        ' shows while editing is on.
        Me.lblInfo.Visible = Me.chkTab_11.Checked
        agregarEstiloDataGrid(Me.DataGridView_1)
    End Sub

    Private Sub DataGridView_1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView_1.CellBeginEdit
        If bMeMeto Then
            ' Row e.RowIndex of the table is the grid row, given the Orden order.
            sTexto = _miTabla_1.Rows.Item(e.RowIndex).Item(e.ColumnIndex).ToString()
        End If
    End Sub

    Private Sub DataGridView_1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellEndEdit
        Dim oGrid As DataGridView = DirectCast(sender, DataGridView)
        Dim nRow As Integer = e.RowIndex
        Dim nColu As Integer = e.ColumnIndex

        ' Compared as strings; a changed value is written into the clone at row nId - 1 under the
        ' field's name and enables Accept. An unchanged edit leaves bHayCambios as it was.
        If bMeMeto Then
            Dim sValor As String = _miTabla_1.Rows.Item(nRow).Item(nColu).ToString()
            If Not sValor = sTexto Then
                Dim oCampo As funGene.clsCampo

                _miTabla_1.Rows.Item(nRow).Item(nColu) = sValor
                Dim nId As Integer = _miTabla_1.Rows.Item(nRow)(1)
                oCampo = DirectCast(misCampos.Item(nColu - 1), funGene.clsCampo)
                _miTablaCapa.valor(nId - 1, oCampo.Nombre) = sValor
                bHayCambios = True
                DaButi()
            End If
        End If
    End Sub

    Private Sub DataGridView_1_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView_1.CellMouseDoubleClick
        ' Needs at least two rows. A header double-click on a field column re-sorts and reloads; a
        ' row-header double-click raises CambioEnTabla.
        If Not Me.DataGridView_1 Is Nothing AndAlso Me.DataGridView_1.Rows.Count > 1 Then
            Dim nFila As Integer = e.RowIndex
            Dim nColu As Integer = e.ColumnIndex

            ' Static, so the last header column and the sort state survive between clicks; -10
            ' matches no column, so the first click starts at ascending.
            Static nColuTitle As Integer = -10
            Static nAsc_desc As Byte = 0

            Dim oCampo As funGene.clsCampo
            Dim sSort As String
            Dim difRow As DataRow
            Dim nElement As Integer
            If nFila = -1 And nColu > 0 Then ' pinchan en el título de la columna distinto al TàG
                oCampo = DirectCast(misCampos.Item(nColu - 1), funGene.clsCampo)
                sSort = oCampo.Nombre & " "
                ' Three clicks on the same column cycle: field ASC, field DESC, then record number
                ' ASC. Another column starts again at ASC.
                If Not nColuTitle = nColu Then
                    nAsc_desc = 0
                End If
                nColuTitle = nColu
                If nAsc_desc = 0 Then
                    sSort = sSort & "ASC"
                    nAsc_desc = 1
                ElseIf nAsc_desc = 1 Then
                    sSort = sSort & "DESC"
                    nAsc_desc = 2
                Else
                    sSort = _miTablaCapa.campoRecNo & " ASC"
                    nAsc_desc = 0
                End If
                ' The sort goes on the layer table's view, not on the grid; cargaTabla reloads
                ' rows in that order and numbers Orden again from 1.
                _miTablaCapaDT.DefaultView.Sort = sSort
                cargaTabla()
            ElseIf nColu = -1 Then ' pinchan en el TàG
                difRow = _miTabla_1.Rows(nFila)
                nElement = CInt(difRow.Item(1))
                RaiseEvent CambioEnTabla(nElement)
            End If
        End If
    End Sub

    Private Sub DataGridView_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        ' Only header cells with a value are painted by pintaCabecera; every other cell keeps the
        ' default painting.
        If e.Value Is Nothing Then Exit Sub

        If e.RowIndex = -1 Then
            e = braraZo.funParaDataGridView.pintaCabecera(e, Me.Font)
        End If
    End Sub

    Private Sub DataGridView_1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView_1.ColumnWidthChanged
        Dim nColu As Integer = e.Column.Index

        ' Stores user widths by column index for agregarEstiloDataGrid to reuse; widths the code
        ' sets while bMeMeto is off are not kept.
        If bMeMeto Then
            aAncho(nColu) = e.Column.Width
        End If
    End Sub

    Private Sub DataGridView_1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_1.CurrentCellChanged
        ' The row label is updated on each cell change made while bMeMeto is on.
        If bMeMeto AndAlso Not Me.DataGridView_1.CurrentCell Is Nothing AndAlso Me.DataGridView_1.CurrentCell.RowIndex >= 0 Then
            Dim cm As CurrencyManager = DirectCast(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)
            escribeEnReg(cm)

            Dim nFila As Integer = Me.DataGridView_1.CurrentCell.RowIndex
            Dim nColu As Integer = Me.DataGridView_1.CurrentCell.ColumnIndex
            ' Static per form; -10 matches no column, so the first change always places the box.
            Static nColuReal As Integer = -10
            Dim nFilaReal As Integer
            ' The search box is moved over the header of the current column, using the first
            ' displayed row to find the column's on-screen left edge and width. It is cleared only
            ' when the column changes. A grid not yet on screen has no displayed row; the box is
            ' then placed at the next change of cell.
            If nColu <> nColuReal AndAlso Me.DataGridView_1.FirstDisplayedCell IsNot Nothing Then
                nFilaReal = Me.DataGridView_1.FirstDisplayedCell.RowIndex
                Dim rect As Rectangle = Me.DataGridView_1.GetCellDisplayRectangle(nColu, nFilaReal, True)
                Me.txtCabeza_1.Left = rect.Left + Me.DataGridView_1.Left
                Me.txtCabeza_1.Width = rect.Width
                Me.txtCabeza_1.Text = ""
                nColuReal = nColu
            End If
        End If
    End Sub

    Private Sub DataGridView_1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView_1.EditingControlShowing
        Dim caja As TextBox = DirectCast(e.Control, TextBox)
        ' The editing TextBox is reused between edits; removing the handler before adding it keeps
        ' just one KeyPress handler attached.
        RemoveHandler caja.KeyPress, AddressOf validar_Keypress
        AddHandler caja.KeyPress, AddressOf validar_Keypress
    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close not started with bCerrarForm set is refused, and the cancel path runs
        ' instead and hides the form if it may go. bOtraVezNo refuses one close after the user
        ' picked Cancel in the prompt.
        If bOtraVezNo Then
            bOtraVezNo = False
            e.Cancel = True
        ElseIf Not bCerrarForm Then
            ' The cancel path may already have hidden the form; this close is refused either way,
            ' so the form is not disposed.
            BAceptar_Click(Me.BAceptar_0, New EventArgs)
            bOtraVezNo = False
            e.Cancel = True
        End If
    End Sub

    Private Sub Establecer_Idioma()
        Try
            Dim oRM As System.Resources.ResourceManager
            oRM = New System.Resources.ResourceManager(GetType(frmTabla_2))

            ' The thread's UI culture is set before resources are read, so "titulo" comes in that
            ' language; any failure here ends in idiomaError.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.BAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR
            Me.elToolTip.SetToolTip(Me.BAceptar_1, funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR)
            Me.elToolTip.SetToolTip(Me.BAceptar_0, funGene.funDeclara.APLI_GENE_ITEM_CANCELAR)

            _titulo = oRM.GetString("titulo")

            ' LaCapa builds the caption from _titulo, which is empty until this runs, so the
            ' caption is built again here.
            Me.Text = _titulo & ": " & _miCapa.Nombre

            Me.elToolTip.SetToolTip(Me.btnAcc_11, "Campos de la tabla")
            Me.elToolTip.SetToolTip(Me.btnAcc_12, "Enlazar otra tabla")
            Me.elToolTip.SetToolTip(Me.chkTab_11, "Activar/desactivar el modo edición de la tabla")
        Catch ex As Exception
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        elToolTip = New ToolTip
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        ' Centred on the primary screen: with a 1920-pixel screen and an 800-pixel form, the left
        ' edge lands at 560.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                     (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                          0, 0, BoundsSpecified.Location)

        ' Button 14 has no action in btnAcc_Click.
        Me.btnAcc_14.Visible = False

        iniFormu()
        ' Under Mono the grid builds its bound columns again when the window is made, so the
        ' hidden columns and the widths that LaCapa set are set once more.
        agregarEstiloDataGrid(Me.DataGridView_1)
        ' From here on the grid handlers react, once setup is done.
        bMeMeto = True

        Dim cm As CurrencyManager = DirectCast(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)
        cm.Position = 0
        escribeEnReg(cm)
        ' Accept starts disabled unless changes are pending.
        DaButi()
    End Sub

    ''' <summary>
    ''' Searches the current column, in grid order, for the first row whose text contains the typed
    ''' text, ignoring case and surrounding spaces, and moves to that row's first visible field.
    ''' Empty text does nothing.
    ''' </summary>
    Private Sub txtCabeza_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCabeza_1.TextChanged
        Dim StxtCabeza As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        Dim nBoton As Short = funGene.funMisce.getIndex(StxtCabeza.Name)

        Dim sTextoNuevo As String = StxtCabeza.Text.Trim()
        If bMeMeto AndAlso Not sTextoNuevo = "" Then
            Dim nColuGrid As Integer
            Dim i As Integer
            Dim sValor As String
            ' bMeMeto is off while the box's text is rewritten, so the TextChanged this raises
            ' returns at once; the caret then goes to the end.
            bMeMeto = False
            Me.txtCabeza_1.Text = ""
            StxtCabeza.Text = sTextoNuevo
            StxtCabeza.SelectionStart = sTextoNuevo.Length
            bMeMeto = True
            nColuGrid = Me.DataGridView_1.CurrentCell.ColumnIndex
            ' Column 0 holds Orden and is not searched.
            If nColuGrid > 0 Then
                For Each oFila As DataRow In _miTabla_1.Rows
                    sValor = oFila.Item(nColuGrid).ToString.ToLower
                    If sValor.Length > 0 And sValor.IndexOf(sTextoNuevo.ToLower) >= 0 Then
                        Dim nFila As Integer = oFila.Item("Orden")
                        For i = 1 To misCampos.Count - 1
                            If DirectCast(misCampos.Item(i), funGene.clsCampo).Visible Then Exit For
                        Next
                        ' Orden is one-based, so the grid row is nFila - 1, and field i sits in
                        ' column i + 1.
                        Me.DataGridView_1.CurrentCell = Me.DataGridView_1.Rows.Item(nFila - 1).Cells.Item(i + 1)
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub
#End Region

End Class
