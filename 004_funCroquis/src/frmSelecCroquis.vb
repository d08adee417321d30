' Lets the user pick one well sketch from the project's list, shown in a read-only grid, and also
' edit or delete sketches from it. On load the form localizes its texts, builds a DataTable whose
' ID column holds each sketch's 1-based position in the project list, binds it through a sorted
' DataView, and draws the current sketch on picMapa whenever the current row moves. Search,
' filter, the arrow buttons and sorting by the chosen field all act on that view. Edit and delete
' map the current row back to the list through ID and then rebuild the table. Accept, Cancel or a
' row double-click close the form with a dialog result, and CroquisSeleccinado then turns the
' current row into a sketch.
Imports funGene
Imports funHidro
Imports braraZo

Public Class frmSelecCroquis
    Inherits braraZo.ctlFormRelleno
#Region "PROPIEDADES"
    ''' <summary>
    ''' Una instancia del objeto para ser usada como instancia por defecto
    ''' </summary>
    Private Shared ChildInstance As frmSelecCroquis = Nothing

    ''' <summary>
    ''' El proyecto de trabajo
    ''' </summary>
    Private miProyecto As clsProyectoCroquis

    ''' <summary>
    ''' Filled from miProyecto.LosCroquis by cargaTabla. Each row's ID is the sketch's 1-based
    ''' position in that list, which is how every selection is mapped back to a sketch.
    ''' </summary>
    Private miTabla_1 As DataTable
    ''' <summary>
    ''' View the grid is bound to. Its Sort and RowFilter decide the order and subset of rows shown,
    ''' so a grid row index need not equal ID minus one.
    ''' </summary>
    Private dv_1 As DataView = Nothing      'Dataview

    ''' <summary>
    ''' While False, escribeEnTSTB, CurrentCellChanged and row double-click do nothing. It is
    ''' cleared around table reloads and filter changes so the intermediate current-row moves
    ''' neither redraw the sketch nor rewrite the position text, and it is set True once loading
    ''' ends.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set only by the accept and cancel buttons. When it is False, FormClosing forces
    ''' DialogResult.Cancel, so closing the window any other way counts as a cancel.
    ''' </summary>
    Private bCerrarForm As Boolean = False

    ''' <summary>
    ''' Para mostrar los tooltip de los botones del toolbar
    ''' </summary>
    Private elToolTip As ToolTip

    ''' <summary>
    ''' Draws the current well's sketch on picMapa, as frmPintaCroquis does on its own.
    ''' </summary>
    Private miGrafico As clsPintaCroquis

    ''' <summary>
    ''' Reads ID from the current grid row rather than using the row index, because sorting or
    ''' filtering reorders the view; with ID 3 it returns LosCroquis(2). Returns Nothing when there
    ''' is no table, no rows, no current cell, or an ID beyond the list's count.
    ''' </summary>
    Public ReadOnly Property CroquisSeleccinado() As clsPozoCroquis
        Get
            Dim elCroquis As clsPozoCroquis = Nothing

            If miTabla_1 IsNot Nothing Then
                If miTabla_1.Rows.Count > 0 _
                    AndAlso DataGridView_1.CurrentCell IsNot Nothing Then
                    If DataGridView_1.CurrentCell.RowIndex >= 0 Then
                        Dim indi As Integer
                        Dim ind As Integer

                        ind = DataGridView_1.CurrentCell.RowIndex

                        indi = CInt(DataGridView_1.Rows(ind).Cells("ID").Value)
                        If indi <= miProyecto.LosCroquis.Count Then
                            elCroquis = miProyecto.LosCroquis(indi - 1)
                        End If
                    End If
                End If
            End If
            Return elCroquis
        End Get
    End Property

#End Region


#Region "METODOS"
    Public Sub New(ByVal elProyecto As clsProyectoCroquis)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        miProyecto = elProyecto

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    ''' <summary>
    ''' Reuses the one live form and builds a new one only when none exists or the last one was
    ''' disposed. elProyecto is therefore used only in that case, and a reused form keeps the
    ''' project it was created with.
    ''' </summary>
    Public Shared Function Instance(ByVal elProyecto As clsProyectoCroquis) As frmSelecCroquis

        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmSelecCroquis(elProyecto)
        End If

        ChildInstance.BringToFront()

        Return ChildInstance

    End Function

    ''' <summary>
    ''' Must run before iniFormu, which copies the tooltips of cmdBoton_12 and cmdBoton_13 into the
    ''' context menu items.
    ''' </summary>
    Private Sub Establecer_Idioma()

        Try
            Dim laTraduccion As New Resources.ResourceManager(GetType(frmSelecCroquis))
            ' The UI culture is set before any GetString call so the resources come in that
            ' language. Any failure, such as an unknown culture name, goes to idiomaError and the
            ' remaining texts stay as they were.
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(IdiomaDeLaLibreria)

            Me.Text = laTraduccion.GetString("titulo")

            Me.cmdBoton_0.ToolTipText = APLI_GENE_ITEM_ACEPTAR
            Me.cmdBoton_1.ToolTipText = APLI_GENE_ITEM_CANCELAR

            Me.cmdBoton_11.ToolTipText = laTraduccion.GetString("cmdBoton_11")
            Me.cmdBoton_12.ToolTipText = laTraduccion.GetString("cmdBoton_12")
            Me.cmdBoton_13.ToolTipText = laTraduccion.GetString("cmdBoton_13")

            Me.tsb_Flecha_1.ToolTipText = laTraduccion.GetString("tsb_Flecha_1")
            Me.tsb_Flecha_2.ToolTipText = laTraduccion.GetString("tsb_Flecha_2")
            Me.tsb_Flecha_3.ToolTipText = laTraduccion.GetString("tsb_Flecha_3")
            Me.tsb_Flecha_4.ToolTipText = laTraduccion.GetString("tsb_Flecha_4")


            Me.cmdBoton_21.ToolTipText = laTraduccion.GetString("cmdBoton_21")
            Me.cmdBoton_22.ToolTipText = laTraduccion.GetString("cmdBoton_22")

            ' Column titles are reapplied only once the grid is bound. On the first load the grid
            ' has no source yet, and agregarEstiloDataGrid sets the titles later.
            If Me.DataGridView_1.DataSource IsNot Nothing Then
                Me.agregarEstiloGrid_Titulos(Me.DataGridView_1)
            End If

        Catch ex As Exception
            idiomaError(IdiomaDeLaLibreria)

        End Try

    End Sub

    ''' <summary>
    ''' Builds a fresh, empty table named after the grid's Tag, so the Tag must be set first, as
    ''' iniFormu does. It then applies the grid look and binds a read-only view sorted by ID; rows
    ''' are added afterwards by cargaTabla.
    ''' </summary>
    Private Sub actualizaGrid()

        ' Create a new DataSet.  
        Dim miDS_1 As New DataSet("MiDataSet")
        ' Create a new DataTable.
        miTabla_1 = New DataTable(DataGridView_1.Tag.ToString)


        ' Creamos columnas
        miTabla_1.Columns.Add("ID", GetType(Integer))
        ' The order of these seven columns is relied on by index in agregarEstiloDataGrid and
        ' agregarEstiloGrid_Titulos, and by ordinal in the column menu built in iniFormu, so
        ' adding or moving one means changing all three.
        miTabla_1.Columns.Add("INVENTA", GetType(String))
        miTabla_1.Columns.Add("NOMBRE", GetType(String))
        miTabla_1.Columns.Add("PROFUNDIDAD", GetType(Single))
        miTabla_1.Columns.Add("NIVEL", GetType(Single))
        ' Kept as text in dd/MM/yyyy form, so sorting on it compares the day first: 02/01/2020
        ' sorts before 15/12/2019.
        miTabla_1.Columns.Add("FECHA", GetType(String))
        miTabla_1.Columns.Add("OBSERVA", GetType(String))

        miDS_1.Tables.Add(miTabla_1)

        ' Appearance is set before the grid gets its data source.
        marcaTendencia()

        ' Create DataView
        dv_1 = miDS_1.Tables(DataGridView_1.Tag.ToString).DefaultView

        'Ponemos los estilos del dataview
        dv_1.AllowDelete = False
        dv_1.AllowEdit = False
        dv_1.AllowNew = False

        'Marcamos el orden
        dv_1.Sort = "ID"

        ' Sets the source of the data in the datagridview.
        DataGridView_1.DataSource = dv_1

        'Ponemos estilo del datagrid
        agregarEstiloDataGrid(DataGridView_1)

        ' Only the local reference is dropped; the table and view stay reachable through miTabla_1
        ' and dv_1.
        miDS_1 = Nothing

    End Sub

    ''' <summary>
    ''' Styles the seven bound columns by position. ID is hidden and unsortable; code, name, date
    ''' and remarks can be sorted by header click, while depth and level cannot. Widths are fixed in
    ''' pixels, except ID, which takes its minimum width. It ends by setting the titles.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        Dim i As Integer = 0
        Dim col As DataGridViewColumn

        col = Grid.Columns(i)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = True
        col.Width = col.MinimumWidth
        col.Visible = False

        i += 1

        col = Grid.Columns(i)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.SortMode = DataGridViewColumnSortMode.Automatic
        col.ReadOnly = True
        col.Width = 80

        i += 1

        col = Grid.Columns(i)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        col.SortMode = DataGridViewColumnSortMode.Automatic
        col.ReadOnly = True
        col.Width = 210

        i += 1

        col = Grid.Columns(i)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = True
        col.Width = 70

        i += 1

        col = Grid.Columns(i)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = True
        col.Width = 60

        i += 1

        col = Grid.Columns(i)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.SortMode = DataGridViewColumnSortMode.Automatic
        col.ReadOnly = True
        col.Width = 75

        i += 1

        col = Grid.Columns(i)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        col.SortMode = DataGridViewColumnSortMode.Automatic
        col.ReadOnly = True
        col.Width = 250

        agregarEstiloGrid_Titulos(Grid)

    End Sub

    ''' <summary>
    ''' Sets titles by position, matching the table's column order, and gives depth and level a
    ''' second line with the unit in metres. Establecer_Idioma also calls it to retranslate the
    ''' headers.
    ''' </summary>
    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Dim i As Integer = 0

        Grid.Columns(i).HeaderText = "ID"
        i += 1

        Grid.Columns(i).HeaderText = APLI_GENE_ITEM_CODIGO.ToUpperFirst
        i += 1

        Grid.Columns(i).HeaderText = APLI_GENE_ITEM_NOMBRE.ToUpperFirst
        i += 1

        Grid.Columns(i).HeaderText = APLI_HIDRO_ITEM_PROFUN.ToUpperFirst & vbNewLine & "(m)"
        i += 1

        Grid.Columns(i).HeaderText = APLI_HIDRO_ITEM_NIVEL.ToUpperFirst & vbNewLine & "(m)"
        i += 1

        Grid.Columns(i).HeaderText = APLI_GENE_ITEM_FECHA.ToUpperFirst
        i += 1

        Grid.Columns(i).HeaderText = APLI_GENE_ITEM_OBSERVA.ToUpperFirst
    End Sub

    ''' <summary>
    ''' Scans grid rows from nDesde for the first one whose cell, in the column named by cmbCampos,
    ''' contains the typed text, ignoring case; both sides first pass through quitaParaLike. Null
    ''' cells are skipped. The match is selected, scrolled to the top and made the current position,
    ''' which also updates the position text and the drawing.
    ''' </summary>
    Private Sub busquedaRegular(ByVal nDesde As Integer)
        Dim cmEstaGrid As CurrencyManager
        Dim miFila As DataGridViewRow

        Dim elCampo As String = cmbCampos.Text
        Dim cad As String = quitaParaLike(ToolStripTextBox2.Text)
        Dim bEncontrado As Boolean = False

        If elCampo IsNot Nothing Then
            ' No field chosen means no search.
            If elCampo.Trim = "" Then
                Exit Sub
            End If

            For i As Integer = nDesde To DataGridView_1.RowCount - 1
                miFila = DataGridView_1.Rows(i)
                If Not IsDBNull(miFila.Cells(elCampo).Value) Then
                    ' With an empty search box the pattern is "**", which matches any non-null
                    ' value, so the first such row from nDesde is taken.
                    If quitaParaLike(CStr(miFila.Cells(elCampo).Value)).ToUpper Like ("*" & cad & "*").ToUpper Then

                        DataGridView_1.ClearSelection()
                        miFila.Selected = True

                        DataGridView_1.FirstDisplayedScrollingRowIndex = miFila.Index

                        ' The grid's current row follows the CurrencyManager of dv_1, so setting
                        ' its Position is what moves the current row; selection alone does not.
                        cmEstaGrid = CType(DataGridView_1.BindingContext(dv_1), CurrencyManager)
                        cmEstaGrid.Position = miFila.Index

                        Me.escribeEnTSTB(cmEstaGrid)

                        bEncontrado = True
                        Exit For
                    End If
                End If
            Next

            ' Wraps around once. With 5 rows, a search starting at row 4 whose only match is row 1
            ' finds nothing, then restarts at 0 and lands on row 1. The restart passes 0, so it
            ' never recurses again.
            If Not bEncontrado Then
                If nDesde > 0 Then
                    busquedaRegular(0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears and refills the table from the project's list in list order, numbering ID from 1.
    ''' After any removal the IDs are therefore renumbered and again equal the list position plus
    ''' one.
    ''' </summary>
    Private Sub cargaTabla()
        Dim miFila As DataRow

        Dim nInde As Integer = 0

        miTabla_1.Rows.Clear()
        For Each elCroquis As clsPozoCroquis In miProyecto.LosCroquis
            nInde = nInde + 1

            miFila = miTabla_1.NewRow

            miFila("ID") = nInde
            ' The inventory code is shown as Hoja, Octante and Punto joined by hyphens.
            miFila("INVENTA") = elCroquis.Hoja & "-" & elCroquis.Octante & "-" & elCroquis.Punto
            miFila("NOMBRE") = elCroquis.NombreCroquis
            miFila("PROFUNDIDAD") = elCroquis.ProfundidadPozo
            miFila("NIVEL") = elCroquis.NivelPiezometrico
            miFila("FECHA") = Format(elCroquis.FechaDatos, "dd/MM/yyyy")
            miFila("OBSERVA") = elCroquis.ObservacionesCroquis

            miTabla_1.Rows.Add(miFila)
            miFila = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Each column entry in the right-click menu stores that column's ordinal in Tag. Each mouse
    ''' press toggles the column's visibility and keeps the check mark equal to it.
    ''' </summary>
    Private Sub cms_campo(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim cms_0 As New ToolStripMenuItem
        cms_0 = CType(sender, ToolStripMenuItem)

        Dim ind As Integer
        Dim bVis As Boolean

        ind = CInt(cms_0.Tag)
        bVis = cms_0.Checked
        DataGridView_1.Columns(ind).Visible = Not bVis
        cms_0.Checked = Not bVis

    End Sub

    ''' <summary>
    ''' Decides whether edit and delete apply. It returns True only when the view exists, the grid
    ''' has rows, a row is selected and the current cell has a valid row. Reading RowIndex of a
    ''' missing current cell throws, and the Catch turns that into False. The new button depends
    ''' only on the view existing.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bData As Boolean = False
        Dim bFila As Boolean

        Try
            bData = If(dv_1 IsNot Nothing AndAlso DataGridView_1.Rows.Count > 0 AndAlso DataGridView_1.SelectedRows.Count > 0, True, False)
            bFila = If(Not bData OrElse DataGridView_1.CurrentCell.RowIndex < 0, False, True)

            bData = If(bFila, True, False)

        Catch ex As Exception

            bData = False
        End Try

        cmdBoton_11.Enabled = If(dv_1 Is Nothing, False, True)
        cmdBoton_12.Enabled = bData
        cmdBoton_13.Enabled = bData

        Return bData
    End Function

    ''' <summary>
    ''' Draws the current sketch through miGrafico, or clears the picture box when
    ''' CroquisSeleccinado returns Nothing.
    ''' </summary>
    Private Sub dibujaCroquis()
        Dim elCroquis As clsPozoCroquis

        elCroquis = Me.CroquisSeleccinado

        ' A well without sketch data leaves the box cleared, as does no current well.
        If elCroquis IsNot Nothing Then
            miGrafico.Croquis = elCroquis
            miGrafico.creaDibujo()
        Else
            miGrafico.borraLienzo()
        End If
    End Sub

    ''' <summary>
    ''' Shows the one-based position, the APLI_GENE_ITEM_PREPOSI_DE text and the row count; Position
    ''' 2 with 10 rows gives 3, that text, then 10. It then redraws the sketch, and it does nothing
    ''' while bMeMeto is False.
    ''' </summary>
    Private Sub escribeEnTSTB(ByVal cm As CurrencyManager)
        If bMeMeto Then
            If Me.DataGridView_1.CurrentCell IsNot Nothing _
                AndAlso DataGridView_1.CurrentCell.RowIndex >= 0 Then
                Me.ToolStripTextBox1.Text = (cm.Position + 1).ToString & " " & APLI_GENE_ITEM_PREPOSI_DE & " " & cm.Count.ToString
            Else
                Me.ToolStripTextBox1.Text = ""
            End If
            dibujaCroquis()

        End If
    End Sub

    ''' <summary>
    ''' With bConFiltro True and some text typed, filters the view on the chosen column: text
    ''' columns by containment, others by equality. For example, NOMBRE with pozo gives [NOMBRE]
    ''' like '%pozo%', and NIVEL with 12 gives [NIVEL] = 12. With bConFiltro False, or an empty box,
    ''' the filter string stays empty and RowFilter is cleared.
    ''' </summary>
    Private Sub filtroRegular(ByVal bConFiltro As Boolean)
        Dim elFiltro As String = ""
        Dim cam As String = cmbCampos.Text
        Dim cad As String = quitaParaLike(ToolStripTextBox2.Text)

        If bConFiltro Then
            If cad.Trim.Length > 0 Then
                If dv_1.Table.Columns(cam).DataType.Name.ToLower = "string" Then
                    elFiltro = "[" & cam & "] like '%" & cad & "%'"
                Else
                    elFiltro = "[" & cam & "] = " & cad
                End If
            End If
        End If

        ' Row moves caused by the filter change must not redraw or write the position. The flag is
        ' restored below, and the text and drawing are then refreshed once.
        bMeMeto = False
        Try
            ' Errors here, such as a non-numeric value for a numeric column or no current cell,
            ' are ignored, and the buttons and position are still refreshed afterwards.
            dv_1.RowFilter = elFiltro
            If Not bConFiltro Then
                ' After the filter is cleared, searching from the top brings the current row back
                ' to the first row matching the typed text.
                busquedaRegular(0)
            End If
            DataGridView_1.Rows(DataGridView_1.CurrentCell.RowIndex).Selected = True
        Catch ex As Exception

        End Try


        Me.DaButi()
        bMeMeto = True
        Me.escribeEnTSTB(CType(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager))
    End Sub

    ''' <summary>
    ''' Order matters here. The Tag names the table before actualizaGrid builds it, cargaTabla fills
    ''' it, and the context menu then reads the column list and the tooltips set earlier by
    ''' Establecer_Idioma.
    ''' </summary>
    Private Sub iniFormu()
        Dim miMenu As ToolStripMenuItem
        Dim dcElCampo As DataColumn


        'Referenciado
        Me.DataGridView_1.Tag = "Croquis"
        Me.actualizaGrid()
        Me.cargaTabla()

        ' The drawing object paints into picMapa at twice the size, without keeping the sketch's
        ' width-to-height ratio.
        miGrafico = New clsPintaCroquis(miProyecto, Nothing) With {.bConservarRelacionAnchoAlto = False, .factorAumentoDibujo = 2}
        miGrafico.Lienzo = picMapa

        'Ponemos los ContextMenuStrip
        cmbCampos.Items.Clear()
        ContextMenuStrip1.Items.Clear()

        'Menú editar
        miMenu = New ToolStripMenuItem
        miMenu.Name = "mnuModifica"
        miMenu.Text = Me.cmdBoton_12.ToolTipText
        Me.ContextMenuStrip1.Items.Add(miMenu)
        AddHandler miMenu.Click, AddressOf mnuEdita_Click
        miMenu = Nothing

        'Menú borrar
        miMenu = New ToolStripMenuItem
        miMenu.Name = "mnuBorra"
        miMenu.Text = Me.cmdBoton_13.ToolTipText
        Me.ContextMenuStrip1.Items.Add(miMenu)
        AddHandler miMenu.Click, AddressOf mnuBorra_Click
        miMenu = Nothing

        ContextMenuStrip1.Items.Add(New ToolStripSeparator)

        ' Adds one checked menu entry per column, in table order, each toggled by cms_campo. The
        ' same names fill cmbCampos, so its text is always a column name usable by search, filter
        ' and sort.
        For Each dcElCampo In miTabla_1.Columns
            miMenu = New ToolStripMenuItem(dcElCampo.ColumnName)
            miMenu.Checked = DataGridView_1.Columns(dcElCampo.Ordinal).Visible
            miMenu.Tag = dcElCampo.Ordinal
            Me.ContextMenuStrip1.Items.Add(miMenu)
            AddHandler miMenu.MouseDown, AddressOf cms_campo
            cmbCampos.Items.Add(dcElCampo.ColumnName)
            miMenu = Nothing
        Next

        ' Selecting the first entry raises SelectedIndexChanged, which sorts the view by ID.
        cmbCampos.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Sets the grid look: whole-row single selection, fixed-height bold headers, fixed-height rows
    ''' and tinted alternate rows.
    ''' </summary>
    Private Sub marcaTendencia()
        With Me.DataGridView_1
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .ColumnHeadersHeight = 40
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font, FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False

            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20

            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 221, 236, 254)
        End With
    End Sub


#End Region

    ''' <summary>
    ''' Sorts the view by the chosen field. From then on the grid order, and with it the arrow
    ''' buttons and row indexes, follow that column, while ID still maps each row to its sketch.
    ''' </summary>
    Private Sub cmbCampos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCampos.SelectedIndexChanged
        Me.dv_1.Sort = cmbCampos.Text
    End Sub

    ''' <summary>
    ''' Both buttons close the form; only the one whose index is 0 yields OK.
    ''' </summary>
    Private Sub cmdBoton_Salir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBoton_0.Click, cmdBoton_1.Click
        Dim elBoton As ToolStripButton = DirectCast(sender, ToolStripButton)
        Dim ind As Integer = getIndex(elBoton.Name)

        ' Set before DialogResult so FormClosing keeps the chosen result.
        bCerrarForm = True
        If ind = 0 Then '----------------------------------> ACEPTAR
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else '----------------------------------> CANCELAR
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Case 11 has no action, and its button is hidden on load. Cases 12 and 13 reuse the
    ''' context-menu handlers, so both paths behave the same.
    ''' </summary>
    Private Sub cmdBoton_Gestion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBoton_11.Click, cmdBoton_12.Click, cmdBoton_13.Click
        Dim elBoton As ToolStripButton = DirectCast(sender, ToolStripButton)
        Dim ind As Integer = getIndex(elBoton.Name)


        Select Case ind
            Case 11 '----------------------------------> NUEVO
            Case 12 '----------------------------------> MODIFICAR
                mnuEdita_Click(sender, e)
            Case 13 '----------------------------------> ELIMINAR
                mnuBorra_Click(sender, e)
        End Select

    End Sub

    Private Sub cmdBoton_BuscaFiltra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBoton_21.Click, _
                                                                                                        cmdBoton_22.Click
        Dim elBoton As ToolStripButton = DirectCast(sender, ToolStripButton)
        Dim ind As Integer = getIndex(elBoton.Name)

        ' Does nothing on an empty grid. The filter button toggles: when the grid shows as many
        ' rows as the table holds, no filter is taken as active and one is applied; otherwise the
        ' filter is cleared.
        If Me.DataGridView_1.Rows.Count > 0 Then

            Select Case ind
                Case 21 '----------------------------------> BUSCAR
                    ' Searching starts after the current row, so repeated presses move on to the
                    ' next match.
                    busquedaRegular(Me.DataGridView_1.CurrentRow.Index + 1)

                Case Else '----------------------------------> FILTRAR
                    'tengo que filtrar por columna y según el tipo de datos
                    filtroRegular(If(Me.dv_1.Table.Rows.Count = Me.DataGridView_1.Rows.Count, True, False))
            End Select
        End If

    End Sub

    ''' <summary>
    ''' A double-click on a data row acts as accept. The header row (-1) falls outside 0 to Count
    ''' minus one and is ignored, as is any click while bMeMeto is False.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellDoubleClick

        Dim z As Integer = e.RowIndex

        If bMeMeto Then
            If InterCerrado(Of Integer)(0, z, Me.DataGridView_1.Rows.Count - 1) Then
                cmdBoton_Salir_Click(cmdBoton_0, e)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only header cells are custom-painted, through pintaCabecera with the form's font; cells
    ''' without a value are left to default painting.
    ''' </summary>
    Private Sub DataGridView_1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        If e.Value Is Nothing Then Exit Sub

        If e.RowIndex = -1 Then 'Pintamos la cabecera
            e = pintaCabecera(e, Me.Font)

        End If

    End Sub

    ''' <summary>
    ''' Each move of the current cell updates the position text, the drawing and the button states,
    ''' unless a reload or filter change is in progress.
    ''' </summary>
    Private Sub DataGridView_1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_1.CurrentCellChanged

        If bMeMeto Then
            If Me.DataGridView_1.CurrentCell IsNot Nothing Then
                Dim cm As CurrencyManager

                ' coger el currency manager
                cm = CType(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)

                escribeEnTSTB(cm)

                Me.DaButi()

            End If

        End If

    End Sub

    ''' <summary>
    ''' A right-click opens the edit, delete and column menu at the pointer.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView_1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip1.Show(DataGridView_1, e.Location)
        End If
    End Sub

    Private Sub frmSelecCroquis_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Localizes texts, centres the form on the primary screen (X and Y only, size kept), hides the
    ''' new button, and builds and fills the grid. It then enables bMeMeto so the position text and
    ''' drawing start showing, with the first row as current.
    ''' </summary>
    Private Sub frmSelecCroquis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cm As CurrencyManager


        elToolTip = New ToolTip

        Me.Establecer_Idioma()

        Me.SetBounds((Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
        Me.cmdBoton_11.Visible = False

        Me.iniFormu()
        ' The first well is made current here, as Mono does not do it when the grid is bound.
        If DataGridView_1.Rows.Count > 0 Then DataGridView_1.CurrentCell = DataGridView_1.Item(1, 0)

        ' Until here every row move during setup was ignored. The position and drawing are now
        ' written once for row 0.
        bMeMeto = True
        cm = CType(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)
        cm.Position = 0
        escribeEnTSTB(cm)

        Me.DaButi()

    End Sub

    ''' <summary>
    ''' Reloads the table after a delete or an edit and puts the current row back at nFila.
    ''' </summary>
    Private Sub recargaTabla(ByVal nFila As Integer)
        ' Refilling the table moves the current row several times. The flag keeps those moves from
        ' redrawing until the final row is set.
        bMeMeto = False
        Me.cargaTabla()

        If DataGridView_1.Rows.Count > 0 Then
            ' Clamps the old row into the new range: deleting the last of 5 rows passes 4, and
            ' with 4 rows left the current row becomes 3.
            nFila = fMax(Of Integer)(0, fMin(Of Integer)(nFila, DataGridView_1.Rows.Count - 1))
            DataGridView_1.CurrentCell = DataGridView_1.Item(1, nFila)
            DataGridView_1.CurrentRow.Selected = True
        End If
        bMeMeto = True

        Dim cm As CurrencyManager = CType(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)
        Me.escribeEnTSTB(cm)
    End Sub

    ''' <summary>
    ''' Asks for confirmation naming the sketch, then removes it from the project, rebuilds the grid
    ''' near the same row and marks the project changed. The sketch is found through the row's ID,
    ''' not its position in the grid.
    ''' </summary>
    Private Sub mnuBorra_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim numFil As Integer
        Dim ind As Integer
        Dim llera As Windows.Forms.DialogResult
        Dim elCroquis As clsPozoCroquis

        If miTabla_1 IsNot Nothing Then
            If miTabla_1.Rows.Count > 0 _
                AndAlso DataGridView_1.CurrentCell IsNot Nothing Then
                If DataGridView_1.CurrentCell.RowIndex >= 0 Then
                    numFil = DataGridView_1.CurrentCell.RowIndex

                    ind = CInt(DataGridView_1.Rows(numFil).Cells("ID").Value)

                    elCroquis = miProyecto.LosCroquis(ind - 1)

                    llera = MessageBox.Show(APLI_GENE_AVISO86 & ": " & elCroquis.NombreCroquis, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    If llera = Windows.Forms.DialogResult.Yes Then
                        miProyecto.removeCroquis(elCroquis)

                        Me.recargaTabla(numFil)

                        miProyecto.HayCambios = True

                        Me.DaButi()

                    End If

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens frmDatosPunto on the current sketch, read-only when the inventory database cannot be
    ''' written. Changes are applied only with OK, write access and a returned point. They are then
    ''' copied into the sketch, passed to modificaPunto, put back at the same list position, and
    ''' shown by reloading the grid.
    ''' </summary>
    Private Sub mnuEdita_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim indi As Integer
        Dim ind As Integer
        Dim elCroquis As clsPozoCroquis

        If miTabla_1 IsNot Nothing Then
            If miTabla_1.Rows.Count > 0 _
                AndAlso DataGridView_1.CurrentCell IsNot Nothing Then
                If DataGridView_1.CurrentCell.RowIndex >= 0 Then

                    ind = DataGridView_1.CurrentCell.RowIndex

                    indi = CInt(DataGridView_1.Rows(ind).Cells("ID").Value)
                    If indi <= miProyecto.LosCroquis.Count Then
                        elCroquis = miProyecto.LosCroquis(indi - 1)
                        If elCroquis IsNot Nothing Then
                            Dim llera As New funHidro.frmDatosPunto(miProyecto, elCroquis, False, Not miProyecto.SePuedeEscribirBDInventario)


                            If llera.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                                If miProyecto.SePuedeEscribirBDInventario Then
                                    Dim elPunto As funHidro.clsPuntoDalronia

                                    elPunto = llera.Punto
                                    If elPunto IsNot Nothing Then
                                        elCroquis.copiaClase(elPunto)
                                        modificaPunto(miProyecto, elCroquis)

                                        ' indi - 1 is the sketch's list index, while ind is the
                                        ' grid row to restore after the reload.
                                        miProyecto.sustituyeCroquis(indi - 1, elCroquis, False)

                                        Me.recargaTabla(ind)

                                        miProyecto.HayCambios = True

                                        Me.DaButi()
                                    End If
                                End If
                            End If

                            ' The dialog is closed and disposed whatever its result.
                            llera.Close()
                            llera.Dispose()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Searches from the top on every keystroke, so the current row tracks the first match of the
    ''' text typed so far.
    ''' </summary>
    Private Sub ToolStripTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox2.TextChanged
        busquedaRegular(0)
    End Sub

    ''' <summary>
    ''' Moves the view's position to the first, previous, next or last row, clamped to the rows
    ''' shown: from position 0, previous stays at 0, and from the last row, next stays there. It
    ''' then refreshes the position text and drawing.
    ''' </summary>
    Private Sub tsb_Flecha_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_Flecha_1.Click, tsb_Flecha_2.Click, tsb_Flecha_3.Click, tsb_Flecha_4.Click
        If dv_1 IsNot Nothing Then
            Dim elBoton As ToolStripButton = DirectCast(sender, ToolStripButton)
            Dim ind As Integer = getIndex(elBoton.Name)
            Dim cm As CurrencyManager, nInd As Integer, nPos As Integer

            cm = CType(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)
            nInd = cm.Position

            Select Case ind
                Case 1 ' Primera Fila
                    nPos = 0
                Case 2 ' Fila Anterior
                    nPos = fMax(Of Integer)(0, nInd - 1)
                Case 3 ' Fila Posterior
                    nPos = fMin(Of Integer)(nInd + 1, cm.Count - 1)
                Case 4 ' Última Fila
                    nPos = cm.Count - 1
            End Select
            cm.Position = nPos

            escribeEnTSTB(cm)
        End If

    End Sub

End Class
