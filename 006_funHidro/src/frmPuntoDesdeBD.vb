' Shows the rows of the table that sacaTablaInventario returns for a clsProyectoHidro in a
' read-only grid, lets the user pick one, and hands back its key fields through dameAlgo. When the
' project allows writing, the form also adds, edits and deletes points. Load sets the localized
' texts, checks write permission and calls actualizaGrid, which binds miTabla's DefaultView (dv_1)
' and builds the context menu and the field list. Navigation, search and filtering all move the
' grid's CurrencyManager for dv_1, and escribeEnTSTB then shows the position. DaButi re-enables
' the buttons after each change, and bMeMeto silences the grid handlers during changes made in
' code.
Option Strict Off
Option Explicit On

Imports funGene
Imports funGene.clsSentenciasSQLBasicas
Imports System.Data.OleDb
Imports braraZo

Public Class frmPuntoDesdeBD
    Dim miTabla As DataTable
    Dim dv_1 As DataView = Nothing

    ''' <summary>
    ''' Gate for the double-click, header-click and current-cell handlers. It stays False until Load
    ''' finishes its setup, and it is cleared while filtering or deleting, so grid events raised by
    ''' that code do nothing.
    ''' </summary>
    Dim bMeMeto As Boolean
    ''' <summary>
    ''' Set only by the accept and cancel buttons. A close by any other route leaves it False, so
    ''' FormClosing forces Cancel.
    ''' </summary>
    Dim bCerrarForm As Boolean = False
    Dim bTodoOK As Boolean = False

    ''' <summary>
    ''' Only option 1 has key columns, a default sort and add/edit/delete behaviour. With any other
    ''' value, dameAlgo returns a one-element array holding Nothing.
    ''' </summary>
    Dim nOpcion As Byte = 1
    ''' <summary>
    ''' bSePuedeGrabar comes from compruebaEscrituraBD_Inventario at load. It gates the three
    ''' management buttons and the add/modify/delete context menu entries.
    ''' </summary>
    Dim bSePuedeGrabar, bMultiLine As Boolean
    ''' <summary>
    ''' Resource captions for the three management commands, reused as menu texts. Establecer_Idioma
    ''' fills them, so it must run before actualizaGrid builds the menu.
    ''' </summary>
    Dim sCmd_1, sCmd_2, sCmd_3 As String
    ''' <summary>
    ''' Shared by every caller of Instance, so at most one live form of this type is handed out.
    ''' </summary>
    Private Shared ChildInstance As frmPuntoDesdeBD = Nothing
    Private elProyecto As clsProyectoHidro

    ''' <summary>
    ''' Requires a current cell. With none, CurrentCell is Nothing and the access throws.
    ''' </summary>
    Public ReadOnly Property FilaActual() As DataGridViewRow
        Get
            Return Me.DataGridView_1.Rows(Me.DataGridView_1.CurrentCell.RowIndex)
        End Get
    End Property


    Public ReadOnly Property misFilas() As DataGridViewSelectedRowCollection
        Get
            Return Me.DataGridView_1.SelectedRows
        End Get
    End Property

    Sub New(ByVal ProyectoInventario As clsProyectoHidro, ByVal Opcion As Byte, ByVal titulo As String)
        MyBase.New()
        InitializeComponent()
        elProyecto = ProyectoInventario
        nOpcion = Opcion
        Me.Text = titulo
    End Sub

    ''' <summary>
    ''' For option 1, returns the current row's C_HOJA, C_OCT, C_TOMA and NOMBRE values in that
    ''' order. Option Strict Off lets the cell values convert to String implicitly.
    ''' </summary>
    Public Function dameAlgo() As String()
        Dim datos() As String = New String(0) {}

        Select Case nOpcion
            Case 1
                ReDim datos(3)
                datos(0) = Me.DataGridView_1.Rows(Me.DataGridView_1.CurrentCell.RowIndex).Cells("C_HOJA").Value
                datos(1) = Me.DataGridView_1.Rows(Me.DataGridView_1.CurrentCell.RowIndex).Cells("C_OCT").Value
                datos(2) = Me.DataGridView_1.Rows(Me.DataGridView_1.CurrentCell.RowIndex).Cells("C_TOMA").Value
                datos(3) = Me.DataGridView_1.Rows(Me.DataGridView_1.CurrentCell.RowIndex).Cells("NOMBRE").Value
            Case Else

        End Select

        Return datos
    End Function

    ''' <summary>
    ''' True only when the view is bound, has rows, one is selected and there is a current cell. Any
    ''' exception, such as CurrentCell being Nothing, counts as False. Accept needs such a row. Add
    ''' needs only a bound view plus write permission. Modify and delete need both.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim resultado As Boolean = False

        Try
            resultado = Not dv_1 Is Nothing AndAlso Me.DataGridView_1.Rows.Count > 0 _
                AndAlso Me.DataGridView_1.SelectedRows.Count > 0
            resultado = resultado AndAlso Me.DataGridView_1.CurrentCell.RowIndex >= 0
        Catch ex As Exception
            resultado = False
        End Try
        Me.cmdBoton_0.Enabled = resultado

        Me.cmdBoton_11.Enabled = bSePuedeGrabar AndAlso Not dv_1 Is Nothing
        Me.cmdBoton_12.Enabled = bSePuedeGrabar AndAlso resultado
        Me.cmdBoton_13.Enabled = bSePuedeGrabar AndAlso resultado

        Return resultado
    End Function

    ''' <summary>
    ''' An existing, undisposed form is returned as is, so the arguments of a later call are
    ''' ignored. A second call with Opcion 2 still returns the form built with the earlier option.
    ''' </summary>
    Public Overloads Shared Function Instance(ByVal ProyectoInventario As clsProyectoHidro, ByVal Opcion As Byte, ByVal titulo As String) As frmPuntoDesdeBD
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmPuntoDesdeBD(ProyectoInventario, Opcion, titulo)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    Private Sub Establecer_Idioma()
        Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPuntoDesdeBD))

        Try
            ' The UI culture is set first because rm.GetString without a culture argument reads
            ' the strings for CurrentUICulture. Any failure in this block is reported through
            ' idiomaError.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(IdiomaDeLaLibreria)
            Me.cmdBoton_0.ToolTipText = APLI_GENE_ITEM_ACEPTAR
            Me.cmdBoton_1.ToolTipText = APLI_GENE_ITEM_CANCELAR

            Me.cmdBoton_11.ToolTipText = rm.GetString("cmd_1")
            Me.cmdBoton_12.ToolTipText = rm.GetString("cmd_2")
            Me.cmdBoton_13.ToolTipText = rm.GetString("cmd_3")

            Me.tsb_Flecha_1.ToolTipText = APLI_GENE_AVISO41
            Me.tsb_Flecha_2.ToolTipText = APLI_GENE_AVISO42
            Me.tsb_Flecha_3.ToolTipText = APLI_GENE_AVISO43
            Me.tsb_Flecha_4.ToolTipText = APLI_GENE_AVISO44

            Me.ToolStripTextBox1.ToolTipText = APLI_GENE_AVISO45
            Me.ToolStripLabel1.Text = APLI_GENE_AVISO46
            Me.cmbCampos.ToolTipText = APLI_GENE_AVISO48
            Me.ToolStripButton8.ToolTipText = APLI_GENE_AVISO49
            Me.ToolStripTextBox2.ToolTipText = APLI_GENE_AVISO50
            Me.ToolStripButton9.ToolTipText = APLI_GENE_AVISO51
            sCmd_1 = rm.GetString("cmd_1")
            sCmd_2 = rm.GetString("cmd_2")
            sCmd_3 = rm.GetString("cmd_3")
        Catch ex As Exception
            idiomaError(IdiomaDeLaLibreria)
        End Try
    End Sub

    ''' <summary>
    ''' With single full-row selection, SelectedRows holds at most one row, which DaButi and
    ''' misFilas rely on.
    ''' </summary>
    Private Sub marcaTendencia()
        With Me.DataGridView_1
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .RowTemplate.Height = 20
            .AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(255, 221, 236, 254)
        End With
    End Sub

    Private Sub actualizaGrid()
        Dim nombreMenu As ToolStripMenuItem

        Dim rotulo As String = APLI_GENE_AVISO87
        ' The current cursor and a frmAviso notice are shown while the table loads. DoEvents lets
        ' the notice paint before the blocking call.
        Dim elCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        Dim frmA As New frmAviso(rotulo)
        frmA.Rotulo = rotulo
        frmA.Show()
        Application.DoEvents()

        Try
            miTabla = sacaTablaInventario(elProyecto)
            ' When no table comes back, dv_1 stays as it was, so the first load leaves it Nothing
            ' and DaButi keeps the buttons disabled.
            If Not miTabla Is Nothing Then

                marcaTendencia()

                ' The view is read-only, so rows change only through miTabla.Rows in the add, edit
                ' and delete handlers.
                dv_1 = miTabla.DefaultView
                dv_1.AllowDelete = False
                dv_1.AllowEdit = False
                dv_1.AllowNew = False

                If Me.nOpcion = 1 Then
                    ' Groups rows by the four key columns.
                    dv_1.Sort = "C_HOJA,C_OCT,C_TOMA,NOMBRE"
                End If

                Me.DataGridView_1.DataSource = dv_1

                Dim cm As CurrencyManager
                cm = Me.DataGridView_1.BindingContext(dv_1)
                escribeEnTSTB(cm)
                ' Both lists are cleared so a reload does not duplicate entries.
                Me.cmbCampos.Items.Clear()
                Me.ContextMenuStrip1.Items.Clear()

                ' The menu holds the management entries, then a separator, then one checkable item
                ' per table column.
                If bSePuedeGrabar Then
                    nombreMenu = New ToolStripMenuItem
                    nombreMenu.Name = "mnuAlta"
                    nombreMenu.Text = sCmd_1
                    Me.ContextMenuStrip1.Items.Add(nombreMenu)
                    AddHandler nombreMenu.Click, AddressOf mnuAltaModi_Click
                    nombreMenu = Nothing

                    nombreMenu = New ToolStripMenuItem
                    nombreMenu.Name = "mnuModifica"
                    nombreMenu.Text = sCmd_2
                    Me.ContextMenuStrip1.Items.Add(nombreMenu)
                    AddHandler nombreMenu.Click, AddressOf mnuAltaModi_Click
                    nombreMenu = Nothing

                    nombreMenu = New ToolStripMenuItem
                    nombreMenu.Name = "mnuBorra"
                    nombreMenu.Text = sCmd_3
                    Me.ContextMenuStrip1.Items.Add(nombreMenu)
                    AddHandler nombreMenu.Click, AddressOf mnuBorra_Click
                    nombreMenu = Nothing

                    Me.ContextMenuStrip1.Items.Add(New ToolStripSeparator)
                End If

                Dim dC As DataColumn
                For Each dC In miTabla.Columns
                    nombreMenu = New ToolStripMenuItem(dC.ColumnName)
                    nombreMenu.Checked = Me.DataGridView_1.Columns(dC.Ordinal).Visible
                    ' The Tag keeps the column ordinal, which cms_campo uses as a grid column
                    ' index. This relies on the grid's columns following the table's column order.
                    nombreMenu.Tag = dC.Ordinal
                    Me.ContextMenuStrip1.Items.Add(nombreMenu)
                    AddHandler nombreMenu.MouseDown, AddressOf cms_campo
                    Me.cmbCampos.Items.Add(dC.ColumnName)
                    nombreMenu = Nothing
                Next
                ' Selecting the first field raises SelectedIndexChanged, which sorts dv_1 by that
                ' column and replaces the four-key sort set above.
                Me.cmbCampos.SelectedIndex = 0
            End If

        Catch ex As Exception
            ' Errors are shown and swallowed, so the notice and cursor below are restored in every
            ' case.
            rotulo = Err.Source() + "   " + CStr(Err.Number()) + "   " + Err.Description()
            MsgBox("procedure: frmPuntoDesdeBD.actualizaGrid " + rotulo)
        End Try
        frmA.cerrarMe()
        frmA = Nothing
        Me.Cursor = elCursor
    End Sub

    ''' <summary>
    ''' Each MouseDown flips both the grid column's visibility and the menu item's check mark,
    ''' keeping them in step.
    ''' </summary>
    Private Sub cms_campo(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim datoMenu As New ToolStripMenuItem
        datoMenu = sender
        Dim nIndice As Integer = datoMenu.Tag
        If datoMenu.Checked Then
            Me.DataGridView_1.Columns(nIndice).Visible = False
            datoMenu.Checked = False
        Else
            If Not datoMenu.Checked Then
                Me.DataGridView_1.Columns(nIndice).Visible = True
                datoMenu.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a one-based position out of the row count. Position 0 of 25 rows reads "1", the
    ''' preposition, then "25".
    ''' </summary>
    Private Sub escribeEnTSTB(ByVal cm As CurrencyManager)
        With Me.ToolStripTextBox1
            .Text = (cm.Position + 1).ToString + " " + APLI_GENE_ITEM_PREPOSI_DE + " " + cm.Count.ToString
        End With
    End Sub

    ''' <summary>
    ''' Does a case-insensitive contains match on the chosen column from row nDesde. The first match
    ''' is selected, scrolled into view and made current. Both the cell text and the search text go
    ''' through quitaParaLike so they compare alike. An empty search text becomes "**", which
    ''' matches the first non-null cell.
    ''' </summary>
    Private Sub busquedaRegular(ByVal nDesde As Integer)
        Dim sCampo, sBusca As String
        Dim fila As DataGridViewRow
        Dim bEncontrado, bEnLaColumna As Boolean

        sCampo = Me.cmbCampos.Text
        sBusca = quitaParaLike(Me.ToolStripTextBox2.Text)
        bEncontrado = False

        ' Without a chosen field there is no column to search.
        If sCampo Is Nothing OrElse sCampo.Trim = "" Then
            Exit Sub
        End If

        For n As Integer = nDesde To DataGridView_1.RowCount - 1
            fila = Me.DataGridView_1.Rows(n)
            ' Null cells never match.
            bEnLaColumna = Not IsDBNull(fila.Cells(sCampo).Value)
            If bEnLaColumna Then bEnLaColumna = quitaParaLike(CStr(fila.Cells(sCampo).Value)).ToUpper Like ("*" + sBusca + "*").ToUpper

            If bEnLaColumna Then
                Me.DataGridView_1.ClearSelection()
                fila.Selected = True

                Me.DataGridView_1.FirstDisplayedScrollingRowIndex = fila.Index()

                Dim cm As CurrencyManager
                cm = Me.DataGridView_1.BindingContext(dv_1)

                ' Grid rows follow dv_1's order because the grid is bound to it, so the grid index
                ' is a valid CurrencyManager position.
                cm.Position = fila.Index
                escribeEnTSTB(cm)

                bEncontrado = True
                Exit For
            End If
        Next

        ' Wraps around once. Starting at row 7 with the only match at row 2, the first pass fails
        ' and the call with 0 finds row 2. Because nDesde is then 0, there is no further
        ' recursion.
        If Not bEncontrado Then
            If nDesde > 0 Then
                'buscar desde el principio
                busquedaRegular(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With bConFiltro and non-empty text, builds a RowFilter. Choosing C_HOJA and typing 12 gives
    ''' "[C_HOJA] like '%12%'". Non-string columns get an equality test with the text as typed.
    ''' Otherwise the filter is cleared and the search reruns from the top to find the matching row
    ''' again.
    ''' </summary>
    Private Sub filtroRegular(ByVal bConFiltro As Boolean)
        Dim filtro As String = ""
        Dim sCampo, sBusca As String
        sCampo = Me.cmbCampos.Text
        sBusca = quitaParaLike(Me.ToolStripTextBox2.Text)
        If bConFiltro AndAlso sBusca.Trim.Length > 0 Then
            Dim tipo As String = dv_1.Table.Columns(sCampo).DataType.Name.ToLower
            If tipo = "string" Then
                filtro = "[" + sCampo + "] like '%" + sBusca + "%'"
            Else
                filtro = "[" + sCampo + "] = " + sBusca
            End If
        End If

        ' Handlers are muted while the view re-filters. Exceptions, such as a rejected filter
        ' expression or no current cell, are ignored, and the buttons are refreshed afterwards
        ' because the row count may have changed.
        Me.bMeMeto = False
        Try
            dv_1.RowFilter = filtro
            If Not bConFiltro Then busquedaRegular(0)
            Me.DataGridView_1.Rows(Me.DataGridView_1.CurrentCell.RowIndex).Selected = True
        Catch ex As System.Exception
        End Try
        Me.DaButi()
        Me.bMeMeto = True

    End Sub

    ''' <summary>
    ''' A header double-click has RowIndex -1. The row index goes to InterCerrado with bounds 0 and
    ''' the last index, and passing cmdBoton_0 makes the exit handler take the OK path.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellDoubleClick
        Dim fila As Integer = e.RowIndex
        If Me.bMeMeto AndAlso InterCerrado(0, fila, Me.DataGridView_1.Rows.Count - 1) Then
            Me.cmdBoton_Salir_Click(Me.cmdBoton_0, e)
        End If
    End Sub

    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        ' Only header cells (RowIndex -1) that have a value go to pintaCabecera.
        If e.Value Is Nothing Then Exit Sub
        If e.RowIndex = -1 Then
            e = braraZo.funParaDataGridView.pintaCabecera(e, Me.Font)
        End If
    End Sub

    ''' <summary>
    ''' After a header click re-sorts the rows, the current row is selected again so the selection
    ''' follows it.
    ''' </summary>
    Private Sub DataGridView_1_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView_1.ColumnHeaderMouseClick
        If Me.bMeMeto Then
            If Me.DataGridView_1.Rows.Count > 0 AndAlso Not Me.DataGridView_1.CurrentRow Is Nothing Then
                Me.DataGridView_1.CurrentRow.Selected = True
            End If
        End If
        Me.DaButi()
    End Sub

    ''' <summary>
    ''' Keeps the position text and the buttons in step with keyboard or mouse moves, but only while
    ''' bMeMeto is set.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_1.CurrentCellChanged
        If Me.bMeMeto Then
            If Not Me.DataGridView_1.CurrentCell Is Nothing Then
                Dim cm As CurrencyManager
                cm = Me.DataGridView_1.BindingContext(dv_1)

                escribeEnTSTB(cm)
                DaButi()
            End If
        End If
    End Sub

    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView_1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.ContextMenuStrip1.Show(Me.DataGridView_1, e.Location)
        End If
    End Sub

    Private Sub DataGridView_1_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_1.Sorted

    End Sub

    Private Sub frmRegistroDesdeBD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.bCerrarForm = False Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. Establecer_Idioma runs before actualizaGrid so the menu captions exist.
    ''' bSePuedeGrabar is set first so the management menu entries get built. bMeMeto is set first
    ''' so the grid handlers react.
    ''' </summary>
    Private Sub frmRegistroDesdeBD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Height = 400
        Me.Width = 1000

        ' Centers the form on the primary screen, changing only its location.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width() - Me.Width()) \ 2, (Screen.PrimaryScreen.Bounds.Height() - Me.Height()) \ 2, 0, 0, BoundsSpecified.Location)
        Establecer_Idioma()
        Me.bSePuedeGrabar = compruebaEscrituraBD_Inventario(Me.elProyecto)

        Me.cmdBoton_11.Enabled = Me.bSePuedeGrabar
        Me.cmdBoton_12.Enabled = Me.bSePuedeGrabar
        Me.cmdBoton_13.Enabled = Me.bSePuedeGrabar

        Me.bMeMeto = True
        actualizaGrid()
        DaButi()
    End Sub

    ''' <summary>
    ''' getIndex reads the number from the button name: 0 means OK, anything else means Cancel.
    ''' bCerrarForm is set before Close so FormClosing keeps this result.
    ''' </summary>
    Private Sub cmdBoton_Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBoton_0.Click, cmdBoton_1.Click
        Dim ntsb As Integer
        Dim tsb As ToolStripButton = sender
        ntsb = getIndex(tsb.Name)
        Me.bCerrarForm = True
        If ntsb = 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Me.Close()
    End Sub

    Private Sub cmdBoton_Gestion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdBoton_11.Click _
        , cmdBoton_12.Click, cmdBoton_13.Click
        Dim ntsb As Integer
        Dim tsb As ToolStripButton = sender
        ntsb = getIndex(tsb.Name)

        ' For 11 and 12 the button itself is passed on, because mnuAltaModi_Click tells an add
        ' from an edit by the sender's identity.
        Select Case ntsb
            Case 11
                'añadir
                Me.mnuAltaModi_Click(Me.cmdBoton_11, e)
            Case 12
                'modifica
                Me.mnuAltaModi_Click(Me.cmdBoton_12, e)
            Case 13
                'borrar
                Me.mnuBorra_Click(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' An add comes from the mnuAlta menu item or cmdBoton_11. Any other sender is an edit.
    ''' bModifica means that the point dialog should open.
    ''' </summary>
    Private Sub mnuAltaModi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim nResultado As Boolean
        Dim unPunto As New clsPuntoDalronia
        Dim bEsAlta, bModifica As Boolean

        bModifica = False
        If TypeOf (sender) Is ToolStripMenuItem Then
            Dim mnu As ToolStripMenuItem = sender
            bEsAlta = mnu.Name = "mnuAlta"
        Else
            bEsAlta = sender Is Me.cmdBoton_11
        End If

        nResultado = False

        If miTabla Is Nothing Then Exit Sub

        If Me.nOpcion = 1 Then
            Dim nF As Integer

            ' For an add, the dialog opens with the new empty clsPuntoDalronia. For an edit, it opens
            ' only when buscaToma finds the point for the current row.
            If bEsAlta Then
                bModifica = True
            Else
                If miTabla.Rows.Count > 0 AndAlso Not Me.DataGridView_1.CurrentCell Is Nothing Then
                    nF = Me.DataGridView_1.CurrentCell.RowIndex
                    unPunto = buscaToma(Me.elProyecto, Me.DataGridView_1.Rows(nF))
                    bModifica = Not unPunto Is Nothing
                End If
            End If

            Dim sHoja, sOctante, sToma, sNombre As String

            If bModifica Then
                ' The old key values are kept to find the row in miTabla afterwards, and to delete
                ' the old record when the key changes.
                sHoja = unPunto.Hoja
                sOctante = unPunto.Octante
                sToma = unPunto.Punto
                sNombre = unPunto.Nombre

                Dim unFormulario As New frmDatosPunto(Me.elProyecto, unPunto, bEsAlta, False)
                If unFormulario.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    unPunto = unFormulario.Punto

                    If bEsAlta Then
                        ' A row is appended to miTabla, filled by punto2Fila, only when altaPunto
                        ' succeeds.
                        If altaPunto(elProyecto, unPunto) Then
                            Dim filaNueva As DataRow
                            filaNueva = miTabla.NewRow
                            punto2Fila(elProyecto.ConexionBDInventario, unPunto, filaNueva)
                            miTabla.Rows.Add(filaNueva)
                            filaNueva = Nothing
                        End If
                    Else
                        ' When the sheet, octant or toma changes (a name change alone does not
                        ' count), the new key is checked with compruebaExistePunto. If it is free,
                        ' the old record goes through borraPunto and the new one through
                        ' altaPunto. Otherwise modificaPunto updates the record in place. Moving a
                        ' toma onto a key that already exists shows the warning and saves nothing.
                        If unPunto.Hoja <> sHoja Or unPunto.Octante <> sOctante Or unPunto.Punto <> sToma Then
                            If compruebaExistePunto(Me.elProyecto.ConexionBDInventario, unPunto) Then
                                MessageBox.Show(APLI_HIDRO_AVISO128 & ".", APLI_GENE_AVISO37, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                nResultado = False
                            Else
                                nResultado = True
                            End If

                            If nResultado Then
                                nResultado = False
                                If borraPunto(Me.elProyecto, unPunto.IDE, sHoja, sOctante, sToma, sNombre) Then
                                    If altaPunto(Me.elProyecto, unPunto) Then
                                        nResultado = True
                                    End If
                                End If
                            End If

                        Else
                            nResultado = False
                            If modificaPunto(Me.elProyecto, unPunto) Then
                                nResultado = True
                            End If
                        End If

                        If nResultado Then
                            Dim miFila As DataRow
                            Dim filas() As DataRow

                            ' The row is found by its old key, with single quotes doubled for the
                            ' Select expression, so a'b becomes 'a''b'. The first match is updated
                            ' in place.
                            filas = miTabla.Select("C_HOJA = '" + Replace(sHoja, "'", "''") _
                                                + "'AND  C_OCT  = '" + Replace(sOctante, "'", "''") _
                                                + "'AND  C_TOMA  = '" + Replace(sToma, "'", "''") _
                                                + "'AND  NOMBRE = '" + Replace(sNombre, "'", "''") + "'")
                            miFila = filas(0)

                            miFila.BeginEdit()
                            punto2Fila(Me.elProyecto.ConexionBDInventario, unPunto, miFila)
                            miFila.EndEdit()
                        End If
                    End If

                    ' Rows may have been added or changed, so the position text and the buttons
                    ' are refreshed.
                    Dim cm As CurrencyManager
                    cm = Me.DataGridView_1.BindingContext(dv_1)
                    escribeEnTSTB(cm)
                    DaButi()
                End If
                ' The dialog is closed and disposed whether or not it returned OK.
                unFormulario.Close()
                unFormulario.Dispose()

            End If
        End If
    End Sub

    ''' <summary>
    ''' After a Yes confirmation, the four key values are read from the current grid row. They are
    ''' passed to borraPunto and used to find and remove the matching row from miTabla.
    ''' </summary>
    Private Sub mnuBorra_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mB As MsgBoxResult
        Dim nF As Integer
        Dim fila As DataRow

        If miTabla Is Nothing Then Exit Sub
        If miTabla.Rows.Count <= 0 Then Exit Sub
        If Me.DataGridView_1.CurrentCell Is Nothing Then Exit Sub

        mB = MsgBox(APLI_GENE_AVISO86, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, APLI_GENE_ITEM_CONFIRMAR)
        If mB <> MsgBoxResult.Yes Then Exit Sub

        ' Handlers are muted while the current row changes under the removal.
        Me.bMeMeto = False
        nF = Me.DataGridView_1.CurrentCell.RowIndex

        If Me.nOpcion = 1 Then
            Dim sHoja As String = Me.DataGridView_1.Rows(nF).Cells("C_HOJA").Value
            Dim sOctante As String = Me.DataGridView_1.Rows(nF).Cells("C_OCT").Value
            Dim sToma As String = Me.DataGridView_1.Rows(nF).Cells("C_TOMA").Value
            Dim sNombre As String = Me.DataGridView_1.Rows(nF).Cells("NOMBRE").Value
            borraPunto(Me.elProyecto, sHoja, sOctante, sToma, sNombre)

            Dim filas() As DataRow
            filas = miTabla.Select("C_HOJA = '" + Replace(sHoja, "'", "''") _
                                + "'AND  C_OCT  = '" + Replace(sOctante, "'", "''") _
                                + "'AND  C_TOMA  = '" + Replace(sToma, "'", "''") _
                                + "'AND  NOMBRE = '" + Replace(sNombre, "'", "''") + "'")
            fila = filas(0)

            miTabla.Rows.Remove(fila)
        End If

        ' The row that becomes current after the removal is selected so DaButi sees a selection.
        If Me.DataGridView_1.Rows.Count > 0 Then
            Me.DataGridView_1.CurrentRow.Selected = True
        End If

        Me.bMeMeto = True

        Dim cm As CurrencyManager
        cm = Me.DataGridView_1.BindingContext(dv_1)
        escribeEnTSTB(cm)
        DaButi()
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        If Me.DataGridView_1.Rows.Count > 0 Then
            ' Searching starts just after the current row, so repeated clicks walk through the
            ' matches and busquedaRegular wraps to the top.
            busquedaRegular(If(Me.DataGridView_1.CurrentRow Is Nothing, 0, Me.DataGridView_1.CurrentRow.Index + 1))
        End If
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        Static sCampoAntes As String = ""
        Dim bDaIgual As Boolean
        ' When the grid shows every table row, no filter is active and the click applies one.
        ' Otherwise the click clears it. With 40 rows and 6 shown, the next click shows all 40
        ' again. A filter that keeps every row is treated as no filter.
        bDaIgual = Me.dv_1.Table.Rows.Count = Me.DataGridView_1.Rows.Count
        filtroRegular(bDaIgual)
    End Sub

    Private Sub cmbCampos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCampos.SelectedIndexChanged
        ' Choosing a search field also sorts the view by that column.
        Me.dv_1.Sort = Me.cmbCampos.Text
    End Sub

    Private Sub ToolStripTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox2.TextChanged
        ' Searches as the user types, always from the first row.
        busquedaRegular(0)
    End Sub

    ''' <summary>
    ''' Buttons 1 to 4 go to the first, previous, next and last row. For previous and next, the new
    ''' position passes through fMax with 0 and fMin with Count - 1. With 10 rows, last sets
    ''' position 9.
    ''' </summary>
    Private Sub tsb_Flecha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_Flecha_1.Click, tsb_Flecha_2.Click, tsb_Flecha_3.Click, tsb_Flecha_4.Click
        If dv_1 Is Nothing Then Exit Sub

        Dim nTSB, nPos, nNewPos As Integer
        Dim cm As CurrencyManager
        Dim tsb As ToolStripButton = sender
        nTSB = getIndex(tsb.Name)

        cm = Me.DataGridView_1.BindingContext(dv_1)
        nPos = cm.Position

        Select Case nTSB
            Case 1
                nNewPos = 0
            Case 2
                nNewPos = fMax(Of Integer)(0, nPos - 1)
            Case 3
                nNewPos = fMin(Of Integer)(nPos + 1, cm.Count - 1)
            Case 4
                nNewPos = cm.Count - 1
        End Select

        cm.Position = nNewPos
        escribeEnTSTB(cm)

    End Sub
End Class
