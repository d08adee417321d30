' Child form of the main MDI window that edits a project's descriptive fields and lists its test
' wells in a read-only grid. meteDatos copies the project into the text boxes and rebuilds the
' well table. It relies on miTabla, which iniFormu builds when the form loads. A text box edit is
' written back to the project on LostFocus when MeMeto is set, and TextChanged raises the dirty
' flag. Adding, viewing and removing wells all go through mnuPop, which keeps miTabla, the
' project's LosPozos list and the grid selection in step, and raises events so the owner can
' react. A user close only hides the form; it really closes only through cerrarMe.
Imports System.Windows.Forms

Imports funGene
Imports funGene.clsAplicacion
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funClickOnce
Imports funGene.funExtensiones

Imports braraZo
Imports braraZo.funParaDataGridView

Imports funTrasero.funDeclara

Imports brimeTec.funDeclara
Imports brimeTec.brimeTec

Imports funHidro.funDeclara

Imports funSLUG
Imports funSLUG.funDeclara
Imports funSLUG.clsProyectoSlugTest
Imports funSLUG.clsPozo
Imports funSLUG.clsPozoEnsayo
Imports funSLUG.clsPosicion
Imports funSLUG.funSlug

Friend Class frmDatosProyecto
    Inherits ctlFormRelleno
    Implements funGene.funDeclara.IFormuChild
    Implements IFormuPop

#Region "Variables a nivel de Modulo"
    ''' <summary>
    ''' Well rows shown in the grid. Column Pozo holds each well's 1-based position in LosPozos, and
    ''' other methods turn a Pozo value into a list index by subtracting 1.
    ''' </summary>
    Private miTabla As DataTable
    ''' <summary>
    ''' Default view of miTabla, sorted by Pozo and bound to the grid. Its Find call maps a Pozo
    ''' number to a grid row index.
    ''' </summary>
    Private dv_1 As DataView
    Private eseProyecto As clsProyectoSlugTest
    Private nIndice, nOrden As Integer
    Private bHayCambios As Boolean
    ''' <summary>
    ''' When False, text box edits are neither written back to the project nor counted as changes.
    ''' </summary>
    Private bMeMeto As Boolean
    Private nOpcion As Integer
    Private pAquiEstoy As Point

    Private colorCeldaFija As Color
    ''' <summary>
    ''' Text of the focused text box at the moment it got focus, used as the baseline to detect an
    ''' edit.
    ''' </summary>
    Private sTexto As String
    ''' <summary>
    ''' Set only by cerrarMe. While it is False, FormClosing cancels every close.
    ''' </summary>
    Private bCerrarForm As Boolean
#End Region

#Region "Eventos Publicos"
    Public Event HeCambiado(ByVal obj As IFormuChild) Implements IFormuChild.HeCambiado
    Public Event CambiaNombre()
    Public Event ActualItem(ByVal esePozo As clsPozoEnsayo)
    ''' <summary>
    ''' bVerPozo is True when the user asked for the well, and False for the well created
    ''' automatically when the list becomes empty.
    ''' </summary>
    Public Event NuevoPozo(ByVal esePozo As clsPozoEnsayo, ByVal bVerPozo As Boolean)
    Public Event QuitarPozo(ByVal esePozo As clsPozoEnsayo)
    Public Event QuitarTodos()
    Public Event VerPozo(ByVal esePozo As clsPozoEnsayo)

#End Region

#Region "Propiedades"

    Public Property HayCambios() As Boolean Implements IFormuChild.HayCambios
        Get
            Return bHayCambios
        End Get
        Set(ByVal value As Boolean)
            bHayCambios = value
        End Set
    End Property

    Public Property Index() As Integer Implements IFormuChild.Index
        Get
            Return nIndice
        End Get
        Set(ByVal Value As Integer)
            nIndice = Value
        End Set
    End Property

    Public Property LocaPorDefecto() As System.Drawing.Point Implements IFormuChild.LocaPorDefecto
        Get
            Return pAquiEstoy
        End Get
        Set(ByVal value As System.Drawing.Point)
            pAquiEstoy = value
        End Set
    End Property

    Public Property MeMeto() As Boolean Implements IFormuChild.MeMeto
        Get
            Return bMeMeto
        End Get
        Set(ByVal value As Boolean)
            bMeMeto = value
        End Set
    End Property

    Public Property Orden() As Integer Implements IFormuChild.Orden
        Get
            Return nOrden
        End Get
        Set(ByVal Value As Integer)
            nOrden = Value
        End Set
    End Property

    Public ReadOnly Property Proyecto() As clsProyecto Implements IFormuChild.Proyecto
        Get
            Return eseProyecto
        End Get
    End Property
    Public Property Nombre() As String Implements IFormuChild.Nombre
    Public Property Texto() As String Implements IFormuChild.Texto

#End Region

#Region "Propiedades Publicas"

    Public Sub cambiaIdioma() Implements IFormuChild.cambiaIdioma
        Try
            Dim idioma As System.Resources.ResourceManager
            idioma = New System.Resources.ResourceManager(GetType(frmDatosProyecto))
            ' The UI culture is set before the GetString calls so that every lookup resolves in
            ' the application language.
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(funDeclara.idiomaAplicacion)

            ' Poner los controles necesarios
            Me.Text = idioma.GetString("titulo")
            Me.lblIndice.Text = ToUpperFirst(APLI_GENE_ITEM_PROYECTO)

            ' Objetos Grpgrupo
            Me.grpDatos.Text = idioma.GetString("grp_1")
            Me.lblRotulo_10.Text = idioma.GetString("lbl_0")
            Me.lblRotulo_11.Text = idioma.GetString("lbl_1")
            Me.lblRotulo_12.Text = idioma.GetString("lbl_2")
            Me.lblRotulo_13.Text = idioma.GetString("lbl_3")
            Me.lblRotulo_14.Text = idioma.GetString("lbl_4")
            Me.lblRotulo_15.Text = idioma.GetString("lbl_5")
            Me.lblRotulo_16.Text = idioma.GetString("lbl_6")
            Me.lblRotulo_18.Text = idioma.GetString("lbl_8")

            Me.grpTabla.Text = idioma.GetString("grp_2")

            ' Objetos con toolTipText
            Me.cmdBoton_11.ToolTipText = idioma.GetString("cmd11")
            Me.cmdBoton_12.ToolTipText = idioma.GetString("cmd12")
            Me.cmdBoton_14.ToolTipText = idioma.GetString("cmd14")
            Me.cmdBoton_21.ToolTipText = idioma.GetString("cmd21")

            ' The header texts address Columns(0) to Columns(4), which exist only once
            ' actualizaGrid has bound the grid. On the first call from Load they are skipped, and
            ' actualizaGrid sets them itself.
            If Me.DataGridView_1.DataSource IsNot Nothing Then _
            agregarEstiloGrid_Titulos(Me.DataGridView_1)

        Catch ex As Exception
            ' A failed lookup stops the remaining assignments, so later labels keep their previous
            ' text.
            Call idiomaError(funDeclara.idiomaAplicacion)
        End Try
    End Sub

    Public Sub cerrarMe() Implements IFormuChild.cerrarMe
        Try
            ' The flag must be set before Close, or FormClosing would cancel the close and only
            ' hide the form.
            bCerrarForm = True
            Close()
        Catch ex As Exception

        End Try
    End Sub

    Public Function comprobar() As Boolean Implements IFormuChild.comprobar
        Return True
    End Function

    Public Sub habilitaMe(ByVal bSi As Boolean) Implements IFormuChild.habilitaMe
        Enabled = bSi
    End Sub

    Public Sub iniFormu() Implements IFormuChild.iniFormu
        ' The Tag becomes the table name in actualizaGrid, and it is the key that the styling
        ' Select Case statements match.
        Me.DataGridView_1.Tag = "Pozos"
        Call actualizaGrid()
        Me.bHayCambios = False
    End Sub

    Public Function meteDatos(ByVal miProyecto As clsProyecto) As Boolean Implements IFormuChild.meteDatos
        Dim eseItem As clsPozoEnsayo

        eseProyecto = miProyecto

        txtDatos_10.Text = eseProyecto.Nombre
        txtDatos_11.Text = eseProyecto.sLocalizacion
        txtDatos_12.Text = eseProyecto.sResumen
        txtDatos_13.Text = eseProyecto.sContrata
        txtDatos_14.Text = eseProyecto.sDirector
        txtDatos_15.Text = eseProyecto.sEmpresa

        ' Only month and year are shown. The day of Fecha is kept from the project whenever either
        ' field is edited.
        txtDatos_16.Text = eseProyecto.Fecha.Month.ToString
        txtDatos_17.Text = eseProyecto.Fecha.Year.ToString

        txtDatos_18.Text = eseProyecto.sClave

        ' Rows are rebuilt in LosPozos order, so Pozo runs from 1 to n and matches each well's
        ' list index plus 1.
        Me.miTabla.Clear()
        For Each eseItem In eseProyecto.LosPozos
            meteItem(eseItem)
        Next eseItem

        Me.bHayCambios = False
        Return True
    End Function

    Public Function sacaDatos() As clsProyecto Implements IFormuChild.sacaDatos
        ' OR keeps a pending change already recorded on the project. Clearing the form flag stops
        ' Deactivate from reporting the same change again.
        eseProyecto.HayCambios = eseProyecto.HayCambios Or Me.bHayCambios
        Me.bHayCambios = False
        Return eseProyecto
    End Function

    Public Function validar() As Boolean Implements IFormuChild.validar
        Return True
    End Function

#End Region

#Region "Procedimientos Privados"

    ''' <summary>
    ''' Appends a row whose Pozo is the current row count plus one. With three rows the new row gets
    ''' Pozo 4, which assumes wells are added in list order.
    ''' </summary>
    Private Sub meteItem(ByVal esePunto As clsPozoEnsayo)
        Dim miFila As DataRow
        Dim iNumItems As Integer

        iNumItems = miTabla.Rows.Count

        miFila = miTabla.NewRow
        miFila.Item("Pozo") = iNumItems + 1
        miFila.Item("Nombre") = esePunto.ToString
        miFila.Item("X_UTM") = esePunto.X_UTM
        miFila.Item("Y_UTM") = esePunto.Y_UTM
        miFila.Item("Cota") = esePunto.Cota

        miTabla.Rows.Add(miFila)
        miFila = Nothing
    End Sub

    ''' <summary>
    ''' Collects the Pozo value of every selected grid row, read from column 0.
    ''' </summary>
    Private Function multiItem() As List(Of Integer)
        Dim elGrid As DataGridView
        Dim miFila As DataGridViewRow

        Dim miMulti As New List(Of Integer)

        elGrid = Me.DataGridView_1
        For Each miFila In elGrid.Rows
            If miFila.Selected Then miMulti.Add(CInt(miFila.Cells(0).Value))
        Next

        Return miMulti
    End Function

    ''' <summary>
    ''' Creates the next well, numbered after the existing rows. With two rows, iIndex is 3, the
    ''' name ends in " 3" and Punto is "9" followed by the last three characters of "0003", giving
    ''' "9003". For 12 it gives "9012". Returns the well's IDE, which is also its Pozo number.
    ''' </summary>
    Private Function nuevoItem(ByVal bVerPozo As Boolean) As Integer
        Dim iIndex As Integer
        Dim eseItem As clsPozoEnsayo

        iIndex = miTabla.Rows.Count + 1

        eseItem = New clsPozoEnsayo(eseProyecto)
        eseItem.Nombre = ToUpperFirst(APLI_HIDRO_ITEM_POZO) & " " & iIndex.ToString

        eseItem.IDE = iIndex
        eseItem.Hoja = "9999"
        eseItem.Octante = "9"
        eseItem.Punto = "9" & Strings.Right("000" & iIndex.ToString, 3)

        ' Straight into the table, with AllowNew left off: reopening it around the insertion left
        ' the grid rows without cells under Mono.
        meteItem(eseItem)

        ' The well is added to the project after its row, so its list position matches the row's
        ' Pozo.
        eseProyecto.AddPozo(eseItem)
        RaiseEvent NuevoPozo(eseItem, bVerPozo)
        ' IDE is read again after the event, so the selection follows any IDE that a NuevoPozo
        ' handler assigns.
        iIndex = eseItem.IDE

        ' Selects the new row and raises ActualItem for it.
        Call cambiaLinea(Me.DataGridView_1, iIndex)

        Return iIndex
    End Function

    ''' <summary>
    ''' Reads the Pozo value of the row at the CurrencyManager position of dv_1. It returns -1 when
    ''' there is no current position, which mnuPop turns into -2, and that fails its range check.
    ''' </summary>
    Private Function numItem() As Integer
        Dim miFila As DataGridViewRow
        Dim miCM As CurrencyManager
        Dim iNum As Integer

        miCM = Me.DataGridView_1.BindingContext(Me.dv_1)

        If miCM.Position >= 0 Then
            miFila = Me.DataGridView_1.Rows(miCM.Position)
            iNum = miFila.Cells(0).Value
        Else
            iNum = -1
        End If

        Return iNum
    End Function

    ''' <summary>
    ''' nIndex is a 0-based row index used both for miTabla and for LosPozos, which holds because
    ''' both keep the same order. Returns True only when the user confirms the removal.
    ''' </summary>
    Private Function quitaItem(ByVal nIndex As Integer) As Boolean
        Dim eseItem As clsPozoEnsayo
        Dim msg As String
        Dim resp As MsgBoxResult

        If InterCerrado(0, nIndex, miTabla.Rows.Count - 1) Then
            eseItem = eseProyecto.LosPozos(nIndex)
            msg = APLI_TRASERO_AVISO105_1b & eseItem.Nombre & APLI_TRASERO_AVISO105_2
            resp = MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, APLI_GENE_ITEM_CONFIRMAR)
            If resp = MsgBoxResult.Yes Then
                ' The row is removed and the rest are renumbered before the project list shrinks,
                ' so Pozo stays contiguous and still equals list index plus 1.
                miTabla.Rows.RemoveAt(nIndex)
                Call renumeraItems()
                eseProyecto.RemovePozo(eseItem)
                RaiseEvent QuitarPozo(eseItem)

                ' cambiaLinea takes this row index as a Pozo number. After removing the row at
                ' index 2, Find(2) selects Pozo 2, the well that came before it. After removing
                ' index 0, nothing is found and nothing is selected.
                If miTabla.Rows.Count > 0 Then Call cambiaLinea(Me.DataGridView_1, nIndex)

                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Rewrites Pozo as 1 to n in table order. Because dv_1 sorts on Pozo, the grid order does not
    ''' change.
    ''' </summary>
    Private Function renumeraItems() As Boolean
        Dim miFila As DataRow
        Dim i As Integer

        For i = 0 To miTabla.Rows.Count - 1
            miFila = miTabla.Rows(i)
            miFila.BeginEdit()
            miFila.Item("Pozo") = i + 1
            miFila.EndEdit()
        Next i

        Return True
    End Function

    ''' <summary>
    ''' Builds a new table named after the grid Tag and binds it through a DataSet. The column order
    ''' matters: column 0 must be Pozo for the Cells(0) reads, and the styling addresses columns by
    ''' position 0 to 4.
    ''' </summary>
    Private Sub actualizaGrid()
        Dim miDS As New DataSet("MiDataSet")

        ' Crear el objeto tabla
        miTabla = New DataTable(Me.DataGridView_1.Tag.ToString)

        ' Crear las columnas del objeto tabla
        miTabla.Columns.Add("Pozo", GetType(System.Int32))
        miTabla.Columns.Add("Nombre", GetType(System.String))
        miTabla.Columns.Add("X_UTM", GetType(System.Int32))
        miTabla.Columns.Add("Y_UTM", GetType(System.Int32))
        miTabla.Columns.Add("Cota", GetType(System.Single))

        ' Apilar los datos dentro del dataSet
        miDS.Tables.Add(miTabla)

        ' The grid is styled before binding so that the generated rows use the template height and
        ' colours.
        Call marcaTendencia(Me.DataGridView_1)

        ' This is the DefaultView of miTabla, taken from the DataSet by the same table name.
        dv_1 = miDS.Tables(Me.DataGridView_1.Tag.ToString).DefaultView
        ' The view refuses adds, edits and deletes from the grid, so every change to the rows goes
        ' through code on miTabla.
        dv_1.AllowDelete = False
        dv_1.AllowEdit = False
        dv_1.AllowNew = False

        ' Sorting on Pozo is what lets dv_1.Find in cambiaLinea search by Pozo number.
        dv_1.Sort = "Pozo"

        Me.DataGridView_1.DataSource = dv_1

        Call agregarEstiloDataGrid(Me.DataGridView_1)
        miDS = Nothing

    End Sub

    ''' <summary>
    ''' Only the grid whose Tag matches DataGridView_1 is styled. Any other grid passes through
    ''' unchanged. Every column is read-only, and all columns except Pozo lose user sorting.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        Dim eColumna As DataGridViewColumn
        Dim sTabla As String

        sTabla = Grid.Tag.ToString
        Select Case sTabla
            Case Me.DataGridView_1.Tag.ToString

                eColumna = Me.DataGridView_1.Columns(0)
                eColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                eColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                eColumna.ReadOnly = True
                eColumna.Width = 50

                eColumna = Me.DataGridView_1.Columns(1)
                eColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                eColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                eColumna.SortMode = DataGridViewColumnSortMode.NotSortable
                eColumna.ReadOnly = True
                eColumna.Width = 165

                eColumna = Me.DataGridView_1.Columns(2)
                eColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                eColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                eColumna.SortMode = DataGridViewColumnSortMode.NotSortable
                eColumna.ReadOnly = True
                eColumna.Width = 60

                eColumna = Me.DataGridView_1.Columns(3)
                eColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                eColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                eColumna.SortMode = DataGridViewColumnSortMode.NotSortable
                eColumna.ReadOnly = True
                eColumna.Width = 60

                eColumna = Me.DataGridView_1.Columns(4)
                eColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                eColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                eColumna.SortMode = DataGridViewColumnSortMode.NotSortable
                eColumna.ReadOnly = True
                eColumna.Width = 55

                Call agregarEstiloGrid_Titulos(Grid)

        End Select

    End Sub

    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Dim sTabla As String

        sTabla = Grid.Tag.ToString
        Select Case sTabla
            Case Me.DataGridView_1.Tag.ToString
                Me.DataGridView_1.Columns(0).HeaderText = ToUpperFirst(APLI_HIDRO_ITEM_POZO)
                Me.DataGridView_1.Columns(1).HeaderText = ToUpperFirst(APLI_GENE_ITEM_NOMBRE)
                Me.DataGridView_1.Columns(2).HeaderText = "UTM X"
                Me.DataGridView_1.Columns(3).HeaderText = "UTM Y"
                ' The Cota header takes two lines, and that fits within the 40-pixel header height
                ' set in marcaTendencia.
                Me.DataGridView_1.Columns(4).HeaderText = ToUpperFirst(APLI_HIDRO_ITEM_COTA) & vbNewLine & "(m.s.n.m.)"
        End Select

    End Sub

    ''' <summary>
    ''' Called from outside when a well's data changes. It finds the row whose Pozo equals the
    ''' well's IDE and refreshes the rest of the row. If no row matches, nothing changes.
    ''' </summary>
    Public Sub cambiaItemLista(ByVal eseItem As clsPozoEnsayo)
        Dim miFila As DataRow
        Dim i As Integer

        For i = 0 To miTabla.Rows.Count - 1
            miFila = miTabla.Rows(i)
            If (CInt(miFila.Item("Pozo")) = eseItem.IDE) Then
                miFila.BeginEdit()
                miFila.Item("Nombre") = eseItem.ToString
                miFila.Item("X_UTM") = eseItem.X_UTM
                miFila.Item("Y_UTM") = eseItem.Y_UTM
                miFila.Item("Cota") = eseItem.Cota
                miFila.EndEdit()
            End If
        Next i

    End Sub

    ''' <summary>
    ''' nIDE is looked up as a Pozo number. Find returns -1 when there is no match, and that fails
    ''' the range check. For any other grid, nIndex stays 0.
    ''' </summary>
    Private Sub cambiaLinea(ByVal miGrid As DataGridView, ByVal nIDE As Integer)
        Dim nIndex As Integer
        Dim eseItem As clsPozoEnsayo
        Dim i As Integer

        If miGrid Is DataGridView_1 Then
            nIndex = dv_1.Find(nIDE)
        End If

        If InterCerrado(0, nIndex, miGrid.Rows.Count - 1) Then
            miGrid.Select()
            miGrid.Rows(nIndex).Selected = True
            miGrid.CurrentCell = miGrid.Rows(nIndex).Cells(1)

            ' The Pozo value of the row minus 1 gives the list index. For example, Pozo 3 gives
            ' LosPozos(2), which is then announced through ActualItem.
            i = miGrid.Rows(nIndex).Cells(0).Value
            eseItem = eseProyecto.LosPozos(i - 1)
            If Not eseItem Is Nothing Then _
                RaiseEvent ActualItem(eseItem)

        End If
    End Sub

    ''' <summary>
    ''' Fixes the grid's look: full-row single selection, fixed header and row sizes, and
    ''' alternating row colours.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As System.Windows.Forms.DataGridView)
        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

            .ColumnHeadersHeight = 40
            .ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .RowHeadersWidth = 30
            .RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False

            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20

            .RowsDefaultCellStyle.SelectionBackColor = funDeclara.oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
            .RowsDefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(255, 236, 255, 221)
        End With
    End Sub

    ''' <summary>
    ''' Central handler for the toolbar buttons and double-click. k is the current row, i is the row
    ''' finally activated and j is the row count after the action. For example, choosing Nuevo with
    ''' 2 rows makes nuevoItem return 3, so i becomes 2 and j becomes 3.
    ''' </summary>
    Public Sub mnuPop(ByVal nIndex As Integer) Implements IFormuPop.mnuPop
        Dim i, j, k, nColumna As Integer
        Dim eseItem As clsPozoEnsayo

        j = Me.DataGridView_1.Rows.Count

        ' No current cell yet (a grid filled while hidden and not clicked) counts as row 0.
        k = If(j > 0 AndAlso Me.DataGridView_1.CurrentCell IsNot Nothing, Me.DataGridView_1.CurrentCell.RowIndex, 0)
        i = k

        nColumna = 1

        Select Case nIndex
            Case IFormuPop.tnPop.nBiNuevo
                i = nuevoItem(True) - 1
                j = j + 1
                Me.bHayCambios = True
            Case IFormuPop.tnPop.nBiVerPozo
                ' The well comes from the CurrencyManager position rather than from k. When there
                ' is no position, the result is -2, which is rejected.
                k = numItem() - 1
                If InterCerrado(0, k, eseProyecto.LosPozos.Count - 1) Then
                    eseItem = eseProyecto.LosPozos(k)
                    RaiseEvent VerPozo(eseItem)
                End If
            Case IFormuPop.tnPop.nBiQuitar
                ' When the removal succeeds, the row before it is activated. Removing the first
                ' row gives i = -1.
                If quitaItem(k) Then
                    i = k - 1
                    j = j - 1
                    Me.bHayCambios = True
                End If
            Case IFormuPop.tnPop.nBiQuitarTodos
                ' The project list, the table and the owner are cleared together. Nothing asks the
                ' user to confirm.
                eseProyecto.LosPozos.Clear()
                miTabla.Rows.Clear()
                RaiseEvent QuitarTodos()
                j = 0
                Me.bHayCambios = True
        End Select

        ' Whenever the grid ends up with no rows, including when this is called on an empty grid,
        ' a new well is created without opening it.
        If j = 0 Then
            i = nuevoItem(False) - 1
            j = j + 1
            Call cambiaLinea(Me.DataGridView_1, nIndex)
        End If

        ' Passes the target row and column 1 (Nombre) to activaCelda.
        Call activaCelda(Me.DataGridView_1, i, nColumna)

    End Sub

    Private Sub cmdBoton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBoton_21.Click, cmdBoton_14.Click, cmdBoton_12.Click, cmdBoton_11.Click
        Dim miBoton As ToolStripButton
        Dim nIndex As Integer

        miBoton = CType(sender, ToolStripButton)
        ' getIndex derives the tnPop option from the button name, so each button's name decides
        ' which action it runs.
        nIndex = getIndex(miBoton.Name)

        Call mnuPop(nIndex)
    End Sub

    Private Sub DataGridView_1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellContentClick
    End Sub

    Private Sub DataGridView_1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellDoubleClick
        ' A double-click anywhere opens the current well, found through numItem.
        Call mnuPop(IFormuPop.tnPop.nBiVerPozo)
    End Sub

    Private Sub DataGridView_1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting

        ' Only header cells (RowIndex -1) that carry a value are painted by pintaCabecera. Other
        ' cells use default painting.
        If e.Value Is Nothing Then
            Exit Sub
        End If

        If e.RowIndex = -1 Then
            e = pintaCabecera(e, Me.Font)
        End If

    End Sub

    ''' <summary>
    ''' While bHayCambios stays True, every loss of activation raises HeCambiado again, until
    ''' sacaDatos clears the flag.
    ''' </summary>
    Private Sub frmDatos_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        DataGridView_1.ClearSelection()

        If Me.bHayCambios Then RaiseEvent HeCambiado(Me)
        Call validar()
    End Sub

    Private Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Unless cerrarMe set the flag, the close is cancelled. A user close hides the form, and
        ' any other close reason is cancelled without hiding it.
        e.Cancel = Not bCerrarForm
        If bCerrarForm Then Exit Sub

        Select Case e.CloseReason
            Case CloseReason.UserClosing
                Hide()
        End Select
    End Sub

    Private Sub frmDatos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' cambiaIdioma runs before iniFormu, so the grid is not yet bound when the labels are
        ' translated. LocaPorDefecto comes from the constructor.
        Me.Size = New Size(450, 460)

        Me.Location = LocaPorDefecto

        Me.cmdBoton_12.Visible = False

        Call cambiaIdioma()
        Call iniFormu()

    End Sub

    Private Sub frmDatos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The table group fills the height left under the index label and the data group, minus 4
        ' pixels.
        Me.grpTabla.Height = Me.Height - (Me.lblIndice.Height + Me.grpDatos.Height + 4)
    End Sub

    Private Sub txtDatos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_10.GotFocus, txtDatos_18.GotFocus, txtDatos_17.GotFocus, txtDatos_16.GotFocus, txtDatos_15.GotFocus, txtDatos_14.GotFocus, txtDatos_13.GotFocus, txtDatos_12.GotFocus, txtDatos_11.GotFocus

        Dim miObjeto As TextBox = CType(sender, TextBox)

        ' The baseline text is captured only while editing is enabled, and that is the value
        ' LostFocus and TextChanged compare against.
        miObjeto.BackColor = funDeclara.oColorSelSi

        If Me.bMeMeto Then sTexto = miObjeto.Text
    End Sub

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_18.KeyPress, txtDatos_17.KeyPress, txtDatos_16.KeyPress, txtDatos_15.KeyPress, txtDatos_14.KeyPress, txtDatos_13.KeyPress, txtDatos_12.KeyPress, txtDatos_11.KeyPress, txtDatos_10.KeyPress

        Dim iTecla, nIndex As Integer

        Dim miObjeto As TextBox = CType(sender, TextBox)
        nIndex = getIndex(miObjeto.Name)

        iTecla = AscW(e.KeyChar)

        ' Only printable keys (code 32 and up) are filtered, and only the month and year fields
        ' are limited to digits.
        If iTecla >= 32 Then
            Select Case nIndex
                Case IFormuChild.tnCamposTexto.nFecha_Month, IFormuChild.tnCamposTexto.nFecha_Year
                    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
            End Select
        End If

        ' Enter is swallowed and sent on as Tab, so it moves focus to the next field.
        If iTecla = 13 Then
            e.Handled = True
            Call SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_18.LostFocus, txtDatos_17.LostFocus, txtDatos_16.LostFocus, txtDatos_15.LostFocus, txtDatos_14.LostFocus, txtDatos_13.LostFocus, txtDatos_12.LostFocus, txtDatos_11.LostFocus, txtDatos_10.LostFocus
        Dim miObjeto As TextBox = CType(sender, TextBox)
        Dim nIndex As Integer

        nIndex = getIndex(miObjeto.Name)

        ' controlValorCampo normalises the text using Orden and the field index before the
        ' comparison. A change made by normalisation alone therefore also counts as an edit.
        miObjeto.Text = controlValorCampo(Orden, nIndex, miObjeto.Text)
        miObjeto.BackColor = funDeclara.oColorSelNo

        If Me.bMeMeto And Not eseProyecto Is Nothing Then
            If sTexto <> miObjeto.Text Then
                Select Case nIndex
                    Case IFormuChild.tnCamposTexto.nNombreProyecto
                        eseProyecto.Nombre = txtDatos_10.Text
                        ' Only the name field raises CambiaNombre.
                        RaiseEvent CambiaNombre()

                    Case IFormuChild.tnCamposTexto.nLocalizacionProyecto
                        eseProyecto.sLocalizacion = txtDatos_11.Text

                    Case IFormuChild.tnCamposTexto.nResumenProyecto
                        eseProyecto.sResumen = txtDatos_12.Text

                    Case IFormuChild.tnCamposTexto.nContrata
                        eseProyecto.sContrata = txtDatos_13.Text

                    Case IFormuChild.tnCamposTexto.nDirector
                        eseProyecto.sDirector = txtDatos_14.Text

                    Case IFormuChild.tnCamposTexto.nEmpresa
                        eseProyecto.sEmpresa = txtDatos_15.Text

                    Case IFormuChild.tnCamposTexto.nFecha_Month
                        ' New Date throws for a month outside 1 to 12 or for a day the new month
                        ' lacks. For example, day 31 moved to month 4 fails, and the text then
                        ' reverts to the stored month. Non-numeric text leaves Fecha unchanged.
                        Try
                            If IsNumeric(miObjeto.Text) Then _
                                eseProyecto.Fecha = New Date(eseProyecto.Fecha.Year, CInt(txtDatos_16.Text), eseProyecto.Fecha.Day)
                        Catch ex As Exception
                            miObjeto.Text = eseProyecto.Fecha.Month.ToString
                        End Try

                    Case IFormuChild.tnCamposTexto.nFecha_Year
                        ' An invalid year throws and reverts the text to the stored year. So does
                        ' moving 29 February into a non-leap year.
                        Try
                            If IsNumeric(miObjeto.Text) Then _
                            eseProyecto.Fecha = New Date(CInt(txtDatos_17.Text), eseProyecto.Fecha.Month, eseProyecto.Fecha.Day)
                        Catch ex As Exception
                            miObjeto.Text = eseProyecto.Fecha.Year.ToString
                        End Try

                    Case IFormuChild.tnCamposTexto.nClave
                        eseProyecto.sClave = txtDatos_18.Text

                End Select
            End If
        End If

    End Sub

    Private Sub txtDatos_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_18.TextChanged, txtDatos_17.TextChanged, txtDatos_16.TextChanged, txtDatos_15.TextChanged, txtDatos_14.TextChanged, txtDatos_13.TextChanged, txtDatos_12.TextChanged, txtDatos_11.TextChanged, txtDatos_10.TextChanged
        Dim miObjeto As TextBox

        If Me.bMeMeto And Not eseProyecto Is Nothing Then
            miObjeto = CType(sender, TextBox)

            ' Marks the form dirty as soon as the text differs from its baseline, before LostFocus
            ' writes the value to the project.
            If sTexto <> miObjeto.Text Then
                bHayCambios = bHayCambios Or bMeMeto
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Panel hijo de la ventana principal (miPapa), en la posición miOrden y situado en andeAndo.
    ''' </summary>
    Public Sub New(ByVal miPapa As Form, ByVal miOrden As Integer, ByVal andeAndo As System.Drawing.Point)
        InitializeComponent()
        ' Index and Orden both start as miOrden. Orden is later passed to controlValorCampo, and
        ' the location is applied in Load.
        MdiParent = miPapa
        nIndice = miOrden
        nOrden = miOrden
        pAquiEstoy = andeAndo
    End Sub

End Class
