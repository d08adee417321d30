' Shows the pipe materials from the Materiales table in a grid and manages them through four
' buttons. Load sets the UI culture, centres the window and calls iniFormu, which connects, reads
' the table, binds a read-only DataView and styles the grid. The first eight rows are fixed
' entries: they are shaded in colorFijo and the button handler refuses to modify them. Add, edit
' and configure open another form, and when that form returns OK this form takes over its
' ConexionBD. Add, edit and delete then reload the grid through iniFormu. The exit button hides
' the form instead of closing it.
Imports funGene.clsConexBD
Imports funGene.funADO
Imports funHidro.funConduccion
Imports braraZo
Imports funGene
Imports funGene.funMates
Imports funGene.funMisce
Public Class frmTablaConducc

#Region " Constructor de la clase "

    ''' <summary>
    ''' Callers should read the connection here after the form is used, because add, edit and
    ''' configure may replace the field with the connection returned by their dialog.
    ''' </summary>
    Public ReadOnly Property ConexionBD() As clsConexBD
        Get
            Return miConexionBD
        End Get
    End Property

    ''' <summary>
    ''' The field only copies the reference, so later replacements of miConexionBD are not seen
    ''' through the caller's ByRef variable; use ConexionBD for those.
    ''' </summary>
    Public Sub New(ByRef laConexionBD As clsConexBD)

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        miConexionBD = laConexionBD

    End Sub

#End Region

#Region " Declaraciones "

    ''' <summary>
    ''' Filled by iniFormu from Materiales ordered by ID; a new table replaces it on every reload,
    ''' and reNumeracion rewrites its first column in memory.
    ''' </summary>
    Dim miTablaMates As DataTable
    Dim dv_1 As DataView = Nothing
    Dim miConexionBD As clsConexBD

    ''' <summary>
    ''' Back and selection colour of the eight fixed rows, so those rows look the same whether or
    ''' not they are selected.
    ''' </summary>
    Dim colorFijo As Color = Color.FromArgb(255, 189, 233, 151)

    Dim bMeMeto As Boolean
    ''' <summary>
    ''' Set by the exit button so that FormClosing does not run the exit handler a second time.
    ''' </summary>
    Dim bCerrarForm As Boolean = False
    ''' <summary>
    ''' Default culture name, replaced on Load by the library's language before Establecer_Idioma
    ''' uses it.
    ''' </summary>
    Dim sIdioma As String = "es-ES"

#End Region

#Region " Idioma cultural de los formularios "

    ''' <summary>
    ''' The leading ampersand makes the first letter of the exit caption an access key. Any failure
    ''' while building the culture or assigning it to the thread is passed to idiomaError with the
    ''' culture name.
    ''' </summary>
    Private Sub Establecer_Idioma()

        Try

            btnSalir.Text = "&" + funGene.funDeclara.APLI_GENE_ITEM_SALIR

            Dim res As New Resources.ResourceManager(GetType(frmTablaConducc))
            Dim cul As New Globalization.CultureInfo(sIdioma)

            System.Threading.Thread.CurrentThread.CurrentUICulture() = cul

        Catch

            funGene.funDeclara.idiomaError(sIdioma)

        End Try

    End Sub

#End Region

#Region " Rutinas de pintado del grid "

    ''' <summary>
    ''' Runs only after the grid is bound, because the columns are generated from the DataView; it
    ''' expects at least eight columns in table order, with column 0 being the hidden ID. Every
    ''' column is made unsortable, so the visible order always matches the table order that the
    ''' fixed-row rule relies on.
    ''' </summary>
    Private Sub agregarEstiloDataGrid()

        With DataGridView_1
            .Columns(0).Visible = False

            With .Columns(1)

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 90
                .HeaderText = "Nombre"

                ' The selection colours are copied from the normal ones so that selecting a cell
                ' in this column does not change how it looks.
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

            End With

            With .Columns(2)

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 250
                .HeaderText = "Descripción"

                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

            End With

            With .Columns(3)

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .SortMode = DataGridViewColumnSortMode.NotSortable
                ' Código, Rugosidad and K0 are the only columns not marked read-only.
                .ReadOnly = False
                .Width = 70
                .HeaderText = "Código"

                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

            End With

            With .Columns(4)

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 150
                .HeaderText = "Norma"

                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

            End With

            With .Columns(5)

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .Width = 75
                .HeaderText = "Rugosidad (m)"

                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

            End With

            With .Columns(6)

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .Width = 70
                .HeaderText = "K0"

                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

            End With

            With .Columns(7)

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 120
                .HeaderText = "Observaciones"

                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

            End With

        End With

    End Sub

#End Region

    ''' <summary>
    ''' Always returns False; Load calls it and ignores the result.
    ''' </summary>
    Public Function DaButi() As Boolean

        Dim bOK As Boolean = False

        Return bOK

    End Function

    ''' <summary>
    ''' Rebuilds the grid from the database. It exits without touching the current binding if the
    ''' connection fails, the query returns Nothing, or fewer than eight rows come back.
    ''' </summary>
    Private Sub iniFormu()

        Dim cSelect As String = "SELECT * FROM [Materiales] ORDER BY ID;"

        If Not conectaBD(miConexionBD) Then Exit Sub

        miTablaMates = SacaTabla(miConexionBD.Conexion, cSelect)

        If miTablaMates Is Nothing Then Exit Sub

        ' The colouring loop below addresses rows 0 to 7 directly, so a shorter table would make
        ' it fail.
        If miTablaMates.Rows.Count < 8 Then Exit Sub

        marcaTendencia(DataGridView_1)

        ' The view blocks deletes, edits and new rows, so the grid itself never changes the table.
        ' Changes go through the dialogs and SQL commands in btnGest_Click.
        dv_1 = miTablaMates.DefaultView
        dv_1.AllowDelete = False
        dv_1.AllowEdit = False
        dv_1.AllowNew = False
        DataGridView_1.DataSource = dv_1

        agregarEstiloDataGrid()

        ' The eight fixed rows get colorFijo as both back and selection colour, which overrides
        ' the beige alternating rows set in marcaTendencia.
        For fila As Integer = 0 To 7

            DataGridView_1.Rows(fila).DefaultCellStyle.BackColor = colorFijo
            DataGridView_1.Rows(fila).DefaultCellStyle.SelectionBackColor = colorFijo

        Next

    End Sub

    ''' <summary>
    ''' Applies the grid-wide look and behaviour. Full-row, single selection is what lets
    ''' btnGest_Click treat SelectedRows(0) as the one chosen material.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)

        With oGrid

            .Font = Me.Font

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .ShowCellToolTips = False

            .ColumnHeadersHeight = 33
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font, FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .RowHeadersVisible = True
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False

            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 18

            .RowsDefaultCellStyle.SelectionBackColor = funDeclara.oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = SystemColors.Window
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        End With

    End Sub

    ''' <summary>
    ''' Writes 1, 2, 3 and so on into column 0 in current row order. For example, IDs 1, 2, 4, 5
    ''' left after a delete become 1, 2, 3, 4. Only the loaded DataTable is changed; no command here
    ''' saves it.
    ''' </summary>
    Private Sub reNumeracion()

        Dim itmCount As Integer = 0

        For Each row As DataRow In miTablaMates.Rows

            itmCount = itmCount + 1
            row(0) = itmCount

        Next

    End Sub

    ''' <summary>
    ''' getIndex turns the button's name into the action number: 1 adds, 2 edits, 3 deletes and 4
    ''' configures a material. The connection is checked before any action.
    ''' </summary>
    Private Sub btnGest_Click(sender As Object, e As EventArgs) Handles _
        btnGest_4.Click, btnGest_3.Click, btnGest_2.Click, btnGest_1.Click

        Dim cNomTube As String

        Dim oBut As Button = CType(sender, Button)

        Dim nBoton As Integer = getIndex(oBut.Name)
        Dim nIdx As Integer

        If Not conectaBD(miConexionBD) Then Exit Sub

        Select Case nBoton

            Case 1 'Agregar material

                ' Opened with no row. On OK the grid is reloaded and renumbered, and the last row,
                ' where the new material is expected, becomes current.
                Dim nuevaTablaMat As New frmConducGest(miConexionBD, Nothing)
                If nuevaTablaMat.ShowDialog(Me) = DialogResult.OK Then

                    iniFormu()
                    reNumeracion()

                    miConexionBD = nuevaTablaMat.ConexionBD
                    DataGridView_1.CurrentCell = DataGridView_1.Item(1, DataGridView_1.Rows.Count - 1)

                End If

                nuevaTablaMat.Close()
                nuevaTablaMat.Dispose()

            Case 2, 3, 4 'Modificar, eliminar o configurar material

                If DataGridView_1.SelectedRows.Count <= 0 Then

                    MessageBox.Show("No ha seleccionado ninguna tuberia en la lista.", "Atención", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub

                End If

                ' Rows 0 to 7 are the fixed materials and are never edited, deleted or configured
                ' from here.
                If DataGridView_1.SelectedRows(0).Index < 8 Then

                    MessageBox.Show("Este material no esta sujeto a modificación." & vbCrLf & _
                                "Tan solo se pueden modificar o eliminar los que han sido añadidos por el usuario.", _
                                "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub

                End If

                ' A row picked by its header leaves no current cell, so the selected row is used.
                ' Its index is taken before any dialog opens, because iniFormu rebinds the grid.
                Dim miFila As DataGridViewRow = DataGridView_1.SelectedRows(0)
                nIdx = miFila.Index

                Select Case nBoton

                    Case 2

                        Dim edicTablaMat As New frmConducGest(miConexionBD, miFila)

                        If edicTablaMat.ShowDialog(Me) = DialogResult.OK Then

                            iniFormu()

                            miConexionBD = edicTablaMat.ConexionBD

                            DataGridView_1.CurrentCell = DataGridView_1.Item(1, nIdx)

                        End If

                        edicTablaMat.Close()
                        edicTablaMat.Dispose()


                    Case 3

                        ' The default button is No, so pressing Enter cancels the delete.
                        Dim rta As DialogResult = MessageBox.Show("Se va a proceder a la eliminación de datos y tablas. " & _
                            "Esta operación requiere la confirmación por parte del administrador. ¿Desea continuar?", _
                            "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

                        If rta = DialogResult.No Then Exit Sub

                        cNomTube = miFila.Cells(1).Value.ToString + ""

                        ' Each material has its own table named after it. The drop runs before the
                        ' catalogue row is deleted. Closing brackets are doubled so that the name
                        ' stays one identifier; for example, a]b becomes [a]]b].
                        Dim cCommand As String = "DROP TABLE [" + cNomTube.Trim.Replace("]", "]]") + "]"
                        funADO.ejecutaComando(miConexionBD, cCommand)

                        ' Single quotes are doubled for the SQL literal; for example, d'x becomes
                        ' 'd''x'.
                        cCommand = "DELETE FROM [Materiales] WHERE NOMBRE = '" + cNomTube.Trim.Replace("'", "''") + "'"
                        funADO.ejecutaComando(miConexionBD, cCommand)

                        iniFormu()
                        reNumeracion()

                        ' Keeps the caret inside the shorter grid, using fMin and fMax. If index 9
                        ' of ten rows was deleted, nine rows remain and the index becomes 8.
                        nIdx = fMax(0, fMin(nIdx, DataGridView_1.Rows.Count - 1))
                        DataGridView_1.CurrentCell = DataGridView_1.Item(1, nIdx)

                    Case 4 ' Configurar tuberia

                        With miFila
                            ' Passes the trimmed material name. Only the returned connection is
                            ' taken back, and the grid is not reloaded.
                            Dim edicTablaMat As New frmTablaTuberias(miConexionBD, .Cells(1).Value.ToString.Trim + "")
                            If edicTablaMat.ShowDialog(Me) = DialogResult.OK Then

                                miConexionBD = edicTablaMat.ConexionBD

                            End If

                            edicTablaMat.Close()
                            edicTablaMat.Dispose()
                        End With

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Hides instead of closing, so the caller can still read ConexionBD from the form object.
    ''' </summary>
    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click

        bCerrarForm = True

        Me.Hide()

    End Sub

    ''' <summary>
    ''' Header cells that have a value go to pintaCabecera; body cells and empty cells keep the
    ''' default painting.
    ''' </summary>
    Private Sub DataGridView_1_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting

        If e.Value Is Nothing Then Exit Sub

        If e.RowIndex = -1 Then 'Es la cabecera

            e = funParaDataGridView.pintaCabecera(e, Me.Font)

        End If

    End Sub

    ''' <summary>
    ''' A close that did not come from the exit button, such as the title-bar button, runs the same
    ''' handler first. The close itself is not cancelled.
    ''' </summary>
    Private Sub frmTablaConducc_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If Not bCerrarForm Then btnSalir_Click(btnSalir, New System.EventArgs)

    End Sub

    ''' <summary>
    ''' The culture is set before anything is shown. The grid is then loaded, and the first visible
    ''' column of row 0 is selected when there are rows.
    ''' </summary>
    Private Sub frmTablaConducc_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        With Me
            ' Only the location is applied, so the zero size arguments are ignored. For example,
            ' an 800-pixel-wide form on a 1920-pixel screen gets x = 560.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - .Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - .Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With

        DataGridView_1.Tag = "Tuberias"

        bMeMeto = True

        iniFormu()

        If DataGridView_1.Rows.Count > 0 Then

            DataGridView_1.CurrentCell = DataGridView_1.Item(1, 0)
            DataGridView_1.CurrentCell.Selected = True

        End If

        DaButi()

    End Sub

End Class
