' Runs an SQL text against an OleDb connection and shows the result in a read-only grid, where the
' user can move between rows, search, filter, hide columns and pick a row. A shared instance is
' reused through Instance, and the connection is taken from clonaClase on the caller's object.
' Load sets the UI language, sets up the toolbar for the selection mode and runs the query through
' actualizaTabla, which binds the DataView dv. The navigation, search, filter and selection
' handlers all go through that view's CurrencyManager. Accept and cancel hide the form instead of
' closing it, leaving DialogResult and FilasSel for the caller to read.
Imports funGene

Public Class frmFilaDesdeTabla
    ''' <summary>
    ''' Single shared instance. Instance builds a new one only when this is Nothing or disposed;
    ''' otherwise the connection and criterion passed to Instance are ignored.
    ''' </summary>
    Private Shared ChildInstance As frmFilaDesdeTabla = Nothing

    'propiedades-eventos
    Public Event CambioEnTabla(ByVal nFila As Integer)

    'posible idioma
    Private elTitulo As String = ""

    'Opcion
    Private nOpcion As Short = 10

    ''' <summary>
    ''' View bound to the grid. It stays Nothing until the first successful load; the filter and
    ''' arrow handlers check it before use.
    ''' </summary>
    Private dv As DataView = Nothing
    'Control de VERSION
    Private bMeMeto As Boolean
    'Para cerrar la pantalla cuando me lo digan o el formulario sea cerrado por el sistema
    Dim bCerrarForm As Boolean = False
    'Para saber antes del close de Formulario
    Private bTodoOK As Boolean = False
    '___________________ FIN : Control de VERSION ___________________

    Private miConexion As funGene.clsConexBD
    Private criterioSel As String
    ''' <summary>
    ''' Rows chosen through seleccionRegistro are added here. Nothing in the class clears it, so
    ''' each accept on the same instance appends another row.
    ''' </summary>
    Private misFilas As List(Of DataGridViewRow) = New List(Of DataGridViewRow)

    Public ReadOnly Property FilasSel() As List(Of DataGridViewRow)
        Get
            Return misFilas
        End Get
    End Property

    Public Property Conexion() As funGene.clsConexBD
        Get
            Return miConexion
        End Get
        Set(ByVal value As funGene.clsConexBD)
            miConexion = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this property runs the new query at once, replacing the grid contents and the column
    ''' lists.
    ''' </summary>
    Public Property CriterioTabla() As String
        Get
            Return criterioSel
        End Get
        Set(ByVal value As String)
            criterioSel = value
            ' aqui lo mandamos a escribir
            actualizaTabla(criterioSel)
        End Set
    End Property

    Public Shared Function Instance(ByVal _conexionBD As funGene.clsConexBD, ByVal eseCriterio As String) As frmFilaDesdeTabla
        'atentos con el nombre del form

        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed() Then
            ChildInstance = New frmFilaDesdeTabla(_conexionBD, eseCriterio)
        End If

        'set focus to the correct window.. 
        'the user might of clicked on something that 
        'put another window over the top of this one.
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function


    ''' <summary>
    ''' Uses an empty title, so the generic select caption is shown, and option 10, the toolbar
    ''' accept mode.
    ''' </summary>
    Public Sub New(ByVal _conexionBD As funGene.clsConexBD, ByVal eseCriterio As String)
        Me.New(_conexionBD, eseCriterio, "", 10)
    End Sub


    Public Sub New(ByVal _conexionBD As funGene.clsConexBD, ByVal eseCriterio As String, ByVal eseTitulo As String, ByVal opcionTipoSeleccion As Short)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        If _conexionBD Is Nothing Then
            miConexion = New funGene.clsConexBD()
        Else
            miConexion = _conexionBD.clonaClase()
        End If


        criterioSel = eseCriterio

        elTitulo = eseTitulo
        nOpcion = opcionTipoSeleccion



    End Sub

    Private Sub Establecer_Idioma()
        ' Para el idioma
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmFilaDesdeTabla))

        Try
            ' Any exception while setting the culture or the captions skips the rest of the block
            ' and goes to idiomaError.
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(IdiomaDeLaLibreria)


            If elTitulo = "" Then
                Me.Text = APLI_GENE_ITEM_SELECCIONAR
            Else
                Me.Text = elTitulo
            End If
            'coger el resto de idiomas
            Me.ToolStripButton1.ToolTipText = APLI_GENE_ITEM_VOLVER
            Me.ToolStripButton2.ToolTipText = APLI_GENE_AVISO77
            Me.cmdBoton_0.ToolTipText = APLI_GENE_ITEM_ACEPTAR
            Me.cmdBoton_1.ToolTipText = APLI_GENE_ITEM_CANCELAR
            Me.tsb_Flecha_1.ToolTipText = APLI_GENE_AVISO41
            Me.tsb_Flecha_2.ToolTipText = APLI_GENE_AVISO42
            Me.tsb_Flecha_3.ToolTipText = APLI_GENE_AVISO43
            Me.tsb_Flecha_4.ToolTipText = APLI_GENE_AVISO44
            Me.ToolStripTextBox1.ToolTipText = APLI_GENE_AVISO45
            Me.ToolStripLabel1.Text = APLI_GENE_AVISO46
            Me.ToolStripComboBox2.ToolTipText = APLI_GENE_AVISO48
            Me.ToolStripButton8.ToolTipText = APLI_GENE_AVISO49
            Me.ToolStripTextBox2.ToolTipText = APLI_GENE_AVISO50
            Me.ToolStripButton9.ToolTipText = APLI_GENE_AVISO51
            Me.ToolStripTextBox3.ToolTipText = APLI_GENE_AVISO52

        Catch
            idiomaError(IdiomaDeLaLibreria)
        End Try

    End Sub

    Private Sub iniFormu()

        ' Option 10 shows the toolbar accept and reconnect buttons; option 20 shows the cmdBoton
        ' pair instead. Any other value shows neither pair.
        Me.ToolStripButton1.Visible = (nOpcion = 10)
        Me.ToolStripButton2.Visible = (nOpcion = 10)

        Me.ToolStripButton3.Visible = False
        Me.ToolStripButton4.Visible = False


        Me.cmdBoton_0.Visible = (nOpcion = 20)
        Me.cmdBoton_1.Visible = (nOpcion = 20)

        ' Full-row, single selection keeps the current row the same as the row that
        ' seleccionRegistro records.
        Me.DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.MultiSelect = False

        ' aqui lo mandamos a escribir

        actualizaTabla(criterioSel)

    End Sub


    Private Sub actualizaTabla(ByVal sConsultaSQL As String)
        Dim cm As CurrencyManager
        Dim olecmd As OleDb.OleDbCommand
        Dim lds As DataSet
        Dim frmAvi As frmAviso
        Dim place As System.Windows.Forms.Cursor = Me.Cursor
        Dim mensaje As String
        ' Table name built from the current time to the second, used both to fill the DataSet and
        ' to read the table back from it.
        Dim nombreTabla As String = "Tabla_" + Format$(Now, "yyyyMMdd_HHmmss")

        mensaje = APLI_GENE_ITEM_CARGANDO + "..."

        ' A blank criterion leaves the grid as it is and opens no wait window.
        If sConsultaSQL.Trim = "" Then
            Exit Sub
        End If

        If miConexion.Conexion Is Nothing Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor


        frmAvi = New frmAviso(mensaje)
        frmAvi.Rotulo = mensaje
        frmAvi.Show()

        ' Lets the wait window paint before Fill blocks the UI thread.
        Application.DoEvents()

        Try
            With Me.DataGridView1
                ' Clears the old binding first, so that after a failed query the grid shows
                ' nothing rather than stale rows.
                .DataSource = ""

                olecmd = New OleDb.OleDbCommand
                With olecmd
                    .Connection = miConexion.Conexion
                    .CommandText = sConsultaSQL
                    .CommandType = CommandType.Text
                End With

                Dim adaptador As OleDb.OleDbDataAdapter

                adaptador = New OleDb.OleDbDataAdapter(olecmd)
                lds = New DataSet

                adaptador.Fill(lds, nombreTabla)


                ' The view is made read-only, so the grid cannot add, edit or delete rows in the
                ' loaded table.
                dv = lds.Tables(nombreTabla).DefaultView
                dv.AllowDelete = False
                dv.AllowEdit = False
                dv.AllowNew = False

                .DataSource = dv

                ' The CurrencyManager for dv holds the current position. The counter, the search,
                ' the arrows and seleccionRegistro all read or move it.
                cm = DirectCast(Me.DataGridView1.BindingContext(dv), System.Windows.Forms.CurrencyManager)

                escribeEnTSTB(cm)

                Dim dc As DataColumn

                ' Both column lists are rebuilt for the new result. Each menu item keeps the
                ' column ordinal in Tag and starts checked, matching a visible column.
                Me.ToolStripComboBox2.Items.Clear()
                Me.ContextMenuStrip1.Items.Clear()

                For Each dc In lds.Tables(nombreTabla).Columns

                    Dim tt As ToolStripMenuItem
                    tt = New ToolStripMenuItem(dc.ColumnName)

                    With tt
                        .Checked = True
                        .Tag = dc.Ordinal
                        Me.ContextMenuStrip1.Items.Add(tt)

                        AddHandler .MouseDown, AddressOf cms_campo

                        Me.ToolStripComboBox2.Items.Add(dc.ColumnName)

                    End With
                Next
                ' Selecting the first column raises SelectedIndexChanged, which clears the filter
                ' box. With a result that has no columns this throws and is handled by the Catch
                ' below.
                Me.ToolStripComboBox2.SelectedIndex = 0 ' para que lo relea

            End With


        Catch ex As Exception
            ' On any failure the grid is emptied and the error source, number and description are
            ' shown in a message box.
            Me.DataGridView1.DataSource = ""
            mensaje = Err.Source & "   " & Err.Number & "   " & Err.Description
            MsgBox("procedure: frmFilaDesdeTabla.actualizaTabla " + mensaje)

        End Try

        ' Runs after both success and failure: closes the connection, the wait window and restores
        ' the saved cursor.
        miConexion.closeConex()

        frmAvi.cerrarMe()
        frmAvi = Nothing
        Me.Cursor = place

    End Sub

    ''' <summary>
    ''' Toggles the visibility of the grid column at the ordinal stored in Tag and flips the check
    ''' mark to match. It relies on the grid column index being the same as the table column
    ''' ordinal.
    ''' </summary>
    Private Sub cms_campo(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim tt As ToolStripMenuItem = New ToolStripMenuItem()

        tt = DirectCast(sender, ToolStripMenuItem)
        Dim ni As Integer = CInt(tt.Tag)


        If tt.Checked Then
            Me.DataGridView1.Columns(ni).Visible = False
            tt.Checked = False
        ElseIf Not tt.Checked Then
            Me.DataGridView1.Columns(ni).Visible = True
            tt.Checked = True
        End If

    End Sub


    Private Sub escribeEnTSTB(ByVal cm As CurrencyManager)

        ' Position is zero-based, so with the first of 25 rows current the box shows "1", the
        ' preposition text and "25".
        Me.ToolStripTextBox1.Text = (cm.Position + 1).ToString + " " + APLI_GENE_ITEM_PREPOSI_DE + " " + cm.Count.ToString

    End Sub


    ''' <summary>
    ''' Scans forward from row nDesde for the first row whose cell in the column named in the combo
    ''' starts with the search text, ignoring case. It selects that row, scrolls to it and moves the
    ''' CurrencyManager there. It does not wrap around to the start.
    ''' </summary>
    Private Sub busquedaRegular(ByVal nDesde As Integer)

        Dim dgvr As DataGridViewRow
        Dim Campo As String

        Campo = Me.ToolStripComboBox2.Text

        If Campo Is Nothing Then
            Exit Sub
        End If
        If Campo.Trim = "" Then
            Exit Sub
        End If

        For i As Integer = nDesde To Me.DataGridView1.RowCount - 1
            dgvr = Me.DataGridView1.Rows(i)
            ' Null cells are skipped. Other values are turned into upper-case text before the
            ' comparison.
            If Not IsDBNull(dgvr.Cells(Campo).Value) Then
                Dim prueba As String = CStr(dgvr.Cells(Campo).Value).ToUpper
                Dim coincide As Boolean
                Try
                    ' The typed text becomes a Like pattern with "*" added, so "ab" matches "ABC".
                    ' Characters such as ?, # and [ in the text act as wildcards, and a malformed
                    ' pattern such as a lone "[" raises ArgumentException, which ends the search
                    ' silently.
                    coincide = prueba Like (Me.ToolStripTextBox2.Text + "*").ToUpper
                Catch ex As ArgumentException
                    Exit Sub
                End Try
                If coincide Then
                    Me.DataGridView1.ClearSelection()
                    dgvr.Selected = True
                    Me.DataGridView1.FirstDisplayedScrollingRowIndex = dgvr.Index

                    Dim cm As CurrencyManager = DirectCast(Me.DataGridView1.BindingContext(dv), System.Windows.Forms.CurrencyManager)

                    cm.Position = dgvr.Index
                    escribeEnTSTB(cm)

                    Exit For
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Records the grid row at the CurrencyManager position into misFilas. Returns False, and
    ''' records nothing, when there is no current cell.
    ''' </summary>
    Private Function seleccionRegistro() As Boolean
        Dim bGoAhead As Boolean = False

        If Not Me.DataGridView1.CurrentCell Is Nothing Then
            If Me.DataGridView1.CurrentCell.RowIndex >= 0 Then
                Dim cm As System.Windows.Forms.CurrencyManager = DirectCast(Me.DataGridView1.BindingContext(dv), System.Windows.Forms.CurrencyManager)
                Dim dgvr As DataGridViewRow = Me.DataGridView1.Rows(CInt(cm.Position))

                misFilas.Add(dgvr)

                bGoAhead = True
            End If
        End If

        Return bGoAhead
    End Function

    '''''''''''''''''''''''''''''''''''''
    'Botones
    '''''''''''''''''''''''''''''''''''''
    Private Sub cmdBoton_Salir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBoton_1.Click, cmdBoton_0.Click
        Dim indice As Integer
        Dim d As ToolStripButton


        d = DirectCast(sender, ToolStripButton)
        ' getIndex works on the button name; the branch for index 0 is the accept path, and every
        ' other index cancels.
        indice = getIndex(d.Name)

        ' Tells FormClosing to keep the DialogResult set next; any other close is forced to
        ' Cancel.
        Me.bCerrarForm = True
        If indice = 0 Then

            ' Accept only gives OK when a row was actually recorded; with no current row it falls
            ' back to Cancel.
            If seleccionRegistro() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If

        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If



        ' Hiding instead of closing keeps the instance, so the caller can read FilasSel and
        ' Instance can show it again.
        Me.Hide()


    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim nfila As Integer = e.RowIndex
        If bMeMeto = True Then
            ' Only after Load has finished, and only when InterCerrado accepts the row index
            ' against 0 and the last row index, does the double-click record the row and then take
            ' the toolbar accept path, ending with OK in either mode.
            If InterCerrado(0, nfila, Me.DataGridView1.Rows.Count - 1) Then
                If seleccionRegistro() Then
                    ToolStripButton1_Click(sender, e)
                End If
            End If
        End If
    End Sub

    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting

        If e.Value Is Nothing Then Exit Sub

        ' Row index -1 is the header row, which pintaCabecera draws using the form font.
        If e.RowIndex = -1 Then ' pintamos la cabecera
            e = pintaCabecera(e, Me.Font)
        End If
    End Sub


    ''' <summary>
    ''' Keeps the position counter in step when the user moves with the mouse or the keyboard.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged

        Dim cm As CurrencyManager = DirectCast(Me.DataGridView1.BindingContext(dv), System.Windows.Forms.CurrencyManager)
        escribeEnTSTB(cm)

    End Sub

    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The context menu holds one check item per column, so a right-click lets the user
            ' hide or show columns.
            ContextMenuStrip1.Show(Me.DataGridView1, e.Location)  ' e.Location es donde ha pinchado el ratón
        End If
    End Sub

    Private Sub frmSerieDesdeBDA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any close not started by the form's own buttons, such as the window close box, ends with
        ' Cancel.
        If Not Me.bCerrarForm Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub frmSerieDesdeBDA_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Me.Height = 400
        Me.Width = 760
        ' Centres the fixed 760 by 400 window on the primary screen; on a 1920 by 1080 screen it
        ' is placed at (580, 340).
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)



        ' The captions are set before iniFormu runs the query, so the wait window and the counter
        ' use the chosen language.
        Establecer_Idioma()

        iniFormu()

        Me.bMeMeto = True
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        'convertir hoja
        Me.bCerrarForm = True
        ' Gives OK without recording a row itself. Only the double-click path calls
        ' seleccionRegistro before coming here.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Hide()
    End Sub


    '''''''''''''''''''''''''''''''''''''''''''''''''
    'Botones del Toolbar
    '''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' conectar
        conexionBDA(miConexion, True)

        ' After conexionBDA has worked on the form's connection, the current criterion is run
        ' again.
        actualizaTabla(criterioSel)

    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        If Not Me.DataGridView1.CurrentRow Is Nothing Then
            ' Starts one row after the current one, so repeated clicks find the next match.
            busquedaRegular(Me.DataGridView1.CurrentRow.Index + 1)
        End If
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click

    End Sub

    Private Sub ToolStripComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged
        Me.ToolStripTextBox3.Clear()

    End Sub

    Private Sub ToolStripTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox2.TextChanged
        ' Every keystroke searches again from the first row.
        busquedaRegular(0)
    End Sub

    Private Sub ToolStripTextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox3.TextChanged
        Dim criterio As String = ""

        If Me.dv Is Nothing Then
            Exit Sub
        End If

        ' Text columns get a prefix LIKE filter with single quotes doubled, so O'B gives [column]
        ' like 'O''B%'. Other types get an equality with the raw text, and an empty box leaves the
        ' criterion empty, which clears the filter.
        If Me.dv.Table.Columns(Me.ToolStripComboBox2.Text).DataType.Name.ToLower = "string" Then
            criterio = "[" + Me.ToolStripComboBox2.Text + "] like '" + Me.ToolStripTextBox3.Text.Replace("'", "''") + "%'"
        Else
            ' si es numero
            If Me.ToolStripTextBox3.Text.Trim.Length > 0 Then
                criterio = "[" + Me.ToolStripComboBox2.Text + "] = " + Me.ToolStripTextBox3.Text
            End If
        End If

        Try
            ' An invalid filter expression, such as non-numeric text for a numeric column, is
            ' swallowed and the previous filter stays in force.
            Me.dv.RowFilter = criterio
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsb_Flecha_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_Flecha_3.Click, tsb_Flecha_2.Click, tsb_Flecha_1.Click, tsb_Flecha_4.Click
        If Not dv Is Nothing Then
            Dim cm As CurrencyManager
            Dim indice As Integer
            Dim ii As ToolStripButton
            ii = DirectCast(sender, ToolStripButton)

            indice = getIndex(ii.Name)

            Dim cual As Integer

            cm = DirectCast(Me.DataGridView1.BindingContext(dv), System.Windows.Forms.CurrencyManager)

            Dim pos_fila As Integer = cm.Position

            ' Index 1 goes to the first row and 4 to the last. Cases 2 and 3 step back or forward
            ' one row, passing the new position together with 0 or Count - 1 to fMax and fMin.
            Select Case indice
                Case 1
                    cual = 0
                Case 2
                    cual = fMax(0, pos_fila - 1)
                Case 3
                    cual = fMin(pos_fila + 1, cm.Count - 1)
                Case 4
                    cual = cm.Count - 1
            End Select

            cm.Position = cual


            escribeEnTSTB(cm)

        End If
    End Sub

End Class
