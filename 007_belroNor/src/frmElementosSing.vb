' A modal picker that lists every row of the E_Singulares table in a read-only grid and returns
' the chosen row as an EleSingular through ElementoSel. Load sets the language, centres the form,
' fills and styles the grid, and then sets the Accept button's state with DaButi. Both buttons
' share one click handler. Accept builds the element, and for one row asks for extra values in a
' second dialog. Closing the window without a button click runs the Cancel path, so DialogResult
' is always set before the form hides.
Imports System.Windows.Forms
Imports funGene
Imports funGDI.frmRellena
Imports funGDI.clase_General_GDI
Imports funGDI.clsDocumenGDI
Imports funGene.funDeclara
Imports funGene.funADO
Imports funGene.clsTrazaError
Imports funGene.funMisce
Imports funGene.clase_mensaje
Imports braraZo.funParaDataGridView

Public Class frmElementosSing
    Inherits braraZo.ctlFormRelleno

    Private miTabla As DataTable
    Private dv_1 As DataView = Nothing

    Private miConexionBD As funGene.clsConexBD

    ''' <summary>
    ''' Stays Nothing until Accept succeeds, so callers should read ElementoSel only after an OK
    ''' result.
    ''' </summary>
    Private elElemento As funDeclara.EleSingular

    Private bMeMeto As Boolean
    ''' <summary>
    ''' Tells FormClosing that a button has already set the result. While it is False, closing the
    ''' window runs the Cancel path.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Puts the "&amp;" access-key prefix on both button captions, then applies sIdioma as the
    ''' thread's UI culture. An invalid culture name goes to idiomaError instead of raising.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            Dim Obj_Resou As New Resources.ResourceManager(GetType(frmElementosSing))
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub

    Public ReadOnly Property ConexionBD() As funGene.clsConexBD
        Get
            ConexionBD = miConexionBD
        End Get
    End Property

    'Debe devolver el elemento elegido
    Public ReadOnly Property ElementoSel() As funDeclara.EleSingular
        Get
            ElementoSel = elElemento
        End Get
    End Property

    ''' <summary>
    ''' Stores the caller's connection. iniFormu uses it for the table query when the form loads.
    ''' </summary>
    Public Sub New(ByRef laConexionBD As funGene.clsConexBD)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        miConexionBD = laConexionBD
    End Sub
    ''' <summary>
    ''' Styles columns by position, so the SELECT * result must have at least four columns. It is
    ''' only called after the table was found to have rows.
    ''' </summary>
    Private Sub agregarEstiloDataGrid()
        With Me.DataGridView_1
            With .Columns(0)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 75
                .HeaderText = "ID"
            End With

            With .Columns(1)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 150
            End With

            With .Columns(2)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 80
            End With

            With .Columns(3)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 100
            End With
        End With
    End Sub

    ''' <summary>
    ''' Returns True only when the table has rows and the grid has a selected row. The result is
    ''' mirrored into the Accept button's Enabled state, and the Accept path calls this again as a
    ''' guard.
    ''' </summary>
    Public Function DaButi() As Boolean
        'Comprobar si se puede dar al botón de Aceptar
        DaButi = False

        DaButi = (miTabla IsNot Nothing AndAlso miTabla.Rows.Count > 0)
        DaButi = DaButi And (Me.DataGridView_1.Rows.Count > 0 And Me.DataGridView_1.SelectedRows.Count > 0)

        Me.BAceptar_1.Enabled = DaButi
    End Function
    ''' <summary>
    ''' Sets full-row, single selection, so SelectedRows holds at most one row for DaButi to test.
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
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.[False]
            .RowTemplate.Height = 18

            .RowsDefaultCellStyle.SelectionBackColor = oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = System.Drawing.SystemColors.Window
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 255, 236, 221)
        End With
    End Sub
    ''' <summary>
    ''' If the query returns Nothing or no rows, the grid stays unbound and DaButi keeps Accept
    ''' disabled.
    ''' </summary>
    Private Sub iniFormu()
        Dim sSQL As String
        sSQL = "SELECT * FROM [E_Singulares];"
        miTabla = SacaTabla(miConexionBD.Conexion, sSQL)

        If miTabla IsNot Nothing AndAlso miTabla.Rows.Count > 0 Then

            marcaTendencia(Me.DataGridView_1)
            dv_1 = miTabla.DefaultView
            dv_1.AllowDelete = False
            dv_1.AllowEdit = False
            dv_1.AllowNew = False

            Me.DataGridView_1.DataSource = dv_1
            Call agregarEstiloDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' getIndex on the sender's name picks the action: 1 means Accept, and any other value is
    ''' treated as Cancel.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim aceptar As Button = sender
        Dim iPos As Integer = getIndex(aceptar.Name)
        Dim todoOk As Boolean = True

        If iPos = 1 Then
            todoOk = Me.DaButi
            If Not todoOk Then Exit Sub

            ' Uses the grid row index as the table row index. This matches only while the view is
            ' unsorted, unfiltered and has no new-row line, which the settings in iniFormu and the
            ' column styling keep true.
            Dim ele As DataRow = miTabla.Rows(Me.DataGridView_1.CurrentRow.Index)
            ' Fills the element from columns 0 to 3 by position, in the same order the grid
            ' styling assumes.
            elElemento = New EleSingular With {.nOrden = ele(0), .sDescri = ele(1), .L_D = ele(2), .sCodi = ele(3)}

            elElemento.IniciaVariables()

            ' For the row whose first column holds 39, four preset values are seeded and then
            ' offered for editing in frmVariAdic. Cancelling that dialog cancels the whole
            ' selection.
            If elElemento.nOrden = 39 Then
                elElemento.aVar(1) = 80
                elElemento.aVar(2) = 0.89
                elElemento.aVar(3) = 0
                elElemento.aVar(4) = 0.3

                Dim frmMisValores As frmVariAdic = New frmVariAdic(0, elElemento.aVar)
                If frmMisValores.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' Copies back indices 1 to the upper bound, so index 0 of aVar is never taken
                    ' from the dialog.
                    For i As Integer = 1 To elElemento.aVar.GetUpperBound(0)
                        elElemento.aVar(i) = frmMisValores.misVariables(i)
                    Next i
                Else
                    todoOk = False
                End If
                frmMisValores.Close()
                frmMisValores.Dispose()
            End If

            If Not todoOk Then Exit Sub
            ' Set before DialogResult so FormClosing does not run the cancel path again and
            ' overwrite the OK result.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' Hides the form rather than closing it, so the caller can still read ElementoSel after
        ' ShowDialog returns.
        Me.Hide()

    End Sub
    Private Sub DataGridView_1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellEnter
        Dim fila As Integer = e.RowIndex
        Dim col As Integer = e.ColumnIndex
    End Sub
    Private Sub DataGridView_1_CellPainting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        ' Only header cells, where RowIndex is -1, are passed to pintaCabecera. Cells with no
        ' value are left to default painting.
        If e.Value Is Nothing Then Exit Sub

        If e.RowIndex = -1 Then
            e = pintaCabecera(e, Me.Font)
        End If
    End Sub

    ''' <summary>
    ''' Closing by the window's close box, or by any route other than the buttons, is sent through
    ''' the Cancel branch.
    ''' </summary>
    Private Sub frmElementosSing_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then
            BAceptar_Click(Me.BAceptar_0, New System.EventArgs)
        End If
    End Sub
    Private Sub frmElementosSing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        sIdioma = IdiomaDeLaLibreria

        Establecer_Idioma()

        ' Centres the form on the primary screen. BoundsSpecified.Location makes the zero width
        ' and height arguments ignored.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        Me.DataGridView_1.Tag = "Elementos"
        bMeMeto = True
        Call iniFormu()

        ' Runs after the grid is bound so the Accept button starts enabled or disabled to match
        ' the loaded data.
        Call DaButi()
    End Sub
End Class
