''' <summary>
''' Lets the user pick a pipe by material, diameter, thickness and pressure, and exposes the choice
''' through read-only properties. On load, the Materiales table fills the list and the entry whose
''' CODIGO matches the passed section is selected. Each selection loads that material's own table
''' into the grid, and the section's diameter, pressure and thickness decide which cell is
''' activated. Entering a non-empty cell from column 3 onward copies material code, diameter,
''' thickness and pressure into the four text boxes. DaButi enables Accept only when those values
''' are complete. Both buttons and the window's close box end in the same click handler, which sets
''' bCerrarForm and DialogResult before hiding.
''' </summary>
Public Class frmConduc

    ''' <summary>
    ''' Rows of the Materiales table, one per list entry; DaButi treats a null or empty table as
    ''' incomplete data.
    ''' </summary>
    Private miTablaMates As DataTable
    ''' <summary>
    ''' Table of the currently selected material; grid row and column indexes are used directly as
    ''' indexes into it.
    ''' </summary>
    Private miTabla As DataTable
    Private dv_1 As DataView = Nothing

    Private miConexionBD As funGene.clsConexBD

    Private elTramo As funDeclara.CaracterTramo

    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set only by the button handler, so FormClosing can tell a button close from any other close.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()

        Try

            ' Button captions come from the shared library; the UI culture is then switched, and
            ' any failure is passed to idiomaError with the requested culture.
            Me.BAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR

            ' Cargar el recurso de cadenas adecuado según la referencia cultural.
            Dim resources As New System.Resources.ResourceManager(GetType(frmConduc))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

        Catch

            funGene.funDeclara.idiomaError(sIdioma)

        End Try

    End Sub

    ReadOnly Property ConexionBD() As funGene.clsConexBD
        Get
            Return Me.miConexionBD
        End Get
    End Property

    ''' <summary>
    ''' These four values are the text boxes as they stand, filled by CellEnter; callers should read
    ''' them only after DialogResult is OK.
    ''' </summary>
    ReadOnly Property Material() As String
        Get
            Return txtDatos_0.Text
        End Get
    End Property

    ReadOnly Property Diametro() As String
        Get
            Return txtDatos_1.Text
        End Get
    End Property

    ReadOnly Property Espesor() As String
        Get
            Return txtDatos_2.Text
        End Get
    End Property

    ReadOnly Property Presion() As String
        Get
            Return txtDatos_3.Text
        End Get
    End Property

    ''' <summary>
    ''' The section passed here supplies sTipo, nDiam, sPres and nEspe, which iniFormu uses to
    ''' preselect material and cell.
    ''' </summary>
    Public Sub New(ByRef laConexionBD As funGene.clsConexBD, ByVal unTramo As funDeclara.CaracterTramo)

        InitializeComponent()

        Me.miConexionBD = laConexionBD
        Me.elTramo = unTramo

    End Sub

    Private Sub agregarEstiloDataGrid()

        ' Establecer estilos de columnas 
        With Me.rejiCondu
            Dim oCol As DataGridViewColumn

            ' Ocultar la primera
            ' que tiene los punteros a la tabla de materiales
            oCol = .Columns(0)
            ' Column 0 stays bound but hidden.
            oCol.Visible = False

            ' Estilo de la segunda columna
            oCol = .Columns(1)
            oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oCol.SortMode = DataGridViewColumnSortMode.NotSortable
            oCol.ReadOnly = True
            oCol.Width = 80
            oCol.HeaderText = "Diam. Nom. " & Chr(248)
            oCol.CellTemplate.Style.BackColor = Color.Beige
            ' Selection colours equal the normal ones, so the two descriptive columns never look
            ' selected.
            oCol.CellTemplate.Style.SelectionBackColor = oCol.CellTemplate.Style.BackColor
            oCol.CellTemplate.Style.SelectionForeColor = .DefaultCellStyle.ForeColor

            ' Estilo de la tercera columna
            oCol = .Columns(2)
            oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oCol.SortMode = DataGridViewColumnSortMode.NotSortable
            oCol.ReadOnly = True
            oCol.Width = 80
            oCol.HeaderText = "Diam. interior. (mm)"
            oCol.CellTemplate.Style.BackColor = Color.Beige
            oCol.CellTemplate.Style.SelectionBackColor = oCol.CellTemplate.Style.BackColor
            oCol.CellTemplate.Style.SelectionForeColor = .DefaultCellStyle.ForeColor

            ' Las celdas ya creadas no toman la plantilla, se les aplica el estilo
            For Each oFila As DataGridViewRow In .Rows
                oFila.Cells(1).Style.ApplyStyle(.Columns(1).CellTemplate.Style)
                oFila.Cells(2).Style.ApplyStyle(.Columns(2).CellTemplate.Style)
            Next

            ' Y el resto
            For i As Integer = 3 To .Columns.Count - 1
                oCol = .Columns(i)
                oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                oCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                oCol.SortMode = DataGridViewColumnSortMode.NotSortable
                oCol.ReadOnly = True
            Next

        End With

    End Sub

    Public Function DaButi() As Boolean

        Dim bTerminado As Boolean = False

        ' Accept needs a non-empty materials list, material and pressure text, and numeric
        ' diameter and thickness. The non-short-circuit And evaluates every test.
        bTerminado = Not (Me.miTablaMates Is Nothing) AndAlso Me.miTablaMates.Rows.Count > 0

        bTerminado = bTerminado And
                     Me.txtDatos_0.Text <> "" And
                     IsNumeric(txtDatos_1.Text) And
                     IsNumeric(txtDatos_2.Text) And
                     Me.txtDatos_3.Text <> ""

        Me.BAceptar_1.Enabled = bTerminado

        Return bTerminado

    End Function

    Private Sub marcaTendencia(ByVal oGrid As DataGridView)

        With oGrid
            .Font = Me.Font
            ' Single-cell selection keeps one cell current, and CellEnter reads its values.
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ShowCellToolTips = False
            .ColumnHeadersHeight = 33
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font, FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersVisible = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 18
            .RowsDefaultCellStyle.SelectionBackColor = funDeclara.oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = SystemColors.Window
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 255, 236, 221)
        End With

    End Sub

    Private Sub iniFormu()
        Dim sSQL As String
        Dim n As Integer
        Dim nfUNE As Integer = -1
        Dim n1 As Integer = -1
        Dim miReg As DataRow

        sSQL = "SELECT * FROM [Materiales];"
        miTablaMates = funGene.funADO.SacaTabla(miConexionBD.Conexion, sSQL)

        Me.lstTablas.Items.Clear()

        If Not miTablaMates Is Nothing AndAlso miTablaMates.Rows.Count > 0 Then
            For Each dRow As DataRow In miTablaMates.Rows
                ' Each list item wraps the whole DataRow with NOMBRE as its text, and n1 tracks
                ' its position. A later match on CODIGO overwrites an earlier one.
                Me.lstTablas.Items.Add(New funGene.funDeclara.vTipoDuploObjeto(dRow, dRow.Item("NOMBRE").ToString()))
                n1 = n1 + 1
                If elTramo.sTipo = dRow.Item("CODIGO").ToString Then
                    nfUNE = n1
                End If
            Next

            ' No hay selección por defecto
            If nfUNE >= 0 Then
                ' Going nfUNE, then -1, then nfUNE means the last change always moves from -1 to
                ' nfUNE. That raises SelectedIndexChanged and loads miTabla for this material, and
                ' the -1 step exits early in the handler.
                Me.lstTablas.SelectedIndex = nfUNE ' Con el indice en bruto
                Me.lstTablas.SelectedIndex = -1
                Me.lstTablas.SelectedIndex = nfUNE

                n = 0

                If Not miTabla Is Nothing AndAlso miTabla.Rows.Count > 0 Then
                    For Each miReg In miTabla.Rows
                        ' Row position n in miTabla is used as the grid row, which relies on the
                        ' view keeping table order; sorting is disabled on every column.
                        If miReg.Item(2).ToString = elTramo.nDiam.ToString Then
                            Dim c As Integer
                            For c = 3 To miTabla.Columns.Count - 1
                                ' The target cell must sit in the column named after the section's
                                ' pressure and hold its thickness.
                                If miTabla.Columns(c).ColumnName = elTramo.sPres AndAlso miReg.Item(elTramo.sPres).ToString = elTramo.nEspe.ToString Then
                                    braraZo.funParaDataGridView.activaCelda(Me.rejiCondu, n, c)
                                    Exit For
                                End If
                            Next
                            ' After Exit For the counter keeps the matching index. A full loop
                            ' leaves it at Columns.Count. With 6 columns and a match at 4, c = 4 <
                            ' 6 and the search stops. With no match c = 6, so the first value
                            ' column of the diameter row is activated instead.
                            If c < miTabla.Columns.Count Then
                                Exit For
                            End If
                            braraZo.funParaDataGridView.activaCelda(Me.rejiCondu, n, 3)
                            Exit Sub
                        End If
                        n = n + 1
                    Next
                End If

            End If

        End If
    End Sub

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click

        Dim Boton As Button = sender
        Dim nBoton As Integer
        Dim bTerminado As Boolean = True

        ' The index taken from the button name picks the path: 1 is Accept, and any other value
        ' cancels.
        nBoton = funGene.funMisce.getIndex(Boton.Name)

        If nBoton = 1 Then
            bTerminado = DaButi()
            ' When Accept is pressed with incomplete data, the form stays open and bCerrarForm
            ' stays False.
            If Not bTerminado Then
                'Tener chivato para cerrar el Evento FormClosing
                Exit Sub
            End If
            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()

    End Sub

    Private Sub rejiCondu_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles rejiCondu.CellEnter

        Dim nRow As Integer = e.RowIndex
        Dim nCol As Integer = e.ColumnIndex

        If nCol >= 3 And nRow >= 0 Then
            ' Empty cells are ignored and the previous values remain. Otherwise the table name
            ' holds the material CODIGO, column 2 gives the diameter, the cell gives the thickness
            ' and the column header gives the pressure.
            If miTabla.Rows(nRow).Item(nCol).ToString <> "" Then
                Me.txtDatos_0.Text = miTabla.TableName
                Me.txtDatos_1.Text = miTabla.Rows(nRow).Item(2).ToString
                Me.txtDatos_2.Text = miTabla.Rows(nRow).Item(nCol).ToString
                Me.txtDatos_3.Text = miTabla.Columns(nCol).ColumnName
            End If
        End If

        ' This runs on every cell entry, including the one set programmatically after a table
        ' loads.
        DaButi()

    End Sub

    Private Sub rejiCondu_CellPainting(sender As Object,
                                       e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) _
        Handles rejiCondu.CellPainting

        If e.Value Is Nothing Then
            Exit Sub
        End If

        ' Only header cells (row -1) with a value are handed to pintaCabecera.
        If e.RowIndex = -1 Then
            e = braraZo.funParaDataGridView.pintaCabecera(e, Me.Font)
        End If


    End Sub

    Private Sub rejiCondu_MouseDoubleClick(sender As Object,
                                           e As System.Windows.Forms.MouseEventArgs) _
        Handles rejiCondu.MouseDoubleClick

    End Sub

    Private Sub frmConduc_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing

        ' A close not started by a button goes through the cancel path, so it ends with
        ' DialogResult Cancel.
        If Not bCerrarForm Then
            BAceptar_Click(Me.BAceptar_0, New EventArgs)
        End If

    End Sub

    Private Sub frmConduc_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria

        Establecer_Idioma()

        ' Centrarlo en la pantalla
        Dim nAncho As Integer = (Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2
        Dim nAlto As Integer = (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2

        Me.SetBounds(nAncho, nAlto, 0, 0, BoundsSpecified.Location)

        rejiCondu.Tag = "Tuberias"

        bMeMeto = True
        ' iniFormu preselects the material and cell, and DaButi then sets Accept's enabled state.
        iniFormu()
        DaButi()

    End Sub

    Private Sub lstTablas_SelectedIndexChanged(sender As Object,
                                               e As System.EventArgs) _
        Handles lstTablas.SelectedIndexChanged

        If lstTablas.SelectedItem Is Nothing Then
            Exit Sub
        End If

        With CType((lstTablas.SelectedItem), funGene.funDeclara.vTipoDuploObjeto)
            Dim sSQL As String
            Dim oReg As DataRow
            oReg = .oDato
            ' A "]" in the name is doubled so the bracketed identifier stays intact. For example,
            ' A]B becomes [A]]B].
            sSQL = "SELECT * FROM [" & oReg("NOMBRE").ToString.Replace("]", "]]") & "];"
            miTabla = funGene.funADO.SacaTabla(miConexionBD.Conexion, sSQL)
            ' The old selection is cleared first, so values from the previous material never
            ' remain.
            Me.txtDatos_0.Text = ""
            Me.txtDatos_1.Text = ""
            Me.txtDatos_2.Text = ""
            Me.txtDatos_3.Text = ""
            If Not miTabla Is Nothing AndAlso miTabla.Rows.Count > 0 Then

                ' The table name takes the material's CODIGO, which CellEnter copies into the
                ' material box.
                miTabla.TableName = oReg.Item("CODIGO").ToString

                marcaTendencia(Me.rejiCondu)

                dv_1 = miTabla.DefaultView
                dv_1.AllowDelete = False
                dv_1.AllowEdit = False
                dv_1.AllowNew = False

                Me.rejiCondu.DataSource = dv_1

                agregarEstiloDataGrid()
                ' Making the first row's first value column current raises CellEnter, which fills
                ' the boxes and re-evaluates Accept. This needs column 3 to exist.
                Me.rejiCondu.CurrentCell = rejiCondu.Rows(0).Cells(3)

            Else
                ' An empty or missing table leaves the grid unbound, and the boxes stay cleared.
                Me.rejiCondu.DataSource = Nothing
            End If
        End With

    End Sub

End Class
