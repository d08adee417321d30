' Implements a dialog that keeps a project's list of map layers and lets the user add, edit,
' reorder, delete, print or, in the second mode, pick layers. On load, iniFormu reads the list
' file from the project folder, or starts an empty list, and marks which layer files can still be
' found. cargaTabla copies the found layers into a DataTable whose sorted DataView feeds the grid.
' Moving through the grid fills the detail panel via escribeEnReg and meteInfo, and edits return
' to the list through sacaDatos. The grid row's hidden ID is used throughout as the 1-based index
' into miListaCapas.LasCapas.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
''' <summary>
''' nOpcion picks the mode: 0 manages and saves the list, and 1 only selects layers. The caller
''' reads the result from DialogResult (OK, Cancel or Retry from btnOtras) and, in mode 1, from
''' losArchivos.
''' </summary>
Public Class frmListadoCapas
    Private nOpcion As Byte '0=Capas 1=carga
    ''' <summary>
    ''' miTabla_1 and dv_1 are rebuilt by actualizaGrid. The same dv_1 instance is the key used with
    ''' the grid's BindingContext everywhere, so the CurrencyManager positions always refer to it.
    ''' </summary>
    Private miTabla_1 As DataTable
    Private dv_1 As DataView = Nothing
    Private dirProyecto As String
    ''' <summary>
    ''' The list being edited. It is loaded or created in iniFormu and written only by guardar when
    ''' the user accepts in mode 0.
    ''' </summary>
    Private miListaCapas As clsListadoCapas
    ''' <summary>
    ''' laInfoCapaActual is the info shown in the detail panel; sacaDatos writes the text boxes back
    ''' into it. laCapaActual is the layer object loaded from its file, needed only to open the
    ''' viewer (btnAccion_4).
    ''' </summary>
    Private laInfoCapaActual As clsInfoCapa
    Private laCapaActual As clsCapa = Nothing
    ''' <summary>
    ''' Set once the viewer has returned a modified layer, so applying the edit also calls
    ''' creaInfoCapa for it.
    ''' </summary>
    Private bCapaPerso As Boolean = False
    Private PageSettingsImagen As PageSettings
    ''' <summary>
    ''' While False, escribeEnReg and the focus handlers do nothing. It stays False until iniFormu
    ''' has finished, and is lowered briefly while a blank item is shown.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set before every DialogResult assignment so FormClosing does not run the cancel logic a
    ''' second time.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' bHayCambios tracks unsaved changes to the list itself. bHayCambios_2 tracks edits to the
    ''' item in the detail panel since it entered edit mode.
    ''' </summary>
    Private bHayCambios As Boolean
    Private bHayCambios_2 As Boolean
    ''' <summary>
    ''' True when the item in the detail panel is new, so applying it appends instead of replacing
    ''' the active row.
    ''' </summary>
    Private bItemNuevo As Boolean
    ''' <summary>
    ''' Text of the detail box that last gained focus, compared on LostFocus to detect a real edit.
    ''' </summary>
    Private sTexto As String
    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' The UI culture of the current thread is set before reading "titulo", so the resource lookup
    ''' uses that language. Any failure is passed to idiomaError. iniFormu, which runs later in
    ''' Load, replaces the title in both modes.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Dim resources As System.Resources.ResourceManager

        Try ' Establecemos el idioma de la aplicación

            Me.BAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            elToolTip.SetToolTip(Me.BAceptar_1, funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR)
            Me.BAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR
            elToolTip.SetToolTip(Me.BAceptar_0, funGene.funDeclara.APLI_GENE_ITEM_CANCELAR)


            resources = New System.Resources.ResourceManager(GetType(frmListadoCapas))
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            Me.Text = resources.GetString("titulo")
        Catch
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Only stores the mode and project folder; nothing is loaded until the Load event runs
    ''' iniFormu.
    ''' </summary>
    Public Sub New(ByVal laOpcion As Byte, ByVal elDirProyecto As String)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Cargamos el Proyecto Actual
        '
        Me.nOpcion = laOpcion
        Me.dirProyecto = elDirProyecto
    End Sub

    ''' <summary>
    ''' The edit, delete, print and move buttons need at least one listed row. Call this after any
    ''' change to the row count.
    ''' </summary>
    Private Sub actualizaBarra()
        Me.btnGestion_2.Enabled = Me.miTabla_1.Rows.Count > 0
        Me.btnGestion_3.Enabled = Me.miTabla_1.Rows.Count > 0
        Me.btnGestion_4.Enabled = Me.miTabla_1.Rows.Count > 0
        Me.btnMueve_1.Enabled = Me.miTabla_1.Rows.Count > 0
        Me.btnMueve_2.Enabled = Me.miTabla_1.Rows.Count > 0
    End Sub

    ''' <summary>
    ''' The table gets three columns in the order ID, Orden, Nombre, and agregarEstiloDataGrid
    ''' addresses the generated grid columns by those positions 0, 1 and 2. The grid's Tag must
    ''' already be set, because it names the table.
    ''' </summary>
    Private Sub actualizaGrid()
        Dim miDataSet_1 As New DataSet("MiDataSet")
        Dim BMCurrencyManager_1 As CurrencyManager


        ' The Tag is the table name, and it is also the key used to find the table again just
        ' below.
        miTabla_1 = New DataTable(Me.DataGridView_1.Tag.ToString)
        miTabla_1.Columns.Add("ID", GetType(System.Int32))
        miTabla_1.Columns.Add("Orden", GetType(System.Int32))
        miTabla_1.Columns.Add("Nombre", GetType(System.String))
        miDataSet_1.Tables.Add(miTabla_1)

        Call marcaTendencia(Me.DataGridView_1)

        ' The view is read-only and sorted by Orden, so the grid shows layers in list order
        ' whatever order rows are added.
        dv_1 = miDataSet_1.Tables(Me.DataGridView_1.Tag.ToString).DefaultView
        dv_1.AllowDelete = False
        dv_1.AllowEdit = False
        dv_1.AllowNew = False
        dv_1.Sort = "Orden"

        Me.DataGridView_1.DataSource = dv_1
        ' The CurrencyManager is taken for dv_1, the same object used as the BindingContext key in
        ' the other methods.
        BMCurrencyManager_1 = CType(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)
        Call escribeEnReg(BMCurrencyManager_1)

        agregarEstiloDataGrid(Me.DataGridView_1)

        miDataSet_1 = Nothing
    End Sub

    ''' <summary>
    ''' Only the grid whose Tag matches DataGridView_1 is styled. ID and Orden are hidden, so the
    ''' visible column is Nombre at index 2, the cell later used when selecting rows.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        Dim sTag As String
        Dim i As Integer
        Dim columna As DataGridViewColumn

        sTag = Grid.Tag.ToString
        i = 0

        If sTag = Me.DataGridView_1.Tag.ToString Then
            i = 0
            columna = Me.DataGridView_1.Columns(i)
            columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            columna.SortMode = DataGridViewColumnSortMode.NotSortable
            columna.ReadOnly = True
            columna.Width = columna.MinimumWidth
            columna.Visible = False

            i += 1
            columna = Me.DataGridView_1.Columns(i)
            columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            columna.SortMode = DataGridViewColumnSortMode.NotSortable
            columna.ReadOnly = True
            columna.Width = columna.MinimumWidth
            columna.Visible = False

            i += 1
            columna = Me.DataGridView_1.Columns(i)
            columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            columna.SortMode = DataGridViewColumnSortMode.NotSortable
            columna.ReadOnly = True
            ' The grid uses Fill autosizing (set in marcaTendencia), so this width acts only as a
            ' starting weight.
            columna.Width = 170

            agregarEstiloGrid_Titulos(Grid)
        End If
    End Sub

    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Dim sTag As String

        sTag = Grid.Tag.ToString
        If sTag = Me.DataGridView_1.Tag.ToString Then

            Me.DataGridView_1.Columns(1).HeaderText = "Nº Orden"
            Me.DataGridView_1.Columns(2).HeaderText = "Nombre de la Capa"

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the rows from miListaCapas each time. Only layers with HayCambios set (file found)
    ''' are listed. Orden counts listed rows only, while ID keeps the layer's IDE. For example, with
    ''' layers IDE 1, 2, 3 where 2 is missing, the rows are (1, 1) and (3, 2). Always returns True.
    ''' </summary>
    Private Function cargaTabla() As Boolean
        Dim esaInfo As clsInfoCapa
        Dim miFila As DataRow
        Dim i As Integer = 0

        ' Rows go into the table with the view's AllowNew left off (reopening it around the
        ' insertion left the grid rows without cell values under Mono).
        miTabla_1.Rows.Clear()

        For Each esaInfo In Me.miListaCapas.LasCapas

            ' In this dialog HayCambios carries the "file found" flag set by iniFormu or by
            ' applying a new item.
            If esaInfo.HayCambios Then
                i += 1
                miFila = miTabla_1.NewRow()
                miFila.Item("ID") = esaInfo.IDE
                miFila.Item("Orden") = i
                miFila.Item("Nombre") = esaInfo.Nombre
                miTabla_1.Rows.Add(miFila)
                miFila = Nothing
            ElseIf Me.nOpcion = 0 Then
                ' In management mode each missing layer is reported by name with its own message
                ' box; in selection mode it is dropped silently.
                System.Windows.Forms.MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO106 & ": " & esaInfo.Archivo.NombreCompleto,
                                                     funGene.funDeclara.APLI_GENE_AVISO34, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Next

        cargaTabla = True
    End Function

    ''' <summary>
    ''' Recomputes the enabled state of the accept, apply and view buttons from the two change
    ''' flags. It returns whether the list may be saved: there are changes and at least one row.
    ''' BAceptar_Click relies on that return value.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bButi As Boolean
        Dim bButi_2 As Boolean

        ' Gestión de botones
        '
        bButi = Me.bHayCambios And (Me.DataGridView_1.Rows.Count > 0)
        ' Applying an item needs an edit since edit mode began and a non-empty file path.
        bButi_2 = Me.bHayCambios_2 And (Not (Me.txtBuscar_0.Text = ""))

        ' In selection mode Accept is always enabled, because nothing is saved.
        Me.BAceptar_1.Enabled = bButi Or (nOpcion = 1)
        Me.btnAccion_1.Enabled = bButi_2
        Me.btnAccion_4.Enabled = Not (Me.laCapaActual Is Nothing)

        DaButi = bButi
    End Function

    ''' <summary>
    ''' Called whenever the current cell may have moved. It updates the "n of m" label and reloads
    ''' the detail panel only when the row index differs from the last one loaded, so repeated
    ''' events on the same row do not overwrite the panel.
    ''' </summary>
    Private Sub escribeEnReg(ByVal cm As CurrencyManager)
        ' A Static local in an instance method, so it survives between calls. -1 means no row has
        ' been loaded.
        Static iUltIndex As Integer = -1
        Dim iNewPos As Integer
        Dim iIDE As Integer
        Dim esaInfo As clsInfoCapa

        If Me.bMeMeto Then
            If Not DataGridView_1.CurrentCell Is Nothing AndAlso Me.DataGridView_1.CurrentCell.RowIndex >= 0 Then
                ' cm.Position is 0-based. For example, position 2 of 5 rows shows 3 followed by
                ' the preposition text and 5.
                Me.lblRegistros.Text = CStr(cm.Position + 1) & " " & funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_DE & " " & cm.Count.ToString
                iNewPos = Me.DataGridView_1.CurrentCell.RowIndex
                If iNewPos <> iUltIndex Then
                    ' Actualizamos la info
                    '
                    iIDE = Me.itemActivo
                    ' itemActivo returns 0 when there is no valid position. In that case iUltIndex
                    ' is left unchanged, so the next call tries again.
                    If iIDE > 0 Then
                        ' The row's ID is used as the 1-based index into LasCapas, so the IDEs
                        ' must match list positions.
                        esaInfo = Me.miListaCapas.LasCapas.Item(iIDE - 1)
                        Call meteInfo(esaInfo)

                        iUltIndex = iNewPos
                    End If
                End If
            Else
                ' Without a current cell, the label is cleared and the memory reset, so the next
                ' selected row always reloads the panel.
                lblRegistros.Text = ""
                iUltIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws one page of the layer list and returns True when rows remain for another page.
    ''' CurrentRegistro and Pagina are Static and carry the next row and page number between
    ''' PrintPage calls. bInicia resets them, which Print_PrintPage requests on its first page.
    ''' </summary>
    Private Function imprimeLista(ByVal bInicia As Boolean, ByVal grfBuffer As Graphics, ByVal elBound As Rectangle) As Boolean
        Static CurrentRegistro As Integer = 0
        Static Pagina As Integer = 0
        Dim sTexto As String = "Listado de Capas"
        Dim miFila As DataRow
        Dim miFont As New Font("Arial", 16, FontStyle.Underline)
        Dim i, h, x, xCol, y As Integer
        Dim anchoLinea As Integer
        Dim etiqueta As String
        Dim bRetval As Boolean = False

        ' Longitud del Texto
        '
        anchoLinea = funGDI.funGDI.calculaAnchoTexto(grfBuffer, miFont, sTexto)

        ' Constantes
        '
        xCol = 200

        ' Without this reset a second print would start after the last row printed previously.
        If bInicia Then
            CurrentRegistro = 0
            Pagina = 0
        End If

        ' The title is centred horizontally: with a page width of 850 and a title width of 250, x
        ' is the left bound plus 300.
        x = elBound.X + (elBound.Width - anchoLinea) \ 2
        y = elBound.Y + 50
        grfBuffer.DrawString(sTexto, miFont, Brushes.DarkBlue, New PointF(x, y))

        ' The line step is 1.5 times the text height. It is measured again below with the smaller
        ' detail font, and that second value spaces the rows.
        h = CInt(grfBuffer.MeasureString(sTexto, miFont).Height * 1.5)

        miFont = New Font("Arial", 11, FontStyle.Underline Or FontStyle.Bold)

        y += 2 * h
        x = xCol

        sTexto = "Nombre de la capa"
        grfBuffer.DrawString(sTexto, miFont, Brushes.DarkBlue, New PointF(x, y))

        miFont = New Font("Arial", 11, FontStyle.Regular)
        h = CInt(grfBuffer.MeasureString(sTexto, miFont).Height * 1.5)

        y += h

        ' Each row advances y before drawing. A page ends once y passes three line steps above the
        ' bottom edge, which keeps room for the page number.
        For i = CurrentRegistro To Me.miTabla_1.Rows.Count - 1
            miFila = Me.miTabla_1.Rows(i)

            y += h
            x = xCol
            etiqueta = miFila.Item("Nombre").ToString
            grfBuffer.DrawString(etiqueta, miFont, Brushes.Black, New PointF(x, y))

            ' With 5 rows and a break after row index 2, CurrentRegistro becomes 3 and the result
            ' is True (2 < 4). When the break falls on the last row, the result is False, so no
            ' empty page follows.
            If (y > elBound.Bottom - 3 * h) Then
                ' Guardamos la siguiente fila a imprimir
                '
                CurrentRegistro = i + 1
                ' Antes de acabar comprobamos si
                '   hay más líneas de detalle para
                '   indicar que hay más páginas
                bRetval = (i < (Me.miTabla_1.Rows.Count) - 1)
                Exit For
            End If
        Next

        ' The page number goes at the bottom right, 20 units in from each edge and one line step
        ' above the bottom margin.
        Pagina += 1
        etiqueta = Pagina.ToString
        anchoLinea = funGDI.funGDI.calculaAnchoTexto(grfBuffer, miFont, etiqueta)

        x = elBound.Right - 20 - anchoLinea
        y = elBound.Bottom - 20 - h
        grfBuffer.DrawString(etiqueta, miFont, Brushes.Maroon, New PointF(x, y))

        imprimeLista = bRetval
    End Function

    ''' <summary>
    ''' Builds the grid, sets up the controls for the mode, then loads or creates the list and
    ''' relinks missing layer files. The grid Tag must be assigned before actualizaGrid, which uses
    ''' it as the table name.
    ''' </summary>
    Private Sub iniFormu()
        Dim sArchi As funGene.clsArchivo
        Dim bRetval As Boolean
        Dim mArchivo As funGene.clsArchivo
        Dim infoCapa As clsInfoCapa
        Dim i As Integer

        DataGridView_1.Tag = "ListadoCapas"
        actualizaGrid()

        If nOpcion = 0 Then
            Me.Text = "Gestión de la lista de capas"
        Else
            Me.Text = "Selección de capa"
        End If

        ' Management mode shows the edit and move buttons; selection mode shows only btnOtras,
        ' which closes with Retry.
        panBotones.Visible = nOpcion = 0
        Me.panBotones_2.Visible = nOpcion = 0
        Me.btnOtras.Visible = nOpcion = 1
        Me.btnMueve_1.Visible = nOpcion = 0
        Me.btnMueve_2.Visible = nOpcion = 0
        Me.panTabla.Enabled = True
        Me.picAceptar.Enabled = True
        Me.btnAccion_1.Enabled = False
        Me.btnAccion_2.Enabled = False
        Me.btnAccion_4.Enabled = False
        Me.panControles.Enabled = False

        ' dirProyecto must not be empty, because Substring(Length - 1) would then throw. The
        ' trailing separator (the system's, as the chosen files' paths carry it) lets file names
        ' be appended directly.
        If Not dirProyecto.Substring(dirProyecto.Length - 1) = IO.Path.DirectorySeparatorChar Then
            dirProyecto = dirProyecto & IO.Path.DirectorySeparatorChar
        End If
        ' The list file always sits directly in the project folder, under the fixed name from
        ' funInfoMeta.
        sArchi = New funGene.clsArchivo(Me.dirProyecto & funInfoMeta.sArchivoListaCapas, "", "", "")
        ' If the list file exists it is loaded. Otherwise the dialog starts with an empty list
        ' that will be saved under the same name, in the project folder.
        If Not funGene.funGene.buscaDir(sArchi.NombreCompleto, FileAttribute.Normal) = "" Then
            Me.miListaCapas = New clsListadoCapas(sArchi)
            Me.miListaCapas.Nombre = funInfoMeta.sArchivoListaCapas
        Else
            Me.miListaCapas = New clsListadoCapas
            ' Setting the path empties the list's date, which a new list takes as today.
            Me.miListaCapas.Archivo.NombreCompleto = sArchi.NombreCompleto
            Me.miListaCapas.Fecha = Now
            Me.miListaCapas.Nombre = funInfoMeta.sArchivoListaCapas
        End If


        ' Si las capas no existen les ponemos
        ' un marcador amarillo para indicarlo
        '
        mArchivo = New funGene.clsArchivo
        ' Each layer whose file is not found is searched for by file name and extension,
        ' case-insensitively, in every subfolder of the list file's folder. The first match
        ' replaces the stored path. A layer that still cannot be found keeps its old path but gets
        ' HayCambios False, so cargaTabla leaves it out of the grid.
        For i = Me.miListaCapas.Count - 1 To 0 Step -1
            infoCapa = Me.miListaCapas.LasCapas(i)

            bRetval = True

            If funGene.funGene.buscaDir(infoCapa.Archivo.NombreCompleto, FileAttribute.Normal) = "" Then
                bRetval = False
                ' mArchivo is a single clsArchivo reused only to split each candidate path into
                ' its parts for the comparison.
                For Each sArchi_1 As String In My.Computer.FileSystem.GetFiles(Me.miListaCapas.Archivo.PathArchivo, FileIO.SearchOption.SearchAllSubDirectories)
                    mArchivo.NombreCompleto = sArchi_1
                    If mArchivo.NombreArchivoExtension.ToLower = infoCapa.Archivo.NombreArchivoExtension.ToLower Then
                        infoCapa.Archivo.NombreCompleto = mArchivo.NombreCompleto
                        bRetval = True
                        Exit For
                    End If
                Next

            End If

            ' The flag is written back for every layer, found or not, through sustituyeCapa at the
            ' same index.
            infoCapa.HayCambios = bRetval
            Me.miListaCapas.sustituyeCapa(i, infoCapa)
        Next

        ' cargamos la info que tengamos...
        '
        Call cargaTabla()
        ' The load leaves no pending changes, so Accept stays disabled until the user edits the
        ' list.
        laCapaActual = Nothing
        bCapaPerso = False
        Me.bHayCambios = False
    End Sub

    ''' <summary>
    ''' Returns the hidden ID of the row at the CurrencyManager position, or 0 when the position is
    ''' outside the table. Callers treat 0 as "no row" and use ID - 1 as the index into LasCapas.
    ''' </summary>
    Private Function itemActivo() As Integer
        Dim bmCurrencyManager_1 As CurrencyManager
        Dim r As DataGridViewRow
        Dim iIDE As Integer

        ' Buscamos la fila actual
        '
        bmCurrencyManager_1 = CType(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)

        ' The position indexes DataGridView rows directly, which match dv_1 order because the view
        ' feeds the grid.
        If bmCurrencyManager_1.Position >= 0 And bmCurrencyManager_1.Position < Me.miTabla_1.Rows.Count Then
            r = Me.DataGridView_1.Rows(bmCurrencyManager_1.Position)
            iIDE = CInt(r.Cells("ID").Value)

            Return iIDE
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Used after the dialog closes in selection mode. It returns the clsArchivo of every selected
    ''' row, in grid row order, looked up by ID - 1 in LasCapas. With nothing selected the list is
    ''' empty.
    ''' </summary>
    Public Function losArchivos() As ArrayList
        Dim r As DataGridViewRow
        Dim losArchis As New ArrayList
        Dim iIDE As Integer

        For Each r In Me.DataGridView_1.Rows
            If r.Selected Then
                iIDE = CInt(r.Cells("ID").Value)
                losArchis.Add(Me.miListaCapas.LasCapas(iIDE - 1).Archivo)
            End If
        Next

        losArchivos = losArchis
    End Function

    ''' <summary>
    ''' Common grid look. Multi-select is allowed only in selection mode, which is what lets
    ''' losArchivos return more than one file.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)

        With oGrid
            .Font = Me.Font

            ' Tipo de selección
            '
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            If Me.nOpcion = 0 Then
                .MultiSelect = False
            Else
                .MultiSelect = True
            End If

            ' Formateo de las cabeceras
            '
            .ColumnHeadersHeight = 30
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised

            ' Control de las filas y columnas
            '
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersVisible = False

            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20

            ' Tema de Colores: Coincidente con el azul de los botones
            '
            .RowsDefaultCellStyle.SelectionBackColor = Color.Goldenrod
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 236, 255, 221)
        End With
    End Sub

    ''' <summary>
    ''' Shows an info object in the detail panel and makes it the current one, so a later sacaDatos
    ''' writes back into this same object.
    ''' </summary>
    Private Sub meteInfo(ByVal esaInfo As clsInfoCapa)
        laInfoCapaActual = esaInfo

        Me.txtBuscar_0.Text = esaInfo.Archivo.NombreCompleto
        elToolTip.SetToolTip(Me.txtBuscar_0, esaInfo.Archivo.NombreCompleto)

        Me.txtDatos_1.Text = esaInfo.Nombre
        Me.txtDatos_2.Text = esaInfo.Descripcion

        Me.txtDatos_3.Text = esaInfo.Tipo_Capa.ToString()
        Me.txtDatos_4.Text = esaInfo.Tipo_Elemento.ToString()
        Me.txtDatos_5.Text = esaInfo.Escala.ToString
        Me.txtDatos_6.Text = esaInfo.Elementos.ToString
        Me.lblHuso.Text = "Huso " & esaInfo.HusoUTM.ToString
        Me.lblMarco_11.Text = esaInfo.xMax.ToString
        Me.lblMarco_12.Text = esaInfo.yMax.ToString
        Me.lblMarco_21.Text = esaInfo.xMin.ToString
        Me.lblMarco_22.Text = esaInfo.yMin.ToString

        Me.txtDatos_7.Text = esaInfo.Version
        ' The date is shown as day/month/year; txtDatos_8 is read-only and is not read back by
        ' sacaDatos.
        Me.txtDatos_8.Text = Format(esaInfo.Fecha, "dd/MM/yyyy")
        Me.txtDatos_9.Text = esaInfo.Origen

    End Sub

    ''' <summary>
    ''' PrintPage handler for the list. Each page is drawn into an off-screen bitmap the size of the
    ''' page bounds and then drawn onto the printer graphics. Any exception is swallowed, which
    ''' leaves that page blank.
    ''' </summary>
    Private Sub Print_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' CurPage is Static. It is 0 only on the first page of a run, which tells imprimeLista to
        ' reset its own counters, and it returns to 0 when the last page is reached.
        Static CurPage As Integer = 0

        Dim Highres As Single
        Dim Widthres As Single
        Dim interpolationMode As InterpolationMode
        Dim compositingQuality As CompositingQuality
        Dim smoothingMode As SmoothingMode
        Dim miBuffer As Graphics
        Dim miBitmap As Bitmap
        Dim bRetVal As Boolean

        Try
            compositingQuality = CompositingQuality.HighQuality
            smoothingMode = SmoothingMode.HighQuality
            interpolationMode = InterpolationMode.HighQualityBicubic

            Widthres = e.PageBounds.Width
            Highres = e.PageBounds.Height
            miBitmap = New Bitmap(CInt(Widthres), CInt(Highres))

            miBuffer = Graphics.FromImage(miBitmap)

            miBuffer.CompositingQuality = compositingQuality
            miBuffer.SmoothingMode = smoothingMode
            miBuffer.InterpolationMode = interpolationMode

            ' The whole page bounds are passed, not the margins, so the list layout ignores the
            ' printer margins.
            bRetVal = Me.imprimeLista(CurPage = 0, miBuffer, e.PageBounds)

            If bRetVal Then
                e.HasMorePages = True
                CurPage = CurPage + 1
            Else
                e.HasMorePages = False
                CurPage = 0
            End If

            e.Graphics.CompositingQuality = compositingQuality
            e.Graphics.SmoothingMode = smoothingMode
            e.Graphics.InterpolationMode = interpolationMode

            ' The bitmap has the page's size and is drawn back over the page bounds, so it maps
            ' one to one.
            e.Graphics.DrawImage(miBitmap, e.PageBounds)

            miBuffer.Dispose()
            miBitmap.Dispose()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Prints a snapshot of the detail panel, scaled to fit the margins while keeping its aspect
    ''' ratio, aligned to the top margin and centred horizontally.
    ''' </summary>
    Private Sub Print_PrintPage_2(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim laImagen As Bitmap = braraZo.funVarios.ControlToImagen(panControles)
        Dim newHeight As Integer
        Dim newWidth As Integer
        Dim imgHeight As Integer
        Dim imgWidth As Integer
        Dim PRateHeight As Double
        Dim PRateWidth As Double
        Dim newtop As Integer
        Dim newLeft As Integer

        newWidth = e.MarginBounds.Width
        newHeight = e.MarginBounds.Height

        imgWidth = laImagen.Width
        imgHeight = laImagen.Height

        ' Each rate is image size over available size, and the larger one decides the scale.
        PRateWidth = imgWidth / newWidth
        PRateHeight = imgHeight / newHeight

        ' Rounding to three decimals treats nearly equal ratios as equal and fills the margins
        ' exactly.
        If Math.Round(PRateWidth, 3) = Math.Round(PRateHeight, 3) Then
            newWidth = e.MarginBounds.Width
            newHeight = e.MarginBounds.Height
        ElseIf PRateHeight < PRateWidth Then
            ' Width-bound case: an 800×600 image in a 650×900 area has rates 1.231 and 0.667,
            ' giving 650×488 (600 / 1.2308 = 487.5, which CInt rounds to even).
            newWidth = e.MarginBounds.Width
            newHeight = CInt(imgHeight / PRateWidth)
        Else
            ' Height-bound case: a 400×1000 image in the same area has rates 0.615 and 1.111,
            ' giving 360×900, centred 145 units in from the left margin.
            newWidth = CInt(imgWidth / PRateHeight)
            newHeight = e.MarginBounds.Height
        End If


        newtop = e.MarginBounds.Top
        newLeft = CInt(e.MarginBounds.Left + (e.MarginBounds.Width - newWidth) / 2)
        e.Graphics.DrawImage(laImagen, newLeft, newtop, newWidth, newHeight)

    End Sub

    ''' <summary>
    ''' Copies the editable detail fields back into laInfoCapaActual. Type, element count and date
    ''' are display-only and are not read. The scale goes through ToNumber and CInt.
    ''' </summary>
    Private Sub sacaDatos()
        Me.laInfoCapaActual.Archivo.NombreCompleto = Me.txtBuscar_0.Text
        Me.laInfoCapaActual.Nombre = Me.txtDatos_1.Text
        Me.laInfoCapaActual.Descripcion = Me.txtDatos_2.Text
        Me.laInfoCapaActual.Escala = CInt(funGene.funExtensiones.ToNumber(Me.txtDatos_5.Text))
        Me.laInfoCapaActual.Version = Me.txtDatos_7.Text
        Me.laInfoCapaActual.Origen = Me.txtDatos_9.Text

    End Sub
#Region "Controles"
    ''' <summary>
    ''' Handles both bottom buttons, told apart by the index that getIndex takes from the button
    ''' name: 1 accepts and 0 cancels. Accepting in mode 0 closes only if DaButi reports savable
    ''' changes and guardar succeeds; otherwise the form stays open. Accepting in mode 1 closes at
    ''' once without saving.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim elBoton As Button = CType(sender, Button)
        Dim iBoton As Integer = funGene.funMisce.getIndex(elBoton.Name)
        Dim bRetVal As Boolean
        Dim resRespuesta As DialogResult

        bRetVal = True
        If iBoton = 1 Then ' btnBoton_2 = Aceptar...
            bRetVal = DaButi()
            ' OrElse keeps guardar from running in selection mode or when DaButi is False.
            If nOpcion = 1 OrElse (bRetVal AndAlso miListaCapas.guardar) Then
                ' bCerrarForm must be set before DialogResult, because assigning DialogResult
                ' closes a modal form and raises FormClosing.
                bCerrarForm = True
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                GoTo FINAL
            End If
        Else ' btnBoton_1 = Cancelar...
            ' Cancelling with unsaved list changes asks what to do: Yes runs the accept path
            ' (which may still stay open if saving fails), No closes and discards, and Cancel
            ' leaves the dialog open.
            If nOpcion = 0 And Me.bHayCambios Then
                resRespuesta = MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO93 & "." & vbCrLf &
                                                funGene.funDeclara.APLI_GENE_AVISO80_1,
                                                funGene.funDeclara.APLI_GENE_ITEM_CONFIRMAR,
                                                MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information,
                                                MessageBoxDefaultButton.Button1)

                If resRespuesta = System.Windows.Forms.DialogResult.Yes Then
                    Call BAceptar_Click(BAceptar_1, e)
                    Exit Sub
                ElseIf resRespuesta = System.Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        ' Hide is reached on every path that closes; only the failed accept skips it through the
        ' jump to FINAL.
        Call Me.Hide()

FINAL:
    End Sub

    ''' <summary>
    ''' Handles the detail panel buttons: 1 applies the edit to the list, 2 discards it, 3 prints
    ''' the panel, 4 opens the layer in the viewer. Buttons 1 and 2 then return the dialog from edit
    ''' mode to list mode.
    ''' </summary>
    Private Sub btnAccion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAccion_1.Click, btnAccion_2.Click, btnAccion_3.Click, btnAccion_4.Click
        Dim elBoton As Button = CType(sender, Button)
        Dim iBoton As Integer = funGene.funMisce.getIndex(elBoton.Name)
        Dim elIndex As Integer
        Dim printDoc As PrintDocument
        Dim frmVist As braraZo.ctlVistaPrevia
        Dim resDA As DialogResult

        Select Case iBoton
            Case 1 ' Aceptar...
            ' A layer changed in the viewer gets its info written by creaInfoCapa before the panel
            ' values are copied back.
            If Me.bCapaPerso Then
                funInfoMeta.creaInfoCapa(Me.laCapaActual)
            End If
            Call sacaDatos()
            If bItemNuevo Then
                ' The new layer was just read from its file, so it is listed as found (cargaTabla
                ' lists only the layers whose HayCambios says so).
                laInfoCapaActual.HayCambios = True
                miListaCapas.addCapa(laInfoCapaActual)
                ' A new layer goes to the end of the list, so its row is the last one, at index
                ' Count - 1.
                elIndex = miListaCapas.Count
            Else
                ' For an existing item, the active row's ID gives the list index to replace, and
                ' the same row is selected again after the reload.
                elIndex = Me.itemActivo
                miListaCapas.sustituyeCapa(elIndex - 1, laInfoCapaActual)
            End If
            Call cargaTabla()
            ' The Nombre cell (index 2) is used because the other columns are hidden and cannot
            ' hold the current cell.
            Me.DataGridView_1.CurrentCell = Me.DataGridView_1.Rows(elIndex - 1).Cells(2)

            Case 2 ' Cancelar
            ' With an empty list there is no row to go back to.
            elIndex = Me.itemActivo
            If elIndex > 0 Then Me.DataGridView_1.CurrentCell = Me.DataGridView_1.Rows(elIndex - 1).Cells(2)

            Case 3 ' Imprimir
            printDoc = New System.Drawing.Printing.PrintDocument
            printDoc.DocumentName = "Descripción de la Capa"
            printDoc.PrinterSettings = funGene.clsSetupImpresion.PrinterSettings
            ' Printing the panel uses Print_PrintPage_2 and the shared page settings; these are
            ' kept only when the preview closes with OK.
            AddHandler printDoc.PrintPage, AddressOf Print_PrintPage_2
            frmVist = New braraZo.ctlVistaPrevia(PageSettingsImagen, False)
            frmVist.Document = printDoc

            resDA = frmVist.ShowDialog(Me)
            If resDA = Windows.Forms.DialogResult.OK Then
                Me.PageSettingsImagen = frmVist.miPageSettings
            End If

            ' The viewer works on a clone, so cancelling it leaves laCapaActual unchanged. On OK
            ' the result is copied back through the copiaClase of the layer's concrete class, with
            ' a generic fallback. The returned name refreshes the name field, and the item counts
            ' as edited.
            Case 4 ' Visualizar Relleno
            If Not Me.laCapaActual Is Nothing Then
                Dim frmVis As frmVistaSimple
                Dim elRes As DialogResult

                ' Sacamos el item de nombre de capa
                '
                Me.laCapaActual.Nombre = Me.txtDatos_1.Text
                frmVis = New frmVistaSimple(Me.laCapaActual.clonaClase(False))
                elRes = frmVis.ShowDialog(Me)

                If elRes = System.Windows.Forms.DialogResult.OK Then

                    Select Case Me.laCapaActual.Tipo_Capa
                        Case funCapas.TipoCapa.tipoShape
                            CType(Me.laCapaActual, clsCapaShape).copiaClase(frmVis.Vista.capaActiva, False)
                        Case funCapas.TipoCapa.tipoDXF
                            CType(Me.laCapaActual, clsCapaDxf).copiaClase(frmVis.Vista.capaActiva, False)
                        Case funCapas.TipoCapa.tipoDirectorio
                            CType(Me.laCapaActual, clsCapaDir).copiaClase(frmVis.Vista.capaActiva, False)
                        Case funCapas.TipoCapa.tipoRaster
                            CType(Me.laCapaActual, clsCapaRaster).copiaClase(frmVis.Vista.capaActiva, False)
                        Case funCapas.TipoCapa.tipoImagen
                            CType(Me.laCapaActual, clsCapaImagen).copiaClase(frmVis.Vista.capaActiva, False)
                        Case Else
                            Me.laCapaActual.copiaClase(frmVis.Vista.capaActiva)
                    End Select

                    Me.bCapaPerso = True

                    Me.txtDatos_1.Text = laCapaActual.Nombre
                    bHayCambios_2 = True

                    Call DaButi()
                End If
            End If

        End Select

        ' Only apply and cancel leave edit mode. Printing and viewing keep the panel open.
        ' Applying marks the list as changed; cancelling keeps whatever flag was already set.
        If iBoton < 3 Then
            ' Capas
            Me.panTabla.Enabled = True
            Me.picAceptar.Enabled = True
            Me.btnAccion_1.Enabled = False
            Me.btnAccion_2.Enabled = False
            Me.btnAccion_4.Enabled = False
            Me.panControles.Enabled = False
            Call actualizaBarra()
            Me.laCapaActual = Nothing
            Me.bCapaPerso = False
            Me.bHayCambios_2 = False

            Me.bHayCambios = Me.bHayCambios Or (iBoton = 1)
            Call DaButi()
        End If
    End Sub

    ''' <summary>
    ''' Record navigation buttons 11 to 14: first, previous, next and last. The new position is
    ''' clamped to the existing rows, so "previous" on row 0 stays at 0 and "next" on the last row
    ''' stays there.
    ''' </summary>
    Private Sub btnDatos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDatos_11.Click, _
                                btnDatos_12.Click, btnDatos_13.Click, btnDatos_14.Click
        Dim elBoton As Button
        Dim iBoton As Integer
        Dim bmCurrencyManager_1 As CurrencyManager
        Dim iActual, iNueva As Integer

        ' Before actualizaGrid has run there is no view to navigate.
        If Not dv_1 Is Nothing Then
            elBoton = CType(sender, Button)
            iBoton = funGene.funMisce.getIndex(elBoton.Name)

            bmCurrencyManager_1 = CType(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)
            iActual = bmCurrencyManager_1.Position

            Select Case iBoton
                Case 11
                    iNueva = 0
                Case 12
                    iNueva = funGene.funMates.fMax(0, iActual - 1)
                Case 13
                    iNueva = funGene.funMates.fMin(iActual + 1, bmCurrencyManager_1.Count - 1)
                Case 14
                    iNueva = bmCurrencyManager_1.Count - 1
            End Select

            ' Setting the position moves the grid row, and escribeEnReg is also called directly so
            ' the label and panel follow even if no cell event is raised.
            bmCurrencyManager_1.Position = iNueva

            escribeEnReg(bmCurrencyManager_1)

        End If
    End Sub

    ''' <summary>
    ''' Handles the list buttons: 1 new, 2 edit, 3 delete, 4 print preview. New and edit switch the
    ''' dialog to edit mode (bBecky): the grid locks and the detail panel unlocks until btnAccion 1
    ''' or 2 ends it.
    ''' </summary>
    Private Sub btnGestion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        btnGestion_1.Click, btnGestion_2.Click, btnGestion_3.Click, btnGestion_4.Click
        Dim elBoton As Button = CType(sender, Button)
        Dim iBoton As Integer = funGene.funMisce.getIndex(elBoton.Name)
        Dim frmVist As braraZo.ctlVistaPrevia
        Dim resDA As DialogResult
        Dim bBecky As Boolean = False
        Dim elIndex As Integer

        ' Editing an empty list turns into creating a new item.
        If iBoton = 2 And Not Me.miListaCapas.HayCapas Then iBoton = 1

        Select Case iBoton
            Case 1 ' btnGestion_1.Text = Nuevo...
            ' bMeMeto is lowered while the blank item is shown, so the focus handlers do not
            ' record its fields as user edits.
            bItemNuevo = True
            bBecky = True
            Me.laCapaActual = Nothing
            Me.txtBuscar_0.Text = ""
            bMeMeto = False
            Call meteInfo(New clsInfoCapa)
            bMeMeto = True

            Case 2 ' btnGestion_2.Text = Retocar...
            bItemNuevo = False
            bBecky = True
            Me.laCapaActual = Nothing
            Me.txtBuscar_0.Text = ""
            Dim sArchivoLog As ArrayList = Nothing
            ' Editing keeps the row's info object in laInfoCapaActual and loads the layer from its
            ' file into laCapaActual only, so the viewer can be opened. If the type is not
            ' recognised or loading fails, the path box stays empty and Apply stays disabled until
            ' a file is chosen again.
            Dim lArchi As funGene.clsArchivo = laInfoCapaActual.Archivo

            If Not lArchi.NombreCompleto = "" Then
                Dim miTipo As funCapas.TipoCapa
                miTipo = funCapas.tipoCapaSegunArchi(lArchi)

                If Not miTipo = funCapas.TipoCapa.ninguna Then
                    Dim lCapa_1 As clsCapa = Nothing
                    ' A companion info file, with the same name and the funInfoMeta extension, is
                    ' loaded first when present and passed to cargaCapaDesdeArchi.
                    If Not funGene.funGene.buscaDir(lArchi.NombreSinExtension & "." & funInfoMeta.sExtensionInfo, FileAttribute.Normal) = "" Then
                        lCapa_1 = funInfoMeta.cargaInfoCapa(New funGene.clsArchivo(lArchi.NombreSinExtension & "." &
                                                              funInfoMeta.sExtensionInfo, "", "", ""), sArchivoLog)
                    End If
                    Me.laCapaActual = funCapas.cargaCapaDesdeArchi(miTipo, lArchi, lArchi.PathArchivo, lCapa_1, sArchivoLog)

                    If Not Me.laCapaActual Is Nothing Then
                        Me.txtBuscar_0.Text = lArchi.NombreCompleto
                    End If
                End If
            End If

            Case 3 ' btnGestion_3.Text = Borrar...
            ' Deletion asks for confirmation by layer name. It then removes the layer, rebuilds
            ' the rows and marks the list as changed.
            elIndex = Me.itemActivo
            If elIndex > 0 Then
                Dim resAnswer As System.Windows.Forms.DialogResult
                Dim esInfCapa As clsInfoCapa = Me.miListaCapas.LasCapas.Item(elIndex - 1)
                Dim lMsg As String

                lMsg = funGene.funDeclara.APLI_GENE_AVISO204 & ": " & esInfCapa.Nombre

                resAnswer = MessageBox.Show(lMsg, funGene.funDeclara.APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                If resAnswer = System.Windows.Forms.DialogResult.Yes Then
                    Me.miListaCapas.removeCapa(esInfCapa)
                    Call cargaTabla()
                    Call actualizaBarra()
                    ' After a delete the same position is selected again, or the new last row
                    ' when the last one was deleted. When the list becomes empty, no row is selected.
                    If Me.miListaCapas.Count > 0 Then
                        elIndex = funGene.funMates.fMax(1, funGene.funMates.fMin(elIndex, Me.DataGridView_1.Rows.Count))
                        Me.DataGridView_1.CurrentCell = Me.DataGridView_1.Rows(elIndex - 1).Cells(2)
                    End If
                    Me.bHayCambios = True
                End If

                Call DaButi()
            End If

            Case 4 ' btnGestion_4.Text = Visualizar...
            Dim printDoc As System.Drawing.Printing.PrintDocument
            printDoc = New System.Drawing.Printing.PrintDocument
            printDoc.DocumentName = "Listado de capas"
            printDoc.PrinterSettings = funGene.clsSetupImpresion.PrinterSettings
            AddHandler printDoc.PrintPage, AddressOf Print_PrintPage

            frmVist = New braraZo.ctlVistaPrevia(PageSettingsImagen, False)
            frmVist.Document = printDoc

            resDA = frmVist.ShowDialog(Me)

            If resDA = Windows.Forms.DialogResult.OK Then
                Me.PageSettingsImagen = frmVist.miPageSettings
            End If

        End Select

        ' Entering edit mode clears bHayCambios_2, so Apply stays disabled until something in the
        ' panel changes.
        If bBecky Then
            ' Solapas
            Me.panTabla.Enabled = False
            Me.picAceptar.Enabled = False
            Me.btnAccion_1.Enabled = True
            Me.btnAccion_2.Enabled = True
            Me.btnAccion_4.Enabled = False
            Me.panControles.Enabled = True
            Me.bHayCambios_2 = False

            Call DaButi()
        End If
    End Sub

    ''' <summary>
    ''' Moves the active layer one place up (button 1) or down (button 2) by swapping its IDE with
    ''' the neighbour's. The list is then renumbered, the rows rebuilt, and the moved layer selected
    ''' at its new place. Nothing happens at the top or bottom edge.
    ''' </summary>
    Private Sub btnMueve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMueve_1.Click, btnMueve_2.Click
        Dim elBoton As Button
        Dim esaInfoCapa As clsInfoCapa
        Dim iIDE, iSwap As Integer
        Dim iBoton As Integer
        Dim bRetVal As Boolean

        elBoton = CType(sender, Button)
        iBoton = funGene.funMisce.getIndex(elBoton.Name)

        esaInfoCapa = Nothing
        ' Up needs an IDE above 1, and down an IDE below the row count. The neighbour is fetched
        ' at index IDE - 2 or IDE in LasCapas, which assumes IDEs follow list positions.
        iIDE = Me.itemActivo
        bRetVal = False

        If iBoton = 1 Then
            If iIDE > 1 Then
                esaInfoCapa = Me.miListaCapas.LasCapas.Item(iIDE - 2)
                bRetVal = True
            End If
        Else
            If iIDE < Me.miTabla_1.Rows.Count Then
                esaInfoCapa = Me.miListaCapas.LasCapas.Item(iIDE)
                bRetVal = True
            End If
        End If

        If bRetVal Then
            iSwap = esaInfoCapa.IDE
            ' The swap goes through laInfoCapaActual, the info shown for the active row, so the
            ' panel must be showing that row. For example, with IDE 3 moved up, it becomes 2, the
            ' neighbour becomes 3, and row index 1 is selected.
            laInfoCapaActual.IDE = iSwap
            esaInfoCapa.IDE = iIDE

            ' Renumeramos la colección
            '
            Me.miListaCapas.reordenaCapasIDE()

            ' Reescribimos el GRID
            '
            Call cargaTabla()

            ' Posicionamos el GRID en nueva posición
            '
            Me.DataGridView_1.CurrentCell = Me.DataGridView_1.Rows(iSwap - 1).Cells(2)


            Me.bHayCambios = True
            Call DaButi()
        End If
    End Sub

    ''' <summary>
    ''' Closes with Retry and saves nothing; the caller decides what Retry means.
    ''' </summary>
    Private Sub btnOtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtras.Click

        bCerrarForm = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Retry
        Call Me.Hide()

    End Sub

    ''' <summary>
    ''' Lets the user choose a layer file, which must lie under the project folder. It loads the
    ''' layer and shows its info in the panel as an edited item.
    ''' </summary>
    Private Sub cmdBuscar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
        ' Static, so the dialog reopens in the last folder where a recognised layer was chosen. On
        ' the first use it starts in the project folder, or in the current folder if the project
        ' folder is not found.
        Static sPath As String = ""
        Dim mArchivo As ArrayList
        Dim lArchi As funGene.clsArchivo
        Dim sMensa As String = funGene.funDeclara.APLI_GENE_ITEM_SELECCIONAR & "..."
        Dim sFiltro As String
        Dim miTipo As funCapas.TipoCapa
        Dim lCapa_1 As clsCapa
        Dim infCapa As clsInfoCapa
        Dim sArchivoLog As ArrayList

        mArchivo = New ArrayList
        lArchi = New funGene.clsArchivo
        sArchivoLog = Nothing

        If sPath = "" Then
            If Not dirProyecto.Substring(dirProyecto.Length - 1) = IO.Path.DirectorySeparatorChar Then
                dirProyecto = dirProyecto & IO.Path.DirectorySeparatorChar
            End If
            lArchi.NombreCompleto = Me.dirProyecto

            If funGene.funGene.buscaDir(lArchi.NombreCompleto, FileAttribute.Directory) = "" Then
                sPath = funGene.funGene.dirActual
            Else
                sPath = lArchi.NombreCompleto
            End If
        End If

        sFiltro = "ESRI Shapefiles (*.shp)|*.shp|" &
                  "DXF AutoCad (*.dxf)|*.dxf|" & funCapas.strECW & "|" & funCapas.strMDT & "|" & funCapas.strDir & "|" & funCapas.strImage & "|" & funCapas.strSapCH
        mArchivo = funGene.funGene.buscaArchivo(True, sMensa, sPath, "", "", sFiltro, 0, False)
        ' Only the first returned entry is used; an empty NombreCompleto means the user chose
        ' nothing.
        lArchi = CType(mArchivo(0), funGene.clsArchivo)

        If Not lArchi.NombreCompleto = "" Then
            Me.txtBuscar_0.Text = ""
            ' The check is a plain substring test of the project folder in the full path. Files
            ' outside it are refused with a message.
            If lArchi.NombreCompleto.IndexOf(dirProyecto) >= 0 Then

                miTipo = funCapas.tipoCapaSegunArchi(lArchi)

                If Not miTipo = funCapas.TipoCapa.ninguna Then
                    lCapa_1 = Nothing
                    ' As in btnGestion_Click, a companion info file with the funInfoMeta extension
                    ' is loaded first when present.
                    If Not funGene.funGene.buscaDir(lArchi.NombreSinExtension & "." &
                    funInfoMeta.sExtensionInfo, FileAttribute.Normal) = "" Then
                        lCapa_1 = funInfoMeta.cargaInfoCapa(New funGene.clsArchivo(lArchi.NombreSinExtension & "." &
                                                                                funInfoMeta.sExtensionInfo, "", "", ""), sArchivoLog)
                    End If

                    ' The info shown is built fresh from the loaded layer, so fields typed earlier
                    ' in the panel are replaced.
                    Me.laCapaActual = funCapas.cargaCapaDesdeArchi(miTipo, lArchi, sPath, lCapa_1, sArchivoLog)
                    If Not Me.laCapaActual Is Nothing Then
                        infCapa = New clsInfoCapa(Me.laCapaActual)
                        Me.meteInfo(infCapa)
                        Me.bHayCambios_2 = True
                    End If

                    ' Me quedo con el directório
                    sPath = lArchi.PathArchivo
                End If
            Else
                ' The path box was already cleared above, so a refused file leaves Apply disabled.
                MessageBox.Show(funDeclara.APLI_SAPOS_AVISO5 & " " & dirProyecto,
                                funGene.funDeclara.APLI_GENE_AVISO37, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        End If

        Call DaButi()
    End Sub

    Private Sub DataGridView_1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellContentClick

    End Sub

    ''' <summary>
    ''' A double-click edits the row in management mode and accepts the selection in selection mode.
    ''' </summary>
    Private Sub DataGridView_1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellDoubleClick
        If nOpcion = 0 Then
            Call Me.btnGestion_Click(Me.btnGestion_2, New System.EventArgs)
        Else
            Call BAceptar_Click(Me.BAceptar_1, New System.EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Header cells (row -1) that carry a value are drawn by pintaCabecera with the form's font.
    ''' </summary>
    Private Sub DataGridView_1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        If e.Value Is Nothing Then Exit Sub

        If e.RowIndex = -1 Then
            e = braraZo.funParaDataGridView.pintaCabecera(e, Me.Font)
        End If
    End Sub

    ''' <summary>
    ''' Every change of current cell, including those caused by rebuilding rows, goes through
    ''' escribeEnReg, which ignores them until bMeMeto is set.
    ''' </summary>
    Private Sub DataGridView_1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_1.CurrentCellChanged
        Dim bmCurrencyManager_1 As CurrencyManager

        bmCurrencyManager_1 = CType(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)
        Call escribeEnReg(bmCurrencyManager_1)
    End Sub

    ''' <summary>
    ''' Closing from the title bar runs the same logic as the Cancel button, including the unsaved
    ''' changes prompt.
    ''' </summary>
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bCerrarForm = False Then Call BAceptar_Click(BAceptar_0, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' The order matters: the language and ToolTip first (Establecer_Idioma uses elToolTip), then
    ''' iniFormu, and only then bMeMeto. That way the first row's details are loaded by the explicit
    ''' escribeEnReg call below and not by the events raised while the rows are built.
    ''' </summary>
    Private Sub frmHerramientas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        elToolTip = New ToolTip
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Call Establecer_Idioma()

        ' Centres the form on the primary screen; only the location is changed, and the size is
        ' kept.
        Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.Location)

        Me.txtBuscar_0.ReadOnly = True
        Me.txtBuscar_0.BackColor = System.Drawing.SystemColors.Info

        Me.txtDatos_3.ReadOnly = True
        Me.txtDatos_3.BackColor = System.Drawing.SystemColors.Info
        Me.txtDatos_4.ReadOnly = True
        Me.txtDatos_4.BackColor = System.Drawing.SystemColors.Info
        Me.txtDatos_6.ReadOnly = True
        Me.txtDatos_6.BackColor = System.Drawing.SystemColors.Info

        Me.txtDatos_8.ReadOnly = True
        Me.txtDatos_8.BackColor = System.Drawing.SystemColors.Info

        iniFormu()

        bMeMeto = True

        Call actualizaBarra()
        Dim bmCurrencyManager_1 As CurrencyManager
        bmCurrencyManager_1 = CType(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)
        ' Position 0 selects the first row when there is one; with an empty table escribeEnReg
        ' just clears the label.
        bmCurrencyManager_1.Position = 0
        Call escribeEnReg(bmCurrencyManager_1)

        Call DaButi()
    End Sub

    ''' <summary>
    ''' The scale box accepts only digit keys; the range is enforced in txtDatos_LostFocus.
    ''' </summary>
    Private Sub txtDatos_5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_5.KeyPress
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
    End Sub

    ''' <summary>
    ''' Stores the text when a detail box gains focus, so LostFocus can tell a real edit from a
    ''' visit.
    ''' </summary>
    Private Sub txtDatos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.GotFocus,
                                txtDatos_2.GotFocus, txtDatos_7.GotFocus,
                                txtDatos_8.GotFocus, txtDatos_9.GotFocus, txtDatos_5.GotFocus
        Dim elTexto As TextBox = CType(sender, TextBox)
        If bMeMeto Then sTexto = elTexto.Text
    End Sub

    ''' <summary>
    ''' A changed text marks the item as edited. The scale (box 5) is limited to 1000 to 10000000:
    ''' 500 becomes 1000, 25000000 becomes 10000000, and 50000 is kept. An empty scale is left as it
    ''' is.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus,
                                txtDatos_2.LostFocus, txtDatos_7.LostFocus,
                                txtDatos_8.LostFocus, txtDatos_9.LostFocus, txtDatos_5.LostFocus
        Dim elTexto As TextBox = CType(sender, TextBox)
        Dim iTxt As Integer = funGene.funMisce.getIndex(elTexto.Name)
        Dim laEscala As Integer

        If bMeMeto Then
            If Not elTexto.Text = sTexto Then
                bHayCambios_2 = True
                If iTxt = 5 And (Not elTexto.Text.Trim = "") Then
                    laEscala = CInt(funGene.funExtensiones.ToNumber(elTexto.Text))
                    laEscala = funGene.funMates.fMax(1000, funGene.funMates.fMin(laEscala, 10000000))
                    elTexto.Text = laEscala.ToString
                End If
            End If
        End If

        Call DaButi()
    End Sub
#End Region
End Class
