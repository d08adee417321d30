' Loads data over an OleDb connection for one of two jobs, chosen by tipoUtilidad: mode 1 builds a
' point shape layer from a table with X and Y columns, and mode 2 joins a second table to an
' existing clsTabla and copies the checked columns into it. The user chooses a connection type in
' opt_Origen, connects through lbl_Conexion, and then fills the field grid from the chosen table's
' schema. In mode 1 that happens through ComboBox1 and btn_Rellena. In mode 2 it happens through
' ComboBox7 and btn_Enlaza. BAceptar_Click then reads the check column of the shared "ListaCampos"
' table, whose rows line up by position with misCampos. The form only hides itself, so the caller
' reads MiCapa or MiTabla afterwards, and the connection stays open until Disposed.
Imports funGene
Imports braraZo

Imports System.Data.OleDb

Public Class frmTabla2Capa

    ''' <summary>
    ''' Value 1 selects the X/Y layer mode and 2 the table link mode; it sets the caption and
    ''' visible tab button in Load and the branch taken in BAceptar_Click.
    ''' </summary>
    Private tipoUtilidad As Byte ' Variable interna que indica el tipo de utilidad que se va a utilizar
    ''' <summary>
    ''' Holds the single "ListaCampos" table built by crearDataSet; both grids bind to its
    ''' DefaultView, so btn_Rellena and btn_Enlaza each clear and refill the same table.
    ''' </summary>
    Private miDataSet As DataSet ' Dataset que almacenará las columnas de la tabla
    ''' <summary>
    ''' Assigned only on the mode 1 accept path, so it stays Nothing after a cancel or in mode 2.
    ''' </summary>
    Private _miCapa As clsCapaShape 'La capa que se va a exportar
    Private _miTabla As clsTabla = Nothing 'La tabla que se va a usar como base

    ''' <summary>
    ''' Exposes the clsCapaShape built in BAceptar_Click through its base type clsCapa.
    ''' </summary>
    Public ReadOnly Property MiCapa() As clsCapa
        Get
            Return _miCapa
        End Get
    End Property

    'Declaro la _miTabla además de la tabla física que se va a utilizar, una tabla en memoria para volcar los datos, y copiarlos UNA ÚNICA VEZ AL FINAL del datarow
    Private _miTableAux As DataTable
    ''' <summary>
    ''' _miTablaLnk holds only the schema of the table picked in ComboBox7 and is the right side of
    ''' the join; _miTableAux is the join result read row by row in BAceptar_Click.
    ''' </summary>
    Private _miTablaLnk As DataTable

    ''' <summary>
    ''' The setter stores the result of clonaClase, and mode 2 adds fields and values to that stored
    ''' object, which the getter then returns.
    ''' </summary>
    Public Property MiTabla() As clsTabla
        Set(ByVal value As clsTabla)
            ' A clsTablaDBF value is cast first so clonaClase is called through the clsTablaDBF
            ' type.
            If TypeOf value Is clsTablaDBF Then
                _miTabla = CType(value, clsTablaDBF).clonaClase
            Else
                _miTabla = value.clonaClase
            End If
        End Set
        Get
            Return _miTabla
        End Get
    End Property


    ''' <summary>
    ''' True when a ready connection string was passed in; Load then preselects connection type 1,
    ''' otherwise that option is disabled.
    ''' </summary>
    Private bBDAConex As Boolean
    ''' <summary>
    ''' Used unchanged for connection type 1 and shown in txt_Conexion.
    ''' </summary>
    Private sCadenaconexion As String


    ''' <summary>
    ''' Item nPos must match row nPos of "ListaCampos", because BAceptar_Click pairs them by index;
    ''' btn_Rellena fills it from the source table and ComboBox7 replaces it with the link table's
    ''' fields.
    ''' </summary>
    Private misCampos As ArrayList 'Para almacenar los campos leídos del datasource
    ''' <summary>
    ''' Set from ComboBox2 and ComboBox3; mode 1 refuses to build the layer unless both are set and
    ''' numeric.
    ''' </summary>
    Private miCampoX As clsCampo = Nothing 'Para almacenar los campos X e Y
    Private miCampoY As clsCampo = Nothing
    Private miConexion As OleDbConnection
    ''' <summary>
    ''' Index of the checked opt_Origen button: 1 uses sCadenaconexion, 2 builds a connection from
    ''' the four txt_Rotulo boxes, 3 opens the file in txtBuscar_0.
    ''' </summary>
    Private nTipoConex As Integer
    ''' <summary>
    ''' Stays False until an Aceptar or Cancelar click, so FormClosing blocks every other close.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Column names of "ListaCampos"; Load renames the first to "Añadir" in mode 2 before
    ''' crearDataSet runs, so the table column and the grid style share the same name.
    ''' </summary>
    Private sCampo() As String = {"Exportar", "Nombre", "Tipo"}

    ''' <summary>
    ''' Only stores the arguments; no connection is opened here.
    ''' </summary>
    Public Sub New(ByVal _BDAConex As Boolean, _
                   ByVal _sConex As String, _
                   ByVal _tipoUtil As Byte)
        MyBase.New()
        InitializeComponent()
        bBDAConex = _BDAConex
        sCadenaconexion = _sConex
        tipoUtilidad = _tipoUtil
    End Sub

    ''' <summary>
    ''' Builds the three-column field list table; it runs at the end of Load, so sCampo(0) already
    ''' has its mode-specific name.
    ''' </summary>
    Private Sub crearDataSet()
        Dim oCol(2) As DataColumn
        Dim oTable As New DataTable("ListaCampos")

        oCol(0) = New DataColumn(sCampo(0), GetType(Boolean))
        oCol(1) = New DataColumn(sCampo(1), GetType(String))
        oCol(2) = New DataColumn(sCampo(2), GetType(String))

        miDataSet = New DataSet("MiDataSet")
        oTable.Columns.Add(oCol(0))
        oTable.Columns.Add(oCol(1))
        oTable.Columns.Add(oCol(2))

        miDataSet.Tables.Add(oTable)
    End Sub

    ''' <summary>
    ''' MappingName must equal the "ListaCampos" table name for the style to apply; only the check
    ''' column is editable, and the name and type columns are read only.
    ''' </summary>
    Private Sub AgregarEstiloTabla(ByRef Grid As DataGrid)
        Dim Col1 As DataGridBoolColumn
        Dim Col2 As ctlDataGridTextBoxColumn
        Dim Col3 As ctlDataGridTextBoxColumn

        With Grid
            .TableStyles.Clear()
            .CaptionVisible = False
            .ReadOnly = False
            .Font = New Font("Arial", 8)
        End With

        Dim myTable As New DataGridTableStyle
        With myTable
            .MappingName = "ListaCampos"
            .AllowSorting = False
            .ColumnHeadersVisible = False
            .HeaderFont = New Font("Arial", 8, FontStyle.Bold)
            .PreferredColumnWidth = 0
            .PreferredRowHeight = 20
            .RowHeadersVisible = False
            .SelectionBackColor = Color.White
        End With

        Col1 = New DataGridBoolColumn
        With Col1
            .HeaderText = sCampo(0)
            .MappingName = sCampo(0)
            .Width = 55
            .Alignment = HorizontalAlignment.Center
            .AllowNull = False
        End With

        myTable.GridColumnStyles.Add(Col1)

        Col2 = New ctlDataGridTextBoxColumn(myTable, sCampo(1))
        With Col2
            .ReadOnly = True
            .Width = 125
            .Alignment = HorizontalAlignment.Center
        End With

        myTable.GridColumnStyles.Add(Col2)

        Col3 = New ctlDataGridTextBoxColumn(myTable, sCampo(2))
        With Col3
            .ReadOnly = True
            .Width = 130
            .Alignment = HorizontalAlignment.Center
        End With

        myTable.GridColumnStyles.Add(Col3)

        'Añadir las columnas al gridtablestyles
        Grid.TableStyles.Add(myTable)
    End Sub

    ''' <summary>
    ''' Shared by both buttons: getIndex on the button name yields 1 for the accept path, and any
    ''' other index skips straight to Final with Cancel.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles BAceptar_0.Click, _
                                                                    BAceptar_1.Click
        Dim oBoton As Button
        Dim nIndex As Integer
        Dim bActivado As Boolean
        Dim sNomCampo As String
        Dim oFila As DataRow
        Dim oTable As DataTable = Nothing
        Dim nPos As Integer
        Dim nCampos As Integer
        Dim oCampo As clsCampo
        Dim oTabla As DataTable = miDataSet.Tables("ListaCampos")
        Dim oCursor As Cursor

        oBoton = sender
        nIndex = getIndex(oBoton.Name)

        oCursor = Me.Cursor 'Guardo el cursor actual
        Me.Cursor = Cursors.WaitCursor

        ' Cancel is set first, so every jump to Final and the Cancelar button both leave Cancel.
        ' Only reaching the end of the Aceptar branch turns it into OK.
        ' This must be set before DialogResult. FormClosing cancels every close until this flag is
        ' True, so the form is hidden instead of closed and the caller can still read MiCapa or
        ' MiTabla.
        bCerrarForm = True
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        If nIndex = 1 Then
            If tipoUtilidad = 1 Then
                Dim misCamposSel As ArrayList
                'Sacamos la tabla en memoria
                sNomCampo = txt_Select.Text
                ' Reads the full rows of the current SELECT text, while the field list came from
                ' its schema only.
                oTable = SacaTabla(miConexion, sNomCampo)
                'Comprobamos todo
                If oTable Is Nothing Or miCampoX Is Nothing Or miCampoY Is Nothing OrElse (Not (miCampoX.SoyNumerico And miCampoY.SoyNumerico)) Then GoTo Final
                'Vale, hay tabla...cargamos la capa,: creamos los campos, etc, etc
                misCamposSel = New ArrayList
                nCampos = 0
                ' Copies each check box onto its clsCampo.Visible, so the row loop below can pick
                ' values without reading the grid again.
                For nPos = 0 To oTabla.Rows.Count - 1
                    oFila = oTabla.Rows(nPos)
                    oCampo = misCampos(nPos)
                    bActivado = oFila.Item(sCampo(0))
                    oCampo.Visible = bActivado
                    If bActivado Then
                        nCampos += 1
                        misCamposSel.Add(oCampo)
                    End If
                Next

                ' Keeps the checked-field count fixed, because nCampos is reused below as the
                ' write index into vCampos.
                Dim nCamposTot As Integer = nCampos

                _miCapa = creaCapaShape(TipoFormas.Puntos, "Puntos desde " & miConexion.Database, misCamposSel)

                'Ahora, añadimos las tablas....
                Dim vCampos() As Object
                For nPos = 0 To oTable.Rows.Count - 1
                    oFila = oTable.Rows(nPos)
                    ' Rows whose X or Y is DBNull, or whose Val is not above zero, are skipped;
                    ' for example X=0, Y=12.5 gives no point.
                    If Not oFila.Item(miCampoX.Nombre) Is DBNull.Value And Not oFila.Item(miCampoY.Nombre) Is DBNull.Value Then
                        If Val(oFila.Item(miCampoX.Nombre)) > 0 And Val(oFila.Item(miCampoY.Nombre)) > 0 Then
                            Dim p As clsShapePunto
                            Dim x, y As Single
                            x = oFila.Item(miCampoX.Nombre)
                            y = oFila.Item(miCampoY.Nombre)
                            ' The point id is nPos + 1, the 1-based position in the source table,
                            ' so skipped rows leave gaps in the ids.
                            p = creaPunto(nPos + 1, New Drawing.PointF(x, y))
                            ' A new array is made for each point, so every Add gets its own
                            ' values, ordered as the checked fields in misCampos.
                            ReDim vCampos(nCamposTot - 1)
                            nCampos = 0
                            For Each oCampo In misCampos
                                If oCampo.Visible Then
                                    vCampos(nCampos) = oFila.Item(oCampo.Nombre)
                                    nCampos += 1
                                End If
                            Next
                            _miCapa.Add(p, vCampos)
                            p = Nothing
                        End If
                    End If
                Next
            Else 'Si es el 2, exportamos a la tabla la selección
                ' With no rows in the target table nothing is added, yet the code still falls
                ' through to OK.
                If _miTabla.Tabla.Rows.Count > 0 Then
                    'Primero preparamos todos los datos
                    nCampos = 0
                    For nPos = 0 To oTabla.Rows.Count - 1
                        oFila = oTabla.Rows(nPos)
                        oCampo = misCampos(nPos)
                        bActivado = oFila.Item(sCampo(0))
                        oCampo.Visible = bActivado
                        If bActivado Then
                            nCampos += 1
                            ' Each checked field is added as a new column of the target table
                            ' before any value is copied.
                            _miTabla.addCampo(oCampo)
                        End If
                    Next
                    ' No checked field means nothing to copy, so the dialog ends with Cancel.
                    If nCampos = 0 Then GoTo Final
                    'Ahora, hay que copiar los datos
                    nPos = 0
                    ' Values are copied by position: the nth target row takes row n of
                    ' _miTableAux, so the join result must keep the target's row count and order.
                    For Each oFila In _miTabla.Tabla.Rows
                        oFila.BeginEdit()
                        For Each oCampo In misCampos
                            If oCampo.Visible Then
                                oFila.Item(oCampo.Nombre) = _miTableAux.Rows(nPos).Item(oCampo.Nombre)
                            End If
                        Next
                        oFila.EndEdit()
                        nPos += 1
                    Next
                End If
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
' Every path ends here: the cursor saved at entry is restored, and Hide ends the modal dialog with
' the DialogResult set above.
Final:

        Me.Cursor = oCursor
        Hide()
    End Sub

    ''' <summary>
    ''' Left-joins the target table, keyed by the ComboBox4 field, with the link table, keyed by the
    ''' ComboBox5 field. It then lists every link field as checked in DataGrid2. The button disables
    ''' itself, so another join needs a new key selection.
    ''' </summary>
    Private Sub btn_Enlaza_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btn_Enlaza.Click
        Dim oDataset As DataTable = miDataSet.Tables("ListaCampos")
        Dim oCampo As clsCampo
        Dim oFila As DataRow
        Dim oCursor As Cursor = Me.Cursor

        btn_Enlaza.Enabled = False
        If Not ComboBox4.Text = "" And Not ComboBox5.Text = "" Then
            If _miTabla.Tabla.Rows.Count > 0 Then
                _miTableAux = JoinTables(_miTabla.Tabla, _miTablaLnk, ComboBox4.Text, ComboBox5.Text, "LEFT")
                If Not _miTableAux Is Nothing AndAlso _miTableAux.Columns.Count > 0 Then
                    Me.Cursor = Cursors.WaitCursor

                    'Cargo el grid2 con la nueva tabla en memoria simulada....
                    DataGrid2.DataSource = Nothing

                    'Borro las filas del primer Dataset
                    oDataset.Clear()

                    'Rellenar dataset1 con datos de las columnas del dataset del que procede el control combo
                    For Each oCampo In misCampos
                        'Creamos una nueva fila
                        oFila = oDataset.NewRow
                        'Llenamos las 3 columnas del dataset1
                        oFila.Item(sCampo(0)) = True
                        oFila.Item(sCampo(1)) = oCampo.Nombre
                        ' Substring(7) drops the "System." prefix, so System.Int32 is shown as
                        ' Int32.
                        oFila.Item(sCampo(2)) = TipoOleDB2TipoSystem(oCampo.TipoOleDB).ToString.Substring(7)

                        'Añadimos la fila a la tabla
                        oDataset.Rows.Add(oFila)

                        oFila = Nothing
                        oCampo = Nothing
                    Next

                    Dim oDataCamposLnk As DataView = miDataSet.Tables("ListaCampos").DefaultView
                    oDataCamposLnk.AllowDelete = False
                    oDataCamposLnk.AllowNew = False

                    DataGrid2.DataSource = oDataCamposLnk
                    AgregarEstiloTabla(DataGrid2)

                    GroupBox9.Enabled = True
                    BAceptar_1.Enabled = True
                    Me.Cursor = oCursor
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' FillSchema reads only the column metadata of the SELECT; a failure is swallowed and leaves
    ''' zero columns, so nothing on the form changes.
    ''' </summary>
    Private Sub btn_Rellena_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btn_Rellena.Click
        Dim oDataset As DataTable = miDataSet.Tables("ListaCampos")
        Dim oCommand As OleDbDataAdapter
        Dim oTable As DataTable
        Dim sSelect As String
        Dim oCampo As clsCampo
        Dim oFila As DataRow
        Dim oCursor As Cursor = Me.Cursor

        sSelect = txt_Select.Text
        oCommand = New OleDbDataAdapter(sSelect, miConexion)
        oTable = New DataTable

        Try
            oCommand.FillSchema(oTable, SchemaType.Source)
        Catch ex As Exception
        End Try
        If Not oTable Is Nothing AndAlso oTable.Columns.Count > 0 Then
            Me.Cursor = Cursors.WaitCursor
            'Cargo el 1er combo (elijo columna valor)
            ComboBox2.Items.Clear()
            'Cargo el 2º combo (elijo columna valor)
            ComboBox3.Items.Clear()

            DataGrid1.DataSource = Nothing
            'Borro las filas del primer Dataset
            oDataset.Clear()

            ' Rebuilding misCampos in the same loop as the grid rows keeps their positions aligned
            ' for BAceptar_Click.
            misCampos = New ArrayList
            'Rellenar dataset1 con datos de las columnas del dataset del que procede el control combo
            Dim oCol As DataColumn
            For Each oCol In oTable.Columns
                'Creamos un clsCampo y lo guardamos en el arraylist de campos
                oCampo = New clsCampo(oCol)
                misCampos.Add(oCampo)
                ComboBox2.Items.Add(oCampo)
                ComboBox3.Items.Add(oCampo)
                'Creamos una nueva fila
                oFila = oDataset.NewRow
                'Llenamos las 3 columnas del dataset1
                oFila.Item(sCampo(0)) = True
                oFila.Item(sCampo(1)) = oCampo.Nombre
                ' For example, a System.Double column appears as Double.
                oFila.Item(sCampo(2)) = oCol.DataType.ToString.Substring(7)

                'Añadimos la fila a la tabla
                oDataset.Rows.Add(oFila)

                oFila = Nothing
                oCampo = Nothing
            Next

            Dim oDataCampos As DataView = miDataSet.Tables("ListaCampos").DefaultView
            oDataCampos.AllowDelete = False
            oDataCampos.AllowNew = False
            DataGrid1.DataSource = oDataCampos
            AgregarEstiloTabla(DataGrid1)

            GroupBox5.Enabled = True
            GroupBox6.Enabled = True
            BAceptar_1.Enabled = True
            ' Stays disabled until ComboBox1 picks a table again.
            btn_Rellena.Enabled = False
            Me.Cursor = oCursor
        End If

        oTable = Nothing
        oCommand = Nothing

    End Sub

    ''' <summary>
    ''' Lets the user pick one Access file; the first returned entry's full path goes into
    ''' txtBuscar_0, which connection type 3 uses.
    ''' </summary>
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
        ' **********************************************************************************
        '   Propósito: Abrir el cuadro de diálogo para que el usuario seleccione el
        '                   fichero que quiere abrir
        '  Parámetros: ninguno
        '     Creación: 15/09/2004
        ' Modificación: 17/01/2006
        ' **********************************************************************************
        Dim oArchivo As New clsArchivo
        Dim sFiltros As String

        sFiltros = "Access (*.mdb)|*.mdb"

        oArchivo = buscaArchivo(True, oArchivo, "Selección de archivos...", sFiltros, 1, False)(0)

        If Not oArchivo.NombreCompleto = "" Then
            txtBuscar_0.Text = oArchivo.NombreCompleto
        End If

    End Sub

    ''' <summary>
    ''' Switches between the three panels sharing GroupBox1's location; clicking the button of the
    ''' visible panel does nothing.
    ''' </summary>
    Private Sub CtlBotonBouncingHover1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover_1.Click, _
                                                                                                                 CtlBotonBouncingHover_2.Click, _
                                                                                                                 CtlBotonBouncingHover_3.Click
        Dim oBoton As ctlBotonBouncingHover
        Dim oCampo As clsCampo

        oBoton = sender

        If oBoton Is CtlBotonBouncingHover_1 Then
            If GroupBox1.Visible Then Exit Sub
            GroupBox1.Visible = True
            GroupBox2.Visible = False
            GroupBox7.Visible = False
        ElseIf oBoton Is CtlBotonBouncingHover_2 Then
            If GroupBox2.Visible Then Exit Sub
            GroupBox1.Visible = False
            GroupBox2.Visible = True
            GroupBox7.Visible = False
        ElseIf oBoton Is CtlBotonBouncingHover_3 Then
            If GroupBox7.Visible Then Exit Sub
            GroupBox1.Visible = False
            GroupBox2.Visible = False
            GroupBox7.Visible = True
            ' The link panel is usable only with a target table; its key combo lists that table's
            ' fields except those marked Sistema.
            GroupBox7.Enabled = Not _miTabla Is Nothing
            If Not _miTabla Is Nothing Then
                Label9.Text = _miTabla.Nombre
                ComboBox4.Items.Clear()
                For Each oCampo In _miTabla.misCampos
                    If Not oCampo.Sistema Then
                        ComboBox4.Items.Add(oCampo)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' A new source table invalidates the loaded fields, so coordinate, grid and accept controls
    ''' are disabled until btn_Rellena runs; the name is bracketed in the generated SELECT.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        GroupBox5.Enabled = False
        GroupBox6.Enabled = False
        BAceptar_1.Enabled = False
        If Not ComboBox1.Text = "" Then
            btn_Rellena.Enabled = True
            txt_Select.Text = "SELECT * FROM [" & ComboBox1.Text & "];"
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        miCampoX = ComboBox2.SelectedItem
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        miCampoY = ComboBox3.SelectedItem
    End Sub

    ''' <summary>
    ''' Handles both key combos: any key change disables the field grid and accept button until
    ''' btn_Enlaza runs again, and Enlaza is enabled only when both keys have text.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged, ComboBox5.SelectedIndexChanged
        GroupBox9.Enabled = False
        BAceptar_1.Enabled = False
        btn_Enlaza.Enabled = False
        If Not ComboBox4.Text = "" And Not ComboBox5.Text = "" Then
            btn_Enlaza.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the schema of the table to link and refills misCampos and ComboBox5 with its fields;
    ''' if FillSchema throws, _miTablaLnk has no columns and the second block is skipped.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        Dim oCursor As Cursor = Me.Cursor
        Dim sSelect As String
        Dim oField As clsCampo
        Dim oCommand As OleDbDataAdapter
        Dim ex As Exception
        If Not ComboBox7.Text = "" Then
            'Rellenar dataset1 con datos del dataset del que procede el control combo
            sSelect = "SELECT * FROM [" & ComboBox7.Text & "];"
            oCommand = New OleDbDataAdapter(sSelect, miConexion)
            _miTablaLnk = New DataTable
            Try
                oCommand.FillSchema(_miTablaLnk, SchemaType.Source)
            Catch ex
                ComboBox5.Items.Clear()
                misCampos = New ArrayList
                btn_Enlaza.Enabled = False
            End Try
            If Not _miTablaLnk Is Nothing AndAlso _miTablaLnk.Columns.Count > 0 Then
                Me.Cursor = Cursors.WaitCursor
                ComboBox5.Items.Clear()
                misCampos = New ArrayList
                'Rellenar dataset1 con datos de las columnas del dataset del que procede el control combo
                Dim oCol As DataColumn
                For Each oCol In _miTablaLnk.Columns
                    'Creamos un clsCampo y lo guardamos en el arraylist de campos
                    oField = New clsCampo(oCol)
                    misCampos.Add(oField)
                    ComboBox5.Items.Add(oField)
                    oField = Nothing
                Next
                btn_Enlaza.Enabled = False
                Me.Cursor = oCursor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancels user and system closes until BAceptar_Click sets bCerrarForm.
    ''' </summary>
    Private Sub frmTabla2Capa_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = Not bCerrarForm
    End Sub

    ''' <summary>
    ''' Closes the connection that lbl_Conexion_MouseUp opened and kept for later handlers.
    ''' </summary>
    Private Sub frmTabla2Capa_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Not miConexion Is Nothing Then
            miConexion.Close()
            miConexion.Dispose()
            miConexion = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Hides tab buttons 2 and 3, putting 3 in 2's place, and shows only the current mode's button;
    ''' it stays disabled until a connection succeeds.
    ''' </summary>
    Private Sub frmTabla2Capa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' **********************************************************************************
        '   Propósito: Cargar el formulario para introducir los datos
        '  Parámetros: ninguno
        '     Creación: 16/09/2004
        ' Modificación: 08/01/2006
        ' **********************************************************************************

        Size = New Size(621, 357)
        BAceptar_1.Enabled = False
        btn_Rellena.Enabled = False
        btn_Enlaza.Enabled = False
        'Para poner los datos en su sitio
        CtlBotonBouncingHover_3.Location = CtlBotonBouncingHover_2.Location
        CtlBotonBouncingHover_2.Visible = False
        CtlBotonBouncingHover_2.Enabled = False
        CtlBotonBouncingHover_3.Visible = False
        CtlBotonBouncingHover_3.Enabled = False

        Select Case tipoUtilidad
            Case 1
                Me.Text = "Cargar capa desde tabla con coordenadas X e Y"
                CtlBotonBouncingHover_2.Visible = True
                sCampo(0) = "Exportar"
            Case 2
                Me.Text = "Enlazar tabla con la tabla original"
                CtlBotonBouncingHover_3.Visible = True
                sCampo(0) = "Añadir"
        End Select

        GroupBox4.Location = New Point(118, 35)
        GroupBox4.Visible = False
        txt_Conexion.Enabled = False
        txt_Conexion.Text = sCadenaconexion
        GroupBox2.Location = GroupBox1.Location
        GroupBox7.Location = GroupBox1.Location
        GroupBox2.Visible = False
        GroupBox7.Visible = False
        GroupBox5.Enabled = False
        GroupBox6.Enabled = False
        GroupBox8.Enabled = False
        GroupBox9.Enabled = False
        ' Checking an option raises opt_Origen_CheckedChanged, which sets nTipoConex and the
        ' visible groups.
        If bBDAConex Then
            opt_Origen_1.Checked = True
        Else
            opt_Origen_1.Enabled = False
            opt_Origen_2.Checked = True
        End If
        crearDataSet()
    End Sub

    ''' <summary>
    ''' The label acts as a button: pressing swaps the picture to the pressed image and MouseUp
    ''' swaps it back.
    ''' </summary>
    Private Sub lbl_Conexion_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_Conexion.MouseDown
        pic_Conexion.BackgroundImage = My.Resources.botonAzul2c
    End Sub

    Private Sub lbl_Conexion_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_Conexion.MouseEnter
        lbl_Conexion.ForeColor = Color.Red
    End Sub

    Private Sub lbl_Conexion_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_Conexion.MouseLeave
        lbl_Conexion.ForeColor = Color.DarkRed
    End Sub

    Private Sub lbl_Conexion_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_Conexion.MouseUp
        Dim oCursor As Cursor = Me.Cursor
        Dim ex As Exception
        Dim oRow As DataRow

        pic_Conexion.BackgroundImage = My.Resources.botonAzul1c

        ' Continues only when InterAbierto accepts both the X against 5 and width - 5 and the Y
        ' against 5 and height - 5.
        If Not (InterAbierto(5, e.X, lbl_Conexion.Width - 5) And InterAbierto(5, e.Y, lbl_Conexion.Height - 5)) Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        lbl_Conexion.Text = "Conectando"
        Try
            ' Any earlier connection is closed first; any exception, including Open on a Nothing
            ' connection when nTipoConex matches no case, leaves miConexion as Nothing.
            If Not miConexion Is Nothing Then miConexion.Close()
            miConexion = Nothing
            Select Case nTipoConex
                Case 1
                    miConexion = New OleDbConnection(sCadenaconexion)
                Case 2
                    miConexion = creaConexion(txt_Rotulo_1.Text, txt_Rotulo_2.Text, _
                                              txt_Rotulo_3.Text, txt_Rotulo_4.Text)
                Case 3
                    miConexion = creaConexion(txtBuscar_0.Text, 0, "")
            End Select
            miConexion.Open()
        Catch ex
            miConexion = Nothing
        End Try

        If miConexion Is Nothing Then
            MsgBox("No se ha podido conectar", MsgBoxStyle.Exclamation)
            lblAviso.Text = "No se ha establecido conexión"
        Else
            MsgBox("La conexión se ha establecido con éxito", MsgBoxStyle.Information)
            lblAviso.Text = "Conexión establecida con éxito"
            txt_Conexion.Text = miConexion.ConnectionString
            'Cargo el 1er combo (elijo tabla origen)
            Dim oEsquema As New DataTable

            ' The fourth restriction filters TABLE_TYPE to "TABLE", so only user tables fill the
            ' source and link combos.
            oEsquema = miConexion.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            'Valido el 1er combo
            ComboBox1.Items.Clear()
            ComboBox7.Items.Clear()
            For Each oRow In oEsquema.Rows
                ComboBox1.Items.Add(oRow.Item("TABLE_NAME").ToString)
                ComboBox7.Items.Add(oRow.Item("TABLE_NAME").ToString)
            Next
            ' Enables the current mode's panel button only after a successful connection.
            If tipoUtilidad = 1 Then
                CtlBotonBouncingHover_2.Enabled = True
            Else
                CtlBotonBouncingHover_3.Enabled = True
                GroupBox8.Enabled = True
            End If
        End If
        lbl_Conexion.Text = "Conectar"
        Me.Cursor = oCursor
    End Sub

    ''' <summary>
    ''' Handles all three options; the event from the button being unchecked is ignored, so only the
    ''' newly checked one sets nTipoConex.
    ''' </summary>
    Private Sub opt_Origen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_Origen_1.CheckedChanged, opt_Origen_2.CheckedChanged, opt_Origen_3.CheckedChanged
        Dim oControl As RadioButton
        Dim nIndex As Integer

        oControl = sender
        If oControl.Name = "" Then Exit Sub

        If Not oControl.Checked Then Exit Sub
        nIndex = getIndex(oControl.Name)

        nTipoConex = nIndex

        Select Case nTipoConex
            Case 1 ' Conexion a una BDA
                GroupBox4.Visible = False
                GroupBox3.Visible = True
                GroupBox3.Enabled = False
            Case 2 ' Conexión a un SQL Server
                GroupBox4.Visible = False
                GroupBox3.Visible = True
                GroupBox3.Enabled = True
            Case 3 ' Conexión a un fichero Access
                GroupBox3.Visible = False
                GroupBox4.Visible = True
        End Select

    End Sub

    Private Sub txt_Select_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Select.KeyDown

    End Sub
End Class
