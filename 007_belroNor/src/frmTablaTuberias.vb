' Shows and edits a pipe table held in a database. The table has three fixed columns (ID,
' DIAM_NOMINAL, DIAM_INTERIOR) and any number of extra Single columns added by the user. On Load,
' iniFormu either reads the named table or builds an empty one, then appends a blank trailing row
' and binds the grid to the table's default view. Cell edit events normalise values, drop emptied
' rows and grow the table one row at a time. Accept calls meteTabla, which rebuilds the database
' table from miTabla and restores a backup copy if the rebuild fails.
Imports funGene
Imports braraZo

Partial Public Class frmTablaTuberias
    Inherits braraZo.ctlFormRelleno

    ''' <summary>
    ''' Rows being edited. The last row is always the blank entry row, so a table holding data has
    ''' more than one row.
    ''' </summary>
    Private miTabla As DataTable
    Private dv_1 As DataView = Nothing
    Private miConexionBD As funGene.clsConexBD
    Private sNombreTabla As String
    ''' <summary>
    ''' True when the table did not exist in the database at load time; meteTabla then skips the
    ''' backup and restore steps.
    ''' </summary>
    Private bSoyNueva As Boolean
    ''' <summary>
    ''' Cell text captured in CellBeginEdit, so CellEndEdit can tell whether the value really
    ''' changed.
    ''' </summary>
    Private sTexto As String
    ''' <summary>
    ''' Set in Load before iniFormu; the edit handlers track and normalise values only while it is
    ''' True.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set by either button path so FormClosing does not run the cancel path a second time.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Puts the accelerator-prefixed captions on both buttons and switches the current thread's UI
    ''' culture to sIdioma; a bad culture name goes to idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            Dim resources As System.Resources.ResourceManager
            resources = New System.Resources.ResourceManager(GetType(frmTablaTuberias))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)
        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub


    Public ReadOnly Property ConexionBD() As funGene.clsConexBD
        Get
            Return miConexionBD
        End Get
    End Property
    ''' <summary>
    ''' The trimmed table name is placed inside square brackets in every SQL statement the form
    ''' builds.
    ''' </summary>
    Public Sub New(ByRef laConexionBD As funGene.clsConexBD, ByVal unNombreTabla As String)
        InitializeComponent()
        miConexionBD = laConexionBD
        sNombreTabla = unNombreTabla.Trim()
    End Sub

    ''' <summary>
    ''' Restyles the grid's columns. It runs again after any column or row change so that new
    ''' columns get the same look. Sorting is turned off because the edit handlers use the grid row
    ''' index as an index into miTabla.Rows, and that only holds while the view stays in table
    ''' order.
    ''' </summary>
    Private Sub agregarEstiloDataGrid()
        With DataGridView_1
            With .Columns(0)
                .Visible = False
            End With
            'diam_nominal
            With .Columns(1)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .HeaderText = "Diam. Nom. " & Chr(248)
            End With
            With .Columns(2)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .HeaderText = "Diam. interior. (mm)"
            End With
            For i As Integer = 3 To .Columns.Count - 1 Step 1
                With .Columns(i)
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .ReadOnly = False
                End With
            Next
        End With
    End Sub

    ''' <summary>
    ''' Normalises an entered value according to its column index, or to 1001 for a new column name.
    ''' Empty input gives "". Column 1 is cut to 10 characters to fit varchar(10). Column 2 is
    ''' bounded to 1..10000 and extra columns to 1..1000 through fMin/fMax, so "25000" in column 2
    ''' becomes 10000.
    ''' </summary>
    Private Function controlValorCampo(ByVal nVari As Integer, ByVal sValor As String) As String
        Dim val As Single = ToNumber(sValor)
        Dim sRet As String = sValor
        controlValorCampo = ""
        If sValor = "" Then Exit Function
        Select Case nVari
            Case 0
            Case 1 '       "id_tuberia"
                If sRet.Length > 10 Then sRet = sRet.Substring(0, 10)
            Case 2 '       "diam_interior"
                sRet = fMax(1, fMin(val, 10000)).ToString
            Case 1001 '       "Diam nom"
                ' Strips quotes, commas, dots, parentheses and brackets from a column name, since
                ' the name is later wrapped in square brackets in CREATE TABLE and INSERT.
                sRet = sRet.Replace(Chr(34), "")
                sRet = sRet.Replace(",", "")
                sRet = sRet.Replace(".", "")
                sRet = sRet.Replace("(", "")
                sRet = sRet.Replace(")", "")
                sRet = sRet.Replace("[", "")
                sRet = sRet.Replace("]", "")
            Case Else
                sRet = fMax(1, fMin(val, 1000)).ToString
        End Select
        controlValorCampo = sRet
    End Function

    ''' <summary>
    ''' Enables Accept only when conectaBD succeeds and the table has at least one row besides the
    ''' blank trailing row.
    ''' </summary>
    Public Function DaButi() As Boolean
        DaButi = conectaBD(miConexionBD)
        DaButi = DaButi And (Not miTabla Is Nothing AndAlso miTabla.Rows.Count > 1)
        BAceptar_1.Enabled = DaButi
    End Function

    ''' <summary>
    ''' Builds the editing table. An existing database table is read in ID order. Otherwise a
    ''' DataTable named after the grid's Tag gets the three fixed columns, which is why Load must
    ''' set the Tag first.
    ''' </summary>
    Private Sub iniFormu()
        If Not conectaBD(miConexionBD) Then Exit Sub
        If existeTabla(miConexionBD.Conexion, sNombreTabla) Then
            bSoyNueva = False
            miTabla = SacaTabla(miConexionBD.Conexion, "SELECT * FROM [" & sNombreTabla & "] ORDER BY ID;")
        Else
            bSoyNueva = True
            miTabla = New DataTable(DataGridView_1.Tag.ToString)
            Dim miColumna As DataColumn
            miColumna = New DataColumn("ID", GetType(Integer))
            miTabla.Columns.Add(miColumna)
            miColumna = Nothing
            miColumna = New DataColumn("DIAM_NOMINAL", GetType(String))
            miTabla.Columns.Add(miColumna)
            miColumna = Nothing
            miColumna = New DataColumn("DIAM_INTERIOR", GetType(Single))
            miTabla.Columns.Add(miColumna)
            miColumna = Nothing
        End If
        If miTabla Is Nothing Then Exit Sub
        ' The blank trailing row is where new data is typed; row validation loops stop one row
        ' short of it.
        Dim MiRow As DataRow = miTabla.NewRow
        miTabla.Rows.Add(MiRow)
        MiRow = Nothing
        marcaTendencia(DataGridView_1)

        dv_1 = miTabla.DefaultView
        ' With AllowNew off, new rows only come from validar_KeyDown, and rows are only removed by
        ' CellEndEdit.
        dv_1.AllowDelete = False
        dv_1.AllowNew = False
        DataGridView_1.DataSource = dv_1
        agregarEstiloDataGrid()
        Me.Text = "Gestión de la tabla " & sNombreTabla & If(bSoyNueva, " (nueva)", "")
    End Sub

    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ShowCellToolTips = False
            .ColumnHeadersHeight = 33
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(Me.Font, FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersVisible = True
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False

            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 18
            .RowsDefaultCellStyle.SelectionBackColor = oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = SystemColors.Window
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        End With
    End Sub

    ''' <summary>
    ''' Saves miTabla by recreating the database table. It first checks for at least one extra
    ''' column, one data row and no empty cells. It then creates the table with the fixed columns
    ''' plus one SINGLE per extra column, renumbers the IDs and inserts every complete row. Returns
    ''' True only when all inserts finish.
    ''' </summary>
    Private Function meteTabla() As Boolean
        Dim bValido As Boolean
        Dim Row As DataRow
        Dim i, ii As Integer
        Dim sSQL, sSQL2 As String
        Dim sCopia As String = "[" & sNombreTabla.Trim & "_copia]"
        Dim sCampos() As String
        Dim Colu As DataColumn
        Dim cmd As OleDb.OleDbCommand
        ' When DaButi fails, no check runs and the function falls through to the error message at
        ' the end.
        If DaButi() Then
            If miTabla.Columns.Count <= 3 Then
                MessageBox.Show("No se puede validar una tabla en la que no ha introducido al menos una columna de datos.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Function
            End If
            If miTabla.Rows.Count <= 1 Then
                MessageBox.Show("No se puede validar una tabla en la que no ha introducido al menos una fila datos.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Function
            End If
            'Se comprueba que se rellenaron todas las celdas.
            For i = 0 To miTabla.Rows.Count - 2 Step 1
                Row = miTabla.Rows(i)
                For ii = 1 To miTabla.Columns.Count - 1 Step 1
                    If Row(ii).ToString.Trim = "" Then
                        MessageBox.Show("Hay celdas en la tabla que no se han rellenado.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Exit Function
                    End If
                Next
            Next
            'Nos vamos a cargar la tabla original y la creamos de nuevo. Si existiera
            If Not bSoyNueva Then
                ' The existing table is copied to [<name>_copia] and dropped before CREATE TABLE
                ' runs, because the new table reuses the same name. A failed copy or drop ends the
                ' save and returns False; a save that fails below puts the copy back.
                sSQL = "SELECT * INTO " & sCopia & " FROM [" & sNombreTabla.Trim & "]"
                If Not ejecutaComando(miConexionBD, sSQL) Then Exit Function
                sSQL = "DROP TABLE [" & sNombreTabla.Trim & "]"
                If Not ejecutaComando(miConexionBD, sSQL) Then
                    ejecutaComando(miConexionBD, "DROP TABLE " & sCopia)
                    Exit Function
                End If
            End If

            sSQL2 = ""
            'Paramos en 3 porque los 3 primeros campos son fijos (id_tuberia, diam_nominal(int) y diam_interior (single))
            For ii = 3 To miTabla.Columns.Count - 1 Step 1
                sSQL2 = sSQL2 & ", [" & miTabla.Columns(ii).ColumnName & "] SINGLE "
            Next
            sSQL = "CREATE TABLE [" & sNombreTabla & "](ID INTEGER, DIAM_NOMINAL varchar(10) , DIAM_INTERIOR SINGLE " & sSQL2 & ");"

            If ejecutaComando(miConexionBD, sSQL) Then
                ' IDs are rewritten as 1..n in row order before inserting, so deleted rows leave
                ' no gaps.
                reNumeracion()
                Try
                    If miConexionBD.Conexion.State <> ConnectionState.Open Then
                        miConexionBD.Conexion.Open()
                    End If
                    sSQL = ""
                    sSQL2 = ""
                    ' sCampos keeps the column names in the same order as the ? placeholders;
                    ' OleDb parameters are matched by position, so this order must not change.
                    ReDim sCampos(miTabla.Columns.Count - 1)
                    i = 0
                    For Each Colu In miTabla.Columns
                        sSQL = sSQL & "[" & Colu.ColumnName & "],"
                        sSQL2 = sSQL2 & "?,"
                        sCampos(i) = Colu.ColumnName
                        i = i + 1
                    Next
                    sSQL = sSQL.Substring(0, sSQL.Length - 1)
                    sSQL2 = sSQL2.Substring(0, sSQL2.Length - 1)
                    sSQL = "INSERT INTO [" & sNombreTabla & "] (" & sSQL & ") VALUES (" & sSQL2 & ");"
                    For Each Row In miTabla.Rows
                        ' Rows with any empty cell after ID are skipped, which also leaves out the
                        ' blank trailing row even though reNumeracion gave it an ID.
                        bValido = True
                        'Empezamos en 1 porque no preguntamos por la columna de numerar
                        For ii = 1 To miTabla.Columns.Count - 1 Step 1
                            If Row(ii).ToString.Trim = "" Then
                                bValido = False
                                Exit For
                            End If
                        Next
                        If bValido Then
                            cmd = miConexionBD.Conexion.CreateCommand
                            cmd.CommandText = sSQL
                            For i = 0 To sCampos.Length - 1 Step 1
                                cmd.Parameters.Add(compruebaNulo(sCampos(i), Row(sCampos(i)), miTabla.Columns(sCampos(i))))
                            Next
                            cmd.ExecuteNonQuery()
                            cmd = Nothing
                        End If
                    Next
                    ' Any exception in the loop skips this line, so a partial insert still returns
                    ' False and starts the restore below.
                    meteTabla = True
                Catch ex As Exception
                    'Se deja todo tal y como estaba
                Finally
                    If Not miConexionBD.Conexion Is Nothing Then
                        If miConexionBD.Conexion.State = ConnectionState.Open Then miConexionBD.Conexion.Close()
                    End If
                End Try
            End If
            ' A failed CREATE TABLE or insert puts the original table back from its copy, which is
            ' dropped once the table stands.
            If Not bSoyNueva Then
                If Not meteTabla Then ejecutaComando(miConexionBD, "DROP TABLE [" & sNombreTabla.Trim & "]")
                ' After success the copy is dropped. After a failure the copy is put back under
                ' the original name and dropped only if that restore worked; otherwise the copy
                ' stays in the database.
                If meteTabla OrElse ejecutaComando(miConexionBD, "SELECT * INTO [" & sNombreTabla.Trim & "] FROM " & sCopia) Then ejecutaComando(miConexionBD, "DROP TABLE " & sCopia)
            End If
        End If
        If Not meteTabla Then
            MessageBox.Show("La inserción de datos no ha sido posible, por favor, compruebe que se ha rellenado bien la tabla.", "Error en la creación de la tabla.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Function

    ''' <summary>
    ''' Gives each row its one-based position as ID; with three rows the IDs become 1, 2, 3.
    ''' </summary>
    Private Sub reNumeracion()
        Dim Row As DataRow
        Dim i As Integer = 0
        For Each Row In miTabla.Rows
            i = i + 1
            Row(0) = i
        Next
    End Sub

    ''' <summary>
    ''' Moves the edit cursor after Enter. It goes one column right, or to column 0 of the next row
    ''' from the last column. When the cursor ends on the last column of the last row and every cell
    ''' from column 1 on is filled, it appends a row. That row's ID is nFila + 2 because row indexes
    ''' start at 0 and IDs at 1: from row index 2 the new row is index 3 with ID 4.
    ''' </summary>
    Private Sub validar_KeyDown(ByVal nFila As Integer, ByVal nColu As Integer, ByVal tecla As Keys)
        Dim bActualiza As Boolean = False
        Dim i As Integer
        'Las que nos interesan son la última del datagrid y la que sigue.
        Dim ultimaCol As Integer = DataGridView_1.Columns.Count - 1
        Select Case tecla
            Case Keys.Enter
                If nColu < ultimaCol Then
                    nColu = nColu + 1
                ElseIf nColu = ultimaCol AndAlso nFila < DataGridView_1.Rows.Count - 1 Then
                    nColu = 0
                    nFila = nFila + 1
                End If
                bActualiza = True
        End Select
        ' Tested after the move, so Enter from the second-to-last column of a complete last row
        ' also appends a row.
        If nColu = ultimaCol And nFila = DataGridView_1.Rows.Count - 1 Then
            Dim ok As Boolean = True
            For i = 1 To ultimaCol
                If miTabla.Rows(nFila)(i).ToString.Trim = "" Then
                    ok = False
                    Exit For
                End If
            Next
            If ok Then
                Dim Row As DataRow = miTabla.NewRow
                Row("ID") = nFila + 2
                miTabla.Rows.Add(Row)
                Row = Nothing
                nColu = 0
                nFila = nFila + 1
                agregarEstiloDataGrid()
            End If
        End If
        If bActualiza Then activaCelda(DataGridView_1, nFila, nColu)
    End Sub

    ''' <summary>
    ''' Typing filter on the grid's text editor. Column 0 swallows every key, and columns after 1 go
    ''' through limitaTeclas with Solo_numeros. The grid comes from the Tag set in
    ''' EditingControlShowing.
    ''' </summary>
    Private Sub validar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim lnombre As DataGridViewTextBoxEditingControl = CType(sender, DataGridViewTextBoxEditingControl)
        Dim oDataGrid As DataGridView = CType(lnombre.Tag, DataGridView)
        Dim nFila, nColu As Integer
        nFila = oDataGrid.CurrentCell.RowIndex
        nColu = oDataGrid.CurrentCell.ColumnIndex

        Select Case nColu
            Case 0
                e.Handled = True
            Case 1
                If sTexto.Length > 10 Then
                    sTexto = sTexto.Substring(0, 10)
                End If
            Case Else
                e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
        End Select
    End Sub

    ''' <summary>
    ''' getIndex of the button name picks the action. Index 1 saves and keeps the form open if
    ''' saving fails; any other index cancels. The form is hidden rather than closed, so the caller
    ''' can still read DialogResult.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim bNoMeVoy As Boolean = True
        Dim BB As Button = CType(sender, Button)
        Dim nIndex As Integer = getIndex(BB.Name)
        Select Case nIndex
            Case 1
                bNoMeVoy = (DaButi() AndAlso meteTabla())
                If Not bNoMeVoy Then Exit Sub
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Case Else
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Index 0 removes the selected column, except the three fixed ones, after confirmation. Any
    ''' other index adds a Single column named from txtNombre after a case-insensitive duplicate
    ''' check. Both paths restyle the grid and refresh the Accept button.
    ''' </summary>
    Private Sub btnTabla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabla_0.Click, btnTabla_1.Click
        Dim lnombre As Button = CType(sender, Button)
        Dim nIndex As Integer = getIndex(lnombre.Name)
        If nIndex = 0 Then
            Dim ncol As Integer = DataGridView_1.SelectedCells(0).ColumnIndex
            If ncol < 3 Then
                MessageBox.Show("Seleccione una columna valida para la eliminación.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If
            Dim sColuText As String = DataGridView_1.Columns(ncol).HeaderText
            Dim i As DialogResult = MessageBox.Show("Se va a proceder a eliminar la columna " & sColuText & ". ¿Desea continuar?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            If i = Windows.Forms.DialogResult.No Then Exit Sub
            miTabla.Columns.Remove(miTabla.Columns(ncol))
        Else
            If txtNombre.Text = "" Then
                MessageBox.Show("Ha de especificar un nombre a la columna que se desea añadir.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNombre.Focus()
                Exit Sub
            End If
            For i As Integer = 0 To miTabla.Columns.Count - 1 Step 1
                If miTabla.Columns(i).ColumnName.ToLower = txtNombre.Text.Trim.ToLower Then
                    MessageBox.Show("Ha de especificar un nombre de columna unívoco.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    txtNombre.Focus()
                    Exit Sub
                End If
            Next
            miTabla.Columns.Add(New DataColumn(txtNombre.Text, GetType(Single)))
        End If
        agregarEstiloDataGrid()
        DaButi()
    End Sub

#Region "Datagrid"
    ''' <summary>
    ''' Records the cell's value before editing for the change test in CellEndEdit.
    ''' </summary>
    Private Sub DataGridView_1_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView_1.CellBeginEdit
        If bMeMeto Then sTexto = miTabla.Rows(e.RowIndex).Item(e.ColumnIndex).ToString
    End Sub

    ''' <summary>
    ''' A cleared cell removes its row when every field after ID is empty, except the trailing row.
    ''' With four rows, emptying row 1 removes it, but row 3 is never removed. A non-empty change is
    ''' normalised and written back; on the trailing row it then goes through validar_KeyDown, which
    ''' may append a new row.
    ''' </summary>
    Private Sub DataGridView_1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellEndEdit
        Dim nfil, ncol As Integer
        Dim bValida As Boolean
        Dim texto As String
        Dim bPasaAsiguiente As Boolean
        nfil = e.RowIndex
        ncol = e.ColumnIndex

        If bMeMeto Then
            texto = miTabla.Rows(nfil).Item(ncol).ToString
            If texto <> sTexto Then
                If texto = "" Then
                    'si sólo hay una fila no se la carga
                    If miTabla.Rows.Count > 1 AndAlso nfil < miTabla.Rows.Count - 1 Then
                        bValida = False
                        For i As Integer = 1 To miTabla.Columns.Count - 1
                            If miTabla.Rows(nfil).Item(i).ToString <> "" Then
                                bValida = True
                                Exit For
                            End If
                        Next
                        If Not bValida Then
                            miTabla.Rows.RemoveAt(nfil)
                        End If
                    End If
                    bPasaAsiguiente = False
                Else
                    'Hay varios campos que tendrán algún tipo de restricción:
                    If ncol > 0 Then
                        texto = controlValorCampo(ncol, texto)
                        miTabla.Rows(nfil)(ncol) = texto
                    End If
                    bPasaAsiguiente = (nfil >= miTabla.Rows.Count - 1)
                End If
            Else
                'Es igual
            End If
            If bPasaAsiguiente Then
                validar_KeyDown(nfil, ncol, Keys.Enter)
            End If
        End If
        DaButi()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Header cells (RowIndex -1) are drawn by pintaCabecera; cells with no value are left to
    ''' default painting.
    ''' </summary>
    Private Sub DataGridView_CellPainting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        If e.Value Is Nothing Then Exit Sub
        If e.RowIndex = -1 Then
            e = pintaCabecera(e, Me.Font)
        End If
    End Sub

    ''' <summary>
    ''' The grid reuses its editing TextBox, so the KeyPress handler is removed before being added
    ''' to keep a single subscription. The Tag gives validar_KeyPress the owning grid.
    ''' </summary>
    Private Sub DataGridView_1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView_1.EditingControlShowing
        Dim LsControl As TextBox = CType(e.Control, TextBox)
        LsControl.Tag = sender

        e.CellStyle.BackColor = oColorSelSi

        RemoveHandler LsControl.KeyPress, AddressOf validar_KeyPress
        AddHandler LsControl.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf validar_KeyPress)
    End Sub

#End Region

    ''' <summary>
    ''' Closing by any means other than the buttons takes the cancel path.
    ''' </summary>
    Private Sub frmTablaTuberias_FormClosing(ByVal sender As Object, ByVal e As Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then BAceptar_Click(BAceptar_0, New EventArgs)
    End Sub

    ''' <summary>
    ''' Order matters: the language is set first, then the form is centred on the primary screen.
    ''' The grid Tag is set before iniFormu reads it, and bMeMeto before edits are tracked.
    ''' </summary>
    Private Sub frmTablaTuberias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()
        With Me
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - .Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - .Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With
        'Meter el tag del datagrid y empezar como si fuese un gestor
        DataGridView_1.Tag = "Tuberias"
        bMeMeto = True
        iniFormu()
        DaButi()
    End Sub

#Region "Teclas"
    Private Sub txtNombre_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNombre.KeyPress
    End Sub

    ''' <summary>
    ''' Cleans the new column name with the same character stripping used for nominal diameters
    ''' (case 1001).
    ''' </summary>
    Private Sub txtNombre_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.LostFocus
        Dim lnombre As TextBox = CType(sender, TextBox)
        lnombre.Text = controlValorCampo(1001, lnombre.Text)
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
    End Sub
#End Region
End Class
