''' <summary>
''' A two-column read-only grid listing, for one record, each visible field's alias beside its value
''' as text. Assigning MiCapa fetches the field list, sets the caption and rebuilds the empty grid.
''' Assigning infoValores then fills one row per visible field, so MiCapa must be set first. Column
''' widths and the window size are kept in shared fields, so every later instance of the form
''' reopens with the widths and size last used. Instance hands out a single live form, creating a
''' new one only after the previous one was disposed.
''' </summary>
Public Class frmTablaInfo_2

    Private Shared ChildInstance As frmTablaInfo_2 = Nothing
    ''' <summary>
    ''' Only indexes 1 and 2 are used, holding the widths of grid columns 0 and 1 (column index +
    ''' 1).
    ''' </summary>
    Private Shared aAnchoCol(2) As Integer
    Private Shared miAncho As Integer
    Private Shared miAlto As Integer
    ''' <summary>
    ''' Stays False until Load has finished, so widths set while the grid is first styled before
    ''' showing are not stored; only later changes, such as a user drag, are remembered.
    ''' </summary>
    Private bMeMeto As Boolean
    Private _miCapa As clsCapa
    Private misCampos As ArrayList
    Private misValores As DataRow
    Private miTabla_1 As DataTable
    Private dv_1 As DataView = Nothing
    Private bCerrarForm As Boolean = False
    Private bOtraVezNo As Boolean = False
    Private bHayCambios As Boolean
    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try
            Dim oIdioma As New System.Resources.ResourceManager(GetType(frmTablaInfo_2))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
        Catch
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

#Region "Constructor del formulario --- Define el tamaño y la posicion del formulario"
    Public Sub New()
        ' Llamada necesaria para el diseñador
        InitializeComponent()
        iniFormu()
    End Sub
    Public Shared Function Instance() As frmTablaInfo_2
        ' The Instance 'returns' property will point to the ChildInstance
        ' If its not been instantiated and is null, then Instance 
        ' will call new to instantiate it and allow the clients of 
        ' this class to not have to explicitly instantiate it.
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmTablaInfo_2
        End If
        ' Put the Instance to the front (if it already exists), 
        ' because if its coming back from the Instance property
        ' its about to be used and needs to be visible.
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
#End Region

    Public Property MiCapa() As clsCapa
        Get
            Return _miCapa
        End Get
        Set(ByVal value As clsCapa)
            ' Assigning the same layer object again does nothing, which keeps the current rows
            ' from being wiped by a rebuild.
            If _miCapa Is value Then Exit Property

            _miCapa = value
            ' Fields that are not Visible are skipped later in cargaTabla.
            misCampos = _miCapa.TablaCapa().camposTabla(True)
            Me.Text = _miCapa.Nombre
            actualizaGrid()
        End Set
    End Property

    Public WriteOnly Property infoValores() As DataRow
        Set(ByVal Value As DataRow)
            misValores = Value
            ' Needs miTabla_1, dv_1 and misCampos, so MiCapa must have been assigned before this
            ' property.
            cargaTabla()
        End Set
    End Property

    Private Sub actualizaGrid()
        Dim dsMiDataSet As DataSet
        dsMiDataSet = New DataSet("MiDataSet")

        ' The table takes its name from the grid Tag, set to "ValorCampos" in the constructor, so
        ' the lookup by Tag a few lines below finds this same table.
        miTabla_1 = New DataTable(DataGridView_1.Tag.ToString)
        miTabla_1.Columns.Add("Campos", GetType(String))
        miTabla_1.Columns.Add("Valores", GetType(String))

        dsMiDataSet.Tables.Add(miTabla_1)

        marcaTendencia(DataGridView_1)
        dv_1 = dsMiDataSet.Tables(DataGridView_1.Tag.ToString).DefaultView
        dv_1.AllowDelete = False
        dv_1.AllowNew = False
        ' Binding creates the two columns that agregarEstiloDataGrid reaches by index 0 and 1.
        DataGridView_1.DataSource = dv_1

        agregarEstiloDataGrid(DataGridView_1)

        dsMiDataSet = Nothing
    End Sub

    Private Sub cargaTabla()
        Dim unosCampos As funGene.clsCampo
        Dim nueReg As DataRow
        Dim cadena As String

        ' Each load replaces the previous record's rows instead of adding to them.
        miTabla_1.Rows.Clear()
        ' New rows are allowed only while this loop runs; switching it off afterwards stops the
        ' grid from offering a blank entry line.
        dv_1.AllowNew = True

        For Each unosCampos In misCampos
            If unosCampos.Visible Then
                nueReg = miTabla_1.NewRow()
                nueReg("Campos") = unosCampos.MiAlias()

                ' With no record, every visible field is still listed, with an empty value.
                If misValores Is Nothing Then
                    cadena = ""
                Else
                    ' The value is looked up by the field's Nombre, while the visible label is
                    ' MiAlias.
                    cadena = misValores(unosCampos.Nombre).ToString()
                End If
                nueReg("Valores") = cadena

                miTabla_1.Rows.Add(nueReg)
                nueReg = Nothing
            End If
        Next

        dv_1.AllowNew = False

    End Sub

    Public Function DaButi() As Boolean
        DaButi = True
    End Function

    Private Sub iniFormu()
        DataGridView_1.Tag = "ValorCampos"
        bHayCambios = False
    End Sub

    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid
            .Font = Me.Font
            '- Definimos varias propiedades del control
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ColumnHeadersHeight = 25
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersVisible = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20
            .RowsDefaultCellStyle.SelectionBackColor = Drawing.Color.FromArgb(255, 236, 255, 221)
            .RowsDefaultCellStyle.SelectionForeColor = Drawing.Color.Black
            .RowsDefaultCellStyle.BackColor = Drawing.Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Drawing.Color.Beige

        End With
    End Sub
    ''' <summary>
    ''' Only header cells with a value are painted by the shared helper; data cells keep the default
    ''' painting.
    ''' </summary>
    Private Sub DataGridView_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        If e.Value Is Nothing Then Exit Sub

        ' no hace nada con las filas (e.rowindex >= 0)
        If e.RowIndex = -1 Then
            e = braraZo.funParaDataGridView.pintaCabecera(e, Me.Font)
        End If

    End Sub

    Private Sub DataGridView_1_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles DataGridView_1.ColumnWidthChanged
        Dim numColumna As Integer = e.Column.Index

        ' Example: after Load, dragging the first column to 180 stores 180 in aAnchoCol(1), and
        ' the next grid rebuild opens that column at 180.
        If bMeMeto Then aAnchoCol(numColumna + 1) = e.Column.Width

    End Sub

    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        ' A zero width means none has been stored yet, so the defaults of 145 and 195 are applied.
        If aAnchoCol(1) = 0 Then aAnchoCol(1) = 145
        If aAnchoCol(2) = 0 Then aAnchoCol(2) = 195

        With Grid
            Dim i As Integer = 0
            Dim unaColumna As DataGridViewColumn = .Columns(i)

            With unaColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .SortMode = DataGridViewColumnSortMode.NotSortable
                ' Both columns are read-only and cannot be sorted, so the grid keeps the field
                ' order from the layer.
                .ReadOnly = True
                .Width = aAnchoCol(1)
            End With

            i += 1
            unaColumna = .Columns(i)
            With unaColumna
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = aAnchoCol(2)
            End With

            agregarEstiloGrid_Titulos(Grid)
        End With
    End Sub

    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Dim numColumna As Integer = 0

        With Grid
            .Columns(numColumna).HeaderText = "Campo"
            numColumna += 1
            .Columns(numColumna).HeaderText = "Valor"
        End With
    End Sub

    Private Sub frmTablaInfo_2_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ' Each activation keeps the current size, including any resize made by the user.
        miAncho = Me.Width
        miAlto = Me.Height
        Me.Size = New Size(miAncho, miAlto)
    End Sub
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The size is stored in shared fields so the next instance opens at this size.
        miAncho = Me.Width
        miAlto = Me.Height
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        elToolTip = New System.Windows.Forms.ToolTip()

        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        ' An invalid culture name makes the CultureInfo constructor throw; Establecer_Idioma
        ' catches this and reports it through idiomaError.
        Establecer_Idioma()

        Me.MinimumSize = New Size(200, 200)

        ' Sizes below the 200 minimum, including the zero of a first run, are replaced by 400 x
        ' 300.
        If miAncho < 200 Then miAncho = 400
        If miAlto < 200 Then miAlto = 300

        Me.Size = New Size(miAncho, miAlto)

        ' Centres the window on the primary screen and changes only the location; for example, a
        ' 1920-wide screen and a 400-wide form give x = 760.
        Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.Location)
        ' Runs again after the constructor call, setting the Tag again and clearing bHayCambios.
        Me.iniFormu()
        ' From here on, column width changes are written to aAnchoCol.
        bMeMeto = True
        Me.DaButi()
    End Sub

End Class
