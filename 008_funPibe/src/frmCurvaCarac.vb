' Lets the user build a table of pumping steps, each a flow in l/s with its drawdown in m, fit
' three coefficients from it with curvaCaract, and write pairs and coefficients back to the test.
' Load fills the grid from the test's stored pairs, or with one empty step, and copies the test's
' coefficients into the working fields. Grid edits, the three action buttons and the txtDatos_3
' box then change the table or coefficients, set bHayCambios and call DaButi, which decides
' whether accepting is allowed. Accepting copies the valid rows into aCauCc and stores everything
' on the test. Cancelling or closing the window only hides the form with a Cancel result.
Imports funGene.funMisce
Imports funGene.funCadenas
Imports funGene.funMates
Imports funGene.funExtensiones
Imports funGene.funDeclara

Imports funHidro.funDeclara

Imports braraZo.funParaDataGridView
Imports braraZo.funParaTextBox
Imports braraZo.funParaDialog
Imports braraZo.funParaOutLook

Imports funGene.funValidaTeclas

Imports braraZo
Imports funSuiteCH.funCalculos

Public Class frmCurvaCarac
    ''' <summary>
    ''' Backing table for the grid, with columns Escalon, Caudal and Depresion at indexes 0, 1 and
    ''' 2. Every validation, fitting and saving routine reads it.
    ''' </summary>
    Private miTabla As DataTable
    ''' <summary>
    ''' Default view bound to the grid. Adding and deleting through the view are switched off, so
    ''' rows only come and go through this form's code.
    ''' </summary>
    Private dv_1 As DataView = Nothing
    Private miEnsayo As clsEnsayoBombeo
    Private miInterpreta As clsInterpreta
    ''' <summary>
    ''' Stays False until Load has filled the table, so the CellBeginEdit and CellEndEdit handlers
    ''' do nothing before that.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set by both button paths. FormClosing checks it so that a close without a button still runs
    ''' the cancel path.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private WithEvents fNotas As braraZo.frmNotas
    ''' <summary>
    ''' Text captured when a grid cell or txtDatos_3 starts editing. It is compared with the final
    ''' text to detect a real change, and both controls share it.
    ''' </summary>
    Private sTexto As String
    ''' <summary>
    ''' Set by any accepted edit or successful fit. DaButi requires it, so an unchanged table cannot
    ''' be accepted.
    ''' </summary>
    Private bHayCambios As Boolean
    Private bVerNotas As Boolean
    ''' <summary>
    ''' Working copies of the test's three coefficients. They are loaded in Load, passed to
    ''' curvaCaract, shown in the text boxes and written back only on accept.
    ''' </summary>
    Private nAACc As Single
    Private nBBCc As Single
    Private nNNCc As Single
    ''' <summary>
    ''' Flow/drawdown pairs rebuilt from the table before fitting and before accepting. On accept
    ''' this same list object is assigned to the pumping well, not a copy.
    ''' </summary>
    Private aCauCc As List(Of vDatos)
    Private sIdioma As String = "es-ES"
    Private Sub Establecer_Idioma()
        Try
            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            Dim mrm As New Resources.ResourceManager(GetType(frmCurvaCarac))
            ' The UI culture must change before the GetString calls below so the resources resolve
            ' in sIdioma. Any failure, such as an unknown culture name, falls to idiomaError.
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)

            Me.Text = mrm.GetString("titulo") & ": " & miEnsayo.PozoBombeo.ToString
            Me.GroupBox_1.Text = mrm.GetString("grupo1")
            Me.GroupBox_2.Text = mrm.GetString("titulo")
            Me.cmdAccion_1.Text = mrm.GetString("btn_1")
            Me.cmdAccion_2.Text = mrm.GetString("btn_2")
            Me.cmdAccion_3.Text = mrm.GetString("btn_3")
            Me.chkAccion_3.Text = mrm.GetString("chk_3")

            ' In Load this runs before actualizaGrid, so the grid is still unbound and the headers
            ' come from agregarEstiloDataGrid instead.
            If Not DataGridView_1.DataSource Is Nothing Then agregarEstiloGrid_Titulos(Me.DataGridView_1)
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub
    Public Sub New(ByVal eseEnsayo As clsEnsayoBombeo, _
                   ByVal esaInterpretacion As clsInterpreta, _
                   ByVal VerNotas As Boolean)

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
        ' Only stores the references; the grid and coefficients are filled in Load.
        Me.miEnsayo = eseEnsayo
        Me.miInterpreta = esaInterpretacion
        Me.bVerNotas = VerNotas
    End Sub
    ''' <summary>
    ''' Creates a fresh table inside a throwaway DataSet and names it by the grid's Tag, so Tag must
    ''' be set first, as Load does. Styling has to run after binding because the grid columns exist
    ''' only once DataSource is set.
    ''' </summary>
    Private Sub actualizaGrid()
        Dim micolumna As DataColumn
        Dim miDs As New DataSet("MiDataSet")
        miTabla = New DataTable(Me.DataGridView_1.Tag.ToString)

        micolumna = New DataColumn("Escalon", GetType(System.Int32)) '0
        miTabla.Columns.Add(micolumna)
        micolumna = Nothing

        micolumna = New DataColumn("Caudal", GetType(System.Single))
        miTabla.Columns.Add(micolumna)
        micolumna = Nothing

        micolumna = New DataColumn("Depresion", GetType(System.Single))
        miTabla.Columns.Add(micolumna)
        micolumna = Nothing

        miDs.Tables.Add(miTabla)

        ''Marca tendencia del Grid
        Me.marcaTendencia(DataGridView_1)

        ''Establece Vista de la tabla
        Me.dv_1 = miDs.Tables(DataGridView_1.Tag.ToString).DefaultView
        ' Rows are added only by code: by Load, by the clear and build buttons, or by Enter past
        ' the last complete row. Blanking a cell in CellEndEdit removes them.
        Me.dv_1.AllowDelete = False
        Me.dv_1.AllowNew = False
        Me.DataGridView_1.DataSource = Me.dv_1

        ''Establece Estilo del grid
        agregarEstiloDataGrid(DataGridView_1)
        miDs = Nothing
    End Sub
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)

        Dim dc As DataGridViewColumn
        Dim nAncho As Integer

        ' Matching on Tag lets the method serve more grids; only DataGridView_1's case exists.
        Select Case Grid.Tag.ToString
            Case Me.DataGridView_1.Tag.ToString
                nAncho = 0

                dc = DataGridView_1.Columns(0)
                dc.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dc.SortMode = DataGridViewColumnSortMode.NotSortable
                dc.ReadOnly = True
                dc.Width = 52 : nAncho += dc.Width
                ' The read-only step column is shaded, and its selection colours equal its normal
                ' ones, so selecting it shows no highlight.
                dc.CellTemplate.Style.BackColor = Color.FromArgb(255, 255, 236, 221)
                dc.CellTemplate.Style.SelectionBackColor = dc.CellTemplate.Style.BackColor
                dc.CellTemplate.Style.SelectionForeColor = Grid.DefaultCellStyle.ForeColor

                dc = DataGridView_1.Columns(1)
                dc.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dc.SortMode = DataGridViewColumnSortMode.NotSortable
                dc.ReadOnly = False
                dc.Width = 72 : nAncho += dc.Width

                dc = DataGridView_1.Columns(2)
                dc.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dc.SortMode = DataGridViewColumnSortMode.NotSortable
                dc.ReadOnly = False
                ' The drawdown column takes the width left over. For example, a client width of
                ' 300 gives 300 - (52 + 72 + 20) = 156.
                nAncho = DataGridView_1.ClientSize.Width - (nAncho + 20)
                dc.Width = nAncho
        End Select
        agregarEstiloGrid_Titulos(Grid)
    End Sub
    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Select Case Grid.Tag.ToString
            Case Me.DataGridView_1.Tag.ToString
                DataGridView_1.Columns(0).HeaderText = APLI_PIBE_ITEM_ESCALON.ToUpperFirst
                ' The unit goes on a second header line, which is why marcaTendencia gives this
                ' grid a taller header.
                DataGridView_1.Columns(1).HeaderText = APLI_HIDRO_ITEM_CAUDAL.ToUpperFirst & vbCrLf & "(l/s)"
                DataGridView_1.Columns(2).HeaderText = APLI_PIBE_ITEM_DEPRESION.ToUpperFirst & vbCrLf & "(m)"
        End Select
    End Sub
    ''' <summary>
    ''' Returns True only when the table has more than one row, the first row is fully numeric and
    ''' bHayCambios is set. For example, a single complete row returns False. The result enables the
    ''' accept button and the interpretation checkbox, and BAceptar_Click uses it to refuse
    ''' accepting.
    ''' </summary>
    Function DaButi() As Boolean
        DaButi = False
        If miTabla.Rows.Count > 1 AndAlso hagoChequeoFila(0) Then
            DaButi = 1
        End If
        DaButi = DaButi And bHayCambios
        Me.BAceptar_1.Enabled = DaButi
        chkAccion_3.Enabled = DaButi
    End Function
    ''' <summary>
    ''' A row passes only if all three columns are numeric. A freshly added row holding just its
    ''' step number fails, because its empty cells are DBNull.
    ''' </summary>
    Private Function hagoChequeoFila(ByVal nFila As Integer) As Boolean
        hagoChequeoFila = False
        If IsNumeric(miTabla.Rows(nFila).Item("Escalon")) _
        AndAlso IsNumeric(miTabla.Rows(nFila).Item("Caudal")) _
        AndAlso IsNumeric(miTabla.Rows(nFila).Item("Depresion")) _
        Then
            hagoChequeoFila = True
        End If
    End Function
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            ' A header height of 33 leaves room for the two-line titles set in
            ' agregarEstiloGrid_Titulos.
            .ColumnHeadersHeight = If(oGrid Is Me.DataGridView_1, 33, 20)
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font, FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersVisible = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.[False]
            .RowTemplate.Height = 18
            .RowsDefaultCellStyle.SelectionBackColor = oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = System.Drawing.SystemColors.Window
        End With
    End Sub
    Private Sub muestraNotas(ByVal elTexto As String)
        ' Reuses the notes window unless it was never created or the user closed and disposed it.
        If fNotas Is Nothing OrElse fNotas.IsDisposed Then
            fNotas = New frmNotas
        End If
        ' Making it an owned form keeps the notes window tied to this form, for example minimizing
        ' with it.
        Me.AddOwnedForm(Me.fNotas)
        Me.fNotas.Titulo = APLI_PIBE_AVISO155
        Me.fNotas.Texto = elTexto
        Me.fNotas.Ventana = New Rectangle(10, 10, 260, 250)
        Me.fNotas.Show()
    End Sub
    ''' <summary>
    ''' Attached to the cell editing control in EditingControlShowing, whose Tag holds the grid.
    ''' Flow accepts only decimal digits. Drawdown also accepts a minus sign. The read-only step
    ''' column needs no filter.
    ''' </summary>
    Private Sub validar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim oTexto As DataGridViewTextBoxEditingControl = CType(sender, DataGridViewTextBoxEditingControl)
        Dim oGrid As DataGridView = CType(oTexto.Tag, DataGridView)
        Dim nRow, nCol As Integer
        nRow = oGrid.CurrentCell.RowIndex
        nCol = oGrid.CurrentCell.ColumnIndex

        Select Case nCol
            Case 1
                e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
            Case 2
                e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos, "")
        End Select

    End Sub
    ''' <summary>
    ''' On Enter, moves from flow to drawdown, or from drawdown to the next row's flow. Example:
    ''' step 3 is the last row (index 2) and complete, and Enter is pressed in its drawdown cell.
    ''' nFila stays 2, a row with Escalon 4 is appended, and the cursor goes to row 3, column 1. The
    ''' append check runs for any key, but only Enter moves the current cell.
    ''' </summary>
    Private Sub validar_KeyDown1(ByVal nFila As Integer, ByVal nColu As Integer, ByVal tecla As System.Windows.Forms.Keys)
        Dim nuevaFila As Boolean = False
        Select Case tecla
            Case Keys.Enter
                If nColu = 1 Then
                    nColu = 2
                ElseIf nColu = 2 And nFila < DataGridView_1.Rows.Count - 1 Then
                    ''Ir al comienzo de la siguiente l
                    nColu = 1 : nFila += 1
                End If
                nuevaFila = True
        End Select
        If nColu = 2 And nFila = DataGridView_1.Rows.Count - 1 AndAlso hagoChequeoFila(nFila) Then
            Dim oFila As DataRow = miTabla.NewRow
            ' nFila is zero-based and points at the current last row, so the new step number is
            ' nFila + 2.
            oFila.Item("Escalon") = nFila + 2
            miTabla.Rows.Add(oFila)
            oFila = Nothing
            nColu = 1 : nFila += 1
        End If
        If nuevaFila Then activaCelda(DataGridView_1, nFila, nColu)
    End Sub
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles BAceptar_0.Click, BAceptar_1.Click
        Dim oBoton As Button = CType(sender, Button)
        Dim ind As Integer = getIndex(oBoton.Name)
        Dim bSalir As Boolean = True

        Select Case ind
            Case 1
                ' An accept that DaButi rejects returns without hiding, and the form stays open.
                bSalir = DaButi()
                If Not bSalir Then Exit Sub
                ''Almacena la tabla
                aCauCc.Clear()
                ' Only rows with numeric flow and drawdown are stored, so a trailing empty step is
                ' dropped.
                For Each oFila As DataRow In miTabla.Rows
                    If IsNumeric(oFila.Item("Caudal")) _
                    AndAlso IsNumeric(oFila.Item("Depresion")) _
                    Then
                        Dim vDatos As New vDatos
                        ' nDesde holds the flow and nHasta the drawdown, the same layout Load
                        ' reads back.
                        vDatos.nDesde = oFila.Item("Caudal")
                        vDatos.nHasta = CSng(oFila.Item("Depresion"))
                        aCauCc.Add(vDatos)
                        vDatos = Nothing
                    End If
                Next
                ''Establece los caudales y depresiones, en el ensayo
                miEnsayo.PozoBombeo.aCauDes = aCauCc
                miEnsayo.nAACc = nAACc
                miEnsayo.nBBCc = nBBCc
                miEnsayo.nNNCc = nNNCc
                ''Si el chkAccion, grabamos los valores en la Interpretacion
                If chkAccion_3.Checked Then
                    miInterpreta.nBB = nBBCc
                    miInterpreta.nNN = nNNCc
                End If
                ' This is set before DialogResult so a later FormClosing does not run the cancel
                ' path again.
                bCerrarForm = True
                Me.DialogResult = DialogResult.OK
            Case Else
                bCerrarForm = True
                Me.DialogResult = DialogResult.Cancel
        End Select
        ' Hides instead of closing, so the caller can still read DialogResult and this instance's
        ' state.
        Me.Hide()
    End Sub
    Private Sub chkAccion_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles chkAccion_3.CheckedChanged
    End Sub
    Private Sub chkCandado_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles chkCandado_3.CheckedChanged
        ' Events raised inside InitializeComponent come before the constructor sets miEnsayo, and
        ' this guard ignores them.
        If miEnsayo Is Nothing Then Exit Sub
        Dim ocheckbox As CheckBox = CType(sender, CheckBox)
        If ocheckbox.Checked Then
            ocheckbox.BackgroundImage = My.Resources.lock
        Else
            ocheckbox.BackgroundImage = My.Resources.lock_open
        End If
        ''Dependiendo de lo que suceda...se habilita o no el candado
        txtDatos_3.ReadOnly = Not ocheckbox.Checked
    End Sub
    Private Sub cmdAccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdAccion_1.Click, cmdAccion_2.Click, cmdAccion_3.Click
        Dim oBoton As Button = CType(sender, Button)
        Dim ind As Integer = getIndex(oBoton.Name)
        Select Case ind
            Case 1
                Dim respuesta As DialogResult
                ' Clears the table after confirmation and leaves one empty step 1. With a single
                ' row, the DaButi call at the end disables accepting.
                respuesta = MessageBox.Show(APLI_GENE_AVISO91 & ".", APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                If respuesta = Windows.Forms.DialogResult.OK Then
                    miTabla.Clear()
                    Dim oFila As DataRow = miTabla.NewRow
                    oFila.Item("Escalon") = 1
                    miTabla.Rows.Add(oFila)
                    oFila = Nothing
                End If
            Case 2
                Dim vDatos As vDatos
                aCauCc.Clear()
                Dim nFila As Integer = 0
                ' Gathers only fully numeric rows, then fits them. A non-empty note from
                ' curvaCaract is taken as success, which shows the coefficients to 5 places, flags
                ' a change and optionally shows the note.
                For Each oFila As DataRow In miTabla.Rows
                    If hagoChequeoFila(nFila) Then
                        vDatos = New vDatos
                        vDatos.nDesde = oFila.Item("Caudal")
                        vDatos.nHasta = CSng(oFila.Item("Depresion"))
                        aCauCc.Add(vDatos)
                        vDatos = Nothing
                    End If
                    nFila += 1
                Next
                ''Generar
                If aCauCc.Count > 0 Then
                    Dim sLaNota As String
                    sLaNota = funSuiteCH.funCalculos.curvaCaract(Me.chkCandado_3.Checked, aCauCc, nAACc, nBBCc, nNNCc)
                    If sLaNota <> "" Then
                        txtDatos_1.Text = fFormatoLimitado(nAACc, 5, True)
                        txtDatos_2.Text = fFormatoLimitado(nBBCc, 5, True)
                        txtDatos_3.Text = fFormatoLimitado(nNNCc, 5, True)
                        bHayCambios = True
                        If bVerNotas Then muestraNotas(sLaNota)
                    End If
                End If
            Case 3
                Dim losVals As New ArrayList
                ' Rebuilds the table from the observation point's measurements.
                ' cargaMedidasEnTabla fills a scratch table, and only Caudal and Descenso are
                ' kept.
                For Each vMedi As oMedida In miInterpreta.PuntoObserva.LasMedidas
                    losVals.Add(vMedi)
                Next
                preparaMatriz(miEnsayo, losVals)
                Dim IMedidas As New DataTable("CauDes")
                IMedidas.Columns.Add("SN", GetType(Boolean))
                IMedidas.Columns.Add("Fecha", GetType(String))
                IMedidas.Columns.Add("Hora", GetType(String))
                IMedidas.Columns.Add("Minuto", GetType(Single))
                IMedidas.Columns.Add("Nivel", GetType(Single))
                IMedidas.Columns.Add("Descenso", GetType(Single))
                IMedidas.Columns.Add("Caudal", GetType(Single))
                IMedidas.Columns.Add("Observa", GetType(String))

                cargaMedidasEnTabla(0, miEnsayo, losVals, IMedidas, 10, False)
                IMedidas.Columns.Remove("SN")
                IMedidas.Columns.Remove("Fecha")
                IMedidas.Columns.Remove("Hora")
                IMedidas.Columns.Remove("Minuto")
                IMedidas.Columns.Remove("Nivel")
                IMedidas.Columns.Remove("Observa")

                Dim dv As DataView = IMedidas.DefaultView
                miTabla.Clear()
                Dim nCaudAnt As Single = 0
                Dim nDescenso As Single = 0
                Dim nCaudAct As Single
                Dim nFila As Integer = 0
                For Each row As DataRowView In dv
                    nCaudAct = row("Caudal")
                    ' A step closes when the flow moves by more than 0.5 from the previous row's
                    ' flow, and it keeps the last non-blank drawdown seen. Example: flows
                    ' 5,5,5,8,8 with drawdowns 1.0,1.2,1.5,2.0,2.4 give steps (5, 1.5) and, after
                    ' the loop, (8, 2.4). While the previous flow is 0, no step is closed.
                    If nCaudAnt > 0 And Math.Abs(nCaudAct - nCaudAnt) > 0.5 Then
                        nFila += 1
                        Dim oFila As DataRow = miTabla.NewRow
                        oFila.Item("Escalon") = nFila
                        oFila.Item("Caudal") = nCaudAnt
                        oFila.Item("Depresion") = nDescenso
                        miTabla.Rows.Add(oFila)
                        oFila = Nothing
                        nDescenso = 0
                    End If
                    nCaudAnt = nCaudAct
                    If Not (row.Item("Descenso").ToString = "" Or row.Item("Descenso") Is Nothing) Then nDescenso = row.Item("Descenso")
                Next
                ' Emits the final run, which no later flow change closes.
                If nCaudAct > 0 Then
                    nFila += 1
                    Dim oFila As DataRow = miTabla.NewRow
                    oFila.Item("Escalon") = nFila
                    oFila.Item("Caudal") = nCaudAct
                    oFila.Item("Depresion") = nDescenso
                    miTabla.Rows.Add(oFila)
                    oFila = Nothing
                End If
        End Select
        ' Refreshes the accept button after any of the three actions.
        Me.DaButi()
    End Sub
    Private Sub DataGridView_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) _
        Handles DataGridView_1.CellPainting
        If e.Value Is Nothing Then Exit Sub
        ' Only header cells, at row index -1, get custom painting.
        If e.RowIndex = -1 Then
            e = pintaCabecera(e, Me.Font)
        End If
    End Sub
    Private Sub DataGridView_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) _
        Handles DataGridView_1.EditingControlShowing
        ' Every column is a text column, so the editing control is always a TextBox. Its Tag
        ' stores the grid so validar_KeyPress can find the current cell.
        Dim validar As TextBox = CType(e.Control, TextBox)
        validar.Tag = sender
        e.CellStyle.BackColor = oColorSelSi
        ' The grid reuses its editing control, so the handler is removed before adding to keep a
        ' single subscription.
        RemoveHandler validar.KeyPress, AddressOf validar_KeyPress
        AddHandler validar.KeyPress, AddressOf validar_KeyPress
    End Sub
    Private Sub DataGridView_1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) _
        Handles DataGridView_1.CellBeginEdit
        If Not bMeMeto Then Exit Sub
        sTexto = miTabla.Rows(e.RowIndex).Item(e.ColumnIndex).ToString
    End Sub
    Private Sub DataGridView_1_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
        Handles DataGridView_1.CellEndEdit
        ' If the text is unchanged, nothing happens and bRecalcula keeps its default False.
        If Not bMeMeto Then Exit Sub
        Dim midatagrid As DataGridView = CType(sender, DataGridView)
        Dim nFila As Integer = e.RowIndex
        Dim nColu As Integer = e.ColumnIndex
        Dim bRecalcula As Boolean
        Dim texto As String = miTabla.Rows(nFila).Item(nColu).ToString
        If texto <> sTexto Then
            ' Blanking any cell deletes its whole row and renumbers the steps from 1, unless it is
            ' the only row.
            If texto = "" Then
                If miTabla.Rows.Count > 1 Then
                    miTabla.Rows.RemoveAt(nFila)
                    Dim nEsc As Integer = 0
                    For Each row As DataRow In miTabla.Rows
                        nEsc += 1
                        row.BeginEdit()
                        row.Item("Escalon") = nEsc
                        row.EndEdit()
                    Next
                End If
                bRecalcula = False
            Else
                ' Non-numeric text becomes 0. Flow is clamped to 0..3000000 and drawdown to
                ' -1000..1000, so -5 typed as flow becomes 0 and 1500 typed as drawdown becomes
                ' 1000.
                Dim nValor As Single = If(IsNumeric(texto), CType(texto, Single), 0)
                Select Case nColu
                    Case 1
                        nValor = fMax(0, fMin(nValor, 3000000))
                    Case 2
                        nValor = fMax(-1000, fMin(nValor, 1000))
                End Select
                miTabla.Rows(nFila).Item(nColu) = fFormatoLimitado(nValor, 5, True)
                ' Only an edit in the last row triggers the Enter logic, which can append the next
                ' step.
                bRecalcula = (nFila = DataGridView_1.Rows.Count - 1)
            End If
            bHayCambios = True
            DaButi()
        End If
        If bRecalcula Then validar_KeyDown1(nFila, nColu, Keys.Enter)
    End Sub
    Private Sub DataGridView_1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles DataGridView_1.KeyDown
        Dim nFila As Integer
        Dim nColu As Integer
        Dim setDatos As DataGridView = CType(sender, DataGridView)
        nFila = setDatos.CurrentCell.RowIndex
        nColu = setDatos.CurrentCell.ColumnIndex
        ' Every key goes through the row-advance logic. Enter is marked handled so the grid does
        ' not also move down on its own.
        validar_KeyDown1(nFila, nColu, e.KeyCode)
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub
    Private Sub frmCurvaCarac_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        If Not bCerrarForm Then
            ' Closing from the title bar runs the cancel path, so DialogResult ends up Cancel.
            BAceptar_Click(BAceptar_0, New EventArgs)
        End If
    End Sub
    Private Sub frmCurvaCarac_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Me.Load
        ' Sets the language before Establecer_Idioma uses it. Tag must be set before actualizaGrid
        ' names the table.
        Me.sIdioma = funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()
        ' With BoundsSpecified.Location only the position changes and the zero sizes are ignored.
        ' A 600-wide form on a 1920-wide screen gets x = 660.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        DataGridView_1.Tag = "Pares"
        actualizaGrid()

        aCauCc = New List(Of vDatos)
        txtDatos_1.Text = fFormatoLimitado(miEnsayo.nAACc, 5, True)
        txtDatos_2.Text = fFormatoLimitado(miEnsayo.nBBCc, 5, True)
        txtDatos_3.Text = fFormatoLimitado(miEnsayo.nNNCc, 5, True)
        nAACc = miEnsayo.nAACc
        nBBCc = miEnsayo.nBBCc
        nNNCc = miEnsayo.nNNCc
        If miEnsayo.PozoBombeo.aCauDes.Count > 0 Then
            Dim nFila As Integer = 0
            For Each vDatos As vDatos In miEnsayo.PozoBombeo.aCauDes
                ' Stored pairs with a flow of 0 or less are skipped, and the remaining steps are
                ' numbered consecutively.
                If vDatos.nDesde > 0 Then
                    nFila += 1
                    Dim oFila As DataRow = miTabla.NewRow
                    oFila.Item("Escalon") = nFila
                    oFila.Item("Caudal") = vDatos.nDesde
                    oFila.Item("Depresion") = vDatos.nHasta
                    miTabla.Rows.Add(oFila)
                    oFila = Nothing
                End If
            Next
        Else
            Dim oFila As DataRow = miTabla.NewRow
            oFila.Item("Escalon") = 1
            miTabla.Rows.Add(oFila)
            oFila = Nothing
        End If

        ''Botón Generar Tabla
        Dim bHabilita As Boolean = ((miEnsayo.bCICLO And miEnsayo.caudalCiclico > 0) _
            Or (Not miEnsayo.bCICLO And miEnsayo.aBombeo.Count > 0 AndAlso miEnsayo.aBombeo(0).nHasta.HasValue AndAlso miEnsayo.aBombeo(0).nDatoS.HasValue)) _
            And miInterpreta.PuntoObserva.LasMedidas.Count > 3
        cmdAccion_3.Enabled = bHabilita
        ' The loaded state counts as unchanged, so accept stays disabled until the user changes
        ' something. bMeMeto is set last so the edit handlers start working only now.
        bHayCambios = False
        bMeMeto = True
        Me.DaButi()
    End Sub
    Private Sub txtDatos_3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtDatos_3.GotFocus
        sTexto = txtDatos_3.Text
    End Sub
    Private Sub txtDatos_3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtDatos_3.KeyPress
        ' Only decimal digits are accepted here, with no minus sign.
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub
    Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtDatos_3.LostFocus
        Dim oCaja As TextBox = CType(sender, TextBox)
        Dim vNum As Integer = getIndex(oCaja.Name)
        ' On a real change the value is clamped to 0..10 and becomes nNNCc directly. For example,
        ' 12.5 becomes 10 and non-numeric text becomes 0.
        If sTexto <> oCaja.Text Then
            Dim nValor As Single = If(IsNumeric(oCaja.Text), CType(oCaja.Text, Single), 0)
            nValor = fMax(0, fMin(nValor, 10))
            oCaja.Text = nValor.ToString
            nNNCc = nValor
            bHayCambios = True
            DaButi()
        End If
    End Sub
End Class
