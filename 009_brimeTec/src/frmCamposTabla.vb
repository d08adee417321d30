' Shows a table's fields in a grid so the user can switch each field's visibility and edit its
' alias, then writes the changed fields back into the table object the form holds. The constructor
' stores the object returned by clonaClase, Load builds a DataTable bound to the grid through a
' sorted DataView and fills it, and cell events mark edited rows in the hidden Cambiado column and
' set bHayCambios. Accept copies only marked rows back through sustituyeCampo; cancelling or
' closing the window asks whether to keep pending changes. The flags bMeMeto, bCerrarForm and
' bOtraVezNo coordinate these events, so the order in which they are set matters.
Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports funGene
Imports funGDI.funRelleno
Imports funGene.funDeclara
Imports funGene.funInterface
Imports funGDI.funForm
Imports funGene.funDataBase
Imports funGene.funMisce
Imports funGene.clsCampo
Imports braraZo.funParaDataGridView
Imports braraZo

Public Class frmCamposTabla

    ''' <summary>
    ''' Table name shown after the resource title in the caption.
    ''' </summary>
    Private _nombre As String
    'Tabla de la base de datos con la que se trabaja
    Private _tabla As clsTabla
    ''' <summary>
    ''' Backing table of the grid; its column order is fixed because styling and the cell handlers
    ''' address columns by index (0 = SN, 4 = Alias).
    ''' </summary>
    Private miTabla_1 As DataTable
    Private dv_1 As DataView

    ''' <summary>
    ''' When True, the SN and Alias columns are read-only and the checkbox click handler does
    ''' nothing.
    ''' </summary>
    Private bSoloLectura As Boolean

    ''' <summary>
    ''' Stays False until Load has filled the grid, so grid events raised during setup are not taken
    ''' as user edits.
    ''' </summary>
    Private bMeMeto As Boolean
    'me voy a cerrar el form de verdad
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Set when the user answers Cancel to the pending-changes prompt; FormClosing reads it to
    ''' abort the close and clears it.
    ''' </summary>
    Private bOtraVezNo As Boolean = False
    ''' <summary>
    ''' True once any row has been edited; it drives the accept button and the prompt on cancel.
    ''' </summary>
    Private bHayCambios As Boolean

    ''' <summary>
    ''' Cell value captured when an edit begins, compared in CellEndEdit to detect a real change.
    ''' </summary>
    Private sTexto As String

    Private elToolTip As ToolTip
    ''' <summary>
    ''' Default culture, replaced in Load by the library's language before Establecer_Idioma runs.
    ''' </summary>
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Button captions and tooltips are set from constants before the resource lookup, so they
    ''' remain even if that lookup fails.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            'por defecto
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)
            Dim Reco As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCamposTabla))
            ' The UI culture is set before GetString so the resource strings come from that
            ' culture; an invalid culture name throws and lands in the Catch.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            Me.Text = Reco.GetString("titulo") & ": " & _nombre

            elToolTip.SetToolTip(btnAcc_11, Reco.GetString("tool_1"))
            elToolTip.SetToolTip(btnAcc_12, Reco.GetString("tool_2"))

        Catch
            ' Any failure in the lookup, including a bad culture name, is passed to idiomaError.
            idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the caller the table object the form edited, read after the dialog closes.
    ''' </summary>
    Public ReadOnly Property MiTabla() As clsTabla
        Get
            Return _tabla
        End Get
    End Property

    Public Sub New(ByVal nombreTabla As String, ByVal laTabla As clsTabla, ByVal SoloLectura As Boolean)
        MyBase.New()
        InitializeComponent()
        'Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _nombre = nombreTabla
        ' When the instance is a clsTablaDBF, clonaClase is called through that type so a member
        ' declared there is chosen.
        If TypeOf laTabla Is clsTablaDBF Then
            _tabla = CType(laTabla, clsTablaDBF).clonaClase
        Else
            _tabla = laTabla.clonaClase
        End If
        bSoloLectura = SoloLectura
    End Sub

    ''' <summary>
    ''' Requires DataGridView_1.Tag to be set first (iniFormu does it), since the table is named
    ''' from it.
    ''' </summary>
    Private Sub actualizaGrid()
        Dim ds_1 As New DataSet("MiDataSet")

        miTabla_1 = New DataTable(DataGridView_1.Tag.ToString)
        miTabla_1.Columns.Add("SN", GetType(Boolean))
        miTabla_1.Columns.Add("ID", GetType(Integer))
        miTabla_1.Columns.Add("Orden", GetType(Integer))
        miTabla_1.Columns.Add("Nombre", GetType(String))
        miTabla_1.Columns.Add("Alias", GetType(String))
        miTabla_1.Columns.Add("Tipo", GetType(String))
        miTabla_1.Columns.Add("Cambiado", GetType(Boolean))
        ds_1.Tables.Add(miTabla_1)

        marcaTendencia(DataGridView_1)

        ' The view sorts by Orden, which cargaTabla numbers 1, 2, 3... in insertion order, so a
        ' grid row index equals the DataTable row index used by the cell handlers.
        dv_1 = ds_1.Tables(DataGridView_1.Tag.ToString).DefaultView
        ' Users cannot add or delete rows through the grid; only cargaTabla fills it.
        dv_1.AllowDelete = False
        dv_1.AllowNew = False
        dv_1.Sort = "Orden"

        'Enlazamos el Dataview con el DataGrid
        DataGridView_1.DataSource = dv_1

        agregarEstiloDataGrid(DataGridView_1)

        ds_1 = Nothing
    End Sub

    ''' <summary>
    ''' Styles columns by position in the DataTable order: 0 SN checkbox, 1 ID and 2 Orden hidden, 3
    ''' Nombre read-only, 4 Alias editable unless read-only, 5 Tipo read-only, 6 Cambiado hidden.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        Dim col As DataGridViewColumn
        Dim i As Integer = 0

        '---------------------------------
        col = Grid.Columns(i)
        col.CellTemplate = New DataGridViewCheckBoxCell
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = bSoloLectura
        col.Width = 45
        '---------------------------------
        i += 1
        col = Grid.Columns(i)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = True
        col.Width = col.MinimumWidth
        col.Visible = False
        '---------------------------------
        i += 1
        col = Grid.Columns(i)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = True
        col.Width = col.MinimumWidth
        col.Visible = False
        '---------------------------------
        i += 1
        col = Grid.Columns(i)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = True
        col.Width = 125
        '---------------------------------
        i += 1
        col = Grid.Columns(i)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = bSoloLectura
        col.Width = 125
        '---------------------------------
        i += 1
        col = Grid.Columns(i)
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = True
        col.Width = 75
        '---------------------------------
        i += 1
        col = Grid.Columns(i)
        col.CellTemplate = New DataGridViewCheckBoxCell
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.ReadOnly = True
        col.Width = col.MinimumWidth
        col.Visible = False
        '---------------------------------
        agregarEstiloGrid_Titulos(Grid)
    End Sub

    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Dim i As Integer = 0

        Grid.Columns(i).HeaderText = "Visible"
        i += 1
        Grid.Columns(i).HeaderText = "ID"
        i += 1
        Grid.Columns(i).HeaderText = "Nº Orden"
        i += 1
        Grid.Columns(i).HeaderText = funGene.funExtensiones.ToUpperFirst(APLI_GENE_ITEM_NOMBRE)
        i += 1
        Grid.Columns(i).HeaderText = funGene.funExtensiones.ToUpperFirst(APLI_GENE_ITEM_ALIAS)
        i += 1
        Grid.Columns(i).HeaderText = funGene.funExtensiones.ToUpperFirst(APLI_GENE_ITEM_TIPO)
        i += 1
        ' The hidden Cambiado column gets an empty header.
        Grid.Columns(i).HeaderText = ""
    End Sub

    ''' <summary>
    ''' Rebuilds the rows from the table's field list, numbering Orden from 1 in list order so the
    ''' sorted view keeps that order.
    ''' </summary>
    Private Function cargaTabla() As Boolean
        Dim bDevolver As Boolean
        Dim elCampo As funGene.clsCampo
        Dim elDR As System.Data.DataRow
        Dim ListaCampos As System.Collections.ArrayList
        Dim i As Integer = 0

        ListaCampos = _tabla.camposTabla(False)

        miTabla_1.Rows.Clear()

        dv_1.AllowNew = True

        For Each elCampo In ListaCampos
            i += 1
            elDR = miTabla_1.NewRow
            elDR("SN") = elCampo.Visible
            elDR("ID") = elCampo.ID
            elDR("Orden") = i
            elDR("Nombre") = elCampo.Nombre
            elDR("Alias") = elCampo.MiAlias
            ' Drops the first seven characters of the type's text; for a type written
            ' "System.String" this leaves "String".
            elDR("Tipo") = funGene.funDataBase.TipoOleDB2TipoSystem(elCampo.TipoOleDB).ToString.Substring(7)
            ' Every row starts unchanged; only the cell handlers set Cambiado to True.
            elDR("Cambiado") = False
            miTabla_1.Rows.Add(elDR)
            elDR = Nothing
        Next

        dv_1.AllowNew = False

        Return bDevolver
    End Function

    ''' <summary>
    ''' Enables the accept button only when there are changes and returns that same flag, which
    ''' BAceptar_Click uses to decide whether accepting can proceed.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bDevolver As Boolean

        bDevolver = bHayCambios

        BAceptar_1.Enabled = bDevolver


        Return bDevolver
    End Function

    ''' <summary>
    ''' Copies back only rows marked Cambiado: each field is looked up by name, cloned, given the
    ''' row's SN and Alias, and swapped into _tabla; names not found are skipped.
    ''' </summary>
    Private Function descargaTabla() As Boolean
        Dim bDevolver As Boolean
        Dim elCampo As clsCampo, elCampo_Aux As clsCampo
        Dim elDR As DataRow

        If bHayCambios Then
            For Each elDR In miTabla_1.Rows
                If CType(elDR("Cambiado"), Boolean) Then
                    elCampo_Aux = _tabla.buscaCampo(CType(elDR("Nombre"), String))
                    If elCampo_Aux IsNot Nothing Then
                        elCampo = elCampo_Aux.clonaClase
                        elCampo.Visible = CType(elDR("SN"), Boolean)
                        elCampo.MiAlias = CType(elDR("Alias"), String)
                        _tabla.sustituyeCampo(elCampo)
                    End If
                End If
            Next
        End If

        Return bDevolver
    End Function

    Private Sub iniFormu()
        ' Must precede actualizaGrid, which names the DataTable from this Tag.
        DataGridView_1.Tag = "Leyenda"

        Call actualizaGrid()
        Call cargaTabla()
        ' Filling the grid must not count as a change, so the flag is cleared after loading.
        bHayCambios = False
    End Sub

    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .ColumnHeadersHeight = 30
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised

            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .AllowUserToResizeRows = False
            ' Column reordering is blocked because the code addresses columns by index.
            .AllowUserToOrderColumns = False

            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 18

            .RowsDefaultCellStyle.SelectionBackColor = Color.Goldenrod
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 236, 255, 221)
        End With
    End Sub

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim Objeto As Button
        Dim iIndex As Integer
        Dim bDevolver As Boolean

        ' Both buttons share this handler; getIndex on the button name picks the path, 1 for
        ' accept and anything else for cancel.
        Objeto = CType(sender, Button)
        iIndex = getIndex(Objeto.Name)
        bDevolver = True
        ' Cleared on every click so only the latest prompt answer can block a close.
        bOtraVezNo = False

        Select Case iIndex
            Case 1
                ' With no changes, accept does nothing and the form stays open.
                bDevolver = DaButi()
                If bDevolver Then
                    Call descargaTabla()
                    ' Set once a button path closes, before DialogResult, so FormClosing stops
                    ' rerouting the close through the cancel logic.
                    bCerrarForm = True
                    Me.DialogResult = DialogResult.OK
                Else
                    Exit Sub
                End If
            Case Else
                If bHayCambios Then
                    Dim respuesta As DialogResult

                    respuesta = MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & APLI_GENE_AVISO80_1, _
                        APLI_GENE_ITEM_CONFIRMAR, _
                        MessageBoxButtons.YesNoCancel, _
                        MessageBoxIcon.Information, _
                        MessageBoxDefaultButton.Button1)

                    If respuesta = DialogResult.Yes Then
                        ' Yes runs the accept path with the accept button as sender, which saves
                        ' and closes, then returns.
                        Call BAceptar_Click(BAceptar_1, e)
                        Exit Sub
                    ElseIf respuesta = DialogResult.Cancel Then
                        ' Cancel keeps the form open; the flag makes a FormClosing already in
                        ' progress abort.
                        bOtraVezNo = True
                        Exit Sub
                    End If
                End If
                ' Reached for No or when there are no changes, leaving the table unchanged.
                bCerrarForm = True
                Me.DialogResult = DialogResult.Cancel
        End Select

        Me.Hide()
    End Sub

    Private Sub DataGridView_1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView_1.CellBeginEdit
        If bMeMeto Then
            ' Stores the value before editing so CellEndEdit can tell whether the user actually
            ' changed it.
            sTexto = miTabla_1.Rows(e.RowIndex)(e.ColumnIndex).ToString
        End If
    End Sub

    Private Sub DataGridView_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellContentClick
        Dim iFila, iColumna As Integer

        iFila = e.RowIndex
        iColumna = e.ColumnIndex
        ' Only column 0, the SN checkbox, is handled, and the value is toggled directly in the
        ' DataTable row, which marks it changed and refreshes the accept button.
        If bMeMeto And iColumna = 0 And Not bSoloLectura Then
            'quiero asegurarme de que he clickado en la columna del checkBox
            Dim algo As Boolean = CType(miTabla_1.Rows(iFila)(iColumna), Boolean)
            miTabla_1.Rows(iFila)(iColumna) = Not algo
            miTabla_1.Rows(iFila)("Cambiado") = True
            bHayCambios = True
            Call DaButi()
        End If
    End Sub

    Private Sub DataGridView_1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellEndEdit
        Dim grid As System.Windows.Forms.DataGridView = CType(sender, DataGridView)
        Dim iFila, iColumna As Integer

        iFila = e.RowIndex
        iColumna = e.ColumnIndex
        ' Only column 4, Alias, counts; for example, changing an alias from "Cli" to "Cliente"
        ' marks the row, while ending an edit with the same text does not.
        If bMeMeto And iColumna = 4 Then
            Dim Texto_1 As String = miTabla_1.Rows(iFila)(iColumna).ToString
            If Texto_1 <> sTexto Then
                miTabla_1.Rows(iFila)(iColumna) = Texto_1
                miTabla_1.Rows(iFila)("Cambiado") = True
                bHayCambios = True
                Call DaButi()
            End If
        End If
    End Sub

    Private Sub DataGridView_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        ' Cells with no value are skipped; header cells (row index -1) are passed to
        ' pintaCabecera.
        If e.Value Is Nothing Then Exit Sub
        If e.RowIndex = -1 Then
            e = pintaCabecera(e, Me.Font)
        End If
    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close following a Cancel answer is aborted once, and the flag is reset.
        If bOtraVezNo Then
            bOtraVezNo = False
            e.Cancel = True
        ElseIf Not bCerrarForm Then
            Call BAceptar_Click(BAceptar_0, New System.EventArgs)
            bOtraVezNo = False
            e.Cancel = True
        End If
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        elToolTip = New ToolTip

        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Call Establecer_Idioma()

        ' Centres the form on the primary screen and changes only the location; for example, a
        ' 600-pixel-wide form on a 1920-pixel screen gets x = 660.
        With Me : .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location) : End With

        btnAcc_11.Enabled = False
        btnAcc_12.Enabled = False
        btnAcc_13.Visible = False
        btnAcc_14.Visible = False

        Call iniFormu()

        ' Set only after the grid is filled so the edit handlers start reacting from here on.
        bMeMeto = True

        'botones de aceptar
        Call DaButi()
    End Sub

End Class
