' Edits one clsPozoEnsayo (esePozo) in an MDI child form: text boxes, province, municipality and
' drilling-method combos, two check boxes, and a read-only grid listing its clsEnsayoSlug items.
' meteDatos fills the controls while the bMeMeto guard is off, so the change handlers skip the
' loading, and turns the guard on at the end. From then on each handler writes the edited value
' straight into esePozo and sets bHayCambios. The grid shows miTabla through the sorted view dv_1,
' and mnuPop keeps that table, esePozo.LosEnsayos and the owner (through events) in step when
' items are added, viewed or removed. Load must run iniFormu before any data arrives, because
' meteDatos clears miTabla, which only actualizaGrid creates.
Imports System.Data.OleDb
Imports funSLUG.funSlug
Imports funGene.funDeclara
Imports funGene.funADO
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports funDeclara
Imports funHidro
Imports funHidro.funDeclara
Imports funHidro.funHidro
Imports funSLUG.funDeclara
Imports funGene.funExcel
Imports funGene.funMates
Imports funGene.funExtensiones
Imports braraZo
Imports funTrasero

Friend Class frmDatosPozo
    Implements funGene.funDeclara.IFormuPop, funGene.funDeclara.IFormuChild

    Public Event HeCambiado As IFormuChild.HeCambiadoEventHandler Implements IFormuChild.HeCambiado
    Public Event CambiaNombre()
    Public Event CambiaPesta(ByVal nIndex As Integer)
    Public Event CambiaTabla(ByVal eseItem As clsPozoEnsayo)
    Public Event ActualItem(ByVal eseItem As clsEnsayoSlug)
    Public Event MeterItem(ByVal eseItem As clsEnsayoSlug, ByVal bVerItem As Boolean)
    Public Event QuitarItem(ByVal eseItem As clsEnsayoSlug)
    Public Event QuitarTodos()
    Public Event VerItem(ByVal eseItem As clsEnsayoSlug)

    ''' <summary>
    ''' Grid rows, one per ensayo, with columns Item, Nombre, Fecha, TramoDesde and TramoHasta. Item
    ''' holds the row's 1-based position, and other methods use that position minus one as the index
    ''' into esePozo.LosEnsayos.
    ''' </summary>
    Private miTabla As System.Data.DataTable
    ''' <summary>
    ''' Default view of miTabla, sorted on Item so that Find can look rows up by item number. It is
    ''' the grid's DataSource and the key of its CurrencyManager.
    ''' </summary>
    Private dv_1 As System.Data.DataView

    ''' <summary>
    ''' Province lookup table bound to cmbDatos_1. tablaMun holds the municipalities of the selected
    ''' province and is bound to cmbDatos_2.
    ''' </summary>
    Private tablaPro As DataTable
    Private tablaMun As DataTable

    Private eseProyecto As clsProyectoSlugTest
    Private esePozo As clsPozoEnsayo

    Private nIndice As Integer
    Private nOrden As Integer

    ''' <summary>
    ''' Set by every edit handler. It is cleared after a load and by sacaDatos, and raised to the
    ''' owner as HeCambiado when the form is deactivated.
    ''' </summary>
    Private bHayCambios As Boolean
    Public Property HayCambios As Boolean Implements IFormuChild.HayCambios
        Get
            Return bHayCambios
        End Get
        Set(ByVal value As Boolean)
            bHayCambios = value
        End Set
    End Property

    ''' <summary>
    ''' Guard for the change handlers. It is False while meteDatos fills the controls and while
    ''' cmbDatos_2 is being rebound, so those programmatic changes are not written back to esePozo.
    ''' It is True during normal editing.
    ''' </summary>
    Private bMeMeto As Boolean

    Private nOpcion As Integer
    Private pAquiEstoy As Point

    Public Property Index() As Integer Implements IFormuChild.Index
        Get
            Return nIndice
        End Get
        Set(ByVal Value As Integer)
            nIndice = Value
        End Set
    End Property
    Public Property LocaPorDefecto As Point Implements IFormuChild.LocaPorDefecto
        Get
            Return pAquiEstoy
        End Get
        Set(value As Point)
            pAquiEstoy = value
        End Set
    End Property
    Public Property MeMeto() As Boolean Implements funGene.funDeclara.IFormuChild.MeMeto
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

    ''' <summary>
    ''' Setting Pozo does not just store the object. It reloads every control and the grid from the
    ''' new value through meteDatos.
    ''' </summary>
    Public Property Pozo() As clsPozoEnsayo
        Get
            Return esePozo
        End Get
        Set(ByVal value As clsPozoEnsayo)
            meteDatos(value)
        End Set
    End Property
    Public ReadOnly Property Proyecto() As clsProyecto Implements funGene.funDeclara.IFormuChild.Proyecto
        Get
            Return eseProyecto
        End Get
    End Property

    Public Property Nombre As String Implements funGene.funDeclara.IFormuChild.Nombre
    Public Property Texto As String Implements funGene.funDeclara.IFormuChild.Texto

    Private colorCeldaFija As Color
    ''' <summary>
    ''' Text a box held when it got focus (captured only while bMeMeto is set). LostFocus and
    ''' TextChanged compare against it to decide whether anything was really edited.
    ''' </summary>
    Private sTexto As String

    ''' <summary>
    ''' Only cerrarMe sets this. FormClosing cancels every close while it is False.
    ''' </summary>
    Private bCerrarForm As Boolean
    ''' <summary>
    ''' Reloads every caption in the current application language. Setting CurrentUICulture first
    ''' makes the ResourceManager return strings for that culture. The drilling-method combo is
    ''' rebuilt with translated texts and keeps its selected position. Any failure is reported
    ''' through idiomaError instead of being thrown.
    ''' </summary>
    Public Sub cambiaIdioma() Implements IFormuChild.cambiaIdioma
        Try
            Dim manejador As New Resources.ResourceManager(GetType(frmDatosPozo))
            Dim nPos As Integer
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(idiomaAplicacion)

            Me.Text = manejador.GetString("titulo")

            lblIndice_1.Text = APLI_GENE_ITEM_PROYECTO.ToUpperFirst
            lblIndice_3.Text = APLI_HIDRO_ITEM_POZO.ToUpperFirst

            grpDatos.Text = manejador.GetString("grp_1")
            lblRotulo_1.Text = manejador.GetString("lbl_1")
            GroupBox4.Text = manejador.GetString("coordena")
            Label10.Text = manejador.GetString("cota")
            lblRotulo_2.Text = APLI_HIDRO_PROVINCIA.ToUpperFirst
            lblRotulo_3.Text = APLI_HIDRO_MUNICIPIO.ToUpperFirst
            lblRotulo_4.Text = APLI_GENE_ITEM_NOMBRE.ToUpperFirst
            lblRotulo_5.Text = manejador.GetString("lbl_5")
            lblRotulo_6.Text = APLI_HIDRO_ITEM_PROFUN.ToUpperFirst
            lblRotulo_7.Text = manejador.GetString("lbl_7")
            lblRotulo_8.Text = manejador.GetString("lbl_8")
            lblRotulo_9.Text = manejador.GetString("lbl_2")
            lblRotulo_10.Text = manejador.GetString("lbl_10")

            grpTabla.Text = manejador.GetString("grp_2")
            cmdBoton_11.ToolTipText = manejador.GetString("cmd11")
            cmdBoton_12.ToolTipText = manejador.GetString("cmd12")
            cmdBoton_14.ToolTipText = manejador.GetString("cmd14")
            cmdBoton_21.ToolTipText = manejador.GetString("cmd21")

            ' On the first call from Load the grid has no DataSource yet, so its titles are set
            ' later by agregarEstiloDataGrid.
            If DataGridView_1.DataSource IsNot Nothing Then
                agregarEstiloGrid_Titulos(DataGridView_1)
            End If

            'cmbDatos_3
            If cmbDatos_3.Items.Count > 0 Then
                ' The position is remembered before Items.Clear, so the same entry can be selected
                ' again once the list is rebuilt in the new language. For example, a selection at
                ' index 2 is index 2 again afterwards.
                nPos = cmbDatos_3.SelectedIndex
            Else
                nPos = -1
            End If

            cmbDatos_3.Items.Clear()

            Dim meVal As metodo_perforacion
            Dim eseItem As vTipoDuplo
            ' One vTipoDuplo per metodo_perforacion value, pairing the value with its text.
            ' cmbDatos_3_SelectedIndexChanged later reads the value back through nIDE.
            For Each meVal In System.Enum.GetValues(GetType(metodo_perforacion))
                eseItem = New vTipoDuplo(meVal, funHidro.funDeclara.EnumToString(meVal))
                cmbDatos_3.Items.Add(eseItem)
            Next

            If cmbDatos_3.Items.Count > 0 And nPos > -1 Then
                cmbDatos_3.SelectedIndex = nPos
            End If

        Catch ex As Exception
            idiomaError(idiomaAplicacion)
        End Try
    End Sub

    ''' <summary>
    ''' Setting bCerrarForm first is what lets FormClosing allow the close. Without it the form
    ''' would only hide.
    ''' </summary>
    Public Sub cerrarMe() Implements IFormuChild.cerrarMe
        Try
            bCerrarForm = True
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    Public Function comprobar() As Boolean Implements IFormuChild.comprobar

        Return True
    End Function

    Public Sub habilitaMe(ByVal bSi As Boolean) Implements IFormuChild.habilitaMe
        Me.Enabled = bSi
    End Sub

    ''' <summary>
    ''' Called from Load after cambiaIdioma. It caps input lengths, binds the province list and
    ''' builds the empty grid. The Tag must be set before actualizaGrid, because the table name and
    ''' the style routines' tag check both come from it.
    ''' </summary>
    Public Sub iniFormu() Implements IFormuChild.iniFormu
        Dim miQuery As String

        txtDatos_20.MaxLength = 4
        txtDatos_21.MaxLength = 1
        txtDatos_22.MaxLength = 4

        ' In txtDatos_LostFocus, box 2 feeds X_UTM, box 3 feeds Y_UTM and box 5 feeds Huso. So X
        ' takes up to 6 characters, Y up to 7 and Huso up to 2. Boxes 20 to 22 (Hoja, Octante,
        ' Punto) take 4, 1 and 4.
        txtDatos_2.MaxLength = 6
        txtDatos_3.MaxLength = 7
        txtDatos_5.MaxLength = 2

        ' Both queries run through SacaTabla against the database file oArchiBD. When it returns
        ' Nothing the combo is simply left unbound.
        miQuery = "SELECT [C_PROV],[DESCRI] FROM PROV ORDER BY [C_PROV];"
        tablaPro = SacaTabla(miQuery, oArchiBD.NombreCompleto, 0, "")

        If tablaPro IsNot Nothing Then
            cmbDatos_1.DataSource = tablaPro
            cmbDatos_1.DisplayMember = "DESCRI"
            cmbDatos_1.ValueMember = "C_PROV"
        End If

        DataGridView_1.Tag = "Ensayos"
        actualizaGrid()

        bHayCambios = False
    End Sub

    ''' <summary>
    ''' Only the project's first entry in LosPozos is shown. The change flag is cleared again after
    ''' the load.
    ''' </summary>
    Public Function meteDatos(ByVal miProyecto As clsProyecto) As Boolean Implements funGene.funDeclara.IFormuChild.meteDatos
        eseProyecto = miProyecto

        meteDatos(eseProyecto.LosPozos(0))
        bHayCambios = False

        Return True
    End Function
    ''' <summary>
    ''' Copies every field of miPozo into the controls, then refills the grid with its items.
    ''' bMeMeto is cleared at the start so the change handlers fired by these assignments do not
    ''' write back. It is set True at the end, and bHayCambios is reset because some handlers still
    ''' run during the load. miTabla must already exist, so iniFormu has to have run first.
    ''' </summary>
    Private Function meteDatos(ByVal miPozo As clsPozoEnsayo) As Boolean
        esePozo = miPozo

        bMeMeto = False

        txtDatos_0.Text = esePozo.Nombre
        txtDatos_10.Text = esePozo.Paraje
        txtDatos_20.Text = esePozo.Hoja
        txtDatos_21.Text = esePozo.Octante
        txtDatos_22.Text = esePozo.Punto

        ' Coordinates under 100000 are shown as an empty box rather than a number. A stored 0
        ' gives "", while 450000 gives "450000". The same rule applies to Y just below.
        If esePozo.X_UTM < 100000 Then
            txtDatos_2.Text = ""
        Else
            txtDatos_2.Text = esePozo.X_UTM.ToString
        End If

        If esePozo.Y_UTM < 100000 Then
            txtDatos_3.Text = ""
        Else
            txtDatos_3.Text = esePozo.Y_UTM.ToString
        End If

        txtDatos_4.Text = esePozo.Cota.ToString

        ' A Huso that InterCerrado rejects for the bounds 1 and 60 is shown empty. This runs
        ' before actualizaGeograficas, which needs all three boxes filled.
        If Not InterCerrado(1, CInt(esePozo.Huso), 60) Then
            txtDatos_5.Text = ""
        Else
            txtDatos_5.Text = esePozo.Huso.ToString
        End If
        actualizaGeograficas()

        If cmbDatos_1.Items.Count > 0 Then
            cmbDatos_1.SelectedIndex = -1
            bMeMeto = True
            cmbDatos_1.SelectedValue = esePozo.Provincia
            bMeMeto = False
            If cmbDatos_2.Items.Count > 0 And cmbDatos_1.SelectedIndex >= 0 Then
                cmbDatos_2.SelectedValue = esePozo.Municipio
            End If
        End If
        If cmbDatos_3.Items.Count > 0 Then
            Dim item As New vTipoDuplo(esePozo.MetodoPerforacion, funHidro.funDeclara.EnumToString(esePozo.MetodoPerforacion))
            cmbDatos_3.SelectedItem = item
        End If
        txtDatos_1.Text = esePozo.Profundidad.ToString

        txtDatos_6.Text = esePozo.nDiamPerMin.ToString
        txtDatos_7.Text = esePozo.nDiamPerMax.ToString
        txtDatos_8.Text = esePozo.nDiamTubMin.ToString
        txtDatos_9.Text = esePozo.nDiamTubMax.ToString

        chkDatos_1.Checked = esePozo.bEngravillado
        chkDatos_2.Checked = esePozo.bTerminado

        txtDatos_12.Text = esePozo.Observaciones

        ' Rows are re-added in LosEnsayos order, so meteItem numbers them 1, 2, 3 and so on. This
        ' keeps Item minus one equal to the list index.
        miTabla.Clear()

        Dim oItem As clsEnsayoSlug
        For Each oItem In esePozo.LosEnsayos
            meteItem(oItem)
        Next

        bMeMeto = True
        bHayCambios = False

        Return True
    End Function

    ''' <summary>
    ''' The form's flag is ORed into the project's flag, so a change already recorded on the project
    ''' is never cleared here. The local flag is then reset.
    ''' </summary>
    Public Function sacaDatos() As funGene.clsProyecto Implements funGene.funDeclara.IFormuChild.sacaDatos
        eseProyecto.HayCambios = eseProyecto.HayCambios Or bHayCambios
        bHayCambios = False
        Return eseProyecto
    End Function

    Public Function validar() As Boolean Implements funGene.funDeclara.IFormuChild.validar

        Return True
    End Function

#Region "Deteccion de grupo"
    ''' <summary>
    ''' Appends one grid row for eseItem. Its Item is the row count before the insert plus one, so
    ''' the first row gets 1 and the fourth gets 4.
    ''' </summary>
    Private Sub meteItem(ByVal eseItem As clsEnsayoSlug)
        Dim miReg As DataRow
        Dim nReg As Integer

        nReg = miTabla.Rows.Count
        miReg = miTabla.NewRow
        miReg.Item("Item") = nReg + 1
        miReg.Item("Nombre") = eseItem.Nombre
        ' The column is typed Date, so the date is stored directly and only the day is kept.
        miReg.Item("Fecha") = eseItem.FechaInicio.Date
        miReg.Item("TramoDesde") = eseItem.nIniTramo
        miReg.Item("TramoHasta") = eseItem.nFinTramo

        miTabla.Rows.Add(miReg)
        miReg = Nothing
    End Sub

    ''' <summary>
    ''' Collects the Item numbers of the selected grid rows. With MultiSelect off this is at most
    ''' one number.
    ''' </summary>
    Private Function multiItem() As List(Of Integer)
        Dim lista As List(Of Integer)

        lista = New List(Of Integer)
        For Each oFila As DataGridViewRow In DataGridView_1.Rows
            If oFila.Selected Then
                lista.Add(CInt(oFila.Cells(0).Value))
            End If
        Next
        Return lista
    End Function

#Region "Pasos en el proceso Agregar / Quitar Item"
    ''' <summary>
    ''' Creates a new ensayo for esePozo, named with the running count. For example, with 3 rows it
    ''' is called "&lt;name&gt; 4". The row is added to the grid first, then the object to esePozo,
    ''' and the owner is told through MeterItem. The grid then moves to the item's IDE, and the IDE
    ''' is returned.
    ''' </summary>
    Private Function nuevoItem(ByVal bVerItem As Boolean) As Integer
        Dim nUltimo As Integer
        Dim eItem As clsEnsayoSlug
        Dim nIDE As Integer

        nUltimo = miTabla.Rows.Count + 1

        eItem = New clsEnsayoSlug(esePozo)
        eItem.Nombre = APLI_SLUG_NOMBRE_ENSAYO.ToUpperFirst & " " & nUltimo.ToString

        ' Straight into the table, with AllowNew left off: reopening it around the insertion left
        ' the grid rows without cells under Mono.
        meteItem(eItem)
        esePozo.AddEnsayo(eItem)

        RaiseEvent MeterItem(eItem, bVerItem)
        nIDE = eItem.IDE

        cambiaLinea(DataGridView_1, nIDE)

        Return nIDE
    End Function

    ''' <summary>
    ''' Reads the row the grid's CurrencyManager points at (the current record of dv_1) and returns
    ''' that row's Item number. It returns -1 when there is no current record.
    ''' </summary>
    Private Function numItem() As Integer
        Dim oFila As DataGridViewRow
        Dim nIDE As Integer
        Dim cm As CurrencyManager

        cm = CType(DataGridView_1.BindingContext(dv_1), CurrencyManager)
        If cm.Position >= 0 Then
            oFila = DataGridView_1.Rows(cm.Position)
            nIDE = CInt(oFila.Cells(0).Value)

            Return nIDE
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' nIndex is a 0-based row index, used for both the table row and LosEnsayos, which relies on
    ''' both being in the same order. The user confirms with a Yes/No box. Only on Yes is the row
    ''' removed, the rest renumbered, the item removed from esePozo and QuitarItem raised. The
    ''' result is True only when something was removed.
    ''' </summary>
    Private Function quitaItem(ByVal nIndex As Integer) As Boolean
        Dim sMsj As String
        Dim eResp As MsgBoxResult
        Dim eseItem As clsEnsayoSlug

        If InterCerrado(0, nIndex, miTabla.Rows.Count - 1) Then
            eseItem = esePozo.LosEnsayos(nIndex)
            sMsj = APLI_TRASERO_AVISO105_1b & eseItem.Nombre & _
                APLI_TRASERO_AVISO105_2
            eResp = MsgBox(sMsj, MsgBoxStyle.YesNo + MsgBoxStyle.Question, APLI_GENE_ITEM_CONFIRMAR)
            If eResp = MsgBoxResult.Yes Then
                miTabla.Rows.RemoveAt(nIndex)
                renumeraItems()
                esePozo.RemoveEnsayo(eseItem)

                RaiseEvent QuitarItem(eseItem)
                If miTabla.Rows.Count > 0 Then
                    cambiaLinea(DataGridView_1, nIndex)
                End If

                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Rewrites Item as position plus one after a removal. Removing the first of three rows turns
    ''' the remaining items 2 and 3 into 1 and 2, so they match LosEnsayos indices again.
    ''' </summary>
    Private Function renumeraItems() As Boolean
        Dim nReg As Integer

        Dim miReg As DataRow
        For nReg = 0 To miTabla.Rows.Count - 1
            miReg = miTabla.Rows(nReg)
            miReg.BeginEdit()
            miReg.Item("Item") = nReg + 1
            miReg.EndEdit()
        Next nReg

        Return True
    End Function
#End Region

    ''' <summary>
    ''' Builds a fresh DataSet and table named after the grid Tag, and binds its default view to the
    ''' grid. The view forbids delete, edit and new rows, so rows change only through miTabla in
    ''' code. Sorting on Item is what lets dv_1.Find in cambiaLinea look rows up by item number.
    ''' </summary>
    Private Sub actualizaGrid()
        Dim ds As DataSet
        ds = New DataSet("MiDataSet")

        miTabla = New DataTable(DataGridView_1.Tag.ToString)
        miTabla.Columns.Add("Item", GetType(Integer))
        miTabla.Columns.Add("Nombre", GetType(String))
        miTabla.Columns.Add("Fecha", GetType(Date))
        miTabla.Columns.Add("TramoDesde", GetType(Single))
        miTabla.Columns.Add("TramoHasta", GetType(Single))

        ds.Tables.Add(miTabla)

        marcaTendencia(DataGridView_1)

        dv_1 = ds.Tables(DataGridView_1.Tag.ToString).DefaultView
        dv_1.AllowDelete = False
        dv_1.AllowEdit = False
        dv_1.AllowNew = False
        dv_1.Sort = "Item"

        DataGridView_1.DataSource = dv_1
        agregarEstiloDataGrid(DataGridView_1)

        ds = Nothing
    End Sub
    ''' <summary>
    ''' Styles the five columns by position, in the same order actualizaGrid adds them (Item,
    ''' Nombre, Fecha, TramoDesde, TramoHasta). Column 0 is the only one that can still be sorted.
    ''' Everything is read-only. The titles are applied last.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        Dim oColumn As DataGridViewColumn
        Dim sTag As String = Grid.Tag.ToString
        Dim nColumna As Integer = 0

        If sTag = DataGridView_1.Tag.ToString Then
            'Item
            oColumn = DataGridView_1.Columns(nColumna)
            oColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oColumn.ReadOnly = True
            oColumn.Width = 50

            'Nombre
            nColumna += 1
            oColumn = DataGridView_1.Columns(nColumna)
            oColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            oColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            oColumn.ReadOnly = True
            oColumn.Width = 145

            'Fecha
            nColumna += 1
            oColumn = DataGridView_1.Columns(nColumna)
            oColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            oColumn.ReadOnly = True
            oColumn.Width = 75

            'TramoDesde
            nColumna += 1
            oColumn = DataGridView_1.Columns(nColumna)
            oColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            oColumn.ReadOnly = True
            oColumn.Width = 60

            'TramoHasta
            nColumna += 1
            oColumn = DataGridView_1.Columns(nColumna)
            oColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            oColumn.ReadOnly = True
            oColumn.Width = 60

            agregarEstiloGrid_Titulos(Grid)
        End If
    End Sub
    ''' <summary>
    ''' Sets localized titles by column position. The two interval columns get a second line with
    ''' "(m)", which the 40-pixel header height set in marcaTendencia leaves room for.
    ''' </summary>
    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Dim sTag As String = Grid.Tag.ToString
        Dim nColumna As Integer = 0

        If sTag = DataGridView_1.Tag.ToString Then
            DataGridView_1.Columns(nColumna).HeaderText = APLI_SLUG_ITEM_ENSAYO.ToUpperFirst
            nColumna += 1

            DataGridView_1.Columns(nColumna).HeaderText = APLI_GENE_ITEM_NOMBRE.ToUpperFirst
            nColumna += 1

            DataGridView_1.Columns(nColumna).HeaderText = APLI_TRASERO_ITEM_FECHA.ToUpperFirst
            nColumna += 1

            DataGridView_1.Columns(nColumna).HeaderText = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst & vbNewLine & "(m)"
            nColumna += 1

            DataGridView_1.Columns(nColumna).HeaderText = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst & vbNewLine & "(m)"
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the row whose Item equals eseItem.IDE with the object's current name, start day
    ''' and interval. Rows with any other Item are left unchanged.
    ''' </summary>
    Public Sub cambiaItemLista(ByVal eseItem As clsEnsayoSlug)
        Dim nReg As Integer

        Dim miReg As DataRow
        For nReg = 0 To miTabla.Rows.Count - 1
            miReg = miTabla.Rows(nReg)
            If CInt(miReg.Item("Item")) = eseItem.IDE Then
                miReg.BeginEdit()
                miReg.Item("Nombre") = eseItem.Nombre
                miReg.Item("Fecha") = eseItem.FechaInicio.Date
                miReg.Item("TramoDesde") = eseItem.nIniTramo
                miReg.Item("TramoHasta") = eseItem.nFinTramo
                miReg.EndEdit()
            End If
        Next nReg
    End Sub
    ''' <summary>
    ''' Looks the number up on the Item sort key with dv_1.Find, which returns -1 when there is no
    ''' match. For a valid row it selects the row, puts the current cell on the Nombre column, and
    ''' raises ActualItem for the LosEnsayos entry at that row's Item minus one.
    ''' </summary>
    Private Sub cambiaLinea(ByVal miGrid As DataGridView, ByVal nIDE As Integer)
        Dim nRow As Integer
        If miGrid Is DataGridView_1 Then nRow = dv_1.Find(nIDE)

        If InterCerrado(0, nRow, miGrid.Rows.Count - 1) Then
            Dim eseItem As clsEnsayoSlug
            Dim nIDe2 As Integer

            miGrid.Select()
            miGrid.Rows.Item(nRow).Selected = True
            miGrid.CurrentCell = miGrid.Rows.Item(nRow).Cells(1)
            nIDe2 = miGrid.Rows.Item(nRow).Cells(0).Value
            eseItem = esePozo.LosEnsayos(nIDe2 - 1)
            If Not eseItem Is Nothing Then
                RaiseEvent ActualItem(eseItem)
            End If

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Sets the shared look: full-row single selection, fixed header and row sizes, and alternating
    ''' row colours. The 40-pixel header height holds the two-line interval titles.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As Windows.Forms.DataGridView)
        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

            .ColumnHeadersHeight = 40
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .RowHeadersWidth = 30
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False

            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20

            .RowsDefaultCellStyle.SelectionBackColor = oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke

            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 236, 255, 221)
        End With
    End Sub

    ''' <summary>
    ''' Runs the grid commands by number: 11 adds, 13 shows the current item, 14 deletes, and 21
    ''' deletes all. cmdBoton_Click and the grid double-click both feed this method. Whenever the
    ''' grid ends up empty, a new item is created at once, so the list never stays empty. At the end
    ''' activaCelda puts the cursor on row nDestino, column 1.
    ''' </summary>
    Public Sub mnuPop(ByVal nIndex As Integer) Implements IFormuPop.mnuPop
        Dim eseItem As clsEnsayoSlug
        Dim nCol As Integer
        Dim nDestino As Integer
        Dim nTot As Integer
        Dim nFil As Integer

        nTot = DataGridView_1.Rows.Count()
        ' CurrentCell is Nothing on an empty grid, and under Mono also on a grid filled while hidden
        ' until a cell is clicked; the row index is then 0.
        nFil = If(nTot > 0 AndAlso DataGridView_1.CurrentCell IsNot Nothing, DataGridView_1.CurrentCell.RowIndex, 0)
        nDestino = nFil
        nCol = 1

        Select Case nIndex
            'agregar
            Case 11
                ' nuevoItem returns the new item's IDE, so the target row is that number minus
                ' one.
                nDestino = nuevoItem(True) - 1
                nTot += 1
                bHayCambios = True

            'ver
            Case 13
                ' numItem returns a 1-based Item number, or -1 with no current record. The
                ' InterCerrado check below decides whether VerItem is raised.
                nFil = numItem() - 1

                If InterCerrado(0, nFil, esePozo.LosEnsayos.Count - 1) Then
                    eseItem = esePozo.LosEnsayos(nFil)
                    RaiseEvent VerItem(eseItem)
                End If

            'eliminar
            Case 14
                If quitaItem(nFil) Then
                    ' After a deletion the cursor goes to the row above. Deleting row 2 of 3, for
                    ' example, targets row 1 and leaves nTot at 2.
                    nDestino = nFil - 1
                    nTot -= 1
                    bHayCambios = True
                End If

            'eliminartodos
            Case 21
                ' Both the object list and the grid table are emptied. nTot then becomes 0, which
                ' triggers the automatic new item below.
                esePozo.LosEnsayos.Clear()
                miTabla.Rows.Clear()

                RaiseEvent QuitarTodos()
                nTot = 0
                bHayCambios = True
        End Select

        If nTot = 0 Then
            nDestino = nuevoItem(False) - 1
            nTot += 1
            cambiaLinea(DataGridView_1, nIndex)
        End If

        activaCelda(DataGridView_1, nDestino, nCol)
    End Sub

    ''' <summary>
    ''' The label is filled only when the X, Y and Huso boxes are all non-empty. Each is read with
    ''' Val and CInt, and the hemisphere is always passed as "N". For example, "450000", "4400000"
    ''' and "30" become 450000, 4400000 and 30.
    ''' </summary>
    Private Sub actualizaGeograficas()
        If txtDatos_2.Text <> "" And txtDatos_3.Text <> "" And txtDatos_5.Text <> "" Then
            lblGeogra.Text = pasaUTMaGEO(CInt(Val(txtDatos_2.Text)), CInt(Val(txtDatos_3.Text)), CInt(Val(txtDatos_5.Text)), "N")
        Else
            lblGeogra.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Box 1 sets bEngravillado and box 2 sets bTerminado. Because this code runs only when bMeMeto
    ''' is True, the OrElse always leaves the change flag True.
    ''' </summary>
    Private Sub chkDatos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_2.CheckedChanged, chkDatos_1.CheckedChanged
        Dim nIndex As Integer

        If bMeMeto And Not esePozo Is Nothing Then
            Dim chkActivo As CheckBox = DirectCast(sender, CheckBox)
            nIndex = getIndex(chkActivo.Name)
            Select Case nIndex
                Case 1 'Engravillado
                    esePozo.bEngravillado = chkActivo.Checked

                Case 2 'Entubado
                    esePozo.bTerminado = chkActivo.Checked

            End Select
            bHayCambios = bHayCambios OrElse bMeMeto
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected province's municipalities and stores the province code. Single quotes in
    ''' the code are doubled so it stays one string literal in the query. bMeMeto is False while
    ''' cmbDatos_2 is rebound, so the SelectedIndexChanged that rebinding raises does not store a
    ''' municipality. It is True again before the province is saved.
    ''' </summary>
    Private Sub cmbDatos_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_1.SelectedIndexChanged
        Dim miCodigo As String
        Dim miQuery As String

        If bMeMeto Then
            miCodigo = cmbDatos_1.SelectedValue

            miQuery = "SELECT [C_TM],[DESCRI] FROM TM "
            miQuery = miQuery & "WHERE [C_PROV] = '" & Replace(miCodigo, "'", "''") & "' "
            miQuery = miQuery & "ORDER BY [C_TM];"

            tablaMun = SacaTabla(miQuery, oArchiBD.NombreCompleto, 0, "")
            bMeMeto = False
            If tablaMun IsNot Nothing Then
                cmbDatos_2.DataSource = tablaMun
                cmbDatos_2.DisplayMember = "DESCRI"
                cmbDatos_2.ValueMember = "C_TM"
            End If
            bMeMeto = True

            esePozo.Provincia = miCodigo
            bHayCambios = bHayCambios OrElse bMeMeto
        End If
    End Sub
    ''' <summary>
    ''' Stores the municipality code only during user editing. Rebinding from the province handler
    ''' is skipped by the guard.
    ''' </summary>
    Private Sub cmbDatos_2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_2.SelectedIndexChanged
        If bMeMeto Then
            esePozo.Municipio = cmbDatos_2.SelectedValue
            bHayCambios = bHayCambios OrElse bMeMeto
        End If
    End Sub
    ''' <summary>
    ''' Takes the enum value held in the selected vTipoDuplo's nIDE as the drilling method.
    ''' </summary>
    Private Sub cmbDatos_3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_3.SelectedIndexChanged
        Dim item As vTipoDuplo
        If bMeMeto Then
            item = DirectCast(cmbDatos_3.SelectedItem, vTipoDuplo)
            esePozo.MetodoPerforacion = item.nIDE

            bHayCambios = bHayCambios OrElse bMeMeto
        End If
    End Sub

    ''' <summary>
    ''' The number getIndex returns for the button name is passed on as the mnuPop command. The four
    ''' wired buttons map to commands 11, 12, 14 and 21.
    ''' </summary>
    Private Sub cmdBoton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBoton_12.Click, cmdBoton_14.Click, cmdBoton_21.Click, cmdBoton_11.Click
        Dim nIndice As Integer
        Dim cmdBoton As ToolStripButton = DirectCast(sender, ToolStripButton)
        nIndice = getIndex(cmdBoton.Name)

        mnuPop(nIndice)
    End Sub

    Private Sub DataGridView_1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellContentClick
    End Sub
    ''' <summary>
    ''' A double-click anywhere in the grid runs command 13, which shows the current item.
    ''' </summary>
    Private Sub DataGridView_1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellDoubleClick
        mnuPop(13)
    End Sub
    ''' <summary>
    ''' Only header cells (row index -1) that have a value are drawn by pintaCabecera.
    ''' </summary>
    Private Sub DataGridView_1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        If e.Value Is Nothing Then
            Exit Sub
        End If

        If e.RowIndex = -1 Then
            e = pintaCabecera(e, Me.Font)
        End If
    End Sub

    ''' <summary>
    ''' Leaving the form clears the grid selection and, if anything was edited, tells the owner
    ''' through HeCambiado. The flag itself is kept until sacaDatos clears it.
    ''' </summary>
    Private Sub frmDatos_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        DataGridView_1.ClearSelection()

        If bHayCambios Then
            RaiseEvent HeCambiado(Me)
        End If

        validar()
    End Sub

    ''' <summary>
    ''' Unless cerrarMe started the close, the close is always cancelled. A user close hides the
    ''' form so it can be shown again later. Closes for any other reason leave the form as it is.
    ''' </summary>
    Private Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = Not bCerrarForm

        If Not bCerrarForm Then
            Select Case e.CloseReason
                Case CloseReason.UserClosing
                    Me.Hide()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Sizes and places the form, then runs cambiaIdioma before iniFormu. The captions and the
    ''' drilling-method list therefore exist before the grid is built.
    ''' </summary>
    Private Sub frmDatos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Size = New Size(450, 460)
        Me.Location = LocaPorDefecto
        cmdBoton_12.Visible = False

        cambiaIdioma()

        iniFormu()
    End Sub

    Private Sub frmDatosPozo_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' The test group takes whatever height is left below the title panel and the data group.
        ' If those were 30 and 300 high in a 460-high form, it would get 460 - 334 = 126.
        grpTabla.Height = Me.Height - (panTitulo.Height + grpDatos.Height + 4)
    End Sub

    ''' <summary>
    ''' Highlights the box that has focus. During normal editing it also records the text it held,
    ''' for the change checks in LostFocus and TextChanged.
    ''' </summary>
    Private Sub txtDatos_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_9.GotFocus, txtDatos_8.GotFocus, txtDatos_7.GotFocus, txtDatos_6.GotFocus, _
            txtDatos_5.GotFocus, txtDatos_4.GotFocus, txtDatos_3.GotFocus, txtDatos_22.GotFocus, txtDatos_21.GotFocus, txtDatos_20.GotFocus, txtDatos_2.GotFocus, txtDatos_12.GotFocus, txtDatos_10.GotFocus, _
            txtDatos_1.GotFocus, txtDatos_0.GotFocus

        Dim txtActivo As TextBox = DirectCast(sender, TextBox)

        txtActivo.BackColor = oColorSelSi
        If bMeMeto Then
            sTexto = txtActivo.Text
        End If
    End Sub
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_9.KeyPress, txtDatos_8.KeyPress, txtDatos_7.KeyPress, txtDatos_6.KeyPress, _
            txtDatos_3.KeyPress, txtDatos_22.KeyPress, txtDatos_21.KeyPress, txtDatos_20.KeyPress, txtDatos_2.KeyPress, txtDatos_12.KeyPress, txtDatos_10.KeyPress, txtDatos_1.KeyPress, txtDatos_0.KeyPress, txtDatos_4.KeyPress, txtDatos_5.KeyPress

        Dim nChar As Integer
        Dim nIndex As Integer
        Dim txtActivo As TextBox

        txtActivo = DirectCast(sender, TextBox)
        nIndex = getIndex(txtActivo.Name)
        nChar = AscW(e.KeyChar)
        ' Keys below 32, such as backspace, pass unfiltered. Boxes 1 and 4 accept digits with one
        ' decimal separator. Boxes 2, 3, 5 to 9 and 21 accept digits through limitaTeclas, and
        ' boxes 20 and 22 through limitaTeclasSolo. Boxes 0, 10 and 12 accept any text.
        If nChar >= 32 Then
            Select Case nIndex
                Case 1, 4 'numero + un separador decimal
                    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
                Case 2, 3, 5, 6, 7, 8, 9, 21
                    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")

                Case 20, 22
                    e = limitaTeclasSolo(sender, e, RestriccionTeclas.Solo_numeros, "")

            End Select
        End If

        ' Enter is swallowed and turned into Tab, so it moves to the next field instead of being
        ' typed.
        If nChar = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' The text is first passed through controlValorCampo with the form's Orden and the box number,
    ''' and the result replaces the box contents. Only when it differs from the text recorded at
    ''' focus is it written to the matching esePozo property. Name, Hoja, Octante and Punto changes
    ''' raise CambiaNombre. X, Y and Cota raise CambiaTabla. X, Y and Huso also refresh the
    ''' lblGeogra text.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_9.LostFocus, txtDatos_8.LostFocus, txtDatos_7.LostFocus, txtDatos_6.LostFocus, txtDatos_5.LostFocus, txtDatos_4.LostFocus, _
            txtDatos_3.LostFocus, txtDatos_22.LostFocus, txtDatos_21.LostFocus, txtDatos_20.LostFocus, txtDatos_2.LostFocus, txtDatos_12.LostFocus, txtDatos_10.LostFocus, txtDatos_1.LostFocus, txtDatos_0.LostFocus
        Dim nIndex As Integer
        Dim txtActivo As TextBox
        txtActivo = DirectCast(sender, TextBox)
        nIndex = getIndex(txtActivo.Name)
        txtActivo.Text = controlValorCampo(Orden, nIndex, txtActivo.Text)

        txtActivo.BackColor = oColorSelNo

        If bMeMeto And Not eseProyecto Is Nothing Then
            If sTexto <> txtActivo.Text Then
                Select Case nIndex
                    Case 0 'Nombre
                        esePozo.Nombre = txtActivo.Text
                        RaiseEvent CambiaNombre()
                    Case 1 'Profundidad
                        esePozo.Profundidad = ToNumber(txtActivo.Text)
                    Case 2 'X
                        esePozo.X_UTM = txtActivo.Text
                        actualizaGeograficas()
                        RaiseEvent CambiaTabla(esePozo)
                    Case 3 'Y
                        esePozo.Y_UTM = txtActivo.Text
                        actualizaGeograficas()
                        RaiseEvent CambiaTabla(esePozo)
                    Case 4 'Zmáx
                        esePozo.Cota = ToNumber(txtActivo.Text)
                        RaiseEvent CambiaTabla(esePozo)
                    Case 5 'Huso
                        esePozo.Huso = txtActivo.Text
                        actualizaGeograficas()
                    Case 6
                        esePozo.nDiamPerMin = ToNumber(txtActivo.Text)
                    Case 7
                        esePozo.nDiamPerMax = ToNumber(txtActivo.Text)
                    Case 8
                        esePozo.nDiamTubMin = ToNumber(txtActivo.Text)
                    Case 9
                        esePozo.nDiamTubMax = ToNumber(txtActivo.Text)
                    Case 10
                        esePozo.Paraje = txtActivo.Text

                    Case 12
                        esePozo.Observaciones = txtActivo.Text

                    Case 20
                        esePozo.Hoja = txtActivo.Text
                        RaiseEvent CambiaNombre()
                    Case 21
                        esePozo.Octante = txtActivo.Text
                        RaiseEvent CambiaNombre()
                    Case 22
                        esePozo.Punto = txtActivo.Text
                        RaiseEvent CambiaNombre()
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Marks the form as changed as soon as the text differs from the value recorded at focus.
    ''' LostFocus writes the value but never sets the flag itself.
    ''' </summary>
    Private Sub txtDatos_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_9.TextChanged, txtDatos_8.TextChanged, txtDatos_7.TextChanged, txtDatos_6.TextChanged, txtDatos_5.TextChanged, txtDatos_4.TextChanged, _
        txtDatos_3.TextChanged, txtDatos_22.TextChanged, txtDatos_21.TextChanged, txtDatos_20.TextChanged, txtDatos_2.TextChanged, txtDatos_12.TextChanged, txtDatos_10.TextChanged, txtDatos_1.TextChanged, txtDatos_0.TextChanged

        Dim txtActivo As TextBox

        If bMeMeto And Not eseProyecto Is Nothing Then
            txtActivo = DirectCast(sender, TextBox)
            If sTexto <> txtActivo.Text Then
                bHayCambios = bHayCambios Or bMeMeto
            End If
        End If
    End Sub

#Region "Lista de 3 columnas"
    Private Sub lblIndice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIndice_1.Click
    End Sub
    ''' <summary>
    ''' A left click raises CambiaPesta with (index + 1) \ 2 using integer division, so lblIndice_1
    ''' sends 1.
    ''' </summary>
    Private Sub lblIndice_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblIndice_1.MouseClick
        Dim nIndice As Integer
        Dim nFila As Integer

        Dim lblActivo As Label = DirectCast(sender, Label)
        nIndice = getIndex(lblActivo.Name)

        If e.Button = Windows.Forms.MouseButtons.Left Then
            nFila = (nIndice + 1) \ 2
            RaiseEvent CambiaPesta(nFila)
        End If
    End Sub

    ''' <summary>
    ''' Hover feedback: YellowGreen while the pointer is over the label, and DarkBlue again on
    ''' MouseLeave.
    ''' </summary>
    Private Sub lblIndice_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIndice_1.MouseEnter
        Dim lblActivo As Label
        lblActivo = DirectCast(sender, Label)
        lblActivo.ForeColor = Color.YellowGreen
    End Sub

    Private Sub lblIndice_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIndice_1.MouseLeave
        Dim lblActivo As Label
        lblActivo = DirectCast(sender, Label)
        lblActivo.ForeColor = Color.DarkBlue
    End Sub
#End Region

    ''' <summary>
    ''' Panel hijo de la ventana principal (miPapa), en la posición miOrden y situado en andeAndo.
    ''' </summary>
    Public Sub New(ByVal miPapa As Form, ByVal miOrden As Integer, ByVal andeAndo As System.Drawing.Point)
        InitializeComponent()
        ' The form becomes an MDI child of miPapa. miOrden is used as both Index and Orden, and
        ' andeAndo is stored as the location that Load applies.
        MdiParent = miPapa
        nIndice = miOrden
        nOrden = miOrden
        pAquiEstoy = andeAndo
    End Sub

End Class
