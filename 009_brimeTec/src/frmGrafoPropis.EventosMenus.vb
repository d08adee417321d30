' Event handlers and helpers for the graph properties form, in which the user edits graph
' settings, time series, pump curves and display fonts. The grid edit handlers run only while
' bMeMeto is set: CellBeginEdit saves the old cell text in sTexto, and CellEndEdit compares
' against it before reformatting the value and updating the total row. The File menu shows either
' a plain Volver item or a Volver_Si/Volver_No pair, depending on bCambiaGrafo and
' bCambianFuentes, which other handlers set. Closing through Volver_Si first calls grabaGrafo to
' copy the controls into _miGrafo, then hides the form with an OK result.
#Region "Imports"

Imports System.ComponentModel

Imports funGene
Imports funGene.funGene
Imports funGene.funDeclara
Imports funGene.funExtensiones.ClassPunto
Imports funGene.funColores.ClassColor
Imports funGene.funFicheros
Imports funGene.clsFuente
Imports funGene.clsTabla
Imports funGene.clsCampo
Imports funGene.clsCol
Imports funGene.funCadenas
Imports funGene.clsOpciones

Imports funGDI.funGDI
Imports funGDI.funGDI.ClasePadre.TipoLinea
Imports funGDI.funGDI.CargaEntidades
Imports funGDI.funGDI.PanelEx

Imports funTrasero
Imports funTrasero.funDeclara
Imports funTrasero.funTrasero
Imports funTrasero.funSeries
Imports funTrasero.funGrafi
Imports funTrasero.funControl
Imports funTrasero.funGrafico
Imports funTrasero.funTablas
Imports funTrasero.clsGrafico
Imports funTrasero.braraZo
Imports funTrasero.funParaDataGridView
Imports funTrasero.braraZo.clsCampoGrid

Imports belroNor

Imports braraZo
Imports braraZo.braraZo
Imports braraZo.braraZo.funValidaTeclas
Imports braraZo.braraZo.funControlBase
Imports braraZo.funControlBase.funMensajes


Imports funSuiteCH.funSuiteCH

Imports funHidro.funHidro
Imports funHidro.funHidro.funGrafos
Imports funHidro.funHidro.CurvasCaudales
Imports funHidro.funHidro.funCapas
Imports funHidro.funHidro.funCapas.funCapaRed
Imports funHidro.funHidro.clsGrafoEle
Imports funHidro.funGrafoMuni
#End Region

Partial Public Class frmGrafoPropis
    Inherits Form

#Region "Definiciones Series"

    ''' <summary>
    ''' Copies the form controls into _miGrafo, then rebuilds its series from the four grids. The
    ''' result is always True.
    ''' </summary>
    Private Function grabaGrafo() As Boolean
        ' A blank name box leaves the existing graph name unchanged.
        If txtDatos_0.Text.Trim <> "" Then
            _miGrafo.Nombre = txtDatos_0.Text.Trim
        End If

        Dim dRes As Integer = ToNumber(txtDatos_1.Text)
        _miGrafo.TamEscala = dRes
        _miGrafo.PintoDescargas = chkDatos_0.Checked
        _miGrafo.PintoFiltraciones = chkDatos_1.Checked
        ' The three option buttons map to text modes: optVer_1 gives 1, optVer_2 gives 2, and any
        ' other choice gives 3.
        If optVer_1.Checked Then
            _miGrafo.VerTextosElementos = 1
        ElseIf optVer_2.Checked Then
            _miGrafo.VerTextosElementos = 2
        Else
            _miGrafo.VerTextosElementos = 3
        End If
        _miGrafo.Solutos(0) = txtDatos_2.Text
        _miGrafo.Solutos(1) = txtDatos_3.Text

        ' The series are reset before the grids are read, so the graph ends up with only the
        ' series the grids show now. The third grid is read with False where the other three pass
        ' True.
        _miGrafo.iniciaSeries()
        sacaSeriesDesdeTabla(DataGridView_1, True)
        sacaSeriesDesdeTabla(DataGridView_2, True)
        sacaSeriesDesdeTabla(DataGridView_3, False)
        sacaSeriesDesdeTabla(DataGridView_4, True)

        Return True
    End Function

    ''' <summary>
    ''' Returns the next series identifier for a grid: the IDE of the series found at the last field
    ''' index, plus one. For example, if that series has IDE 7, the result is 8. With no table in
    ''' the Tag, no fields, or no series found, the result is 1.
    ''' </summary>
    Private Function nuevoIDE(oGrid As DataGridView) As Integer
        Dim midtTablaDv As clsTabla = CType(oGrid.Tag, clsTabla)
        Dim nIDE As Integer = 0
        Dim midtSerie As clsSerieDatosTempo
        If Not midtTablaDv Is Nothing Then
            If midtTablaDv.misCampos.Count > 0 Then
                midtSerie = buscaSerie(oGrid, midtTablaDv.misCampos.Count - 1)
                If Not midtSerie Is Nothing Then nIDE = midtSerie.IDE
            End If
        End If
        nIDE = nIDE + 1
        Return nIDE
    End Function

#End Region

#Region "Definiciones Panel Estado"

    ''' <summary>
    ''' Redraws every status bar panel. It is called on each form paint and after any panel text
    ''' change.
    ''' </summary>
    Public Sub RefresBarEstado()
        For n As Integer = 0 To apicPanel.Length - 1
            apicPanel(n).dibujaMe()
        Next
    End Sub

    ''' <summary>
    ''' Sets a panel's text and, optionally, its alignment code, which is upper-cased ("cc" becomes
    ''' "CC"). An empty alignment keeps the current one.
    ''' </summary>
    Public Sub RefrescaPanel(nPanel As Integer, sValor As String, Optional _alin As String = "")
        apicPanel(nPanel).miTexto = sValor
        If _alin <> "" Then apicPanel(nPanel).miAlineacion = _alin.ToUpper
        RefresBarEstado()
    End Sub

#End Region

#Region "Procedimientos manejadores sobre el Smoneda"


    ''' <summary>
    ''' Attached to the grid editing TextBox in EditingControlShowing. Columns 0 to 2 accept any
    ''' key. Later columns are limited to decimal-number keys, matching the numeric handling in
    ''' CellEndEdit.
    ''' </summary>
    Private Sub validar_Keypress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim ncol As Integer = CType(sender, IDataGridViewEditingControl).EditingControlDataGridView.CurrentCell.ColumnIndex
        If ncol > 2 Then
            e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
        End If
    End Sub

#End Region

#Region "Procedimientos manejadores"

    ''' <summary>
    ''' Shared by both curve buttons. A numeric index of 11 selects type 1 (CurvasBomba); any other
    ''' index selects type 2 (CurvasRendimiento). The chosen list is passed to frmCurvasBomba.
    ''' </summary>
    Private Sub btnAcc_11_Click(sender As Object, e As System.EventArgs) Handles btnAcc_11.Click, btnAcc_21.Click
        Dim oBot As Button = CType(sender, Button)
        Dim numCurva As Integer = getIndex(oBot.Name)
        Dim tCurv As Byte = If(numCurva = 11, 1, 2)
        Dim f As New frmCurvasBomba(tCurv, If(tCurv = 1, _miGrafo.CurvasBomba, _miGrafo.CurvasRendimiento), 0)
        ' Only on OK is the edited list stored back and the curve grid for that type reloaded.
        If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If tCurv = 1 Then
                _miGrafo.CurvasBomba = f.ListaCurvas
            Else
                _miGrafo.CurvasRendimiento = f.ListaCurvas
            End If
            cargaTablaCurvas(tCurv, If(tCurv = 1, _miGrafo.CurvasBomba, _miGrafo.CurvasRendimiento))
            HayCambios = True
        End If
        f.Close()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Takes the font set chosen in frmFormatos. bCambianFuentes makes the File menu offer
    ''' Volver_Si/Volver_No instead of plain Volver.
    ''' </summary>
    Private Sub btnVer_Click(sender As Object, e As System.EventArgs) Handles btnVer.Click
        Dim _frm As frmFormatos = New frmFormatos(_miGrafo)

        If _frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            _miGrafo.FuentesDefecto = _frm.LasFuentes
            bCambianFuentes = True
        End If
        _frm.Close()
        _frm.Dispose()
    End Sub

    ''' <summary>
    ''' Shared by both check boxes; any click marks the form as changed, even when the box ends up
    ''' in its original state.
    ''' </summary>
    Private Sub chkDatos_0_Click(sender As Object, e As System.EventArgs) Handles chkDatos_0.Click, chkDatos_1.Click
        HayCambios = True
    End Sub

    ''' <summary>
    ''' Saves the cell's text before editing so CellEndEdit can tell whether it really changed. The
    ''' value is read from the clsTabla DataTable kept in the grid's Tag.
    ''' </summary>
    Private Sub DataGridView_1_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView_1.CellBeginEdit, DataGridView_2.CellBeginEdit, DataGridView_3.CellBeginEdit, DataGridView_4.CellBeginEdit
        Dim dtTabla As System.Data.DataTable
        Dim oGrid As DataGridView = CType(sender, DataGridView)

        If Not bMeMeto Then Exit Sub

        dtTabla = CType(oGrid.Tag, clsTabla).Tabla
        sTexto = dtTabla.Rows(e.RowIndex)(e.ColumnIndex).ToString
    End Sub

    ''' <summary>
    ''' After an edit, the numeric columns (index above 2) are normalised and the column total is
    ''' kept up to date. If the text is the same as the one saved at CellBeginEdit, nothing happens.
    ''' </summary>
    Private Sub DataGridView_1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_1.CellEndEdit, DataGridView_2.CellEndEdit, DataGridView_3.CellEndEdit, DataGridView_4.CellEndEdit
        Dim totalFilas As Integer
        Dim micampo As clsCampo
        Dim oGrid As DataGridView = CType(sender, DataGridView)
        Dim oTabla As clsTabla = CType(oGrid.Tag, clsTabla)
        Dim nFil As Integer = e.RowIndex
        Dim nCol As Integer = e.ColumnIndex
        Dim sValor As String
        Dim singleAct As Single

        If Not bMeMeto Then Exit Sub

        ' The new value is read from miTablaDV for the current page nPagina, not from the sender
        ' grid's Tag table.
        sValor = miTablaDV(nPagina).Rows(nFil)(nCol).ToString
        If sValor <> sTexto Then
            If nCol > 2 Then
                ' Empty or non-numeric text is stored as 0. For example, "abc" becomes 0 before
                ' fFormatoLimitado is applied with 3 and True.
                If sValor = "" Or Not IsNumeric(sValor) Then
                    singleAct = 0
                Else
                    singleAct = CSng(sValor)
                End If
                miTablaDV(nPagina).Rows(nFil)(nCol) = fFormatoLimitado(singleAct, 3, True)

                ' The field is flagged as changed through its clsCampoGrid view, so later saves
                ' know this column was edited.
                micampo = oTabla.buscaCampo(miTablaDV(nPagina).Columns(nCol).ColumnName)
                CType(micampo, braraZo.clsCampoGrid).HayCambios = True
                ' The total row is recalculated only when the table has one and this field is
                ' summed.
                If oTabla.HayFilaTotal AndAlso micampo.SeSuma Then
                    Dim oTotal As Object = oTabla.totalColu(micampo, True, totalFilas)
                    'vuelvo a coger el número de filas porque el CalculoTotalGrupo a lo mejor ha añadido una
                    totalFilas = miTablaDV(nPagina).Rows.Count
                    ' The total is written to the last row, rounded to three decimals. For
                    ' example, 12.34567 is stored as 12.346.
                    If Not oTotal Is Nothing Then miTablaDV(nPagina).Rows(totalFilas - 1)(micampo.Nombre) = CSng(Math.Round(CSng(oTotal), 3))
                End If

                HayCambios = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any click in a data cell updates the column selection state for that grid.
    ''' </summary>
    Private Sub DataGridView_1_CellMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView_1.CellMouseClick, DataGridView_2.CellMouseClick, DataGridView_3.CellMouseClick, DataGridView_4.CellMouseClick
        Dim oGrid As DataGridView = CType(sender, DataGridView)
        columnaSeleccionada(oGrid)
    End Sub

    ''' <summary>
    ''' Shared by the four series grids and both curve grids. Only header cells (row -1) that have a
    ''' value are custom-painted through pintaCabecera.
    ''' </summary>
    Private Sub DataGridView_1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting, DataGridView_2.CellPainting, DataGridView_3.CellPainting, DataGridView_4.CellPainting, DataGridView_Curvas_1.CellPainting, DataGridView_Curvas_2.CellPainting
        If e.Value Is Nothing Then
            Exit Sub
        End If
        If e.RowIndex = -1 Then
            e = braraZo.funParaDataGridView.pintaCabecera(e, Font)
        End If
    End Sub

    Private Sub DataGridView_1_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_1.CellValidated, DataGridView_2.CellValidated, DataGridView_3.CellValidated, DataGridView_4.CellValidated
    End Sub

    ''' <summary>
    ''' A header click moves the current cell to that column in the first visible row, then runs the
    ''' same selection logic as a cell click. An empty grid has no displayed cell, so the click is
    ''' ignored.
    ''' </summary>
    Private Sub DataGridView_1_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView_1.ColumnHeaderMouseClick, DataGridView_2.ColumnHeaderMouseClick, DataGridView_3.ColumnHeaderMouseClick, DataGridView_4.ColumnHeaderMouseClick
        Dim nFila As Integer
        Dim oGrid As DataGridView = CType(sender, DataGridView)
        If oGrid.FirstDisplayedCell Is Nothing Then Exit Sub
        nFila = oGrid.FirstDisplayedCell.RowIndex
        oGrid.CurrentCell = oGrid.Item(e.ColumnIndex, nFila)
        columnaSeleccionada(oGrid)
    End Sub

    ''' <summary>
    ''' WinForms reuses the editing control between edits. Removing the handler before adding it
    ''' keeps validar_Keypress attached only once per control.
    ''' </summary>
    Private Sub DataGridView_1_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView_1.EditingControlShowing, DataGridView_2.EditingControlShowing, DataGridView_3.EditingControlShowing, DataGridView_4.EditingControlShowing
        RemoveHandler CType(e.Control, TextBox).KeyPress, AddressOf validar_Keypress
        AddHandler CType(e.Control, TextBox).KeyPress, AddressOf validar_Keypress
    End Sub

    ''' <summary>
    ''' Sets up the status panels, menus, tab captions and date pickers, then fills the controls
    ''' through actualizaForm.
    ''' </summary>
    Private Sub frmGrafoPropis_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim bConFechas As Boolean

        MinimumSize = New Size(630, 405)

        elToolTip = New ToolTip

        bConFechas = False

        apicPanel(0) = New PanelEx(picPanel_0, "", "CC", bConFechas, True)
        apicPanel(1) = New PanelEx(picPanel_1, "", "CC", bConFechas, True)
        apicPanel(2) = New PanelEx(picPanel_2, "", "CC", bConFechas, True)
        apicPanel(3) = New PanelEx(picPanel_3, "", "CC", bConFechas, True)
        picPanel_4.BackColor = SystemColors.Control
        apicPanel(4) = New PanelEx(picPanel_4, "", "CC", bConFechas, True)

        ' Enabling bMeMeto here lets the grid CellBeginEdit and CellEndEdit handlers run from now
        ' on; while it is False, they exit at once.
        bMeMeto = True
        ' Centres the form on the primary screen and changes only its location. For example, an
        ' 800-pixel-wide form on a 1920-pixel screen gets x = 560.
        SetBounds((Screen.PrimaryScreen.Bounds.Width - Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Height) \ 2, 0, 0, BoundsSpecified.Location)

        picEstado.Height = 25
        RefresBarEstado()

        mnuPopInc_0.Visible = False
        mnuPopInc_1.Visible = False
        ToolStripSeparator6.Visible = False
        ' All four series grids share one context menu, mnuPop.
        DataGridView_1.ContextMenuStrip = mnuPop
        DataGridView_2.ContextMenuStrip = mnuPop
        DataGridView_3.ContextMenuStrip = mnuPop
        DataGridView_4.ContextMenuStrip = mnuPop

        TabPage_1.Text = sTxt_1
        TabPage_2.Text = sTxt_2
        TabPage_3.Text = sTxt_3
        TabPage_4.Text = sTxt_4
        nPagina = 0
        mnuSerie.Visible = False
        GroupBox1.Enabled = False
        txtDatos_0.Enabled = False
        ' Both date pickers show only month and year.
        Dim sModo As String = "MM/yyyy"
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = sModo
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = sModo
        actualizaForm()
        ' The change flags are cleared after actualizaForm, so the File menu first shows plain
        ' Volver.
        bCambiaGrafo = False
        bCambianFuentes = False
        bHaCambiadoNombre = False
    End Sub

    Private Sub frmGrafoPropis_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        RefresBarEstado()
    End Sub

    ''' <summary>
    ''' Double-clicking an element in either list highlights it in the view and opens its properties
    ''' dialog. The dialog is read-only unless the graph is in edit mode.
    ''' </summary>
    Private Sub ListBox_DoubleClick(sender As System.Object, e As System.EventArgs) Handles ListBox1.DoubleClick, ListBox2.DoubleClick
        Dim miItem As vTipoDuploObjeto
        Dim oGraE As clsGrafoEle
        Dim oGraR As clsGeoRectangulo
        Dim bModoCambiaValroresEle As Boolean = _miGrafo.ModoEdicion

        If CType(sender, ListBox).SelectedItem Is Nothing Then Exit Sub
        miItem = CType(CType(sender, ListBox).SelectedItem, vTipoDuploObjeto)
        oGraE = CType(miItem.oDato, clsGrafoEle)
        ' eseGrafoOri is indexed from zero while IDE starts at 1, so IDE 1 maps to item 0.
        oGraR = eseGrafoOri.Item(oGraE.IDE - 1)
        fVista.actualizaSelec(oGraR, False, True)

        If propiedadesElemento(Me, _miGrafo, oGraE, False, Not bModoCambiaValroresEle) Then HayCambios = True
    End Sub

    Private Sub ListBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListBox1.SelectedIndexChanged, ListBox2.SelectedIndexChanged
    End Sub

    Private Sub mnuArchi_Click(sender As System.Object, e As System.EventArgs) Handles mnuArchi.Click
    End Sub

    ''' <summary>
    ''' Rebuilds the File menu each time it opens, from the current flags.
    ''' </summary>
    Private Sub mnuArchi_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuArchi.DropDownOpening
        mnuArchiNuevo.Enabled = bNuevoGrafo
        mnuArchiAbrir.Enabled = bNuevoGrafo
        ' Save is enabled only when a graph exists and reports unsaved changes.
        mnuArchiGuardar.Enabled = CBool(If(_miGrafo Is Nothing OrElse Not _miGrafo.HayCambios, 0, 1))
        mnuArchiGuarComo.Enabled = Not _miGrafo Is Nothing

        ' When the graph or the fonts have changed, the Volver_Si/Volver_No pair replaces plain
        ' Volver. Volver_Si also needs a graph to exist.
        mnuArchiVolver_Si.Visible = bCambiaGrafo Or bCambianFuentes
        mnuArchiVolver_No.Visible = bCambiaGrafo Or bCambianFuentes
        mnuArchiVolver.Visible = Not (bCambiaGrafo Or bCambianFuentes)

        mnuArchiVolver_Si.Enabled = (bCambiaGrafo Or bCambianFuentes) And Not _miGrafo Is Nothing
    End Sub

    ''' <summary>
    ''' After a successful new or open, the cached graph tables are dropped so they are rebuilt for
    ''' the new graph.
    ''' </summary>
    Private Sub mnuArchiNuevo_Click(sender As System.Object, e As System.EventArgs) Handles mnuArchiNuevo.Click
        If ArchivoNuevo() Then
            misTablasGrafo = Nothing
        End If
    End Sub

    Private Sub mnuArchiAbrir_Click(sender As System.Object, e As System.EventArgs) Handles mnuArchiAbrir.Click
        If ArchivoAbrir() Then
            misTablasGrafo = Nothing
        End If
    End Sub

    Private Sub mnuArchiGuardar_Click(sender As System.Object, e As System.EventArgs) Handles mnuArchiGuardar.Click
        ArchivoGuarda()
    End Sub

    Private Sub mnuArchiGuarComo_Click(sender As System.Object, e As System.EventArgs) Handles mnuArchiGuarComo.Click
        If ArchivoGuardaComo() Then
            HayCambios = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts the changes: the controls are written into the graph before the form is hidden with
    ''' OK.
    ''' </summary>
    Private Sub mnuArchiVolver_Si_Click(sender As System.Object, e As System.EventArgs) Handles mnuArchiVolver_Si.Click
        'Si cierra y cancela hay que indicarle que las salve
        grabaGrafo()
        ' A new graph also drops the cached tables here, as in the new and open handlers.
        If bNuevoGrafo Then
            misTablasGrafo = Nothing
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub mnuArchiVolver_No_Click(sender As System.Object, e As System.EventArgs) Handles mnuArchiVolver_No.Click
        'No quiere cerrar
        'No hace nada
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Without structural changes, the result is OK only if the name changed, so the caller reloads
    ''' only when needed.
    ''' </summary>
    Private Sub mnuArchiVolver_Click(sender As System.Object, e As System.EventArgs) Handles mnuArchiVolver.Click
        'No ha cambiado la estructura de la cuenca.
        If bHaCambiadoNombre Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()
    End Sub

    Private Sub mnuHerra_Click(sender As System.Object, e As System.EventArgs) Handles mnuHerra.Click
    End Sub

    Private Sub mnuHerra_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuHerra.DropDownOpening
    End Sub

    ''' <summary>
    ''' Runs only for municipal graphs; other types, or no graph at all, do nothing.
    ''' </summary>
    Private Sub mnuHerraCarCond_Click(sender As System.Object, e As System.EventArgs) Handles mnuHerraCarCond.Click
        If Not _miGrafo Is Nothing Then
            If _miGrafo.Tipo_Grafo = TipoGrafo.Municipal Then
                infoCOPULA_2(_miGrafo, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the calculation settings from frmConfigGrafoMuni into the shared variables. NMESES is
    ''' 1 when CheckBox1 is checked and 12 otherwise. bCambiaGrafo is set so that closing offers to
    ''' apply the changes.
    ''' </summary>
    Private Sub mnuHerraConfig_Click(sender As System.Object, e As System.EventArgs) Handles mnuHerraConfig.Click
        Dim _frm As New frmConfigGrafoMuni
        If _frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            With _frm
                INTER = ._INTER
                ITEMAX = ._ITEMAX
                CERR = ._CERR
                ALFAINI = ._ALFA
                LimiteALFA = ._LimiteALFA
                CFIC = ._CFIC
                NMESES = If(.CheckBox1.Checked, 1, 12)
                UsoALFA = ._UsoALFA
                RECAL = ._RECAL
                MatrizMinu = ._MatrizMinu
                bCambiaGrafo = True
            End With
        End If
        _frm.Close()
        _frm.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the pipe table only after conectaBD_Tubos succeeds. On OK, the dialog's connection
    ''' replaces the current one.
    ''' </summary>
    Private Sub mnuHerraManTub_Click(sender As Object, e As EventArgs) Handles mnuHerraManTub.Click
        If Not conectaBD_Tubos() Then Exit Sub
        Dim f As New frmTablaConducc(miConexionBD_Tubos)
        If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            miConexionBD_Tubos = f.ConexionBD
        End If
        f.Close()
        f.Dispose()
    End Sub

    Private Sub mnuResulta_Click(sender As System.Object, e As System.EventArgs) Handles mnuResulta.Click
        ejecutaMostrarResumen(fVista.Formu, _miGrafo, _miGrafo.Tipo_Grafo)
    End Sub

    Private Sub mnuSerie_Click(sender As System.Object, e As System.EventArgs) Handles mnuSerie.Click
    End Sub

    ''' <summary>
    ''' Enables the series editing items only when the current page has a grid whose table has more
    ''' than two fields and whose current cell is past column 1. Page 0 has no grid, so everything
    ''' stays disabled.
    ''' </summary>
    Private Sub mnuSerie_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuSerie.DropDownOpening
        Dim bEnableds As Boolean = False
        Dim oGrid As DataGridView = Nothing
        Select Case nPagina
            Case 1
                oGrid = DataGridView_1
            Case 2
                oGrid = DataGridView_2
            Case 3
                oGrid = DataGridView_3
            Case 4
                oGrid = DataGridView_4
        End Select

        If Not oGrid Is Nothing Then
            Dim oTabla As clsTabla = CType(oGrid.Tag, clsTabla)
            If Not oTabla Is Nothing Then
                bEnableds = If(oTabla.misCampos.Count > 2 AndAlso oGrid.CurrentCell.ColumnIndex > 1, 1, 0)
            End If
        End If

        mnuSerEdi.Enabled = bEnableds
        mnuSerieGuardar.Enabled = bEnableds
        mnuSerieSaca.Enabled = bEnableds
        mnuSeriePropis.Enabled = bEnableds
        mnuSerieGrafi.Enabled = bEnableds
    End Sub

    Private Sub mnuSerieMete_Click(sender As System.Object, e As System.EventArgs) Handles mnuSerieMete.Click
    End Sub

    ''' <summary>
    ''' Creates an empty series for the current page and opens it in the properties dialog. Page 0
    ''' leaves sNombre empty, so nothing is done.
    ''' </summary>
    Private Sub mnuSerieMete_1_Click(sender As System.Object, e As System.EventArgs) Handles mnuSerieMete_1.Click
        Dim midtSerie As clsSerieDatosTempo
        Dim sNombre As String = ""
        Dim tiposSerie As New ArrayList
        Dim uniSeries As New ArrayList
        Dim Tipo As Tipo_Serie_Temporal
        Select Case nPagina
            ' Ecological graphs offer hm3 for inflows and other graph types offer m3/h; both offer
            ' mm.
            Case 1 'Aportaciones
                sNombre = "aportación"
                tiposSerie.Add(Tipo_Serie_Temporal.Aportaciones.ToString)
                If _miGrafo.Tipo_Grafo = TipoGrafo.Ecologico Then
                    uniSeries.Add("hm3")
                Else
                    uniSeries.Add("m3/h")
                End If
                uniSeries.Add("mm")
                Tipo = Tipo_Serie_Temporal.Aportaciones
            Case 2 'Demandas
                sNombre = "demandas"
                tiposSerie.Add(Tipo_Serie_Temporal.Demandas.ToString)
                uniSeries.Add("hm3")
                Tipo = Tipo_Serie_Temporal.Demandas
            ' The calibration page gives no series types or units and leaves the type as Ninguna.
            Case 3 'Calibraciones
                sNombre = "calibraciones"
                Tipo = Tipo_Serie_Temporal.Ninguna
            Case 4 'Evaporación
                sNombre = "evaporación"
                tiposSerie.Add(Tipo_Serie_Temporal.Evapotranspiración.ToString)
                uniSeries.Add("mm")
                Tipo = Tipo_Serie_Temporal.Evapotranspiración
        End Select

        If sNombre <> "" Then
            sNombre = "Nueva serie de " + sNombre
            midtSerie = New clsSerieDatosTempo(sNombre, _miGrafo) With {.TipoSerieTemporal = Tipo}
            Dim form As New frmProSerie(midtSerie, tiposSerie, True, Nothing, False, True, uniSeries, False)
            If form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                midtSerie = form.MiSerie
                ' The accepted series is sized to the graph's number of intervals, starting from
                ' 0.
                midtSerie.iniSerie(numeroIntervalos(_miGrafo), 0)
                ' Units with a slash are rates: "m3/h" sets TipoValor to 2, while "hm3" or "mm"
                ' keep the default.
                If midtSerie.Unidades.Contains("/") Then
                    midtSerie.TipoValor = 2
                End If
                nuevaSerie(midtSerie)
            End If
            form.Close()
            form.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Imports series from disk. Each temporal series that has data is rescaled through
    ''' frmTransformSerie, cut to the graph's date range and added to the current page.
    ''' </summary>
    Private Sub mnuSerieMete_2_Click(sender As System.Object, e As System.EventArgs) Handles mnuSerieMete_2.Click
        Dim midtSerie As clsSerieDatosTempo
        Dim nueSerie As clsSerieDatos
        Dim misSeries As List(Of clsSerieDatosTempo)
        Dim coef As Single = 1.0
        Dim tiposSerie As New ArrayList
        ' Static, so the folder of the last imported series is remembered between calls. It starts
        ' at dirActual().
        Static dDirSeries As String = ""
        Dim Tipo As Tipo_Serie_Temporal
        Dim unid As String
        Dim nuevoNombre As String

        If nPagina = 0 Then Exit Sub

        If _miGrafo IsNot Nothing Then

            If dDirSeries = "" Then dDirSeries = dirActual()

            misSeries = funSeries.buscaSerie(dDirSeries)
            For Each nueSerie In misSeries
                If Not nueSerie Is Nothing AndAlso nueSerie.TipoSerie = Tipo_Serie.Temporal _
                    AndAlso nueSerie.NumeroDatos > 0 Then
                    midtSerie = CType(nueSerie, clsSerieDatosTempo)
                    tiposSerie.Clear()
                    ' Here tiposSerie holds the unit choices offered for each page, not series
                    ' types.
                    Select Case nPagina
                        Case 1  'Aportaciones
                            Tipo = Tipo_Serie_Temporal.Aportaciones
                            If _miGrafo.Tipo_Grafo = TipoGrafo.Ecologico Then
                                tiposSerie.Add("hm3")
                            Else
                                tiposSerie.Add("m3/h")
                            End If
                            tiposSerie.Add("mm")
                        Case 2  'Demandas
                            Tipo = Tipo_Serie_Temporal.Demandas
                            tiposSerie.Add("hm3")
                        Case 4
                            Tipo = Tipo_Serie_Temporal.Evapotranspiración
                            tiposSerie.Add("mm")
                        Case Else
                            Tipo = Tipo_Serie_Temporal.Ninguna
                    End Select
                    Dim frm As New frmTransformSerie(_miGrafo, midtSerie, Tipo, coef, tiposSerie)
                    ' OrElse skips the dialog on the calibration page (3), which always uses a
                    ' coefficient of 1. The coef from one series is passed as the starting value
                    ' for the next.
                    If nPagina = 3 OrElse frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        If nPagina = 3 Then
                            coef = 1
                        Else
                            coef = frm.MiCoeficiente
                        End If
                        Dim newSerie As New clsSerieDatosTempo
                        newSerie.copiaClase(midtSerie, False)
                        newSerie.copiaRestringida(midtSerie, _miGrafo.FechaInicio, _miGrafo.FechaFinal, coef)
                        If Tipo <> Tipo_Serie_Temporal.Ninguna Then newSerie.TipoSerieTemporal = Tipo

                        nuevoNombre = frm.SerieNombre
                        ' Adds "_bis" until nombreSerieOK accepts the name for the active grid's
                        ' table. For example, "Caudal" becomes "Caudal_bis", then
                        ' "Caudal_bis_bis".
                        Do
                            If nombreSerieOK(nuevoNombre, CType(GridActiva.Tag, clsTabla)) Then
                                newSerie.Nombre = nuevoNombre
                                Exit Do
                            End If
                            nuevoNombre = nuevoNombre + "_bis"
                        Loop

                        unid = frm.SerieUnidades
                        newSerie.Unidades = unid

                        ' The restricted copy must start at the graph's start date (index 1) and
                        ' have exactly numeroIntervalos values; otherwise it is rejected with a
                        ' message.
                        If newSerie.Index(_miGrafo.FechaInicio) <> 1 Or
                                newSerie.NumeroDatos <> numeroIntervalos(_miGrafo) Then
                            MsgBox("La serie " + midtSerie.Nombre + _
                                " no se ajusta al intervalo de fechas escogido.", MsgBoxStyle.Exclamation, "Error Fechas")
                        Else
                            nuevaSerie(newSerie)
                            ' After a successful import, the next search starts in that series'
                            ' folder.
                            dDirSeries = midtSerie.Archivo.PathArchivo
                        End If
                        newSerie = Nothing
                    End If
                    frm.Close()
                    frm.Dispose()
                Else
                    MsgBox("La serie " + nueSerie.Nombre + " no tiene el formato correcto.", MsgBoxStyle.Exclamation, "Error Formato")
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Edits the selected series' values in frmEstadillo. The form is marked as changed only if
    ''' cambiaSerie accepts the result.
    ''' </summary>
    Private Sub mnuSerEdi_Click(sender As System.Object, e As System.EventArgs) Handles mnuSerEdi.Click
        Dim newSerie As clsSerieDatosTempo
        Dim midtSerie As clsSerieDatosTempo = sacaSerieDesdeTabla()
        If midtSerie Is Nothing OrElse Not TypeOf midtSerie Is clsSerieDatosTempo Then Exit Sub
        Dim frm As New frmEstadillo(midtSerie, False)
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            newSerie = frm.serie
            If cambiaSerie(newSerie) Then _
                HayCambios = True
        End If
        frm.Close()
        frm.Dispose()
    End Sub

    Private Sub mnuSerieGuardar_Click(sender As System.Object, e As System.EventArgs) Handles mnuSerieGuardar.Click
        Dim midtSerie As clsSerieDatosTempo = buscaSerie()
        If midtSerie IsNot Nothing Then guardaSerieComo(midtSerie)
    End Sub

    ''' <summary>
    ''' Only columns after index 1 can be removed, so the first two columns always stay, as in the
    ''' mnuSerie enable check.
    ''' </summary>
    Private Sub mnuSerieSaca_Click(sender As System.Object, e As System.EventArgs) Handles mnuSerieSaca.Click
        If GridActiva.CurrentCell.ColumnIndex > 1 Then
            eliminarColumna(GridActiva)
        End If
    End Sub

    ''' <summary>
    ''' Edits the selected series' properties and updates its column.
    ''' </summary>
    Private Sub mnuSeriePropis_Click(sender As System.Object, e As System.EventArgs) Handles mnuSeriePropis.Click
        Dim sOldNombre As String
        Dim midtSerie As clsSerieDatosTempo = buscaSerie()

        If midtSerie IsNot Nothing Then
            sOldNombre = midtSerie.Nombre
            Dim form As New frmProSerie(midtSerie, Nothing, False, Nothing, False, False, Nothing, False)
            If form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                midtSerie = form.MiSerie
                Do
                    ' An unchanged name is accepted without a check, since it would clash with
                    ' itself. A new name that clashes gets "_bis" appended until it is accepted.
                    If midtSerie.Nombre <> sOldNombre AndAlso Not nombreSerieOK(midtSerie.Nombre, CType(GridActiva.Tag, clsTabla)) Then
                        midtSerie.Nombre += "_bis"
                    Else
                        modificaColumna(GridActiva, midtSerie, GridActiva.CurrentCell.ColumnIndex)
                        agregarEstiloDataGrid(GridActiva)
                        Exit Do
                    End If
                Loop
            End If
            form.Close()
            form.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Draws the selected series as a blue line chart in frmGrafico. The vertical label is the
    ''' series type plus its units.
    ''' </summary>
    Private Sub mnuSerieGrafi_Click(sender As System.Object, e As System.EventArgs) Handles mnuSerieGrafi.Click
        Dim grafico As clsGrafico
        Dim midtSerie As clsSerieDatosTempo = buscaSerie()
        If midtSerie Is Nothing Then Exit Sub
        grafico = New clsGrafico(midtSerie.Nombre, midtSerie)
        grafico.TituloGrafico.Texto = midtSerie.Nombre
        grafico.RotuloVertical = EnumToString(midtSerie.TipoSerieTemporal) & _
                " " & midtSerie.Unidades
        ' Choose is 1-based, so TratamientoTemporal 0 gives an empty label, 1 days, 2 months, and
        ' 3 or 4 years.
        grafico.RotuloHorizontal = Choose(midtSerie.TratamientoTemporal + 1, _
             "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString

        grafico.EjeX.TipoDatos = OleDb.OleDbType.Date
        Dim opRepre As Tipo_Representacion = Tipo_Representacion.Lineas
        Dim dColor As Color = Color.Blue
        grafico.AddSerie(midtSerie, opRepre, dColor, 1, True, 1)
        Dim _frm As New frmGrafico(Nothing, grafico, False, False, True)
        If _frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
        End If
        _frm.Close()
        _frm.Dispose()

        grafico = Nothing
    End Sub

    ''' <summary>
    ''' Only when Excel is available does this set the items: item 0 is enabled when abiertoExcel
    ''' reports it open, and items 1 and 2 when it does not. Otherwise their states are left as they
    ''' were.
    ''' </summary>
    Private Sub mnuPop_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles mnuPop.Opening
        Dim _hayExcel As Boolean = funDeclara.bHayExcel
        If _hayExcel Then
            _hayExcel = abiertoExcel()
            mnuHerExc_0.Enabled = _hayExcel
            mnuHerExc_1.Enabled = Not _hayExcel
            mnuHerExc_2.Enabled = Not _hayExcel
        End If
    End Sub

#End Region


End Class
