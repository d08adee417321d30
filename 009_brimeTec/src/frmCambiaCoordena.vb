' Windows Forms dialog that converts UTM points typed into an editable grid from one zone to
' another and lists the converted points in a second, read-only grid. Load sets the language,
' centres the form, fills both zone lists with HUSO_MIN to HUSO_MAX, tags the grids and then
' builds the two DataTables. The tables are named after those tags, so the tags must be set first.
' Editing in the first grid runs through CellBeginEdit, CellEndEdit and the key handlers, which
' bound the values, drop blank rows and append a row when the last one is complete. The convert
' button rebuilds the second table from every complete input row, and the Accept and Cancel
' buttons, or closing the window, set DialogResult and hide the form.
Option Strict On
Option Explicit On

Imports funGene
Imports braraZo

''' <summary>
''' Cambiar de huso
''' </summary>
''' <remarks>
''' 27/08/2011, New
''' </remarks>
Public Class frmCambiaCoordena
    Inherits braraZo.ctlFormRelleno
    ''' <summary>
    ''' miTabla1 holds the input points bound to DataGridView_1, and miTabla2 receives the converted
    ''' points bound to DataGridView_2; actualizaGrid rebuilds both, each with Double columns X and
    ''' Y.
    ''' </summary>
    Private miTabla1, miTabla2 As DataTable
    Private dv_1 As DataView = Nothing ' DataView Original
    Private dv_2 As DataView = Nothing ' DataView Transformadas

    ''' <summary>
    ''' Cell text captured in CellBeginEdit and compared in CellEndEdit to decide whether the value
    ''' really changed.
    ''' </summary>
    Private sTexto As String
    ''' <summary>
    ''' While False, CellBeginEdit and CellEndEdit do nothing; Load sets it True just before the
    ''' grids are built.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Marks that a button has already chosen the dialog result, so FormClosing does not send a
    ''' second, synthetic Cancel click.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private elToolTip As ToolTip

    Private oColorSelSi As Color = Color.FromArgb(221, 236, 254)
    Private oColorSelNo As Color = SystemColors.Window

    ''' <summary>
    ''' Range of zone numbers offered in both combo boxes and applied again when converting.
    ''' </summary>
    Const HUSO_MIN As Integer = 28
    Const HUSO_MAX As Integer = 31

    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCambiaCoordena))
            ' Changing CurrentUICulture affects the whole UI thread, not only this form, and it
            ' must come before the GetString calls so they resolve against sIdioma; a bad culture
            ' name or a missing resource goes to idiomaError.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = rm.GetString("titulo")
            elToolTip.SetToolTip(cmdOpera_1, rm.GetString("boton_1"))
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub actualizaGrid()
        Dim dtColumn As DataColumn
        Dim miDataSet As New DataSet("MiDataSet")

        ' DataGridView_1.Tag must already hold a value, which iniFormu sets; the table name is
        ' used again below to look the table up in the DataSet.
        miTabla1 = New DataTable(DataGridView_1.Tag.ToString)
        'Añadimos las columnas que se utilizarán en el grid.
        dtColumn = New DataColumn("X", GetType(System.Double))
        miTabla1.Columns.Add(dtColumn)
        dtColumn = Nothing
        dtColumn = New DataColumn("Y", GetType(System.Double))
        miTabla1.Columns.Add(dtColumn)
        dtColumn = Nothing

        miTabla2 = New DataTable(DataGridView_2.Tag.ToString)
        'Añadimos las columnas que se utilizarán en el grid.

        'Estas no serán editables
        dtColumn = New DataColumn("X", GetType(System.Double))
        miTabla2.Columns.Add(dtColumn)
        dtColumn = Nothing
        dtColumn = New DataColumn("Y", GetType(System.Double))
        miTabla2.Columns.Add(dtColumn)
        dtColumn = Nothing

        'Añadimos una fila:
        Dim newRow As DataRow = miTabla1.NewRow
        ' One empty row gives the user somewhere to start typing, since the view forbids adding
        ' rows through the grid.
        miTabla1.Rows.Add(newRow)
        newRow = Nothing

        'Añadimos la tabla al DataSet.
        miDataSet.Tables.Add(miTabla1)
        miDataSet.Tables.Add(miTabla2)

        'Dar estilo
        marcaTendencia(DataGridView_1)
        marcaTendencia(DataGridView_2)

        'Creamos un objeto DataView para mostrar la tabla
        dv_1 = miDataSet.Tables(DataGridView_1.Tag.ToString).DefaultView
        ' The input view allows editing but neither deleting nor adding rows, so new rows come
        ' only from validar_KeyDown1 and blank rows are removed only in CellEndEdit.
        dv_1.AllowDelete = False
        dv_1.AllowNew = False

        dv_2 = miDataSet.Tables(DataGridView_2.Tag.ToString).DefaultView
        dv_2.AllowDelete = False
        ' The output view is fully read-only; cmdOpera_1_Click writes its table directly.
        dv_2.AllowEdit = False
        dv_2.AllowNew = False

        'Enlazamos el DataView con el controlador DataGrid
        DataGridView_1.DataSource = dv_1
        DataGridView_2.DataSource = dv_2

        'Dar estilo
        agregarEstiloDataGrid(DataGridView_1)
        agregarEstiloDataGrid(DataGridView_2)
        miDataSet = Nothing
    End Sub

    ''' <summary>
    ''' Columns are made unsortable so grid row indexes keep matching miTabla1 row indexes, which
    ''' CellBeginEdit, CellEndEdit and validar_KeyDown1 rely on. Only the first grid's columns are
    ''' editable.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        Dim oColum As DataGridViewColumn
        oColum = Grid.Columns(0)
        oColum.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        oColum.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        oColum.SortMode = DataGridViewColumnSortMode.NotSortable
        oColum.ReadOnly = CBool(If(Grid Is DataGridView_1, False, True))
        oColum.Width = 90
        oColum.HeaderText = "UTM X"

        oColum = Grid.Columns(1)
        oColum.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        oColum.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        oColum.SortMode = DataGridViewColumnSortMode.NotSortable
        oColum.ReadOnly = CBool(If(Grid Is DataGridView_1, False, True))
        oColum.Width = 90
        oColum.HeaderText = "UTM Y"
    End Sub

    ''' <summary>
    ''' Always returns True and enables the Accept button; BAceptar_Click would stop the accept path
    ''' if it returned False.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim devol As Boolean = True

        BAceptar_1.Enabled = devol
        DaButi = devol
    End Function

    ''' <summary>
    ''' A row counts as complete only when both X and Y pass IsNumeric; this gates both appending a
    ''' new row and converting a row.
    ''' </summary>
    Private Function hagoChequeoFila1(ByVal nFila As Integer) As Boolean
        hagoChequeoFila1 = False
        If Not IsNumeric(miTabla1.Rows(nFila)("X")) Then Exit Function
        If Not IsNumeric(miTabla1.Rows(nFila)("Y")) Then Exit Function
        hagoChequeoFila1 = True
    End Function

    Private Sub iniFormu()
        'HuseBox
        cmbBox_1.Items.Clear()
        cmbBox_2.Items.Clear()
        For nn As Integer = HUSO_MIN To HUSO_MAX
            cmbBox_1.Items.Add(nn)
            cmbBox_2.Items.Add(nn)
        Next
        If cmbBox_1.Items.Count > 0 Then cmbBox_1.SelectedIndex = 0
        If cmbBox_2.Items.Count > 0 Then cmbBox_2.SelectedIndex = 0

        'DataGrids
        DataGridView_1.Tag = "UTM_1"
        DataGridView_2.Tag = "UTM_2"

        actualizaGrid()
    End Sub

    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        ' The input grid selects single cells for editing and the output grid selects whole rows;
        ' the other settings fix header and row sizes.
        With oGrid
            .Font = Me.Font

            'Seleccion
            If oGrid Is DataGridView_1 Then
                .SelectionMode = DataGridViewSelectionMode.CellSelect
            Else
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End If
            .MultiSelect = False
            .ShowCellToolTips = False
            'Tamaño de la cabecera del grid
            .ColumnHeadersHeight = 22
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            'Tamaño de la primera columna del grid
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False

            'Tamaño de las filas datagrid
            .RowTemplate.Resizable = DataGridViewTriState.[False]
            .RowTemplate.Height = 18

            'Estilo filas
            .RowsDefaultCellStyle.SelectionBackColor = oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.PaleGoldenrod
        End With

    End Sub

    Private Sub validar_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim oGrid As DataGridView
        Dim nFila, nColu As Integer
        Dim oText As DataGridViewTextBoxEditingControl = CType(sender, DataGridViewTextBoxEditingControl)

        ' The editing control's Tag points to its grid, as set in
        ' DataGridView_EditingControlShowing.
        oGrid = CType(oText.Tag, DataGridView)
        nFila = oGrid.CurrentCell.RowIndex
        nColu = oGrid.CurrentCell.ColumnIndex
        ' Keystrokes in every column go through limitaTeclas; only an invalid column index
        ' returns early.
        If nColu < 0 Then Exit Sub

        ' Input cells accept digits, the decimal separator and minus; any other grid is limited to
        ' digits and letters through the same limitaTeclas call.
        If oGrid Is DataGridView_1 Then
            e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos, "")
        Else
            e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_y_letras, "")
        End If
    End Sub

    ''' <summary>
    ''' Moves the cursor the way Enter should in the input grid: column 0 to column 1, then column 1
    ''' to column 0 of the next row. Example: Enter at row 0, column 0 of a one-row grid with both
    ''' values filled gives column 1; row 0 is last and complete, so a second row is added and the
    ''' cell moves to row 1, column 0.
    ''' </summary>
    Private Sub validar_KeyDown1(ByVal nFila As Integer, ByVal nColu As Integer, ByVal tecla As Keys)
        Dim hayQueSaltar As Boolean = False

        Select Case tecla
            Case Keys.Enter
                If nColu = 0 Then
                    nColu = 1
                ElseIf nColu = 1 Then
                    If nFila < DataGridView_1.Rows.Count - 1 Then
                        nColu = 0
                        nFila = nFila + 1
                    End If
                End If

                hayQueSaltar = True
        End Select

        ' This append check runs for any key, but the cell is moved only when the key was Enter.
        If (nColu = 1 And nFila = DataGridView_1.Rows.Count - 1) Then
            If hagoChequeoFila1(nFila) Then
                Dim newRow As DataRow = miTabla1.NewRow
                miTabla1.Rows.Add(newRow)
                newRow = Nothing

                validaID()
                nColu = 0
                nFila = nFila + 1
            End If
        End If

        If hayQueSaltar Then braraZo.activaCelda(DataGridView_1, nFila, nColu)
    End Sub

    Private Sub validaID()

    End Sub

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim oBoton As Button = CType(sender, Button)
        ' nBoton comes from the button name through getIndex; 1 takes the Accept path and any
        ' other value takes Cancel.
        Dim nBoton As Integer = getIndex(oBoton.Name)
        Dim bContinuar As Boolean = True

        If nBoton = 1 Then
            bContinuar = DaButi()
            If Not bContinuar Then Exit Sub
            ' Set before DialogResult so FormClosing does not run the cancel path a second time.
            bCerrarForm = True
            Me.DialogResult = DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Me.Hide()
    End Sub

    Private Sub cmdOpera_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpera_1.Click
        Dim miclsCoorde As New clsCoordena(9)
        Dim oRFila As DataRow

        Dim nPtosMalos As Integer
        Dim nPtosBuenos As Integer = 0, nPtosRepes As Integer = 0

        Dim nHusoOri, nHusoDes As Integer
        Dim dxu1, dyu1, dxu2, dyu2, dxr, dyr As Double

        ' Both zone numbers go through fMin against HUSO_MAX and fMax against HUSO_MIN, the same
        ' bounding pattern applied to the coordinates below.
        nHusoOri = fMax(HUSO_MIN, fMin(CInt(cmbBox_1.SelectedItem), HUSO_MAX))
        nHusoDes = fMax(HUSO_MIN, fMin(CInt(cmbBox_2.SelectedItem), HUSO_MAX))

        nPtosMalos = 0
        ' Results are cleared first so each click replaces the previous output.
        miTabla2.Rows.Clear()

        For Each oFila As DataRow In miTabla1.Rows
            ' nPtosMalos grows by one for every row, so it always equals oFila's index and
            ' hagoChequeoFila1 checks the current row. Incomplete rows are skipped, so output rows
            ' stop lining up one-to-one with input rows once any is skipped.
            If hagoChequeoFila1(nPtosMalos) Then
                dxu1 = CDbl(oFila.Item(0))
                ' X is bounded to 100000–999999 and Y to 1000000–9999999, the same limits
                ' CellEndEdit applies on entry.
                dxu1 = CDbl(fMax(100000, fMin(dxu1, 999999)))
                dyu1 = CDbl(oFila.Item(1))
                dyu1 = CDbl(fMax(1000000, fMin(dyu1, 9999999)))
                ' The converted coordinates are read back from dxu2 and dyu2 after this call.
                miclsCoorde.Utm2Utm(nHusoOri, dxu1, dyu1, nHusoDes, dxu2, dyu2, "N")

                oRFila = miTabla2.NewRow
                oRFila.Item("X") = dxu2
                oRFila.Item("Y") = dyu2
                miTabla2.Rows.Add(oRFila)
                oRFila = Nothing
            End If
            nPtosMalos = nPtosMalos + 1
        Next
    End Sub

    Private Sub DataGridView_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_2.CellPainting, DataGridView_1.CellPainting
        'Titulo cabeceras
        If e.Value Is Nothing Then
            Exit Sub
        End If

        If e.RowIndex = -1 Then
            e = pintaCabecera(e, Me.Font)
        End If
    End Sub

    Private Sub DataGridView_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView_1.EditingControlShowing
        Dim oText As TextBox = CType(e.Control, TextBox)

        ' Storing the grid in Tag lets validar_KeyPress find the current cell from the editing
        ' control alone.
        oText.Tag = sender
        e.CellStyle.BackColor = oColorSelSi

        ' DataGridView reuses its editing control, so removing before adding keeps exactly one
        ' KeyPress handler attached.
        RemoveHandler oText.KeyPress, AddressOf validar_KeyPress
        AddHandler oText.KeyPress, AddressOf validar_KeyPress
    End Sub

    Private Sub DataGridView_1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView_1.CellBeginEdit
        If bMeMeto Then
            sTexto = miTabla1.Rows(e.RowIndex)(e.ColumnIndex).ToString
        End If
    End Sub

    Private Sub DataGridView_1_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView_1.CellEndEdit
        Dim oGrid As DataGridView = CType(sender, DataGridView)
        Dim nFila, nColu As Integer
        nFila = e.RowIndex
        nColu = e.ColumnIndex
        Dim saltaFila As Boolean

        Dim fValor As Double
        If bMeMeto Then
            Dim snew As String = miTabla1.Rows(nFila)(nColu).ToString
            If snew <> sTexto Then
                ' Clearing a cell deletes its whole row unless it is the only row left, so the
                ' table never becomes empty.
                If snew = "" Then
                    If miTabla1.Rows.Count > 1 Then miTabla1.Rows.RemoveAt(nFila)
                    saltaFila = False
                Else
                    ' Non-numeric text becomes 0 before the column's bounds are applied, so the
                    ' cell always ends up holding a number.
                    fValor = If(IsNumeric(snew), CDbl(snew), 0)

                    If nColu = 0 Then
                        fValor = CDbl(fMax(100000, fMin(fValor, 999999)))
                    ElseIf nColu = 1 Then
                        fValor = CDbl(fMax(1000000, fMin(fValor, 9999999)))
                    End If

                    miTabla1.Rows(nFila)(nColu) = fValor
                    ' Only an edit in the last row triggers the simulated Enter below, which
                    ' advances the cursor and may append a row.
                    saltaFila = (nFila >= miTabla1.Rows.Count - 1)
                End If

                validaID()
            End If

            ' saltaFila stays False when the text is unchanged or the row was removed, so no move
            ' happens in those cases.
            If saltaFila Then
                validar_KeyDown1(nFila, nColu, Keys.Return)
            End If
        End If
    End Sub

    Private Sub DataGridView_1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DataGridView_1.KeyDown
        Dim oGrid As DataGridView = CType(sender, DataGridView)
        Dim nFila, nColu As Integer

        nFila = oGrid.CurrentCell.RowIndex
        nColu = oGrid.CurrentCell.ColumnIndex

        validar_KeyDown1(nFila, nColu, e.KeyCode)

        ' Marking Return as handled stops the grid's own move to the next row, leaving
        ' validar_KeyDown1 in control of the cursor.
        If e.KeyCode = Keys.Return Then e.Handled = True
    End Sub

    Private Sub frmCambiaCoordena_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by any means other than the buttons is treated as Cancel; the close itself is
        ' not cancelled.
        If bCerrarForm Then Exit Sub

        BAceptar_Click(BAceptar_0, New System.EventArgs)
    End Sub

    Private Sub frmCambiaCoordena_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        elToolTip = New ToolTip

        elToolTip.ShowAlways = True
        elToolTip.UseAnimation = True
        elToolTip.UseFading = True
        elToolTip.AutoPopDelay = 5000
        elToolTip.InitialDelay = 500
        elToolTip.ReshowDelay = 500

        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

        With Me
            ' Centres the form on the primary screen; only X and Y are applied, so width and
            ' height stay as designed.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        End With

        ' Enabled before iniFormu builds and binds the grids, so edit handling is active from the
        ' first edit.
        bMeMeto = True

        iniFormu()

        DaButi()
    End Sub

End Class
