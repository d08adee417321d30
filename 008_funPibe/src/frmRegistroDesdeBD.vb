' Shows the rows of a query, chosen by the option given to the constructor, in a read-only grid.
' The user can browse, search, filter, hide columns and pick one record, and the form returns OK
' or Cancel as its dialog result. Load sets the captions, derives the menu flags from the option
' and calls actualizaGrid, which fills miTabla and binds its view dv_1. Navigation, the record
' counter and search then work through the grid's CurrencyManager for dv_1. In point-selection
' mode the user can also add, edit and delete: each change is written to the database first and
' only then copied into miTabla, so the grid updates without a new query.
Option Explicit On

Imports funGene
Imports funGene.funDeclara
Imports funGene.funGlobal
Imports funGene.funADO
Imports funGene.funCadenas
Imports funGene.braraZo
Imports braraZo.funParaDataGridView
Imports braraZo.funParaListboxes
Imports funGene.funDatosDG
Imports funGene.funMisce
Imports funGene.funMates
Imports funHidro.funDeclara
Imports funHidro.funInventario


Public Class frmRegistroDesdeBD

    ''' <summary>
    ''' Live instance handed out by Instance; replaced only once it has been disposed.
    ''' </summary>
    Private Shared ChildInstance As frmRegistroDesdeBD = Nothing

    ''' <summary>
    ''' Query result for the current option; add, edit and delete change its rows directly so the
    ''' bound view follows without a reload.
    ''' </summary>
    Private miTabla As DataTable
    ''' <summary>
    ''' Stays Nothing until actualizaGrid binds a table; DaButi, navigation and filtering check it
    ''' before using it.
    ''' </summary>
    Private dv_1 As DataView = Nothing

    ''' <summary>
    ''' When False, the handlers for current-cell change, header click and double click do nothing;
    ''' filtroRegular and mnuBorra_Click clear it while they change rows and set it back afterwards.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set only by the Accept and Cancel buttons; any other close leaves it False, so FormClosing
    ''' forces a Cancel result.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private bTodoOK As Boolean = False

    ''' <summary>
    ''' Chooses the query, the initial sort, the keys dameAlgo returns and which editing actions are
    ''' offered.
    ''' </summary>
    Private nOpcion As registroDesdeBD

    ''' <summary>
    ''' Connection used by every query and database helper here, built by clonaClase from the one
    ''' passed in, or new when none is passed.
    ''' </summary>
    Private miConexion As clsConexBD

    ''' <summary>
    ''' Built by sacaConsulta from nOpcion; when it is blank the grid is never filled and dv_1 stays
    ''' Nothing.
    ''' </summary>
    Private sConsultaSQL As String

    ''' <summary>
    ''' True only for R_TOMA_SELEC, which offers add, modify and delete.
    ''' </summary>
    Private bVerMenuTodos As Boolean
    ''' <summary>
    ''' True only for R_ENSAYO_ABRIR, which offers delete alone.
    ''' </summary>
    Private bVerMenuBorra As Boolean

    ''' <summary>
    ''' Captions for add, modify and delete read in Establecer_Idioma; actualizaGrid reuses them as
    ''' menu texts, so Load must set captions before filling the grid.
    ''' </summary>
    Private sCmd_1 As String
    Private sCmd_2 As String
    Private sCmd_3 As String


    Public ReadOnly Property Conexion() As clsConexBD
        Get
            Return miConexion
        End Get
    End Property

    ''' <summary>
    ''' Reads CurrentCell, so it throws when the grid has no current cell; callers should use it
    ''' only after a row has been chosen.
    ''' </summary>
    Public ReadOnly Property FilaActual() As DataGridViewRow
        Get
            Return DataGridView_1.Rows(DataGridView_1.CurrentCell.RowIndex)
        End Get
    End Property

    ''' <summary>
    ''' marcaTendencia turns MultiSelect off, so this holds at most one row.
    ''' </summary>
    Public ReadOnly Property misFilas() As DataGridViewSelectedRowCollection
        Get
            Return DataGridView_1.SelectedRows()
        End Get
    End Property

    ''' <summary>
    ''' Stores the option and title only; nothing is queried until the form loads.
    ''' </summary>
    Public Sub New(ByVal _conexionBD As clsConexBD, _
                    ByVal Opcion As registroDesdeBD, _
                    ByVal titulo As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        If _conexionBD Is Nothing Then
            miConexion = New clsConexBD()
        Else
            miConexion = _conexionBD.clonaClase()
        End If


        nOpcion = Opcion
        Me.Text = titulo

    End Sub

    ''' <summary>
    ''' Returns the keys of the current row: for opening or importing an ensayo element 0 is the ID,
    ''' for point selection elements 0 to 2 are hoja, octante and toma. ReDim replaces the array, so
    ''' elements past the filled ones stay Nothing; any other option yields a one-element array
    ''' holding Nothing. Needs a current cell, so it is read after an OK close.
    ''' </summary>
    Public Function dameAlgo() As String()

        Dim sRes(0) As String

        Select Case nOpcion
            Case registroDesdeBD.R_ENSAYO_ABRIR, registroDesdeBD.R_ENSAYO_IMPORTAR

                ReDim sRes(1)
                sRes(0) = CStr(DataGridView_1.Rows(DataGridView_1.CurrentCell.RowIndex).Cells("ID").Value)

            Case registroDesdeBD.R_TOMA_SELEC

                ReDim sRes(3)
                sRes(0) = CStr(DataGridView_1.Rows(DataGridView_1.CurrentCell.RowIndex).Cells("C_HOJA").Value)
                sRes(1) = CStr(DataGridView_1.Rows(DataGridView_1.CurrentCell.RowIndex).Cells("C_OCT").Value)
                sRes(2) = CStr(DataGridView_1.Rows(DataGridView_1.CurrentCell.RowIndex).Cells("C_TOMA").Value)
        End Select


        Return sRes
    End Function

    ''' <summary>
    ''' Decides whether a usable selected row exists and enables the toolbar from it: Accept, modify
    ''' and delete need such a row, the last two also an editing mode, while add needs only a bound
    ''' view. Returns that same flag.
    ''' </summary>
    Function DaButi() As Boolean

        Dim bHayRows As Boolean = False

        Try

            ' ¿Hay filas en el dataview?
            bHayRows = If(((Not dv_1 Is Nothing) AndAlso
                (DataGridView_1.Rows.Count > 0) AndAlso
                (DataGridView_1.SelectedRows.Count > 0)), True, False)

            ' ¿Hay fila actual en el grid?
            bHayRows = If(bHayRows AndAlso (DataGridView_1.CurrentCell.RowIndex >= 0), True, False)

        Catch ex As Exception
            ' With selected rows but no current cell the RowIndex check throws, and that case
            ' lands here as no row.
            bHayRows = False
        End Try

        Me.cmdBoton_0.Enabled = bHayRows
        Me.cmdBoton_11.Enabled = Not dv_1 Is Nothing
        ' Visibility of these buttons is set in Load; here only their enabled state follows the
        ' selection.
        Me.cmdBoton_12.Enabled = bHayRows And (bVerMenuBorra Or bVerMenuTodos)
        Me.cmdBoton_13.Enabled = bHayRows And (bVerMenuBorra Or bVerMenuTodos)

        Return bHayRows

    End Function

    ''' <summary>
    ''' A live instance is reused as it is, so the option and title passed on later calls are
    ''' ignored until that form has been disposed.
    ''' </summary>
    Public Shared Function Instance(ByVal _conexionBD As clsConexBD, _
                                    ByVal Opcion As registroDesdeBD, _
                                    ByVal titulo As String) As frmRegistroDesdeBD
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmRegistroDesdeBD(_conexionBD, Opcion, titulo)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    Private Sub Establecer_Idioma()

        ' Looks strings up in this form's own resources; GetString uses the UI culture set just
        ' below.
        Dim Rec1 As New System.Resources.ResourceManager(GetType(frmRegistroDesdeBD))

        Try

            ' Changes the UI culture of the whole calling thread, not just this form, before any
            ' lookup runs.
            System.Threading.Thread.CurrentThread.CurrentUICulture = _
                            New System.Globalization.CultureInfo(IdiomaDeLaLibreria)

            ' herramientas en barra de botones
            Me.cmdBoton_0.ToolTipText = APLI_GENE_ITEM_ACEPTAR
            Me.cmdBoton_1.ToolTipText = APLI_GENE_ITEM_CANCELAR
            Me.cmdBoton_11.ToolTipText = Rec1.GetString("cmd_1")
            Me.cmdBoton_12.ToolTipText = Rec1.GetString("cmd_2")
            Me.cmdBoton_13.ToolTipText = Rec1.GetString("cmd_3")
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

            sCmd_1 = Rec1.GetString("cmd_1")
            sCmd_2 = Rec1.GetString("cmd_2")
            sCmd_3 = Rec1.GetString("cmd_3")

        Catch
            ' On any failure, such as an unknown culture name, the captions not yet assigned keep
            ' their previous values and sCmd_1..3 may stay Nothing.
            idiomaError(IdiomaDeLaLibreria)
        End Try

    End Sub

    ''' <summary>
    ''' Whole-row single selection, which dameAlgo and the buttons rely on, fixed 20-pixel rows and
    ''' a light-blue alternating background.
    ''' </summary>
    Private Sub marcaTendencia()

        With DataGridView_1

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .AllowUserToResizeRows = False
            .RowTemplate.Height = 20

            .AlternatingRowsDefaultCellStyle.BackColor =
                    Color.FromArgb(&HFF, &HDD, &HEC, &HFE)

        End With

    End Sub

    ''' <summary>
    ''' Runs the query, binds its default view read-only to the grid and rebuilds the field combo
    ''' and the context menu. A notice window shows meanwhile; DoEvents lets it paint before the
    ''' blocking query. A Nothing table and any exception both end at elFinal, which closes the
    ''' notice and restores the cursor.
    ''' </summary>
    Private Sub actualizaGrid()

        Dim mnuUnCampo As ToolStripMenuItem

        Dim sMsgBox As String = APLI_GENE_AVISO87

        ' Para poder restituir el puntero del ratón
        Dim CursorPrevio As Cursor = Me.Cursor

        sConsultaSQL = sacaConsulta(nOpcion, miConexion.Conexion)
        ' Leaves before the notice and wait cursor, so nothing needs undoing.
        If sConsultaSQL.Trim = "" Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        Dim frmZ As New braraZo.frmAviso(sMsgBox)
        frmZ.Rotulo = sMsgBox
        frmZ.Show()
        System.Windows.Forms.Application.DoEvents()

        Try

            miTabla = SacaTabla(miConexion.Conexion, sConsultaSQL)
            ' GoTo skips the binding but still reaches the cleanup after the Try block.
            If miTabla Is Nothing Then GoTo elFinal

            Me.marcaTendencia()

            dv_1 = miTabla.DefaultView
            ' The view is read-only; changes go through the database helpers and are then written
            ' into miTabla by code.
            dv_1.AllowDelete = False
            dv_1.AllowEdit = False
            dv_1.AllowNew = False

            If nOpcion = registroDesdeBD.R_TOMA_SELEC Then

                ' The three key columns together identify a point, so rows group by hoja, then
                ' octante, then toma.
                dv_1.Sort = "C_HOJA,C_OCT,C_TOMA"

            ElseIf nOpcion = registroDesdeBD.R_ENSAYO_ABRIR Or
                        nOpcion = registroDesdeBD.R_ENSAYO_IMPORTAR Then

                dv_1.Sort = "ID"

            End If

            Me.DataGridView_1.DataSource = dv_1

            Dim cm As CurrencyManager
            ' Position and Count of this manager feed the record counter; the same lookup is
            ' repeated wherever the counter is refreshed.
            cm = DirectCast(DataGridView_1.BindingContext(dv_1), CurrencyManager)

            ' Para mostrar qué registro tengo
            Call escribeEnTSTB(cm)

            cmbCampos.Items.Clear()

            ' Rebuilt each load: optional editing items, a separator after them when deletion is
            ' allowed, then one checkable item per column.
            ContextMenuStrip1.Items.Clear()

            If bVerMenuTodos Then

                mnuUnCampo = New ToolStripMenuItem
                mnuUnCampo.Name = "mnuAlta"
                mnuUnCampo.Text = sCmd_1
                ContextMenuStrip1.Items.Add(mnuUnCampo)
                ' Add and modify share one handler, which tells them apart only by the Name set
                ' here.
                AddHandler mnuUnCampo.Click, New EventHandler(AddressOf mnuAltaModi_Click)
                mnuUnCampo = Nothing

                mnuUnCampo = New ToolStripMenuItem
                mnuUnCampo.Name = "mnuModifica"
                mnuUnCampo.Text = sCmd_2
                ContextMenuStrip1.Items.Add(mnuUnCampo)
                AddHandler mnuUnCampo.Click, New EventHandler(AddressOf mnuAltaModi_Click)
                mnuUnCampo = Nothing

            End If

            If bVerMenuBorra Or bVerMenuTodos Then

                mnuUnCampo = New ToolStripMenuItem
                mnuUnCampo.Name = "mnuBorra"
                mnuUnCampo.Text = sCmd_3
                ContextMenuStrip1.Items.Add(mnuUnCampo)
                AddHandler mnuUnCampo.Click, New EventHandler(AddressOf mnuBorra_Click)
                mnuUnCampo = Nothing

                ContextMenuStrip1.Items.Add(New ToolStripSeparator())

            End If

            Dim oColumn As DataColumn

            For Each oColumn In miTabla.Columns

                ' The Tag holds the column ordinal; cms_campo uses it as the grid column index,
                ' which matches because the grid columns are generated from this table in order.
                mnuUnCampo = New ToolStripMenuItem(oColumn.ColumnName)
                mnuUnCampo.Checked = DataGridView_1.Columns(oColumn.Ordinal).Visible
                mnuUnCampo.Tag = oColumn.Ordinal

                ' ********************************************************************
                ContextMenuStrip1.Items.Add(mnuUnCampo)
                ' ********************************************************************

                AddHandler mnuUnCampo.MouseDown, AddressOf cms_campo

                ' The combo lists the same columns so search, filter and sort can address them by
                ' name.
                cmbCampos.Items.Add(oColumn.ColumnName)

                mnuUnCampo = Nothing

            Next

            ' Setting the index raises cmbCampos_SelectedIndexChanged, which sorts dv_1 by the
            ' first column and replaces the sort chosen above.
            cmbCampos.SelectedIndex = 0

        Catch ex As Exception

            ' Any error is reported in a message box and the form stays open with whatever was
            ' bound.
            sMsgBox = Err.Source & "   " & Err.Number & "   " & Err.Description
            MsgBox("procedure: frmEnsayoDesdeBD.actualizaGrid " & sMsgBox)

        End Try

' Reached both after the Try block and by the GoTo when the query returns no table.
elFinal:
        frmZ.cerrarMe()
        frmZ = Nothing

        ' restituyo el puntero del ratón
        Me.Cursor = CursorPrevio

    End Sub

    ''' <summary>
    ''' Toggles the grid column whose ordinal is in the item's Tag and keeps the check mark in step;
    ''' it is attached to MouseDown rather than Click.
    ''' </summary>
    Private Sub cms_campo(ByVal sender As Object, _
                    ByVal e As MouseEventArgs)

        Dim mnuUnCampo As ToolStripMenuItem = New ToolStripMenuItem
        Dim indice As Integer

        mnuUnCampo = sender
        indice = CInt(mnuUnCampo.Tag)

        If mnuUnCampo.Checked Then
            DataGridView_1.Columns(indice).Visible = False
            mnuUnCampo.Checked = False
        Else
            If Not mnuUnCampo.Checked Then
                DataGridView_1.Columns(indice).Visible = True
                mnuUnCampo.Checked = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the 1-based position over the count: position 221 in 231 rows shows 222 and 231; an
    ''' empty view has position -1, so it shows 0 and 0.
    ''' </summary>
    Private Sub escribeEnTSTB(ByVal cm As System.Windows.Forms.CurrencyManager)

        With ToolStripTextBox1
            .Text = (cm.Position + 1).ToString & " " & APLI_GENE_ITEM_PREPOSI_DE & " " & cm.Count.ToString
        End With
    End Sub

    ''' <summary>
    ''' Finds the first row from nDesde on whose chosen field contains the search text,
    ''' case-insensitively, after quitaParaLike on both sides, and makes it selected, scrolled into
    ''' view and current. Null cells are skipped. With 10 rows, a start at 5 and a match only at 2,
    ''' rows 5..9 fail and one retry from 0 finds row 2; a search from 0 is not retried.
    ''' </summary>
    Private Sub busquedaRegular(ByVal nDesde As Integer)

        ' nos retorna la fila que cumple el criterio especificado

        Dim sCampo As String
        Dim sValor As String

        Dim fRow As DataGridViewRow
        Dim bModifi As Boolean

        ' The field is the combo's text; a blank field stops the search.
        sCampo = cmbCampos.Text
        sValor = quitaParaLike(ToolStripTextBox2.Text)

        bModifi = False

        If sCampo IsNot Nothing Then

            If sCampo.Trim = "" Then Exit Sub

            For iFila As Integer = nDesde To DataGridView_1.RowCount - 1

                fRow = DataGridView_1.Rows(iFila)
                If Not IsDBNull(fRow.Cells(sCampo).Value) Then
                    If quitaParaLike(CStr(fRow.Cells(sCampo).Value)).ToUpper Like
                                                            ("*" & sValor & "*").ToUpper Then
                        DataGridView_1.ClearSelection()
                        fRow.Selected = True
                        DataGridView_1.FirstDisplayedScrollingRowIndex = fRow.Index

                        Dim cm As System.Windows.Forms.CurrencyManager
                        cm = DirectCast(DataGridView_1.BindingContext(dv_1), CurrencyManager)
                        ' The grid shows dv_1 directly, so the grid row index equals the view
                        ' position and the counter follows the found row.
                        cm.Position = fRow.Index
                        escribeEnTSTB(cm)

                        bModifi = True

                        Exit For

                    End If
                End If
            Next

            ' Wraps once to the top when nothing matched below the start row.
            If Not bModifi Then
                If nDesde > 0 Then
                    busquedaRegular(0)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' With bConFiltro and some text, restricts dv_1 to the chosen field: LIKE with % on both ends
    ''' for string columns, equality with the text inserted as it is for others. NOMBRE with rio
    ''' gives [NOMBRE] like '%rio%', HUSO with 30 gives [HUSO] = 30. Otherwise the filter is cleared
    ''' and the first match is sought from the top.
    ''' </summary>
    Private Sub filtroRegular(ByVal bConFiltro As Boolean)

        Dim sFiltro As String = ""
        Dim sCampo As String
        Dim sValor As String

        sCampo = cmbCampos.Text
        sValor = quitaParaLike(ToolStripTextBox2.Text)

        If bConFiltro Then
            If sValor.Trim.Length > 0 Then
                If (dv_1.Table.Columns(sCampo).DataType.Name.ToLower = "string") Then
                    sFiltro = "[" & sCampo & "] like '%" & sValor & "%'"
                Else
                    sFiltro = "[" & sCampo & "] = " & sValor
                End If
            End If
        End If

        ' Handlers stay quiet while the view refilters; any exception from the filter or the
        ' reselection is ignored and DaButi still updates the buttons for the rows left.
        bMeMeto = False
        Try
            dv_1.RowFilter = sFiltro
            If Not bConFiltro Then
                busquedaRegular(0)
            End If
            DataGridView_1.Rows(DataGridView_1.CurrentCell.RowIndex).Selected = True
        Catch ex As Exception

        End Try

        DaButi()

        bMeMeto = True

    End Sub

    ''' <summary>
    ''' A double click works as Accept; the row index is passed to InterCerrado with 0 and the last
    ''' index before closing.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                            Handles DataGridView_1.CellDoubleClick

        Dim nFila As Integer

        nFila = e.RowIndex
        If (bMeMeto) Then
            If InterCerrado(0, nFila, DataGridView_1.Rows.Count - 1) Then

                cmdBoton_Salir_Click(cmdBoton_0, e)

            End If
        End If

    End Sub

    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) _
                           Handles DataGridView_1.CellPainting

        ' Cells without a value keep the default painting.
        If e.Value Is Nothing Then Exit Sub

        If e.RowIndex = -1 Then

            ' Only header cells, row index -1, go through pintaCabecera.
            e = pintaCabecera(e, Font)

        End If

    End Sub


    Private Sub DataGridView_1_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) _
                    Handles DataGridView_1.ColumnHeaderMouseClick

        ' https://msdn.microsoft.com/es-es/library/x5sd28yt(v=vs.110).aspx

        If bMeMeto Then
            ' Keeps the current row highlighted after a header click, then refreshes the buttons.
            If DataGridView_1.Rows.Count > 0 Then
                DataGridView_1.CurrentRow.Selected = True
            End If
        End If

        DaButi()

    End Sub

    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                            Handles DataGridView_1.CurrentCellChanged

        Dim cm As System.Windows.Forms.CurrencyManager

        ' Keeps the record counter and the button states in step with the current cell while
        ' handling is not suspended.
        If Me.bMeMeto Then
            If Not DataGridView_1.CurrentCell Is Nothing Then

                ' Selecciono la fila actual en el Bindingcontext del datagridview,            
                cm = DirectCast(DataGridView_1.BindingContext(dv_1), CurrencyManager)

                escribeEnTSTB(cm)

                DaButi()

            End If
        End If

    End Sub

    Private Sub DataGridView1_MouseClick(ByVal sender As Object,
                        ByVal e As System.Windows.Forms.MouseEventArgs) _
                        Handles DataGridView_1.MouseClick

        ' Right click opens the menu built in actualizaGrid, with the column toggles and editing
        ' items.
        If e.Button = MouseButtons.Right Then
            'Muestro el menú contextual para modificar el nombre de las columnas visibles
            Me.ContextMenuStrip1.Show(Me, e.Location)
        End If

    End Sub

    Private Sub DataGridView_1_Sorted(sender As Object, e As EventArgs) Handles DataGridView_1.Sorted

    End Sub

    Private Sub frmRegistroDesdeBD_FormClosing(sender As Object, e As FormClosingEventArgs) _
                    Handles MyBase.FormClosing

        ' Any close not started by the two buttons is reported to the caller as Cancel.
        If Not Me.bCerrarForm Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If


    End Sub

    ''' <summary>
    ''' Order matters: captions first because they feed the menu texts, then the mode flags that
    ''' actualizaGrid reads, then the data and the button states.
    ''' </summary>
    Private Sub frmRegistroDesdeBD_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' establezco las dimensiones

        Me.Height = 400
        Me.Width = 1000

        With Me
            ' Centers on the primary screen; only X and Y are applied. A 1920x1080 screen gives X
            ' = (1920 - 1000) \ 2 = 460 and Y = (1080 - 400) \ 2 = 340.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) _
                \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0,
                                    BoundsSpecified.X Or BoundsSpecified.Y)
        End With

        Call Establecer_Idioma()

        ' Opening an ensayo allows delete only, point selection allows all three actions,
        ' importing allows none.
        Me.bVerMenuBorra = nOpcion = registroDesdeBD.R_ENSAYO_ABRIR
        Me.bVerMenuTodos = nOpcion = registroDesdeBD.R_TOMA_SELEC

        cmdBoton_11.Visible = bVerMenuTodos
        cmdBoton_12.Visible = bVerMenuTodos
        cmdBoton_13.Visible = (bVerMenuBorra Or bVerMenuTodos)
        ToolStripSeparator2.Visible = (bVerMenuBorra Or bVerMenuTodos)

        bMeMeto = True

        Call actualizaGrid()

        Call DaButi()

    End Sub

    Private Sub cmdBoton_Salir_Click(sender As Object, e As EventArgs) _
                            Handles cmdBoton_0.Click,
                                    cmdBoton_1.Click
        Dim ToolButton As ToolStripButton
        Dim nBoton As Integer

        ToolButton = sender
        ' getIndex turns the button name into the number tested below; 0 is Accept.
        nBoton = getIndex(ToolButton.Name)

        ' Set before Close so FormClosing keeps the result chosen here.
        Me.bCerrarForm = True
        If nBoton = 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

        Me.Close()

    End Sub

    Private Sub cmdBoton_Gestion_Click(sender As Object, e As EventArgs) _
                                Handles cmdBoton_11.Click,
                                        cmdBoton_12.Click,
                                        cmdBoton_13.Click
        Dim ToolButton As ToolStripButton
        Dim nBoton As Integer

        ToolButton = sender
        ' 11 is add, 12 modify, 13 delete; the button itself is passed on because
        ' mnuAltaModi_Click recognizes add by comparing with cmdBoton_11.
        nBoton = getIndex(ToolButton.Name)

        Select Case nBoton
            Case 11
                Call mnuAltaModi_Click(cmdBoton_11, e)
            Case 12
                Call mnuAltaModi_Click(cmdBoton_12, e)
            Case 13
                Call mnuBorra_Click(sender, e)
        End Select

    End Sub

    ''' <summary>
    ''' Adds or edits a point through frmToma and, after OK, writes the change to the database and
    ''' copies it into miTabla; only the point-selection mode does anything. The table row changes
    ''' only when the database helper reports success.
    ''' </summary>
    Private Sub mnuAltaModi_Click(ByVal sender As Object, _
                            ByVal e As EventArgs)

        Dim bAltaRegCorrecto As Boolean
        Dim bTodoOK As Boolean
        Dim bEsAlta As Boolean

        Dim oPuntoDalronia As New funHidro.clsPuntoDalronia()

        If (TypeOf sender Is ToolStripMenuItem) Then
            Dim mnuUnCampo As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
            ' Menu items are told apart by Name, toolbar buttons by identity.
            bEsAlta = (mnuUnCampo.Name = "mnuAlta")
        Else
            bEsAlta = sender Is cmdBoton_11
        End If

        bTodoOK = False

        If (miTabla Is Nothing) Then Exit Sub

        If nOpcion = registroDesdeBD.R_TOMA_SELEC Then

            ' Siempre me devuelve objReg.nombre = objReg.punto
            Dim nFila As Integer

            Dim sHoja_OLD As String
            Dim sOct_OLD As String
            Dim sPunto_OLD As String

            If bEsAlta Then
            Else

                ' An edit needs a current row; with none the dialog is never shown.
                If miTabla.Rows.Count <= 0 OrElse DataGridView_1.CurrentCell Is Nothing Then Exit Sub

                nFila = DataGridView_1.CurrentCell.RowIndex

                oPuntoDalronia.Hoja = DataGridView_1.Rows(nFila).Cells("C_HOJA").Value
                oPuntoDalronia.Octante = DataGridView_1.Rows(nFila).Cells("C_OCT").Value
                oPuntoDalronia.Punto = DataGridView_1.Rows(nFila).Cells("C_TOMA").Value
                oPuntoDalronia.Nombre = DataGridView_1.Rows(nFila).Cells("NOMBRE").Value
                oPuntoDalronia.X_UTM = CInt(DataGridView_1.Rows(nFila).Cells("X_UTM").Value)
                oPuntoDalronia.Y_UTM = CInt(DataGridView_1.Rows(nFila).Cells("Y_UTM").Value)
                oPuntoDalronia.Huso = CByte(DataGridView_1.Rows(nFila).Cells("HUSO").Value)
                ' A null height is loaded as 0.
                If IsDBNull(DataGridView_1.Rows(nFila).Cells("Z").Value) Then
                    oPuntoDalronia.Cota = 0
                Else
                    oPuntoDalronia.Cota = CSng(DataGridView_1.Rows(nFila).Cells("Z").Value)
                End If
                oPuntoDalronia.Provincia = DataGridView_1.Rows(nFila).Cells("C_PROV").Value
                oPuntoDalronia.Municipio = DataGridView_1.Rows(nFila).Cells("C_TM").Value

            End If

            ' The old keys locate both the database record and the table row after an edit that
            ' may change hoja, octante or punto. On an add they only hold the defaults of a new
            ' clsPuntoDalronia.
            sHoja_OLD = oPuntoDalronia.Hoja
            sOct_OLD = oPuntoDalronia.Octante
            sPunto_OLD = oPuntoDalronia.Punto

            ' After OK the dialog's Punto property holds the values to save.
            Dim oFTomas As New funHidro.frmToma(miConexion, oPuntoDalronia, bEsAlta)

            If oFTomas.ShowDialog(Me) = DialogResult.OK Then

                oPuntoDalronia = oFTomas.Punto

                Dim miRow As Data.DataRow

                If bEsAlta Then

                    ' alta de toma
                    If altaToma(miConexion, oPuntoDalronia) Then

                        miRow = miTabla.NewRow()

                        miRow("C_HOJA") = oPuntoDalronia.Hoja
                        miRow("C_OCT") = oPuntoDalronia.Octante
                        miRow("C_TOMA") = oPuntoDalronia.Punto
                        miRow("NOMBRE") = oPuntoDalronia.Nombre
                        miRow("X_UTM") = oPuntoDalronia.X_UTM
                        miRow("Y_UTM") = oPuntoDalronia.Y_UTM
                        miRow("HUSO") = oPuntoDalronia.Huso
                        miRow("Z") = oPuntoDalronia.Cota
                        miRow("C_PROV") = oPuntoDalronia.Provincia
                        miRow(APLI_HIDRO_PROVINCIA) = buscaNombreProv(miConexion, oPuntoDalronia.Provincia)
                        miRow("C_TM") = oPuntoDalronia.Municipio
                        miRow(APLI_HIDRO_MUNICIPIO) = buscaNombreMuni(miConexion, _
                                                                        oPuntoDalronia.Provincia, _
                                                                        oPuntoDalronia.Municipio)

                        ' The new row shows at once through dv_1, placed by its current sort and
                        ' filter.
                        miTabla.Rows.Add(miRow)
                        miRow = Nothing

                    End If

                Else

                    ' modifico una toma

                    ' ¿He cambiado la hoja, octante o punto?
                    If Not oPuntoDalronia.Hoja = sHoja_OLD Or
                        Not oPuntoDalronia.Octante = sOct_OLD Or
                        Not oPuntoDalronia.Punto = sPunto_OLD Then

                        ' tengo cambio de hoja octante o punto de la toma

                        ' ¿Existe ya en la tabla????
                        Dim Sql As String


                        ' A key change is done as delete plus insert, and only after checking that
                        ' no record of type B already uses the new key; quotes are doubled for the
                        ' SQL literals.
                        Sql = "SELECT * FROM [TOMA] " &
                              "WHERE [C_HOJA] = '" & Replace(oPuntoDalronia.Hoja, "'", "''") & "' " &
                              " AND [C_OCT]  = '" & Replace(oPuntoDalronia.Octante, "'", "''") & "' " &
                              " AND [C_TOMA] = '" & Replace(oPuntoDalronia.Punto, "'", "''") & "' " &
                              " AND [TIPO] = '" & "B" & "';"

                        Dim tbTmp1 As DataTable = funADO.SacaTabla(Me.miConexion.Conexion, Sql)

                        ' A failed query (Nothing) is treated like a duplicate, so nothing is
                        ' deleted.
                        If tbTmp1 Is Nothing OrElse tbTmp1.Rows.Count > 0 Then
                            MsgBox(APLI_HIDRO_AVISO128 & ".", MsgBoxStyle.Exclamation, APLI_GENE_AVISO37)
                            bAltaRegCorrecto = False
                        Else
                            bAltaRegCorrecto = True
                        End If

                        If bAltaRegCorrecto Then

                            bAltaRegCorrecto = False

                            ' The insert is tried only when deleting the old record succeeded.
                            If borraToma(miConexion, sHoja_OLD, sOct_OLD, sPunto_OLD) Then
                                If altaToma(miConexion, oPuntoDalronia) Then
                                    bAltaRegCorrecto = True
                                End If
                            End If

                        End If

                    Else

                        ' NO he cambiado la hoja, octante o punto de la toma
                        bAltaRegCorrecto = False
                        ' Same key: a plain update of the existing record.
                        If modificaToma(miConexion, oPuntoDalronia) Then
                            bAltaRegCorrecto = True
                        End If

                    End If

                    If bAltaRegCorrecto Then

                        ' Locates the row by its old keys, because the table still holds them;
                        ' Select returns an array and (0) takes the first match.
                        miRow = miTabla.Select("C_HOJA = '" & Replace(sHoja_OLD, "'", "''") & "'AND  C_OCT  = '" & Replace(sOct_OLD, "'", "''") _
                                            & "'AND  C_TOMA = '" & Replace(sPunto_OLD, "'", "''") & "'")(0)

                        ' BeginEdit and EndEdit apply all column changes as one edit, so the view
                        ' updates once.
                        miRow.BeginEdit()

                        miRow("C_HOJA") = oPuntoDalronia.Hoja
                        miRow("C_OCT") = oPuntoDalronia.Octante
                        miRow("C_TOMA") = oPuntoDalronia.Punto
                        miRow("NOMBRE") = oPuntoDalronia.Nombre
                        miRow("X_UTM") = oPuntoDalronia.X_UTM
                        miRow("Y_UTM") = oPuntoDalronia.Y_UTM
                        miRow("HUSO") = oPuntoDalronia.Huso
                        miRow("Z") = oPuntoDalronia.Cota
                        miRow("C_PROV") = oPuntoDalronia.Provincia
                        miRow(APLI_HIDRO_PROVINCIA) = buscaNombreProv(miConexion, oPuntoDalronia.Provincia)
                        miRow("C_TM") = oPuntoDalronia.Municipio
                        miRow(APLI_HIDRO_MUNICIPIO) = buscaNombreMuni(miConexion, _
                                                                        oPuntoDalronia.Provincia, _
                                                                        oPuntoDalronia.Municipio)

                        miRow.EndEdit()

                    End If

                End If

                ' Actualizo el indicador de registro
                Dim cm As CurrencyManager
                cm = DirectCast(DataGridView_1.BindingContext(dv_1), CurrencyManager)
                ' Refreshed even when the save failed, since the dialog may have changed the
                ' current row.
                escribeEnTSTB(cm)
                DaButi()

            End If

            ' ShowDialog does not dispose its form, so it is closed and disposed here whether or
            ' not OK was chosen.
            oFTomas.Close()
            oFTomas.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' After confirmation, deletes the current record from the database, a point by its three keys
    ''' or an ensayo by its ID, and on success removes the matching row from miTabla; in import mode
    ''' nothing is deleted. Handling is suspended meanwhile, then the current row is reselected and
    ''' the counter and buttons refreshed.
    ''' </summary>
    Private Sub mnuBorra_Click(ByVal sender As Object,
                            ByVal e As EventArgs)

        If (miTabla Is Nothing) Then Exit Sub
        If miTabla.Rows.Count <= 0 OrElse DataGridView_1.CurrentCell Is Nothing Then Exit Sub

        Dim nResp As MsgBoxResult

        nResp = MsgBox(funGene.funDeclara.APLI_GENE_AVISO86,
                        MsgBoxStyle.YesNo Or
                        MsgBoxStyle.Exclamation,
                        funGene.funDeclara.APLI_GENE_ITEM_CONFIRMAR)

        If nResp = MsgBoxResult.Yes Then

            Dim nFila As Integer

            Dim miRow As DataRow
            Dim iCodEnsayo As Integer

            Dim sHoja_OLD As String
            Dim sOct_OLD As String
            Dim sPunto_OLD As String

            ' tengo que modificar el texto de la barra inferior
            ' que me indica cual es el punto actual
            ' Ejemplo:   222 de 231

            Me.bMeMeto = False

            ' The row index is taken before any removal, while the grid still shows the record.
            nFila = DataGridView_1.CurrentCell.RowIndex

            If nOpcion = registroDesdeBD.R_TOMA_SELEC Then

                sHoja_OLD = DataGridView_1.Rows(nFila).Cells("C_HOJA").Value
                sOct_OLD = DataGridView_1.Rows(nFila).Cells("C_OCT").Value
                sPunto_OLD = DataGridView_1.Rows(nFila).Cells("C_TOMA").Value

                If borraToma(miConexion, sHoja_OLD, sOct_OLD, sPunto_OLD) Then

                    ' Same old-key lookup as after an edit, so the row removed is the one deleted
                    ' in the database.
                    miRow = miTabla.Select("C_HOJA = '" & Replace(sHoja_OLD, "'", "''") & "'AND  C_OCT  = '" & Replace(sOct_OLD, "'", "''") _
                                        & "'AND  C_TOMA = '" & Replace(sPunto_OLD, "'", "''") & "'")(0)
                    miTabla.Rows.Remove(miRow)
                End If

            ElseIf nOpcion = registroDesdeBD.R_ENSAYO_ABRIR Then

                iCodEnsayo = CInt(DataGridView_1.Rows(nFila).Cells("ID").Value)
                If borraEnsayo(miConexion, iCodEnsayo) Then

                    ' The ID identifies the ensayo row.
                    miRow = miTabla.Select("ID = " & iCodEnsayo.ToString)(0)
                    miTabla.Rows.Remove(miRow)
                End If

            End If

            ' After a removal the grid moves its current row; selecting it keeps the highlight on
            ' a real record.
            If DataGridView_1.Rows.Count > 0 Then
                DataGridView_1.CurrentRow.Selected = True
            End If

            Me.bMeMeto = True

            Dim cm As System.Windows.Forms.CurrencyManager
            cm = DirectCast(DataGridView_1.BindingContext(dv_1), CurrencyManager)
            escribeEnTSTB(cm)
            DaButi()

        End If

    End Sub

    Private Sub ToolStripButton8_Click(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
        ' Buscador
        If DataGridView_1.Rows.Count > 0 Then
            ' Continues from the row after the current one; busquedaRegular wraps to the top when
            ' nothing lies below.
            busquedaRegular(DataGridView_1.CurrentRow.Index + 1)
        End If

    End Sub


    ''' <summary>
    ''' One button toggles the filter: when the grid shows every table row it applies one, otherwise
    ''' it clears it. A filter that keeps all rows therefore counts as off, and the next press
    ''' applies it again.
    ''' </summary>
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles ToolStripButton9.Click
        ' Filtro


        Dim bConFiltro As Boolean

        Static _Valor As String = ""

        If dv_1 Is Nothing Then Exit Sub

        ' Se aplica el filtro cuando se muestran todos los registros
        bConFiltro = (dv_1.Table.Rows.Count) = (DataGridView_1.Rows.Count)

        Call filtroRegular(bConFiltro)


    End Sub

    Private Sub cmbCampos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                    Handles cmbCampos.SelectedIndexChanged

        ' Sorts ascending by the chosen field; this also runs when actualizaGrid selects the first
        ' field.
        dv_1.Sort = cmbCampos.Text

    End Sub

    Private Sub ToolStripTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                    Handles ToolStripTextBox2.TextChanged

        ' Este textBox pongo el valor para comparación

        busquedaRegular(0)

    End Sub

    ''' <summary>
    ''' First, previous, next and last move the CurrencyManager within 0..Count-1 through fMax and
    ''' fMin: with 10 rows at position 9, next gives 9 again.
    ''' </summary>
    Private Sub tsb_Flecha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                    Handles tsb_Flecha_1.Click,
                            tsb_Flecha_2.Click,
                            tsb_Flecha_3.Click,
                            tsb_Flecha_4.Click

        Dim nBoton As Integer
        Dim nReg As Integer
        Dim cm As CurrencyManager

        If dv_1 Is Nothing Then
            Exit Sub
        End If

        ' *************************************************************

        Dim ToolButton As ToolStripButton
        ToolButton = sender
        nBoton = getIndex(ToolButton.Name)

        ' *************************************************************
        cm = DirectCast(DataGridView_1.BindingContext(dv_1), CurrencyManager)

        nReg = cm.Position

        Select Case nBoton
            Case 1 ' INICIO
                nReg = 0

            Case 2 ' RETROCEDER
                nReg = fMax(0, nReg - 1)

            Case 3 ' AVANZAR
                nReg = fMin(nReg + 1, cm.Count - 1)

            Case 4 ' FINAL
                nReg = cm.Count - 1

        End Select

        ' Moving the position also moves the grid's current row, which raises CurrentCellChanged.
        cm.Position = nReg

        Call escribeEnTSTB(cm)

    End Sub

End Class
