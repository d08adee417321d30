' Shows the analysis parameters recorded for one sheet, oct and toma row, one line per parameter
' with how many data it has, and lets the user tick the ones wanted. On load, the form sets its
' texts, builds an empty four-column table bound to the grid, and fills it with a grouped query.
' DaButi then enables Accept only while at least one row is ticked. Accept copies the ticked codes
' and descriptions into the two public lists and returns OK. Cancel, or closing the window, may
' ask for confirmation. The flags bCerrarForm and bOtraVezNo decide whether FormClosing lets the
' window close.
Option Strict On
Option Explicit On
Imports funGene
Imports funGene.clsConexBD
Imports System.ComponentModel

Public Class frmListaParametros
    Inherits braraZo.ctlFormRelleno

#Region "MANEJA LA CONEXIÓN A LA BASE DE DATOS"

    'este campo almacena la conexion
    Private miConexion As clsConexBD
    Private nOpcion As Byte

    'Fila actual si no es NOTHING
    Private esaFila As DataGridViewRow

    ' -----------------------------------
    'para llenar el grid
    Private miTabla_1 As DataTable
    Private dv_1 As DataView = Nothing

 
    '------------------------------------------

    Public losParametrosSelec As New List(Of String)
    ''' <summary>
    ''' Filled in table row order, together with losParametrosSelec, so the same index in both lists
    ''' refers to the same parameter.
    ''' </summary>
    Public losParametrosSelecDescri As New List(Of String)

#End Region

#Region "VARIABLES DE CONTROL"
    ''' <summary>
    ''' Set only after loading finishes, so grid edits made while filling the table do not call
    ''' DaButi.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' True once a button path has set DialogResult, which lets FormClosing allow the close.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' True when validation fails or the user picks Cancel in the confirmation box; FormClosing
    ''' then keeps the window open.
    ''' </summary>
    Private bOtraVezNo As Boolean = False
    ''' <summary>
    ''' Only btnSel_Click sets this, so the cancel confirmation appears only after Select all or
    ''' Select none has been used.
    ''' </summary>
    Private bHayCambios As Boolean

#End Region

#Region "VARIABLES PARA EL TOOLTIP"
    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"
#End Region

#Region "ESTABLECE EL IDIOMA "

    Private Sub Establecer_Idioma()
        Try
            btnAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            btnAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR

            btnSel_1.Text = funGene.funDeclara.APLI_GENE_ITEM_SELEC_TODO
            btnSel_0.Text = funGene.funDeclara.APLI_GENE_ITEM_SELEC_NADA

            'TOOLTIP
            elToolTip.SetToolTip(btnAceptar_1, funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(btnAceptar_0, funGene.funDeclara.APLI_GENE_ITEM_CANCELAR)
            elToolTip.SetToolTip(btnSel_1, funGene.funDeclara.APLI_GENE_ITEM_SELEC_TODO)
            elToolTip.SetToolTip(btnSel_0, funGene.funDeclara.APLI_GENE_ITEM_SELEC_NADA)
            ' The UI culture is set before GetString runs, so the title is read from the resources
            ' for sIdioma.
            Dim miRes As New System.Resources.ResourceManager(GetType(frmListaParametros))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            'TITULO
            Me.Text = miRes.GetString("titulo")

        Catch ex As Exception
            ' Any failure here, such as an unknown culture name, is handed to idiomaError with the
            ' culture that was tried.
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

#End Region

#Region "MÉTODOS PARA EL MANEJO DEL FORMULARIO"

    Public Sub New(ByVal _conexionBD As clsConexBD, ByVal laOpcion As Byte, ByVal esaFila As DataGridViewRow)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' With no connection given, a new clsConexBD is created, and cargaTabla opens it later
        ' through conexionBDA.
        If _conexionBD Is Nothing Then
            miConexion = New clsConexBD
        Else
            miConexion = _conexionBD.clonaClase
        End If

        'Tipo de ventana (Pendiente de validar, anotar)
        nOpcion = laOpcion

        'Fila actual elegida en la rejilla
        Me.esaFila = esaFila

    End Sub
    ''' <summary>
    ''' The table is named after the grid's Tag, so iniFormu must set the Tag first. Columns are
    ''' added in the order SN, Param, Descri, Numero, and agregarEstiloDataGrid relies on those
    ''' positions 0 to 3.
    ''' </summary>
    Private Sub       actualizaGrid()
        Dim miDataSet As DataSet

        miDataSet = New DataSet("MiDataSet")

        miTabla_1 = New DataTable(DataGridView_1.Tag.ToString)
        miTabla_1.Columns.Add("SN", GetType(Boolean))
        miTabla_1.Columns.Add("Param", GetType(String))
        miTabla_1.Columns.Add("Descri", GetType(String))
        miTabla_1.Columns.Add("Numero", GetType(Integer))

        miDataSet.Tables.Add(miTabla_1)
        marcaTendencia(DataGridView_1)

        dv_1 = miDataSet.Tables.Item(DataGridView_1.Tag.ToString).DefaultView
        ' Rows can be neither added nor deleted through the grid; only the SN checkbox stays
        ' editable.
        dv_1.AllowDelete = False
        dv_1.AllowNew = False

        DataGridView_1.DataSource = dv_1
        agregarEstiloDataGrid(DataGridView_1)
        miDataSet = Nothing
    End Sub

    'Establece la configuracion del grid
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        'utiliza el estilo de columnas propio de .Net
        Dim Col As DataGridViewColumn
        Dim I As Integer
        Dim sIdGrid As String

        sIdGrid = Grid.Tag.ToString  'DataGridView_x.Tag

        I = 0
        Select Case sIdGrid
            Case DataGridView_1.Tag.ToString
                I = 0
                Col = Grid.Columns.Item(I)

                ' Column 0 holds the SN flag, shown as a checkbox and the only column the user can
                ' edit.
                Col.CellTemplate = New DataGridViewCheckBoxCell
                Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
                Col.ReadOnly = False
                Col.Width = 30

                I += 1
                Col = Grid.Columns.Item(I)
                Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
                Col.ReadOnly = True
                Col.Width = 60

                I += 1
                Col = Grid.Columns.Item(I)
                Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
                Col.ReadOnly = True
                Col.Width = 120

                I += 1
                Col = Grid.Columns.Item(I)
                Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
                Col.ReadOnly = True
                Col.Width = 60

                'titulos del grid
                agregarEstiloGrid_Titulos(Grid)
        End Select

    End Sub

    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        'utiliza el estilo de columnas propio de Systems

        Select Case Grid.Tag.ToString
            Case DataGridView_1.Tag.ToString
                Grid.Columns.Item(0).HeaderText = "" 'Selec
                Grid.Columns.Item(1).HeaderText = "Param." 'Param
                Grid.Columns.Item(2).HeaderText = funGene.funDeclara.APLI_GENE_ITEM_DESCRIPCION 'Descripcion
                Grid.Columns.Item(3).HeaderText = "Num." 'Numero de datos

        End Select


    End Sub

    ''' <summary>
    ''' The key comes from cells 0, 1 and 2 of the row given to the constructor. The query returns
    ''' each parameter with its description and a count of TOMA_ANAL1 rows. For example, three rows
    ''' with the same PARAM for that key show Numero 3.
    ''' </summary>
    Private Function cargaTabla() As Boolean
        Dim sSql As String
        Dim miFila As DataRow

        Dim sHoja As String = ""
        Dim sOct1 As String = ""
        Dim sToma As String = ""
        Dim sTipo As String = "B"
        '------------------------------------------------------------------------
        Dim laTabla As DataTable, laFilaBD As DataRow

        If miConexion.Conexion Is Nothing Then
            ' If no connection is open and conexionBDA fails, the function leaves without touching
            ' the table.
            If Not conexionBDA(miConexion, False) Then Exit Function
        End If

        sHoja = CStr(esaFila.Cells(0).Value)
        sOct1 = CStr(esaFila.Cells(1).Value)
        sToma = CStr(esaFila.Cells(2).Value)

        '---------------------
        sSql = "SELECT "
        sSql = sSql & "TOMA_ANAL1.PARAM,"
        sSql = sSql & "LAB_PARAM.DESCRI,"
        sSql = sSql & "Count(TOMA_ANAL1.C_HOJA) AS NUMDATOS "
        sSql = sSql & "FROM (TOMA_ANAL1 "
        sSql = sSql & "INNER JOIN LAB_PARAM "
        sSql = sSql & "ON  (TOMA_ANAL1.PARAM = LAB_PARAM.C)) "
        ' Single quotes in the key values are doubled so they stay inside the SQL literals. TIPO
        ' is compared with both 'B' and 'b' so that either case matches.
        sSql = sSql & "WHERE  C_HOJA = '" & Replace(sHoja, "'", "''") & "'   AND  C_OCT  = '" & Replace(sOct1, "'", "''") & "'   AND  C_TOMA = '" & Replace(sToma, "'", "''") & "'   AND (TOMA_ANAL1.TIPO   = '" & UCase(sTipo) & "'    OR  TOMA_ANAL1.TIPO   = '" & LCase(sTipo) & "') "
        sSql = sSql & "GROUP BY "
        sSql = sSql & "TOMA_ANAL1.PARAM,"
        sSql = sSql & "LAB_PARAM.DESCRI "
        sSql = sSql & "ORDER BY LAB_PARAM.DESCRI;"

        laTabla = funGene.funADO.SacaTabla(miConexion.Conexion, sSql)

        'Si se ha encontrado una tabla
        If Not laTabla Is Nothing Then
            '------------
            'Filas
            If laTabla.Rows.Count > 0 Then

                ' Rows are cleared only when the query returns rows, so an empty result leaves
                ' whatever the table already held.
                miTabla_1.Rows.Clear()
                '------------
                dv_1.AllowNew = True
                For Each laFilaBD In laTabla.Rows
                    miFila = miTabla_1.NewRow
                    ' Every loaded row starts unticked, so DaButi disables Accept right after
                    ' loading.
                    miFila("SN") = False
                    miFila("Param") = laFilaBD.Item(0)
                    miFila("Descri") = laFilaBD.Item(1)
                    miFila("Numero") = laFilaBD.Item(2)

                    miTabla_1.Rows.Add(miFila)
                    miFila = Nothing
                Next
                dv_1.AllowNew = False
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns True only when the table exists, has rows and at least one SN is ticked, and sets
    ''' Accept's Enabled to the same value. For example, five rows with none ticked give False.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bHayDatos As Boolean = Not miTabla_1 Is Nothing AndAlso miTabla_1.Rows.Count > 0
        Dim bHaySeleccion As Boolean

        bHaySeleccion = False
        If bHayDatos Then
            Dim esaFila As DataRow

            For Each esaFila In miTabla_1.Rows
                If CBool(esaFila("SN")) Then
                    bHaySeleccion = True
                    Exit For
                End If
            Next
            bHayDatos = bHaySeleccion
        End If
        btnAceptar_1.Enabled = bHayDatos
        Return bHayDatos
    End Function
    Private Sub iniFormu()
        panBotones.Visible = False
        DataGridView_1.Tag = "Parametros"
        actualizaGrid()
        ' cargaTabla needs dv_1 and miTabla_1 from actualizaGrid, so this order matters.
        cargaTabla()
        ' Cleared after loading so the initial fill is not treated as a user change.
        bHayCambios = False
    End Sub

    Private Sub marcaTendencia(ByVal oGrid As DataGridView)

        With oGrid
            .Font = Me.Font     'form
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ColumnHeadersHeight = 30
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersVisible = False
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20

            .RowsDefaultCellStyle.SelectionBackColor = Color.Goldenrod
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            ' The colour is opaque (alpha 255) and applies to every other row.
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 236, 255, 221)

        End With
    End Sub

#End Region

#Region "EVENTOS DE CONTROLES DEL FORMULARIO"

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar_0.Click, btnAceptar_1.Click

        Dim miBoton As Button
        Dim nIndice As Integer
        Dim bHayError As Boolean = False

        'si ha pulsado en aceptar
        miBoton = CType(sender, Button)
        ' Index 1 is treated as Accept; any other index takes the cancel path.
        nIndice = funGene.funMisce.getIndex(miBoton.Name)

        bHayError = True
        bOtraVezNo = False
        'Validación de la ventana
        If nIndice = 1 Then
            ' DaButi runs again here, so an empty selection sets bOtraVezNo and keeps the form
            ' open instead of returning OK.
            bHayError = Not DaButi()

            If Not bHayError Then
                losParametrosSelec.Clear()
                losParametrosSelecDescri.Clear()

                For Each miFila As DataRow In miTabla_1.Rows
                    If CBool(miFila("SN")) Then
                        losParametrosSelec.Add(miFila("Param").ToString)
                        losParametrosSelecDescri.Add(miFila("Descri").ToString)
                    End If
                Next

                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK

            Else
                bOtraVezNo = True
                Exit Sub
            End If

        Else
            If bHayCambios Then
                Dim miRes As DialogResult
                miRes = MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO93 & "." & vbCrLf & funGene.funDeclara.APLI_GENE_AVISO80_1, funGene.funDeclara.APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                If miRes = DialogResult.Yes Then
                    ' Yes reruns this handler as Accept, so any ticked rows are returned. No falls
                    ' through to a plain cancel.
                    btnAceptar_Click(btnAceptar_1, e)
                    Exit Sub
                ElseIf miRes = DialogResult.Cancel Then
                    bOtraVezNo = True
                    Exit Sub
                End If
            End If
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' The form is hidden rather than disposed, so the caller can still read the public lists
        ' afterwards.
        Me.Hide()
    End Sub

    Private Sub btnSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSel_0.Click, btnSel_1.Click
        Dim miBoton As Button
        Dim nIndice As Integer

        miBoton = CType(sender, Button)
        nIndice = funGene.funMisce.getIndex(miBoton.Name)

        ' Index 1 ticks every row; any other index unticks them all.
        For Each miFila As DataRow In miTabla_1.Rows
            miFila.Item("SN") = (nIndice = 1)
        Next
        bHayCambios = True

    End Sub

    Private Sub DataGridView_1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellEndEdit
        Dim miGrid As DataGridView
        Dim nFilas As Integer
        Dim nCols As Integer

        miGrid = CType(sender, DataGridView)

        nFilas = e.RowIndex
        nCols = e.ColumnIndex

        ' The checkbox value reaches the table when the edit ends, and DaButi then updates Accept.
        If bMeMeto Then
            DaButi()
        End If


    End Sub

    Private Sub DataGridView_1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        'permite pintar cabeceras de estilo vista
        If e.Value Is Nothing Then Exit Sub

        ' Only header cells (RowIndex -1) are passed to pintaCabecera; data cells keep the grid's
        ' own painting.
        If e.RowIndex = -1 Then
            e = braraZo.funParaDataGridView.pintaCabecera(e, Me.Font)
        End If
    End Sub


    ''' <summary>
    ''' A close that did not come from a button runs the cancel path, which may ask for
    ''' confirmation, and this particular close request is cancelled.
    ''' </summary>
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bOtraVezNo Then
            e.Cancel = True
        ElseIf Not bCerrarForm Then
            btnAceptar_Click(btnAceptar_0, New System.EventArgs)
            e.Cancel = True
        End If
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        elToolTip = New ToolTip()
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        With Me
            ' Centres the form on the primary screen using integer division. For example, a
            ' 1920-wide screen and a 400-wide form give x = 760. The zero width and height are
            ' ignored because only Location is specified.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                       (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                            0, 0, BoundsSpecified.Location)
            iniFormu()
            ' Set after iniFormu so that DaButi runs from CellEndEdit only for user edits; the
            ' next line sets Accept's initial state.
            bMeMeto = True
            DaButi()
        End With
    End Sub

#End Region


End Class
