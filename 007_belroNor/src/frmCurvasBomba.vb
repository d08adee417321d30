' Runs a modal editor for a list of pump curves: a list of curves on the left, and for the
' selected curve a table of flow/value points, a name, notes and a chart of the fitted curve.
' `nOpcion Mod 10` picks the curve kind (1 for head, otherwise efficiency), and `nOpcion` below or
' above 10 picks editing versus picking a curve. Load builds both grids and positions the curve
' list. Each change of current curve goes through `escribeEnReg` and `meteInfo`, which clones the
' curve and sets the point-count combo, whose change handler refills the points table and
' normalises flows with `validaCaudales`. Save copies the table back with `sacaDatos`. Closing is
' routed through `btnAceptar_Click` and the flags `bCerrarForm` and `bOtraVezNo`, and `bMeMeto`
' gates every handler during setup.
Imports System.Globalization.CultureInfo
Imports System.Threading
Imports System.ComponentModel
Imports System.Resources

Imports belroNor.belroNor
Imports belroNor.clsCurvaBomba
Imports belroNor.clsDatosCurvas

Imports braraZo.funParaDataGridView
Imports braraZo.frmSelUni

Imports funGDI.funGDI
Imports funGDI.funRelleno
Imports funGene.funMates
Imports funGene.funCadenas
Imports funGene.funMisce
Imports funGene.funDeclara
Imports funGene.funExcepciones
Imports funGene.funExtensiones
Imports funGene.funValidaTeclas

Imports funHidro.funHidroExtensi
Imports funHidro.funCanal
Imports funHidro.funDeclara

Imports funTrasero.clsGrafico
Imports funTrasero.funDeclara

''' <summary>
''' Works on its own clone of the caller's list, so nothing reaches the caller unless it reads
''' `ListaCurvas` after the dialog returns OK.
''' </summary>
Public Class frmCurvasBomba
    Inherits braraZo.ctlFormRelleno

    ''' <summary>
    ''' The ones digit is the curve kind (1 = head, anything else = efficiency). Values below 10
    ''' enable the add/edit/delete panel, and values above 10 turn a double-click into Accept and
    ''' keep Accept enabled.
    ''' </summary>
    Private nOpcion As Byte
    ''' <summary>
    ''' Private clone of the list passed to the constructor; add, replace and remove act on it only.
    ''' </summary>
    Private miLista As clsListadoCurvas

    ''' <summary>
    ''' Working clone of the curve being shown or edited; list entries are changed only when Save
    ''' passes it to `addCurva` or `sustituyeCurva`.
    ''' </summary>
    Private laCurvaSel As clsCurvaBomba = Nothing
    ''' <summary>
    ''' 1-based row to select on load; out-of-range values fall back to the first row.
    ''' </summary>
    Private laLinSel As Integer = 0
    ''' <summary>
    ''' Declared `WithEvents` but no handler for it appears here; it is filled by
    ''' `generaGraficoCurva` and drawn onto `picMapa`.
    ''' </summary>
    Private WithEvents miGrafico As funTrasero.clsGrafico
    ''' <summary>
    ''' Backing tables for the curve list (`miTabla_1`) and the point list (`miTabla_2`), both
    ''' sorted by their `Orden` column through the views below.
    ''' </summary>
    Private miTabla_1 As DataTable
    Private miTabla_2 As DataTable
    Private dv_1 As DataView = Nothing
    Private dv_2 As DataView = Nothing
    Private sRotu_1 As String
    Private sRotu_21 As String
    Private sRotu_22 As String
    ''' <summary>
    ''' Labels for the point-count combo: three entries in head mode and two in efficiency mode. The
    ''' combo index decides how many point rows are offered.
    ''' </summary>
    Private aItems() As String
    ''' <summary>
    ''' Gate for the event handlers: false until Load has built the grids, and cleared briefly by
    ''' `mnuPopInc_Click` while it inserts or deletes rows, so table changes do not re-enter
    ''' `escribeEnReg`, `cargaTablaPuntos` or the edit handlers.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set just before a `DialogResult` is assigned, so `FormClosing` lets that close through
    ''' instead of rerouting it to Cancel.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' When true, `FormClosing` cancels the close. It is set when Accept is refused or the user
    ''' picks Cancel in the unsaved-changes prompt, and reset at the start of every Accept/Cancel
    ''' click.
    ''' </summary>
    Private bOtraVezNo As Boolean = False
    ''' <summary>
    ''' `bHayCambios` means the list itself was changed (a save or a delete) and enables Accept.
    ''' `bHayCambios_2` means the curve being edited has pending changes and drives the Save button.
    ''' </summary>
    Private bHayCambios As Boolean
    Private bHayCambios_2 As Boolean
    ''' <summary>
    ''' True when the edit panel was opened with New, so Save appends instead of replacing the
    ''' selected curve.
    ''' </summary>
    Private bItemNuevo As Boolean
    ''' <summary>
    ''' Snapshot of a text box or point cell taken when editing starts, compared on exit to detect a
    ''' real change; the text boxes and the points grid share it.
    ''' </summary>
    Private sTexto As String
    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Sets the thread UI culture before reading resources, so every `rm.GetString` call below
    ''' resolves in `sIdioma`. Any failure goes to `idiomaError` and leaves the remaining captions
    ''' unset.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Dim rm As New ResourceManager(GetType(frmCurvasBomba)) ' el Formulario

            Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)   ' el tipo de Idioma por Defecto

            '*** COMPLETAR POR CADA FORMULARIO ***
            If nOpcion Mod 10 = 1 Then
                ' Title and info captions come in two variants, plain keys for head curves and
                ' keys ending in "b" for efficiency curves.
                Me.Text = rm.GetString("titulo_1")
                lblTitulo_1.Text = rm.GetString("lblTitulo_1")
            Else
                Me.Text = rm.GetString("titulo_2")
                lblTitulo_1.Text = rm.GetString("lblTitulo_1b")
            End If
            lblTitulo_2.Text = rm.GetString("lblTitulo_2")
            lblDatos_1.Text = rm.GetString("lblDatos_1")
            lblDatos_2.Text = ToUpperFirst(APLI_GENE_ITEM_NOMBRE)
            lblDatos_3.Text = ToUpperFirst(APLI_GENE_ITEM_OBSERVA)

            elToolTip.SetToolTip(Me.btnAcc_11, rm.GetString("tool_btnAcc_11"))
            elToolTip.SetToolTip(Me.btnAcc_12, rm.GetString("tool_btnAcc_12"))
            elToolTip.SetToolTip(Me.btnAcc_13, rm.GetString("tool_btnAcc_13"))
            elToolTip.SetToolTip(Me.btnAcc_14, ToUpperFirst(APLI_GENE_ITEM_EXPORTAR))
            elToolTip.SetToolTip(Me.btnAcc_15, ToUpperFirst(APLI_GENE_ITEM_IMPORTAR))
            elToolTip.SetToolTip(Me.btnAcc_21, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(Me.btnAcc_22, APLI_GENE_ITEM_CANCELAR)
            elToolTip.SetToolTip(Me.btnAcc_31, APLI_GENE_ITEM_REDIBUJAR)

            If nOpcion Mod 10 = 1 Then
                lblInfo_1.Text = rm.GetString("lblInfo_1")
                lblInfo_2.Text = rm.GetString("lblInfo_2")
            Else
                lblInfo_1.Text = rm.GetString("lblInfo_1b")
                lblInfo_2.Text = rm.GetString("lblInfo_2b")
            End If
            lblInfo_3.Text = rm.GetString("lblInfo_3")
            lblInfo_4.Text = rm.GetString("lblInfo_4")

            btnAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            btnAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            elToolTip.SetToolTip(Me.btnAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(Me.btnAceptar_0, APLI_GENE_ITEM_CANCELAR)

            mnuPopInc_0.Text = rm.GetString("mnu_24")
            mnuPopInc_1.Text = rm.GetString("mnu_25")
            mnuHerExc_0.Text = rm.GetString("mnu_32")
            mnuHerExc_1.Text = rm.GetString("mnu_33")
            mnuHerExc_2.Text = rm.GetString("mnu_34")

            ' Column headers for the points grid. `agregarEstiloGrid_Titulos` uses the flow label
            ' for Q and picks `sRotu_21` or `sRotu_22` for the second column by curve kind.
            sRotu_1 = ToUpperFirst(APLI_HIDRO_ITEM_CAUDAL) & " (m3/h)"
            sRotu_21 = APLI_IXSAVEL_ITEM_ALTURA & " (m)"
            sRotu_22 = APLI_IXSAVEL_ITEM_RENDIMIENTO & " (%)"

            ' The number of entries here must match the `Select Case` branches in
            ' `cargaTablaPuntos`, `meteInfo` and `validaCaudales`, which read the combo index as
            ' 0..2 for head and 0..1 for efficiency.
            If nOpcion Mod 10 = 1 Then
                ReDim aItems(2)
                aItems(0) = rm.GetString("item_1")
                aItems(1) = rm.GetString("item_2")
                aItems(2) = rm.GetString("item_3")
            Else
                ReDim aItems(1)
                aItems(0) = rm.GetString("item_1b")
                aItems(1) = rm.GetString("item_2b")
            End If

        Catch ex As System.Exception
            idiomaError(sIdioma)
        End Try

    End Sub

    ''' <summary>
    ''' The curve last loaded into the editor; it is a clone, not an element of `ListaCurvas`.
    ''' </summary>
    Public ReadOnly Property CurvaSel() As clsCurvaBomba
        Get
            Return Me.laCurvaSel
        End Get
    End Property
    ''' <summary>
    ''' 0-based position of the current curve row, unlike the 1-based `laLineaSel` taken by the
    ''' constructor.
    ''' </summary>
    Public ReadOnly Property LineaSel() As Integer
        Get
            Dim cm As CurrencyManager = DirectCast(Me.DataGridView_1.BindingContext(Me.dv_1), CurrencyManager)
            Return cm.Position
        End Get
    End Property
    Public ReadOnly Property ListaCurvas() As clsListadoCurvas
        Get
            Return Me.miLista
        End Get
    End Property

    ''' <summary>
    ''' `laLineaSel` is 1-based, and `listaCurvas` is cloned at once so Cancel can drop every change
    ''' made here.
    ''' </summary>
    Public Sub New(laOpcion As Byte, listaCurvas As clsListadoCurvas, laLineaSel As Integer)
        MyBase.New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Me.nOpcion = laOpcion
        Me.miLista = listaCurvas.clonaClase
        Me.laLinSel = laLineaSel
    End Sub

    ''' <summary>
    ''' Builds one `DataSet` with the curve table and the point table, named after each grid's
    ''' `Tag`, so `iniFormu` must set the Tags first. The order of the `Columns.Add` calls fixes the
    ''' column indices that the styling, header and key-navigation code rely on.
    ''' </summary>
    Private Sub actualizaGrid()
        Dim laFuente As New DataSet("MiDataSet")

        '' Grid de curvas
        miTabla_1 = New DataTable(DataGridView_1.Tag.ToString)
        ' ID holds the curve's `IDE`, which `itemActivo` returns and callers use as a 1-based
        ' index into `LasCurvas`; `Orden` is the load position used for sorting.
        miTabla_1.Columns.Add("ID", GetType(Integer))
        miTabla_1.Columns.Add("Orden", GetType(Integer))
        miTabla_1.Columns.Add("Nombre", GetType(String))
        miTabla_1.Columns.Add("Puntos", GetType(Integer))
        laFuente.Tables.Add(miTabla_1)

        ' Grid appearance is applied before binding, so the row template height and fonts are in
        ' place when the columns are generated.
        marcaTendencia(DataGridView_1)
        Me.dv_1 = laFuente.Tables(DataGridView_1.Tag.ToString).DefaultView
        ' The curve view is fully read-only; curves change only through the New/Edit/Delete
        ' buttons.
        Me.dv_1.AllowDelete = False
        Me.dv_1.AllowEdit = False
        Me.dv_1.AllowNew = False
        Me.dv_1.Sort = "Orden"
        DataGridView_1.DataSource = Me.dv_1
        agregarEstiloDataGrid(DataGridView_1)


        ''Grid de Puntos
        miTabla_2 = New DataTable(DataGridView_2.Tag.ToString)
        ' Points are Q and H as `Single`. H holds the second value of whichever curve kind is
        ' being edited.
        miTabla_2.Columns.Add("Orden", GetType(Integer))
        miTabla_2.Columns.Add("Q", GetType(Single))
        miTabla_2.Columns.Add("H", GetType(Single))
        laFuente.Tables.Add(miTabla_2)

        marcaTendencia(DataGridView_2)
        Me.dv_2 = laFuente.Tables(DataGridView_2.Tag.ToString).DefaultView
        ' Point cells can be edited, but rows cannot be added or deleted through the view. Row
        ' changes go through `validar_KeyDown_2`, `CellEndEdit` and the context menu, which act on
        ' `miTabla_2` directly.
        Me.dv_2.AllowDelete = False
        Me.dv_2.AllowNew = False
        Me.dv_2.Sort = "Orden"
        DataGridView_2.DataSource = Me.dv_2
        agregarEstiloDataGrid(DataGridView_2)


        laFuente = Nothing

    End Sub

    ''' <summary>
    ''' Styles columns by 0-based index, matching the Add order in actualizaGrid. Column 0 (ID for
    ''' curves, Orden for points) is hidden, at its least width, in both grids.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        '******************************
        '*** 0 es el indice inicial ***
        '******************************
        Dim oColumna As DataGridViewColumn
        Dim nColumna As Integer

        ' Column 0 is ID in the curve grid and `Orden` in the point grid; both are hidden.
        nColumna += 0
        '' 0 --> "CodigoOriginal"
        With Grid.Columns(nColumna)
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .ReadOnly = True
            .Width = .MinimumWidth
            .Visible = False
        End With

        ' Only the curve grid has the extra `Orden` column (hidden) before `Nombre`, so its
        ' visible columns start at index 2, which is why code elsewhere targets `Cells(2)` when
        ' selecting a row.
        If Grid Is DataGridView_1 Then
            nColumna += 1
            '' 1 --> "Orden"
            With Grid.Columns(nColumna)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = .MinimumWidth
                .Visible = False
            End With

            nColumna += 1
            '' 2 --> "Nombre"
            With Grid.Columns(nColumna)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 200
            End With

            nColumna += 1
            '' 3 --> "Nº Reg"
            With Grid.Columns(nColumna)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 75
            End With

        ElseIf Grid Is DataGridView_2 Then
            ' In the point grid only Q and the second value are editable, and `validar_KeyPress`
            ' limits typing there to decimal digits.
            nColumna += 1
            '' 1 --> "Caudal"
            With Grid.Columns(nColumna)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .Width = 55
            End With
            nColumna += 1
            '' 2 --> "Altura o Rendimiento"
            With Grid.Columns(nColumna)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .Width = 85
            End With
        End If

        ' Header texts are set separately because they depend on `sRotu_*`, which
        ' `Establecer_Idioma` must have filled before `iniFormu` runs.
        agregarEstiloGrid_Titulos(Grid)

    End Sub
    ''' <summary>
    ''' Sets visible captions by the same column indices as the styling above; the hidden column 0
    ''' gets an empty header.
    ''' </summary>
    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Dim nColumna As Integer = 0

        '0
        Grid.Columns(nColumna).HeaderText = ""

        If Grid Is DataGridView_1 Then
            nColumna += 1
            Grid.Columns(nColumna).HeaderText = "Nº Orden"
            nColumna += 1
            Grid.Columns(nColumna).HeaderText = ToUpperFirst(APLI_GENE_ITEM_NOMBRE)
            nColumna += 1
            Grid.Columns(nColumna).HeaderText = ToUpperFirst(clsCurvaBomba.EnumToString(clsCurvaBomba.Tipo_Curva_Bomba.Caracteristica))
        ElseIf Grid Is DataGridView_2 Then
            nColumna += 1
            Grid.Columns(nColumna).HeaderText = sRotu_1
            nColumna += 1
            ' The second point column is labelled as head in head mode and as efficiency
            ' otherwise.
            Grid.Columns(nColumna).HeaderText = If(nOpcion Mod 10 = 1, sRotu_21, sRotu_22)
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the curve table from `miLista` in list order. `Orden` is 1..n, so the sorted view
    ''' shows curves in list order and grid row k matches list index k.
    ''' </summary>
    Private Function cargaTabla() As Boolean
        '' Las columnas de la tabla son
        Dim laCurva As clsCurvaBomba
        Dim oLinea As DataRow
        Dim nCont As Integer = 0

        miTabla_1.Rows.Clear()

        '' Cargo linea a linea
        For Each laCurva In miLista.LasCurvas
            nCont += 1
            oLinea = miTabla_1.NewRow
            oLinea.Item("ID") = laCurva.IDE
            oLinea.Item("Orden") = nCont
            oLinea.Item("Nombre") = laCurva.Nombre
            ' Shows the number of points the curve currently holds.
            oLinea.Item("Puntos") = laCurva.count
            miTabla_1.Rows.Add(oLinea)
            oLinea = Nothing
        Next
        Me.dv_1.AllowNew = False

        Return True

    End Function
    ''' <summary>
    ''' Refills the point table for the combo choice: the combo index sets how many rows are offered
    ''' and which help labels show. Stored points fill the first rows, and rows past the stored
    ''' count are padded.
    ''' </summary>
    Private Function cargaTablaPuntos() As Boolean
        '' Las columnas de la tabla son
        Dim unPunto As PointF
        Dim oLinea As DataRow
        Dim nCont As Integer
        Dim nLin As Integer = 0
        Dim nPuntos As Integer
        Dim nTipo As Integer
        ' Read from the combo, not from the curve, so changing the combo reshapes the table even
        ' before the curve has that many points.
        Dim nItems As Integer = cmbDatos_1.SelectedIndex
        Dim nCurv As Integer = 0

        ' Cleared first; index -1 or any unknown choice falls to `Case Else` and leaves the table
        ' empty.
        miTabla_2.Rows.Clear()
        If laCurvaSel IsNot Nothing Then
            nCurv = laCurvaSel.count
        Else
            nCurv = 0
        End If
        ' The insert/delete menu is removed by default and attached only for the free-form
        ' choices, and only while the edit panel is enabled.
        DataGridView_2.ContextMenuStrip = Nothing

        If nOpcion Mod 10 = 1 Then
            '' Caracteristica
            Select Case nItems
                ' Head mode: one point, exactly three points, or a free list of at least three.
                ' For example, a stored curve of 5 points in the free choice gives `fMax(3, 5)` =
                ' 5 rows, and a new one gives 3 blank rows.
                Case 0
                    nPuntos = 1
                    lblInfo_1.Visible = False
                    lblInfo_2.Visible = True
                    lblInfo_3.Visible = False
                    lblInfo_4.Visible = False
                Case 1
                    nPuntos = 3
                    lblInfo_1.Visible = True
                    lblInfo_2.Visible = True
                    lblInfo_3.Visible = True
                    lblInfo_4.Visible = False
                Case 2
                    nPuntos = fMax(3, nCurv)
                    lblInfo_1.Visible = False
                    lblInfo_2.Visible = False
                    lblInfo_3.Visible = False
                    lblInfo_4.Visible = True
                    If panTabla_2.Enabled Then
                        DataGridView_2.ContextMenuStrip = mnuPop
                    End If
                Case Else
                    nPuntos = 0
                    lblInfo_1.Visible = False
                    lblInfo_2.Visible = False
                    lblInfo_3.Visible = False
                    lblInfo_4.Visible = False
            End Select
        Else
            '' Rendimientos
            Select Case nItems
                ' Efficiency mode: exactly two points, or a free list of at least four. For
                ' example, 2 stored points in the free choice give `fMax(4, 2)` = 4 rows, the last
                ' two padded.
                Case 0
                    nPuntos = 2
                    lblInfo_1.Visible = True
                    lblInfo_2.Visible = True
                    lblInfo_3.Visible = False
                    lblInfo_4.Visible = False
                Case 1
                    nPuntos = fMax(4, nCurv)
                    lblInfo_1.Visible = False
                    lblInfo_2.Visible = False
                    lblInfo_3.Visible = False
                    lblInfo_4.Visible = True
                    If panTabla_2.Enabled Then
                        DataGridView_2.ContextMenuStrip = mnuPop
                    End If
                Case Else
                    nPuntos = 0
                    lblInfo_1.Visible = False
                    lblInfo_2.Visible = False
                    lblInfo_3.Visible = False
                    lblInfo_4.Visible = False
            End Select
        End If

        '' Cargo linea a linea
        For nCont = 1 To nPuntos
            ' Stored points are copied in list order. Rows beyond them get `Nothing`, which for a
            ' `PointF` is (0, 0), so padding rows show zero rather than being empty.
            If nCurv >= nCont Then
                unPunto = laCurvaSel.LosPuntos(nCont - 1)
            Else
                unPunto = Nothing
            End If
            nLin += 1
            oLinea = miTabla_2.NewRow
            oLinea.Item("Orden") = nLin
            oLinea.Item("Q") = unPunto.X
            oLinea.Item("H") = unPunto.Y
            miTabla_2.Rows.Add(oLinea)
            oLinea = Nothing
        Next

        ' Renumbers `Orden` and forces increasing flows, so a freshly loaded table already
        ' satisfies the rules `sacaDatos` relies on.
        validaCaudales()

        Return True

    End Function
    ''' <summary>
    ''' Refreshes the Accept and Save buttons and returns whether Accept may close the dialog.
    ''' </summary>
    Public Function DaButi() As Boolean
        ' Accept depends on list-level changes; Save depends on pending curve edits with a
        ' non-empty name and at least one point row.
        Dim bHayCambios1 As Boolean = bHayCambios
        Dim bHayCambios2 As Boolean = False

        ' An empty name during a pending edit only shows a notice; Save stays disabled until a
        ' name is typed.
        If bHayCambios_2 Then
            If txtDatos_2.Text.Trim <> "" Then
                bHayCambios2 = True
            Else
                MessageBox.Show(APLI_GENE_AVISO53_1 & " " & ToUpperFirst(APLI_GENE_ITEM_NOMBRE) & " " & APLI_GENE_AVISO53_2, _
                                APLI_GENE_AVISO37, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
            End If
            '' Aqui miro que valores tengo en la tabla 2
            bHayCambios2 = bHayCambios2 And (miTabla_2.Rows.Count > 0)
        End If

        ' In pick mode (`nOpcion > 10`), Accept is always enabled because choosing a curve needs
        ' no change. For example, `nOpcion` = 11 enables it even on an untouched list.
        bHayCambios1 = bHayCambios1 Or (nOpcion > 10)

        Me.btnAceptar_1.Enabled = bHayCambios1
        Me.btnAcc_21.Enabled = bHayCambios2

        Return bHayCambios1

    End Function
    ''' <summary>
    ''' Draws the current chart into a caller-supplied `Graphics` of the given size, forcing a white
    ''' canvas background first.
    ''' </summary>
    Public Function dibuja(G As System.Drawing.Graphics, _
                           ByVal nAncho As System.Single, _
                           ByVal nAlto As System.Single) As Boolean

        miGrafico.Lienzo.BackColor = Color.White
        miGrafico.dibuja(G, nAncho, nAlto)

        Return True

    End Function
    ''' <summary>
    ''' Renders the chart off-screen into a bitmap the size of `picMapa` and then hands it to
    ''' `cierraLienzo`, so the box is updated in one step. It returns false without drawing when the
    ''' box is under 1000 square pixels, for example 30×30 = 900.
    ''' </summary>
    Public Function dibujar(bRedibujaVista As Boolean, _
                            bRedibujaEleGr As Boolean) As Boolean
        Dim elCursor As Cursor = Me.Cursor
        Dim G As Graphics
        Dim B As Bitmap

        '' Si el control tiene demasiado poca superficie no me lo tengo en cuenta a la hora de pintar
        If picMapa.Width * picMapa.Height < 1000 Then
            Return False
        End If
        '' ... y meto el reloj de "trabajando" porque esto rula
        Me.Cursor = Cursors.WaitCursor

        ' A new bitmap is made on every call, matching the current size of the picture box.
        B = New Bitmap(picMapa.Width, picMapa.Height)
        G = preparaLienzo(B, False)

        ' Only `bRedibujaVista` triggers drawing; otherwise the bitmap is passed on as
        ' `preparaLienzo` left it.
        If bRedibujaVista Then
            '' Pongo la marca de Clear y le paso la G, 
            '' de manera que queda pendiente el Border afuera
            G.Clear(picMapa.BackColor)
            ' The whole bitmap rectangle is the drawing area; the trailing 0, 1 are passed through
            ' to `dibujarClase` unchanged.
            miGrafico.dibujarClase(G, New Rectangle(0, _
                                                    0, _
                                                    picMapa.Width, _
                                                    picMapa.Height), _
                                   bRedibujaVista, _
                                   0, 1)
        End If

        ' Passes the finished bitmap to `picMapa` through `cierraLienzo`.
        cierraLienzo(picMapa, B, True)

        '' Mosca el reloj
        Me.Cursor = elCursor
        Return True

    End Function

    '**********************
    '*** MANEJO GENERAL ***
    '**********************
    Private Sub escribeEnReg(cm As CurrencyManager)
        ' Runs on every change of current curve. When there is a current cell, it updates the "n
        ' of m" record label, finds the curve by the ID of the current row and loads it into the
        ' editor; without one, it blanks the label. It does nothing until `bMeMeto` is set.
        Static nAntRow As Integer = -1
        Dim nState As Integer
        Dim nRowIndex As Integer
        Dim laCurvaNew As clsCurvaBomba

        If bMeMeto Then
            If Me.DataGridView_1.CurrentCell IsNot Nothing AndAlso Me.DataGridView_1.CurrentCell.RowIndex >= 0 Then
                ' Position is 0-based, so the label adds 1. For example, position 2 of 5 shows "3"
                ' and "5" joined by the localized preposition.
                lblRegistros.Text = (cm.Position + 1).ToString & " " & APLI_GENE_ITEM_PREPOSI_DE & " " & cm.Count.ToString
                '' La celda activa
                nState = Me.DataGridView_1.CurrentCell.RowIndex
                ' The ID is treated as a 1-based index into `LasCurvas`; 0 means no valid row, and
                ' then the editor keeps its previous content.
                nRowIndex = itemActivo()
                If nRowIndex > 0 Then
                    laCurvaNew = miLista.LasCurvas(nRowIndex - 1)
                    '' Meto la info y aguanto el estado actual
                    Me.meteInfo(laCurvaNew)
                    nAntRow = nState
                End If
            Else
                lblRegistros.Text = ""
                '' Aunque este aqui dentro no tengo ni repajolera
                nAntRow = -1
            End If
        End If

    End Sub
    ''' <summary>
    ''' True only when both Q and H in that table row are numeric; an empty cell (`DBNull`) fails
    ''' the test. It is used to decide whether Enter on the last row may append a new row.
    ''' </summary>
    Private Function hagoChequeoFila_2(ByVal nFila As Integer) As Boolean
        Dim bEsta As Boolean = False

        If IsNumeric(Me.miTabla_2.Rows(nFila).Item("Q")) _
                            AndAlso _
           IsNumeric(Me.miTabla_2.Rows(nFila).Item("H")) _
        Then
            bEsta = True
        End If

        Return bEsta

    End Function
    ''' <summary>
    ''' One-time setup called from Load after `Establecer_Idioma`, which must run first so `aItems`
    ''' and the header labels exist.
    ''' </summary>
    Private Sub iniFormu()
        ' The point editor starts disabled; New or Edit enables it and Save or Cancel disables it
        ' again.
        Me.panTabla_2.Enabled = False

        Me.panBotones_1.Enabled = (nOpcion < 10)

        ' Tags must be set before `actualizaGrid`, which names the tables after them and looks
        ' them up again by the same Tag.
        Me.DataGridView_1.Tag = "ListadoCurvas"
        Me.DataGridView_2.Tag = "ListadoPuntos"

        actualizaGrid()
        ' Aligns the help labels beside the point grid with its header and rows; `lblInfo_4` spans
        ' two rows.
        Me.panInfoTop.Height = Me.DataGridView_2.ColumnHeadersHeight
        Me.lblInfo_1.Height = Me.DataGridView_2.RowTemplate.Height
        Me.lblInfo_2.Height = Me.DataGridView_2.RowTemplate.Height
        Me.lblInfo_3.Height = Me.DataGridView_2.RowTemplate.Height
        Me.lblInfo_4.Height = 2 * Me.DataGridView_2.RowTemplate.Height

        ' Fills the combo from the mode's item list; selecting an entry later drives
        ' `cargaTablaPuntos` through `SelectedIndexChanged`.
        cmbDatos_1.Items.Clear()
        For nCont As Integer = 0 To aItems.GetUpperBound(0)
            cmbDatos_1.Items.Add(aItems(nCont))
        Next

        '' Cargo la tabla
        cargaTabla()

        '' Pones las marcas
        bHayCambios = False

    End Sub
    ''' <summary>
    ''' Returns the hidden ID of the current curve row, or 0 when the position is outside the table,
    ''' for example -1 on an empty list.
    ''' </summary>
    Private Function itemActivo() As Integer
        Dim cm As CurrencyManager = DirectCast(Me.DataGridView_1.BindingContext(Me.dv_1), CurrencyManager)

        ' Both comparisons are always evaluated (`And`, not `AndAlso`), which is harmless here
        ' since neither can fail.
        If cm.Position >= 0 And cm.Position < miTabla_1.Rows.Count Then
            Dim oRow As DataGridViewRow = DataGridView_1.Rows(cm.Position)
            Return CInt(oRow.Cells("ID").Value)
        End If

        Return 0

    End Function
    ''' <summary>
    ''' Shared look for both grids: whole-row selection for curves and single-cell selection for
    ''' points. Row height is fixed at 20, which `iniFormu` copies into the help labels.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)

        With oGrid
            .Font = Me.Font
            If oGrid Is Me.DataGridView_1 Then
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Else
                .SelectionMode = DataGridViewSelectionMode.CellSelect
            End If
            .MultiSelect = False
            .ColumnHeadersHeight = 30
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised

            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            '*** para lo de emulacion... quizas luego ***
            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20

            .RowsDefaultCellStyle.SelectionBackColor = Color.Goldenrod
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 236, 255, 221)
        End With

    End Sub
    ''' <summary>
    ''' Loads a curve into the editor: it clones it, fills name and notes, picks the combo entry
    ''' from the point count, and redraws the chart. `Nothing` gives a blank new curve and empty
    ''' fields.
    ''' </summary>
    Private Sub meteInfo(ByVal esaCurva As clsCurvaBomba)
        Dim nItems As Integer = -1 

        ' Forcing -1 first makes the later assignment a real index change, so
        ' `SelectedIndexChanged` reloads the points even when the new curve uses the same combo
        ' entry as the previous one.
        cmbDatos_1.SelectedIndex = nItems
        If esaCurva IsNot Nothing Then
            ' Working on a clone means edits and redraws never touch the list entry until Save.
            laCurvaSel = esaCurva.clonaClase

            Me.txtDatos_2.Text = laCurvaSel.Nombre
            Me.txtDatos_3.Text = laCurvaSel.Observaciones
            ' The count decides the entry. In head mode, 1 → 0, 3 → 1 and more than 3 → 2; in
            ' efficiency mode, 2 → 0 and more than 2 → 1. Other counts, such as 2 points in head
            ' mode, leave -1 and an empty point table.
            If nOpcion Mod 10 = 1 Then
                Select Case laCurvaSel.count
                    Case 1
                        nItems = 0
                    Case 3
                        nItems = 1
                    Case Is > 3
                        nItems = 2
                End Select
            Else
                Select Case laCurvaSel.count
                    Case 2
                        nItems = 0
                    Case Is > 2
                        nItems = 1
                End Select
            End If
        Else
            laCurvaSel = New clsCurvaBomba
            Me.txtDatos_2.Text = ""
            Me.txtDatos_3.Text = ""
        End If

        cmbDatos_1.SelectedIndex = nItems
        ' The chart and coefficients reflect the stored curve, not the table, until Redraw or Save
        ' reads the table.
        pintaGrafico(laCurvaSel)

        ' The canvas is reassigned after `pintaGrafico`, since `generaGraficoCurva` may have
        ' rebuilt `miGrafico`.
        miGrafico.Lienzo = Me.picMapa

        dibujar(True, True)

    End Sub
    ''' <summary>
    ''' Rebuilds the chart for the curve and shows its fitted coefficients from `misVaris` 1..3.
    ''' Head mode shows three and efficiency mode shows two, each formatted with grouping and two
    ''' decimals, for example 1234.5 → "1,234.50" under an invariant-style culture.
    ''' </summary>
    Private Sub pintaGrafico(ByRef laCurva As clsCurvaBomba)
        Dim dC1 As Double = 0
        Dim dC2 As Double = 0
        Dim dC3 As Double = 0
        Dim sTextoInfo As String = ""

        generaGraficoCurva(miGrafico, laCurva, nOpcion Mod 10)

        ' `misVaris` is read from index 1, so index 0 is not shown.
        dC1 = laCurva.misVaris(1)
        dC2 = laCurva.misVaris(2)
        dC3 = laCurva.misVaris(3)
        If nOpcion Mod 10 = 1 Then
            sTextoInfo = "C1 = " & Format(dC1, "#,###,##0.00") & _
                         "   C2 = " & Format(dC2, "#,###,##0.00") & _
                         "   C3 = " & Format(dC3, "#,###,##0.00")
        Else
            sTextoInfo = "C1 = " & Format(dC1, "#,###,##0.00") & _
                         "   C2 = " & Format(dC2, "#,###,##0.00")
        End If
        lblInfoPar.Text = sTextoInfo

    End Sub
    ''' <summary>
    ''' Copies the point table into the curve after normalising flows, so points are stored in table
    ''' order with increasing Q. Rows whose Q or H is not numeric are skipped, and name and notes
    ''' are copied from the text boxes.
    ''' </summary>
    Private Sub sacaDatos(ByRef laCurva As clsCurvaBomba)
        Dim unPunto As PointF

        '' Primero valido los caudales
        validaCaudales()

        '' Por orden
        laCurva.clear()
        For Each Fila As DataRow In miTabla_2.Rows
            ' After `validaCaudales` every Q is a number, so in practice rows are dropped only for
            ' an empty H.
            If IsNumeric(Fila.Item("Q")) AndAlso IsNumeric(Fila.Item("H")) Then
                unPunto = Nothing
                unPunto.X = Fila.Item("Q")
                unPunto.Y = Fila.Item("H")
                laCurva.add(unPunto)
                unPunto = Nothing
            End If
        Next


        laCurva.Nombre = txtDatos_2.Text
        laCurva.Observaciones = txtDatos_3.Text

    End Sub
    ''' <summary>
    ''' Walks the point table in row order. It renumbers `Orden` from 1 and raises each Q to at
    ''' least the previous Q plus 1, with non-numeric Q taken as 0. For example, Q = 5, 3, 7 becomes
    ''' 5, 6, 7, and blanks after 7 become 8, 9.
    ''' </summary>
    Private Sub validaCaudales()
        Dim Fila As DataRow
        Dim nItems As Integer = cmbDatos_1.SelectedIndex

        Dim nAnt As Single = 0
        Dim nCaudal As Single = 0

        Dim nCont As Integer = 0

        ' Rows are walked in the table's physical order, which is why `mnuPopInc_Click` inserts at
        ' a table index; the renumbered `Orden` then puts the grid view in the same order.
        For Each Fila In miTabla_2.Rows
            nCont += 1
            Fila.Item("Orden") = nCont
            ' An empty cell holds `DBNull`, which fails `IsNumeric` and is treated as 0 before the
            ' floor is applied.
            If IsNumeric(Fila.Item("Q")) Then
                nCaudal = Fila.Item("Q")
            Else
                nCaudal = 0
            End If
            '' Si los valores son iguales...
            nCaudal = fMax(nAnt, nCaudal)
            '' Compruebo los minimos de PQ
            If nCont = 1 Then
                ' First-row rules. The fixed three-point head curve always starts at Q = 0, and
                ' the two-point efficiency curve starts at Q ≥ 1; for example, a first Q of 0
                ' becomes 1.
                If nOpcion Mod 10 = 1 And nItems = 1 Then
                    '' Siempre el primer punto es con Q=0 y H normal
                    nCaudal = 0
                ElseIf nOpcion Mod 10 = 2 And nItems = 0 Then
                    '' Siempre el primer punto es con Q>0 y R=0 (Mínimo el 1% hombre)
                    nCaudal = fMax(1, nCaudal)
                End If
            End If
            Fila.Item("Q") = nCaudal
            ' The +1 makes flows strictly increasing in whole steps; equal or smaller values are
            ' pushed up.
            nAnt = nCaudal + 1
        Next

    End Sub
    ''' <summary>
    ''' Shared cursor logic for the point grid, called from the grid's own `KeyDown` and after each
    ''' committed edit. Enter moves Q → H → next row's Q, and Up/Down move rows. Enter in the H cell
    ''' of the last row may append a row. It returns true when the key was handled.
    ''' </summary>
    Private Function validar_KeyDown_2(nFila As Integer, _
                                       nColu As Integer, _
                                       tecla As Keys, _
                                       bDesdeEdit As Boolean) As Boolean
        Dim bHecho As Boolean = False
        Dim nItems As Integer = cmbDatos_1.SelectedIndex

        ' The original column is kept because the append test below needs the column the key was
        ' pressed in, while `nColu` is changed by the Enter branch.
        Dim nColSel As Integer = nColu
        Dim nRowSel As Integer
        Dim oLinea As DataRow
        Select Case tecla
            Case Keys.Enter
                If nColu = 1 Then
                    nColu = 2
                ElseIf nColu = 2 Then
                    ' On the last row, Enter in H leaves the cursor in place unless the append
                    ' below adds a row.
                    If nFila < (DataGridView_2.Rows.Count - 1) Then
                        nColu = 1
                        nFila += 1
                    End If
                End If
                bHecho = True
            ' Up and Down are not bounded here; `activaCelda` receives the shifted row as is.
            Case Keys.Down
                nFila += 1
                bHecho = True
            Case Keys.Up
                nFila -= 1
                bHecho = True
        End Select

        ' Appending needs Enter in the second column of the last row, with both values numeric.
        If (tecla = Keys.Enter) AndAlso _
           (nColSel = 2) And (nFila = DataGridView_2.Rows.Count - 1) Then
            ' In VB, `And` binds tighter than `Or`, so the append only happens in the free-form
            ' choices: head entry 2 or efficiency entry 1.
            If hagoChequeoFila_2(nFila) Then
                '' Meto linea  solo para determinados casos
                If (nOpcion Mod 10 = 1) And (nItems = 2) Or _
                   (nOpcion Mod 10 = 2) And (nItems = 1) _
                Then
                    ' The new row starts empty, and `validaCaudales` then gives it the previous Q
                    ' plus 1.
                    oLinea = miTabla_2.NewRow
                    miTabla_2.Rows.Add(oLinea)
                    oLinea = Nothing
                    validaCaudales()
                    nColu = 1
                    nFila += 1
                End If
            End If
        End If

        If bHecho Then
            ' Only after an edit commit and when landing in H above the last row: the grid itself
            ' moves down a row when Enter ends an edit, and the queued Up keystroke offsets that
            ' move.
            If (nColu = 2) And (nFila < DataGridView_2.Rows.Count - 1) And bDesdeEdit Then
                SendKeys.Send("{up}")
            End If
            activaCelda(DataGridView_2, nFila, nColu)
        End If

        Return bHecho

    End Function

    ''' <summary>
    ''' Attached to the grid's text editing control. Column 0 is left alone; Q and the second value
    ''' only accept decimal input with "." as separator, filtered by `limitaTeclas`.
    ''' </summary>
    Private Sub validar_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim oGrid As DataGridView
        Dim nFila As Integer
        Dim nColu As Integer
        Dim Editor As DataGridViewTextBoxEditingControl = DirectCast(sender, DataGridViewTextBoxEditingControl)
        ' The grid is found through the editor's `Tag`, which `DataGridView_EditingControlShowing`
        ' sets to the grid.
        oGrid = DirectCast(Editor.Tag, DataGridView)
        nFila = oGrid.CurrentCell.RowIndex
        nColu = oGrid.CurrentCell.ColumnIndex

        Select Case nColu
            Case 0
                '' Nada
            Case Is > 0
                e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, ".")
        End Select

    End Sub
    ''' <summary>
    ''' Handles Accept (index 1) and Cancel (index 0) from the names. Accept leaves only when
    ''' `DaButi` allows it. Cancel with list changes asks Yes/No/Cancel: Yes reruns as Accept, No
    ''' discards, and Cancel stays open.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As System.Object, _
                                 e As System.EventArgs) _
                             Handles btnAceptar_1.Click, _
                                     btnAceptar_0.Click
        Dim oBut As Button = DirectCast((sender), Button)
        Dim nBut As Integer = getIndex(oBut.Name)
        Dim bSalir As Boolean = True

        ' Cleared each time, so only this click's outcome decides whether `FormClosing` vetoes.
        bOtraVezNo = False

        If nBut = 1 Then
            '' Doy conformidad a los datos que tengo y me salgo
            bSalir = DaButi()
            If bSalir Then
                '' Una vez que he maracado que quiero salir lo reflejo en la variable
                '' de manera que en el formclosing ya me puedo salir directamente
                bCerrarForm = True
                ' Setting `DialogResult` on a modal form starts the close, which is why
                ' `bCerrarForm` must already be true.
                Me.DialogResult = DialogResult.OK
            Else
                '' Hay algun error detectado y no me he salido,
                '' entonces me salgo de la rutina de manera que hay que
                '' decidir otra vez si salimos o no
                bOtraVezNo = True
                ' Refused Accept: `bOtraVezNo` makes `FormClosing` cancel any close raised on the
                ' way out.
                Exit Sub
            End If
        Else
            If bHayCambios Then
                Dim nResp As DialogResult
                nResp = MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & APLI_GENE_AVISO80_1, _
                            APLI_GENE_ITEM_CONFIRMAR, _
                            MessageBoxButtons.YesNoCancel, _
                            MessageBoxIcon.Information, _
                            MessageBoxDefaultButton.Button1)
                If nResp = Windows.Forms.DialogResult.Yes Then
                    ' Yes: the click is re-entered as Accept, and that call decides whether the
                    ' form closes.
                    btnAceptar_Click(btnAceptar_1, e)
                    Exit Sub
                ElseIf nResp = Windows.Forms.DialogResult.Cancel Then
                    '' Hay algun error detectado y no me he salido,
                    '' entonces me salgo de la rutina de manera que hay que
                    '' decidir otra vez si salimos o no
                    bOtraVezNo = True
                    Exit Sub
                End If
            End If
            bCerrarForm = True
            ' No, or Cancel without list changes, closes with Cancel and discards the cloned list.
            Me.DialogResult = DialogResult.Cancel
        End If

        ' bCerrarForm was set before DialogResult, which under Mono raises FormClosing at once, so
        ' FormClosing lets the close through.
        Me.Hide()

    End Sub
    ''' <summary>
    ''' Handles New (11), Edit (12) and Delete (13). New and Edit lock the curve list and Accept,
    ''' unlock the point editor and load a curve into it. Delete asks for confirmation, removes the
    ''' curve and reselects a neighbour. 14 and 15 reach here but do nothing.
    ''' </summary>
    Private Sub btnAcc_11_Click(sender As System.Object, _
                                e As System.EventArgs) _
                            Handles btnAcc_11.Click, _
                                    btnAcc_12.Click, _
                                    btnAcc_13.Click, _
                                    btnAcc_14.Click, _
                                    btnAcc_15.Click
        '***
        '*** Boton de "Nuevo" (11), "editar" (12) y borrar (13)
        '*** OJO que el 14 y el 15 van por este lado, pero no los hago
        '***
        Dim oBut As Button = DirectCast((sender), Button)
        Dim nBut As Integer = getIndex(oBut.Name)
        Dim bDeja As Boolean = False
        Dim nItem As Integer

        ' Read before any change, as the 1-based ID of the selected curve, or 0 when none.
        nItem = itemActivo()

        Select Case nBut
            Case 11 '' Nuevo
                bDeja = True
                bItemNuevo = True
            Case 12 '' Modificar
                ' Edit needs a selected curve; with none, `bDeja` stays false and nothing opens.
                If nItem > 0 Then
                    bDeja = True
                    bItemNuevo = False
                End If
            Case 13 '' Borrar
                If nItem > 0 Then
                    Dim nResp As DialogResult
                    Dim sMens As String
                    Dim laCurva As clsCurvaBomba

                    ' ID is used as a 1-based list index, as elsewhere in this form.
                    laCurva = miLista.LasCurvas(nItem - 1)
                    sMens = APLI_GENE_AVISO204 & ": " & laCurva.Nombre
                    nResp = MessageBox.Show(sMens, _
                                APLI_GENE_ITEM_CONFIRMAR, _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Warning, _
                                MessageBoxDefaultButton.Button1)
                    If nResp = Windows.Forms.DialogResult.Yes Then
                        miLista.removeCurva(laCurva)
                        ' The table is rebuilt from the list and `Orden` renumbered, so IDs and
                        ' rows line up again.
                        cargaTabla()
                        If miLista.countCurvas > 0 Then
                            ' Keeps the selection on the same row number, clamped into 1..count.
                            ' For example, deleting the last of 4 curves selects row 3.
                            nItem = fMax(1, fMin(nItem, miLista.countCurvas))
                            ' `Cells(2)` is the first visible column; a hidden cell cannot become
                            ' current. The assignment fires `CurrentCellChanged`, which loads that
                            ' curve.
                            DataGridView_1.CurrentCell = DataGridView_1.Rows(nItem - 1).Cells(2)
                        End If
                        bHayCambios = True
                    End If
                    ' Called even when the user declines, so the button states are refreshed
                    ' either way.
                    DaButi()
                End If
            Case 14, 15 '' Exportar/Importar datos
        End Select

        If bDeja Then
            panTabla_1.Enabled = False
            Me.picAceptar.Enabled = False
            panTabla_2.Enabled = True
            ' The edit session starts with no pending changes, so Save stays disabled until a text
            ' box or cell differs from its snapshot.
            bHayCambios_2 = False

            If nBut = 11 Then
                ' A new curve is named with the next number after the current count, for example
                ' the 4th with 3 curves listed, and typed by the dialog's mode.
                meteInfo(New clsCurvaBomba With _
                                {.Nombre = APLI_TRASERO_ITEM_CURVA & " " & (miLista.countCurvas + 1).ToString, _
                                 .Tipo = If(nOpcion Mod 10 = 1, _
                                            clsCurvaBomba.Tipo_Curva_Bomba.Caracteristica, _
                                            clsCurvaBomba.Tipo_Curva_Bomba.Rendimiento)})
            Else
                ' Edit reloads the current working copy, which also discards any leftovers from a
                ' previous session since `meteInfo` re-clones it.
                meteInfo(laCurvaSel)
            End If
            txtDatos_2.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Ends an edit session. Save (21) writes the table into the working curve and appends it or
    ''' replaces the selected entry. Cancel (22) reloads the selected curve from the list. Both
    ''' re-lock the editor and refresh the buttons.
    ''' </summary>
    Private Sub btnAcc_21_Click(sender As System.Object, _
                                e As System.EventArgs) _
                            Handles btnAcc_21.Click, _
                                    btnAcc_22.Click
        '***
        '*** Boton de "Guardar" (21) y "Cancelar" (22)
        '***
        Dim oBut As Button = DirectCast((sender), Button)
        Dim nBut As Integer = getIndex(oBut.Name)
        Dim nRowIndex As Integer

        ' Taken before saving; on replace it is the 1-based position to overwrite, and it is then
        ' reused to reselect the row.
        nRowIndex = itemActivo()
        Select Case nBut
            Case 21 '' Guardar
                '' Me da los datos de la curva
                sacaDatos(laCurvaSel)
                If bItemNuevo Then
                    miLista.addCurva(laCurvaSel)
                    ' New curves go to the end, so the count is their 1-based row. For example, a
                    ' 4th curve reselects row 4.
                    nRowIndex = miLista.countCurvas
                Else
                    miLista.sustituyeCurva(nRowIndex - 1, laCurvaSel)
                    '' Voy a meter la info
                    DataGridView_1.CurrentCell = Nothing
                    ' Clearing the current cell and the combo first makes the later reselection
                    ' fire the change events, so the saved curve is reloaded from the list.
                    cmbDatos_1.SelectedIndex = -1
                End If
                '' Cargo tabla
                cargaTabla()
                ' Reselecting fires `CurrentCellChanged`, which loads the stored curve back into
                ' the editor through `meteInfo`.
                DataGridView_1.CurrentCell = DataGridView_1.Rows(nRowIndex - 1).Cells(2)
            Case 22 '' Cancelar
                '' Meto datos del elemento
                DataGridView_1.CurrentCell = Nothing
                cmbDatos_1.SelectedIndex = -1
                ' With no selected curve, for example after cancelling a New on an empty list,
                ' nothing is reselected and the editor keeps its content.
                If nRowIndex > 0 Then
                    DataGridView_1.CurrentCell = DataGridView_1.Rows(nRowIndex - 1).Cells(2)
                End If
        End Select

        panTabla_1.Enabled = True
        picAceptar.Enabled = True
        panTabla_2.Enabled = False
        ' The insert/delete menu only belongs to the unlocked editor.
        DataGridView_2.ContextMenuStrip = Nothing
        bHayCambios_2 = False
        ' A save counts as a list change and enables Accept; a cancel leaves the flag as it was.
        bHayCambios = bHayCambios Or (nBut = 21)

        DaButi()

    End Sub
    ''' <summary>
    ''' Redraw uses the current table contents on a clone of the working curve, so the chart can
    ''' preview edits without saving.
    ''' </summary>
    Private Sub btnAcc_31_Click(sender As System.Object, _
                                e As System.EventArgs) _
                            Handles btnAcc_31.Click
        '***
        '*** Boton de "Redibujar" (31)
        '***
        Dim oBut As Button = DirectCast((sender), Button)
        Dim nBut As Integer = getIndex(oBut.Name)
        Dim miCurva As clsCurvaBomba

        Select Case nBut
            Case 31
                '' Metemos en la curva los datos que hay
                '' Me da los datos de la curva
                miCurva = laCurvaSel.clonaClase
                ' Filling a clone keeps `laCurvaSel` unchanged; the table values still go through
                ' `validaCaudales`, which may adjust flows visible in the grid.
                sacaDatos(miCurva)
                pintaGrafico(miCurva)

                miGrafico.Lienzo = Me.picMapa

                dibujar(True, True)
        End Select

    End Sub
    ''' <summary>
    ''' First (11), previous (12), next (13) and last (14) move the curve list's `CurrencyManager`
    ''' and then load the curve through `escribeEnReg`.
    ''' </summary>
    Private Sub btnDatos_Click(sender As System.Object, _
                               e As System.EventArgs) _
                           Handles btnDatos_11.Click, _
                           btnDatos_12.Click, _
                           btnDatos_13.Click, _
                           btnDatos_14.Click
        '***
        '*** Los botones de "primero/siguiente/anterior/último"
        '***
        Dim oBut As Button
        Dim nBut As Integer
        Dim nPos As Integer
        Dim lnPos As Integer
        Dim cm As CurrencyManager

        ' Before `actualizaGrid` there is no view to navigate.
        If dv_1 IsNot Nothing Then
            oBut = DirectCast((sender), Button)
            nBut = getIndex(oBut.Name)

            cm = DirectCast(Me.DataGridView_1.BindingContext(Me.dv_1), CurrencyManager)
            nPos = cm.Position

            Select Case nBut
                Case 11
                    lnPos = 0
                Case 12
                    ' Clamped moves: previous stops at 0, and next stops at the last row. For
                    ' example, next from position 2 of 3 rows stays at 2.
                    lnPos = fMax(0, nPos - 1)
                Case 13
                    lnPos = fMin(nPos + 1, cm.Count - 1)
                Case 14
                    ' On an empty list this gives -1.
                    lnPos = cm.Count - 1
            End Select
            '' Activo el elemento
            cm.Position = lnPos
            '' Me meto el código por medio de la rutina del currency manager,
            '' porque el CurrentCellChanged lo he quitado
            escribeEnReg(cm)
        End If

    End Sub

    ''' <summary>
    ''' Changing the point-count choice reshapes the point table; during setup `bMeMeto` is false
    ''' and nothing is loaded.
    ''' </summary>
    Private Sub cmbDatos_1_SelectedIndexChanged(sender As System.Object, _
                                                e As System.EventArgs) _
                                            Handles cmbDatos_1.SelectedIndexChanged
        If bMeMeto Then
            cargaTablaPuntos()
        End If
    End Sub
    ''' <summary>
    ''' Double-clicking a curve row opens it for editing when editing is allowed (`nOpcion &lt;
    ''' 10`), or accepts the dialog in pick mode. Header clicks (row -1) are ignored.
    ''' </summary>
    Private Sub DataGridView_1_CellDoubleClick(sender As Object, _
                                               e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                           Handles DataGridView_1.CellDoubleClick
        Dim nFila As Integer = e.RowIndex
        Dim nColu As Integer = e.ColumnIndex

        If nFila >= 0 Then
            If nOpcion < 10 Then
                btnAcc_11_Click(btnAcc_12, New EventArgs)
            Else
                btnAceptar_Click(btnAceptar_1, New EventArgs)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Custom painting applies only to header cells with a value; body cells keep default painting.
    ''' </summary>
    Private Sub DataGridView_1_CellPainting(sender As Object, _
                                            e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) _
                                        Handles DataGridView_1.CellPainting, _
                                                DataGridView_2.CellPainting
        If e.Value Is Nothing Then Exit Sub

        If e.RowIndex = -1 Then
            e = pintaCabecera(e, Me.Font)
        End If

    End Sub
    ''' <summary>
    ''' Every change of current curve row, from clicks, keys or code that sets `CurrentCell`, goes
    ''' through `escribeEnReg` to load that curve.
    ''' </summary>
    Private Sub DataGridView_1_CurrentCellChanged(sender As Object, _
                                                  e As System.EventArgs) _
                                              Handles DataGridView_1.CurrentCellChanged
        Dim cm As CurrencyManager = DirectCast(Me.DataGridView_1.BindingContext(Me.dv_1), CurrencyManager)

        escribeEnReg(cm)

    End Sub

    '*******************************
    '*** MANEJO DE DATAGRID 2 ***
    '*******************************
    Private Sub DataGridView_2_CellBeginEdit(sender As Object, _
                                             e As System.Windows.Forms.DataGridViewCellCancelEventArgs) _
                                         Handles DataGridView_2.CellBeginEdit
        ' Keeps the cell's text before editing, so `CellEndEdit` can tell whether anything
        ' changed.
        If bMeMeto Then
            sTexto = miTabla_2.Rows(e.RowIndex).Item(e.ColumnIndex).ToString
        End If

    End Sub
    ''' <summary>
    ''' After a point edit, compares the new text with the snapshot. Clearing a cell deletes its row
    ''' in the free-form choices when more than four rows remain; any other change is clamped to
    ''' 0..10000, formatted and, for Q, re-normalised. The cursor then moves on as if Enter had been
    ''' pressed.
    ''' </summary>
    Private Sub DataGridView_2_CellEndEdit(sender As Object, _
                                           e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                       Handles DataGridView_2.CellEndEdit
        Dim oGrid As DataGridView = DirectCast(sender, DataGridView)
        Dim nFila As Integer = e.RowIndex
        Dim nColu As Integer = e.ColumnIndex
        Dim nItems As Integer = cmbDatos_1.SelectedIndex
        Dim bHayCambios_3 As Boolean = False
        Dim sTexto2 As String

        If bMeMeto Then
            sTexto2 = miTabla_2.Rows(nFila).Item(nColu).ToString
            ' Unchanged values skip all updates but still move the cursor.
            If sTexto2 <> sTexto Then
                '' Hay modificaciones por hacer
                If (sTexto2 = "") AndAlso miTabla_2.Rows.Count > 4 Then
                    '' Estamos borrando un escalon
                    '' Que como mínimo han de quedar 3 puntos
                    If (nOpcion Mod 10 = 1 And nItems = 2) Or _
                       (nOpcion Mod 10 = 2 And nItems = 1) _
                    Then
                        ' The row leaves the table, so no cursor move follows.
                        miTabla_2.Rows.RemoveAt(nFila)
                        bHayCambios_3 = False
                    End If
                Else
                    ' Clamped to 0..10000; for example, 12500 is stored as 10000.
                    Dim nCaudal As Single = fMax(0, fMin(CSng(ToNumber(sTexto2)), 10000))
                    miTabla_2.Rows(nFila).Item(nColu) = fFormatoLimitado(nCaudal, 5, True)
                    ' Only Q changes can break the increasing-flow rule, so only then is the whole
                    ' column revalidated.
                    If nColu = 1 Then
                        validaCaudales()
                    End If
                    bHayCambios_3 = True
                End If
                ' Any real change marks the curve as edited and re-evaluates Save.
                bHayCambios_2 = True
                DaButi()
            Else
                bHayCambios_3 = True
            End If
            If bHayCambios_3 Then validar_KeyDown_2(nFila, nColu, Keys.Enter, True)
        End If

    End Sub
    ''' <summary>
    ''' Runs for each cell edit. The editor's `Tag` is set to the grid for `validar_KeyPress`, and
    ''' the KeyPress handler is removed before being added, because the grid reuses the same editing
    ''' control and would otherwise stack duplicate handlers.
    ''' </summary>
    Private Sub DataGridView_EditingControlShowing(sender As Object, _
                                                   e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) _
                                               Handles DataGridView_2.EditingControlShowing
        '" Validación de teclas (I de 2)
        Dim Editor As TextBox = DirectCast(e.Control, TextBox)

        Editor.Tag = sender
        e.CellStyle.BackColor = oColorSelSi

        RemoveHandler Editor.KeyPress, AddressOf validar_KeyPress
        AddHandler Editor.KeyPress, AddressOf validar_KeyPress

    End Sub
    ''' <summary>
    ''' Navigation keys pressed outside an edit are handled by `validar_KeyDown_2`; `Handled` stops
    ''' the grid's own move so the cursor is not moved twice.
    ''' </summary>
    Private Sub DataGridView_2_KeyDown(sender As Object, _
                                       e As System.Windows.Forms.KeyEventArgs) _
                                   Handles DataGridView_2.KeyDown
        Dim oGrid As DataGridView
        Dim nFila As Integer
        Dim nColu As Integer

        oGrid = DirectCast(sender, DataGridView)
        nFila = oGrid.CurrentCell.RowIndex
        nColu = oGrid.CurrentCell.ColumnIndex
        '' le motemos la pocha

        If validar_KeyDown_2(nFila, nColu, e.KeyCode, False) Then
            e.Handled = True
        End If

    End Sub

#Region "Manejo de formulario"
    ''' <summary>
    ''' Closes not started by the buttons, such as the window's close box, are cancelled and
    ''' rerouted through the Cancel button logic. That logic sets `bCerrarForm` and `DialogResult`
    ''' when the form should really close.
    ''' </summary>
    Private Sub frmCurvasBomba_FormClosing(sender As Object, _
                                            e As System.Windows.Forms.FormClosingEventArgs) _
                                        Handles Me.FormClosing
        '***
        '*** Controlo  la salida porque nunca me puedo ir sin guardar
        '***
        If bOtraVezNo Then
            ' Set by a refused Accept or a Cancel answer in the prompt; the form stays open.
            e.Cancel = True
        Else
            If Not bCerrarForm Then
                btnAceptar_Click(btnAceptar_0, New EventArgs)
                e.Cancel = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Startup order matters. The language comes first, since `iniFormu` uses the labels and combo
    ''' items; then `bMeMeto` enables the handlers, and only then is a curve loaded. Finally,
    ''' `DaButi` sets the initial button states.
    ''' </summary>
    Private Sub frmCurvasBomba_Load(sender As Object, _
                                     e As System.EventArgs) _
                                 Handles MyBase.Load
        elToolTip = New ToolTip
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

        ' Centres the form on the primary screen, changing only its location.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                     (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                     0, _
                     0, _
                     BoundsSpecified.Location)

        '' Los dos primeros separadores los quito para que no den casque
        Me.ToolStripSeparator1.Visible = False

        '' Esto lo escondo de momento, para no dar cancha
        '' TAMBIEN LO QUITO: DE MOMENTO NO TIENEN SENTIDO
        Me.mnuHerExc_0.Visible = False
        Me.mnuHerExc_1.Visible = False
        Me.mnuHerExc_2.Visible = False
        '' Las herramientas de Importar y Exportar las escondo
        Me.panSepa_11.Visible = False
        Me.btnAcc_14.Visible = False
        Me.btnAcc_15.Visible = False

        ' Grids, combo and curve table are built here while `bMeMeto` is still false, so no curve
        ' is loaded yet.
        iniFormu()

        '' Voy a posicionarme en el registro del elemento elegido
        bMeMeto = True ''Habilito para que entre en el CurrentCellChanged
        ' With curves present, the requested 1-based line is selected, or the first row when out
        ' of range, and that curve is loaded.
        If Me.DataGridView_1.Rows.Count > 0 Then
            Dim cm As CurrencyManager = DirectCast(Me.DataGridView_1.BindingContext(Me.dv_1), CurrencyManager)
            ' Position the child table data 
            ' view on the appropriate row. 
            If Me.laLinSel > 0 And Me.laLinSel <= Me.DataGridView_1.Rows.Count Then
                cm.Position = Me.laLinSel - 1
            Else
                cm.Position = 0
            End If
            ' Under Mono the grid has no current cell yet in Load, and escribeEnReg needs one.
            Me.DataGridView_1.CurrentCell = Me.DataGridView_1.Rows(cm.Position).Cells("Nombre")
            '' Me meto el código por medio de la rutina del currency manager,
            '' porque el CurrentCellChanged lo he quitado
            escribeEnReg(cm)
        Else
            ' With an empty list, the editor gets a blank curve. The combo stays at -1 without
            ' firing a change, so the point table is loaded explicitly.
            meteInfo(Nothing)
            cargaTablaPuntos()
        End If

        DaButi()


    End Sub
    ''' <summary>
    ''' Enables the point grid's menu only in the free-form choices, with more than one row, a
    ''' current row below the first and some cell selected. Delete is also refused when the first
    ''' row is selected, since the first point is never deleted.
    ''' </summary>
    Private Sub mnuPop_Opening(sender As System.Object, _
                               e As System.ComponentModel.CancelEventArgs) _
                                Handles mnuPop.Opening
        Dim bEsta As Boolean

        bEsta = (If(nOpcion Mod 10 = 1, cmbDatos_1.SelectedIndex = 2, cmbDatos_1.SelectedIndex = 1)) _
                And ((Me.DataGridView_2.Rows.Count > 1) _
                AndAlso (Me.DataGridView_2.CurrentCell.RowIndex > 0) _
                AndAlso Me.DataGridView_2.SelectedCells.Count > 0)
        mnuPopInc_0.Enabled = bEsta AndAlso Not Me.DataGridView_2.Rows(0).Selected
        mnuPopInc_1.Enabled = bEsta

    End Sub
    ''' <summary>
    ''' Deletes (0) or inserts (1) a point row. It then renumbers and re-normalises flows, returns
    ''' the cursor to the same cell and marks the curve as edited.
    ''' </summary>
    Private Sub mnuPopInc_Click(sender As System.Object, _
                                e As System.EventArgs) _
                            Handles mnuPopInc_0.Click, _
                                    mnuPopInc_1.Click
        Dim oMen As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim nMen As Integer = getIndex(oMen.Name)
        Dim nFila As Integer = Me.DataGridView_2.CurrentCell.RowIndex
        Dim nColu As Integer = Me.DataGridView_2.CurrentCell.ColumnIndex
        ' Local flag for this call only, separate from the list-change field of the same name.
        Dim bHayCambios As Boolean
        Dim Fila As DataRow
        Dim nOrden As Integer

        ' Handlers are muted while rows move, so edit and change events do not act on a
        ' half-updated table.
        bMeMeto = False
        Select Case nMen
            Case 0 ''Borrar renglon
                ' Deletion keeps at least four rows and never removes the first.
                If Me.DataGridView_2.Rows.Count > 4 And nFila > 0 Then
                    nOrden = Me.DataGridView_2.Rows(nFila).Cells("Orden").Value
                    ' The row is found by `Orden` rather than by grid index, since the grid shows
                    ' the sorted view and the target must be the matching table row.
                    Fila = miTabla_2.Select("Orden = " & nOrden.ToString)(0)
                    miTabla_2.Rows.Remove(Fila)
                    bHayCambios = True
                End If
            Case 1 ''Insertar renglon
                If nFila >= 1 Then
                    ' The new point takes the flow halfway between the row above and the current
                    ' row, rounded to two decimals. For example, Q = 10 and 20 gives 15 with H =
                    ' 0, placed before the current row.
                    Dim nCaudal1 As Single = Me.DataGridView_2.Rows(nFila - 1).Cells("Q").Value
                    Dim nCaudal2 As Single = Me.DataGridView_2.Rows(nFila).Cells("Q").Value
                    Dim nCaudalNew As Single = Math.Round(((nCaudal1 + nCaudal2) / 2), 2)
                    ' Insertion only happens when `InterAbierto` accepts the midpoint against its
                    ' two neighbours.
                    If InterAbierto(nCaudal1, nCaudalNew, nCaudal2) Then
                        ' `AllowNew` is opened only around the insert and closed again right
                        ' after.
                        dv_2.AllowNew = True
                        Fila = miTabla_2.NewRow
                        Fila.Item("Q") = nCaudalNew
                        Fila.Item("H") = 0
                        ' The table index equals the grid row here because `validaCaudales` keeps
                        ' `Orden` in table order; it is run below to renumber.
                        miTabla_2.Rows.InsertAt(Fila, nFila)
                        dv_2.AllowNew = False
                        bHayCambios = True
                    End If
                End If
        End Select
        ' Handlers are re-enabled before the revalidation and cell activation below.
        bMeMeto = True
        If bHayCambios Then
            validaCaudales()
            activaCelda(Me.DataGridView_2, nFila, nColu)
            bHayCambios_2 = True
            DaButi()
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Shows in `lblInfo` the chart coordinates under the mouse, as text from `punto2Texto`.
    ''' </summary>
    Private Sub picMapa_MouseMove(sender As Object, _
                                  e As System.Windows.Forms.MouseEventArgs) _
                              Handles picMapa.MouseMove
        '***
        '*** Con el movimiento del mouse pongo la posición de lo que he pillado
        '***
        Me.lblInfo.Text = Me.miGrafico.punto2Texto(e)

    End Sub



    ''' <summary>
    ''' Keeps the text at entry for change detection on exit, and highlights the focused box.
    ''' </summary>
    Private Sub txtDatos_GotFocus(sender As Object, _
                                  e As System.EventArgs) _
                              Handles txtDatos_2.GotFocus, _
                                      txtDatos_3.GotFocus
        ' `sTexto` is shared with the point grid's edit tracking; each use overwrites the other's
        ' snapshot.
        Dim oText As TextBox = DirectCast(sender, TextBox)

        If bMeMeto Then
            sTexto = oText.Text
        End If

        oText.BackColor = oColorSelSi

    End Sub
    ''' <summary>
    ''' Leaving a box with different text marks the curve as edited, which can enable Save or show
    ''' the empty-name notice through `DaButi`.
    ''' </summary>
    Private Sub txtDatos_LostFocus(sender As Object, _
                                   e As System.EventArgs) _
                               Handles txtDatos_2.LostFocus, _
                                       txtDatos_3.LostFocus

        Dim oText As TextBox = DirectCast(sender, TextBox)
        Dim nText As Integer = getIndex(oText.Name)

        ' Compared with the snapshot taken on focus, so retyping the same text does not count as a
        ' change.
        If bMeMeto AndAlso oText.Text <> sTexto Then
            bHayCambios_2 = True
            Me.DaButi()
        End If

        oText.BackColor = oColorSelNo

    End Sub

End Class
