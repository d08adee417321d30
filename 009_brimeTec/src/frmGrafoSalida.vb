' Displays the result tables of a computed graph as nested tabs of data grids, and offers
' charting, printing and Excel export of the table on the selected tab. Tablas is the entry point:
' it stores the output, drops the old DataSet and calls actualizaForm. actualizaForm shows or
' hides the seven main pages by their titles, fills aPaginas to map visible tab positions to fixed
' page numbers 0 to 6, and routes each visible table's grid to an inner tab control by the table's
' Tag. The selection handlers keep nPagina, nSubPagina and nSubSubPagina in step with the tabs,
' and gridActiva reads them to find the grid that every toolbar button acts on. On pages 5 and 6
' the multi-series button builds a checkbox tree of those pages' grids and fields and opens one
' shared chart window, which is closed whenever the main page changes or the form closes.
Option Strict Off
Option Explicit On

Imports funGene
Imports funGene.funExtensiones
Imports braraZo

Public Class frmGrafoSalida

    ''' <summary>
    ''' Shared form handed out by Instance; it is replaced only once it is missing or disposed, so
    ''' hiding the form keeps it alive for reuse.
    ''' </summary>
    Private Shared ChildInstance As frmGrafoSalida = Nothing
    ''' <summary>
    ''' Multi-series chart window opened from the toolbar; at most one is kept, and the reference is
    ''' set to Nothing whenever it is closed so the next request builds a new one.
    ''' </summary>
    Private WithEvents fGrafi As funTrasero.frmGrafico = Nothing

    ''' <summary>
    ''' Raised by the close button after hiding the form.
    ''' </summary>
    Public Event MeHeCerrado()

    ''' <summary>
    ''' Output currently shown; Nothing gives a form with pages 2 to 7 removed and no grids.
    ''' </summary>
    Private _salida As clsGrafoSalida

    ''' <summary>
    ''' Maps the position of a visible main tab to its fixed page number 0 to 6 (tbPagina_1 to
    ''' tbPagina_7); rebuilt by actualizaForm, because hidden pages shift the positions of the pages
    ''' after them.
    ''' </summary>
    Private aPaginas() As Int32
    ''' <summary>
    ''' Fixed number of the current main page as read from aPaginas: 0 to 4 select TabControl2 to
    ''' TabControl6, while 5 and 6 select TabControl7 and TabControl8 with their nested group
    ''' controls.
    ''' </summary>
    Private nPagina As Int32
    ''' <summary>
    ''' Selected index inside the current page's inner tab control; on pages 5 and 6 it picks the
    ''' group (0 to 3) whose nested tab control holds the grid.
    ''' </summary>
    Private nSubPagina As Int32
    ''' <summary>
    ''' Selected index in the nested group tab control, used only on pages 5 and 6.
    ''' </summary>
    Private nSubSubPagina As Int32

    ''' <summary>
    ''' DataSet that every grid binds to, created on first use and set to Nothing by Tablas and the
    ''' close button so the next output starts with no tables.
    ''' </summary>
    Private miDataSet As System.Data.DataSet

    ''' <summary>
    ''' Returns the shared form, creating a new one when none exists or the previous one was
    ''' disposed by closing, and brings it to the front; it does not load any output, which Tablas
    ''' does.
    ''' </summary>
    Public Shared Function Instance() As frmGrafoSalida

        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmGrafoSalida
        End If

        ChildInstance.BringToFront()
        Return ChildInstance

    End Function

    ''' <summary>Referencia a la salida de un grafo calculado mostrada en el formulario</summary>
    Public Property MiSalida() As clsGrafoSalida
        Get
            Return _salida
        End Get
        Set(ByVal Value As clsGrafoSalida)
            ' Only stores the reference; the tabs are not rebuilt until Tablas or actualizaForm
            ' runs.
            _salida = Value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds every tab from _salida: shows the main pages that have a title, records their
    ''' positions in aPaginas, then creates one grid page per visible table and places it by the
    ''' table's Tag. Pages from a previous output are removed first, so it can run repeatedly on the
    ''' same form.
    ''' </summary>
    Private Sub actualizaForm()
        Dim otabla As clsTabla, ele As clsGrafoEleNodo
        Dim ultima As Int32
        Dim i As Int32
        Dim oGrid As ctlDataGrid
        Dim laHoja As TabPage

        ' Saved so the wait cursor set below can be restored when the rebuild ends.
        Dim Elcursor As Cursor = Cursor.Current

        If _salida Is Nothing Then
            ReDim aPaginas(0)
        Else
            ' One slot per main page: with misPestas having upper bound 7 the array gets indices 0
            ' to 6, matching page numbers 0 to 6.
            ReDim aPaginas(_salida.misPestas.GetUpperBound(0) - 1)
        End If

        ' An empty title for page 1 counts as no result at all, the same as having no output.
        If _salida Is Nothing OrElse _salida.misPestas(1) = "" Then
            Me.Text = "No hay ningún resultado de cálculo que mostrar"

            ' Quitamos las pestañas
            TabControl1.TabPages.Remove(tbPagina_2)
            TabControl1.TabPages.Remove(tbPagina_3)
            TabControl1.TabPages.Remove(tbPagina_4)
            TabControl1.TabPages.Remove(tbPagina_5)
            TabControl1.TabPages.Remove(tbPagina_6)
            TabControl1.TabPages.Remove(tbPagina_7)
            ' In this branch only tbPagina_12 is taken out of TabControl2; the other inner
            ' controls keep whatever pages they had.
            TabControl2.TabPages.Remove(tbPagina_12)

        Else
            Cursor.Current = Cursors.WaitCursor

            Me.Text = _salida.Titulo

            ' Puts back main pages in their fixed order. Add appends at the end, so each page is
            ' taken out first, whether an earlier call removed it or not.
            For Each pagina As TabPage In {tbPagina_2, tbPagina_3, tbPagina_4, tbPagina_5, tbPagina_6, tbPagina_7}
                TabControl1.TabPages.Remove(pagina)
                TabControl1.TabPages.Add(pagina)
            Next

            ' Quitamos las pestañas
            For i = TabControl2.TabPages.Count - 1 To 0 Step -1
                ' Removing from the last index down keeps the remaining indices valid while the
                ' collection shrinks.
                TabControl2.TabPages.RemoveAt(i)
            Next
            For i = TabControl3.TabPages.Count - 1 To 0 Step -1
                TabControl3.TabPages.RemoveAt(i)
            Next
            For i = TabControl4.TabPages.Count - 1 To 0 Step -1
                TabControl4.TabPages.RemoveAt(i)
            Next
            For i = TabControl5.TabPages.Count - 1 To 0 Step -1
                TabControl5.TabPages.RemoveAt(i)
            Next
            For i = TabControl6.TabPages.Count - 1 To 0 Step -1
                TabControl6.TabPages.RemoveAt(i)
            Next
            ' The nested group controls of pages 5 and 6 are emptied too, so no grid of the
            ' previous output survives.
            TabControl_61.TabPages.Clear()
            TabControl_62.TabPages.Clear()
            TabControl_63.TabPages.Clear()
            TabControl_64.TabPages.Clear()
            TabControl_71.TabPages.Clear()
            TabControl_72.TabPages.Clear()
            TabControl_73.TabPages.Clear()
            TabControl_74.TabPages.Clear()

            ' Page 1 always stays; pages 2 to 7 keep their title only if the checks below leave
            ' them in place.
            tbPagina_1.Text = _salida.misPestas(1)
            tbPagina_2.Text = _salida.misPestas(2)
            tbPagina_3.Text = _salida.misPestas(3)
            tbPagina_4.Text = _salida.misPestas(4)
            tbPagina_5.Text = _salida.misPestas(5)
            tbPagina_6.Text = _salida.misPestas(6)
            tbPagina_7.Text = _salida.misPestas(7)

            ' Only the first inner control keeps its tabs on one row; the others wrap their tabs
            ' onto several rows.
            TabControl2.Multiline = False
            TabControl3.Multiline = True
            TabControl4.Multiline = True
            TabControl5.Multiline = True
            TabControl6.Multiline = True

            ' Pestañas
            i = 0 : aPaginas(i) = 0
            ' Position 0 is always page 0, and each titled page takes the next position. Example:
            ' with titles 3 and 5 empty, aPaginas becomes {0, 1, 3, 5, 6}, so the third visible
            ' tab (index 2) is page 3, the monthly grids of TabControl5.
            If _salida.misPestas(2) = "" Then
                TabControl1.TabPages.Remove(tbPagina_2)
            Else
                i += 1
                aPaginas(i) = 1
            End If
            If _salida.misPestas(3) = "" Then
                TabControl1.TabPages.Remove(tbPagina_3)
            Else
                i += 1
                aPaginas(i) = 2
            End If
            If _salida.misPestas(4) = "" Then
                TabControl1.TabPages.Remove(tbPagina_4)
            Else
                i += 1
                aPaginas(i) = 3
            End If
            If _salida.misPestas(5) = "" Then
                TabControl1.TabPages.Remove(tbPagina_5)
            Else
                i += 1
                aPaginas(i) = 4
            End If
            If _salida.misPestas(6) = "" Then
                TabControl1.TabPages.Remove(tbPagina_6)
            Else
                i += 1
                aPaginas(i) = 5
            End If
            If _salida.misPestas(7) = "" Then
                TabControl1.TabPages.Remove(tbPagina_7)
            Else
                i += 1
                aPaginas(i) = 6
            End If

            ' Table IDs run from 1 to ultimoIDE; IDs with no table, and tables marked not visible,
            ' get no page.
            ultima = _salida.ultimoIDE()
            For i = 1 To ultima
                otabla = _salida.Item(i)

                If Not otabla Is Nothing AndAlso otabla.Visible Then
                    ele = Nothing
                    laHoja = New TabPage(otabla.Nombre)
                    ' Tables without a node element are titled by name; those tied to an element
                    ' take the element's Texto and are routed by its node type further down.
                    If otabla.Contenido Is Nothing Then
                        ' InStr is 1-based and returns 0 when the text is absent, so any name
                        ' containing Aportaciones gets the same fixed label.
                        If InStr(otabla.Nombre, "Aportaciones") > 0 Then
                            laHoja.Text = "Aportaciones al sistema"
                        Else
                            laHoja.Text = otabla.Nombre
                        End If

                    Else
                        ele = otabla.Contenido
                        laHoja.Text = CType(otabla.Contenido, clsGrafoEleNodo).Texto
                    End If

                    ' The grid fills the page and keeps the table in TablaEx; meteNodosEnTree and
                    ' gridActiva later find it as the page's first control, Controls(0).
                    oGrid = New ctlDataGrid
                    oGrid.Dock = DockStyle.Fill
                    oGrid.Tag = otabla.Nombre
                    oGrid.TablaEx = otabla

                    laHoja.Controls.Add(oGrid)

                    ' Tag is compared as text, so numeric tags match through CStr: 1, 6,
                    ' Balance_Global and Balance_Medio go to TabControl2, 2 and Balance to
                    ' TabControl3, Anual to TabControl4, Mensual to TabControl5 and 5 to
                    ' TabControl6.
                    Select Case otabla.Tag.ToString
                        Case CStr(6)
                            TabControl2.TabPages.Add(laHoja)

                        Case CStr(5)
                            TabControl6.TabPages.Add(laHoja)

                        ' Per-element tables: Tag 3 goes to page 5's groups (TabControl_61 to _64)
                        ' and Tag 4 to page 6's (TabControl_71 to _74), the group being chosen by
                        ' node type; e.g. a Presa with Tag 4 lands in TabControl_71. A table with
                        ' no element, or with a node type outside these lists, gets no page and
                        ' its grid is dropped.
                        Case CStr(3), CStr(4)
                            If Not ele Is Nothing Then
                                If ele.TipoNodo = TipoNodos.Aportacion _
                                Or ele.TipoNodo = TipoNodos.Acuifero Or ele.TipoNodo = TipoNodos.Presa Then
                                    If otabla.Tag.ToString = CStr(3) Then
                                        Me.TabControl_61.TabPages.Add(laHoja)
                                    Else
                                        Me.TabControl_71.TabPages.Add(laHoja)
                                    End If

                                ElseIf ele.TipoNodo = TipoNodos.Nodo_final Or ele.TipoNodo = TipoNodos.Nodo _
                                Or ele.TipoNodo = TipoNodos.Sondeo Or ele.TipoNodo = TipoNodos.Valvula Then
                                    If otabla.Tag.ToString = CStr(3) Then
                                        Me.TabControl_62.TabPages.Add(laHoja)
                                    Else
                                        Me.TabControl_72.TabPages.Add(laHoja)
                                    End If

                                ElseIf ele.TipoNodo = TipoNodos.Deposito Or ele.TipoNodo = TipoNodos.Arqueta _
                                Or ele.TipoNodo = TipoNodos.Planta_tratamiento Then
                                    If otabla.Tag.ToString = CStr(3) Then
                                        Me.TabControl_63.TabPages.Add(laHoja)
                                    Else
                                        Me.TabControl_73.TabPages.Add(laHoja)
                                    End If

                                ElseIf ele.TipoNodo = TipoNodos.Demanda Then
                                    If otabla.Tag.ToString = CStr(3) Then
                                        Me.TabControl_64.TabPages.Add(laHoja)
                                    Else
                                        Me.TabControl_74.TabPages.Add(laHoja)
                                    End If
                                Else : oGrid = Nothing
                                End If
                            Else : oGrid = Nothing
                            End If

                        Case "Mensual"
                            TabControl5.TabPages.Add(laHoja)

                        Case "Anual"
                            TabControl4.TabPages.Add(laHoja)

                        Case CStr(2), "Balance"
                            TabControl3.TabPages.Add(laHoja)

                        Case CStr(1), "Balance_Global", "Balance_Medio"
                            TabControl2.TabPages.Add(laHoja)

                        Case Else
                            ' Unknown tags leave the page unattached, and clearing oGrid skips the
                            ' DataSet load below.
                            oGrid = Nothing

                    End Select

                    ' Only grids that were placed on a page are bound to the DataSet.
                    If Not oGrid Is Nothing Then cargaTablaEnDataSet(oGrid)
                End If
            Next i

            Cursor.Current = Elcursor

        End If

        ' Index 0 maps through aPaginas(0), which is 0 in every case.
        TabControl1.SelectedIndex = 0   ' Que por defecto salte a la 1ª pesta

    End Sub

    ''' <summary>
    ''' Adds the grid's table to the shared DataSet and binds the grid to it by table name; returns
    ''' True when a table was obtained and bound, False when the grid has no TablaEx or it yields no
    ''' table.
    ''' </summary>
    Private Function cargaTablaEnDataSet(ByVal oGrid As ctlDataGrid) As Boolean
        Dim oTable As System.Data.DataTable = Nothing
        Dim existe As Boolean

        If Me.miDataSet Is Nothing Then Me.miDataSet = New System.Data.DataSet("MiDataSet")

        existe = False

        If Not oGrid.TablaEx Is Nothing Then
            oTable = oGrid.TablaEx.todaLaTabla(False, False)
        End If

        If Not oTable Is Nothing Then


            ' DataSet table names must be unique, so a table whose name is already present is not
            ' added and the grid binds to the table already stored under that name.
            If miDataSet.Tables.IndexOf(oTable.TableName) < 0 Then
                miDataSet.Tables.Add(oTable)
            End If

            Dim sTableName As String = oTable.TableName
            oGrid.SetDataBinding(miDataSet, sTableName)
            agregarEstiloGrid(oGrid)
            existe = True
        End If

        Return existe

    End Function

    ''' <summary>
    ''' Builds the multi-series chart from the selector tree: every checked third-level node (a
    ''' clsCampoGrid field in its Tag) under a second-level node (a grid in its Tag) becomes one
    ''' time series named "element text - field title". Checks on group and grid nodes are ignored;
    ''' only field checks count.
    ''' </summary>
    Private Function creaGrafico(ByVal treeV_1 As TreeView) As funTrasero.frmGrafico

        Dim lasSeries As New List(Of funTrasero.clsSerieDatosTempo)

        Dim oTareaTempo As funTrasero.funDeclara.ITratamientoTempo = _salida.MiGrafo
        Dim nodeParent As TreeNode, nodeChild As TreeNode, nodoHijo As TreeNode

        Dim ele As clsGrafoEleNodo, campo As braraZo.clsCampoGrid, miSerie As funTrasero.clsSerieDatosTempo, grafico As funTrasero.clsGrafico
        Dim oGrid As ctlDataGrid, unidades As String = ""

        Dim todasLasSeries As New funTrasero.funDeclara.ListadoSeriesTempo(_salida.MiGrafo)
        Dim tipoGrafi As funTrasero.funDeclara.Tipo_Representacion

        For Each nodeParent In treeV_1.Nodes
            For Each nodeChild In nodeParent.Nodes
                oGrid = nodeChild.Tag
                ' Time settings and units are overwritten for every grid node, so the axis labels
                ' and zoom range below come from the last grid in the tree, whether or not any of
                ' its fields were checked. With no grid nodes, oTareaTempo stays as
                ' _salida.MiGrafo and the units stay empty.
                oTareaTempo = CType(oGrid.TablaEx.Tag, funGrafoMuni.TomoMiTempo)
                ele = oGrid.TablaEx.Contenido
                unidades = CType(oGrid.TablaEx.Tag, funGrafoMuni.TomoMiTempo).misUnidades

                For Each nodoHijo In nodeChild.Nodes
                    If nodoHijo.Checked Then
                        campo = nodoHijo.Tag
                        ' Series that cannot be built come back as Nothing and are left out of the
                        ' chart.
                        miSerie = funTrasero.funSeries.creaSerieTempoDesdeCampoTabla(oGrid.TablaEx, campo, oTareaTempo)
                        If Not miSerie Is Nothing Then
                            miSerie.Nombre = ele.Texto & " - " & campo.Titulo
                            lasSeries.Add(miSerie)
                        End If
                    End If
                Next
            Next
        Next

        tipoGrafi = funTrasero.funDeclara.Tipo_Representacion.Lineas
        grafico = New funTrasero.clsGrafico("Series de Nodos", todasLasSeries)
        grafico.TituloGrafico.Texto = "Series de Nodos"
        grafico.RotuloVertical = unidades

        ' Choose is 1-based, hence the +1: TratamientoTemporal 0 gives an empty label, 1 gives
        ' days, 2 months, and 3 or 4 years.
        grafico.RotuloHorizontal = Choose(oTareaTempo.TratamientoTemporal + 1, "", funTrasero.funDeclara.APLI_TRASERO_UNIS_DIAS, funTrasero.funDeclara.APLI_TRASERO_UNIS_MESES, funTrasero.funDeclara.APLI_TRASERO_UNIS_AGNUS, funTrasero.funDeclara.APLI_TRASERO_UNIS_AGNUS).ToString
        grafico.EjeX.TopeZoom = False
        grafico.EjeX.EscalaFija = True
        ' The fixed X scale spans the whole period as day counts, from FechaInicio to FechaFinal.
        grafico.EjeX.ZoomMax = oTareaTempo.FechaFinal.ToTotalDays
        grafico.EjeX.ZoomMin = oTareaTempo.FechaInicio.ToTotalDays
        grafico.EjeX.TipoDatos = OleDb.OleDbType.Date
        grafico.bordeDerecho = 30

        For Each miSerie In lasSeries
            ' Each series gets a random colour, so colours differ from one chart to the next.
            grafico.AddSerie(miSerie, tipoGrafi, funGDI.funGDI.colorAleatorio(False), 1, True, 1)
        Next

        ' The window comes from frmGrafico.Instance; the caller stores it in fGrafi to receive its
        ' events.
        Return funTrasero.frmGrafico.Instance(todasLasSeries, grafico, True, False)

    End Function

    ''' <summary>
    ''' Builds the selector's checkbox tree with four groups, one per nested group control of the
    ''' current page; on pages other than 5 and 6 it returns an empty tree, which ToolStripButton5
    ''' treats as nothing to show.
    ''' </summary>
    Private Function creaTreeView() As TreeView

        Dim miTree As New TreeView
        miTree.CheckBoxes = True
        miTree.Nodes.Clear()

        ' BeginUpdate and EndUpdate suspend redrawing while the nodes are added in bulk.
        miTree.BeginUpdate()

        Select Case nPagina
            Case 5
                meteNodosEnTree(miTree, "Aportaciones", 1, Me.TabControl_61)
                meteNodosEnTree(miTree, "Nodos", 2, Me.TabControl_62)
                meteNodosEnTree(miTree, "Depósitos", 3, Me.TabControl_63)
                meteNodosEnTree(miTree, "Demandas", 4, Me.TabControl_64)
            Case 6
                meteNodosEnTree(miTree, "Aportaciones", 1, Me.TabControl_71)
                meteNodosEnTree(miTree, "Nodos", 2, Me.TabControl_72)
                meteNodosEnTree(miTree, "Depósitos", 3, Me.TabControl_73)
                meteNodosEnTree(miTree, "Demandas", 4, Me.TabControl_74)
        End Select

        miTree.EndUpdate()
        Return miTree

    End Function

    ''' <summary>
    ''' Adds one group node, under it one node per tab page of elTabControl carrying that page's
    ''' grid, and under each of those one node per field that is visible, not flagged SoyNulo and
    ''' marked ParaDatos. Names number entries from 1 within each parent, e.g. the third qualifying
    ''' field of a grid is campo_3.
    ''' </summary>
    Private Sub meteNodosEnTree(ByRef treeV_1 As TreeView, _
                                ByVal sNombrePesta As String, _
                                ByVal nNumPesta As Integer, _
                                ByVal elTabControl As TabControl)

        Dim nodeTable As TreeNode = treeV_1.Nodes.Add(sNombrePesta)
        nodeTable.Name = "pesta_" & nNumPesta.ToString
        nodeTable.Checked = False

        Dim nNudo As Integer = 0
        Dim pestaHijo As TabPage

        For Each pestaHijo In elTabControl.TabPages
            nNudo += 1
            ' Relies on actualizaForm having put the grid as the page's first control.
            Dim dGridChild As ctlDataGrid = CType(pestaHijo.Controls(0), ctlDataGrid)
            Dim nodePestaHijo As TreeNode = nodeTable.Nodes.Add(pestaHijo.Text)
            nodePestaHijo.Name = "nodo_" & nNudo.ToString
            nodePestaHijo.Checked = False
            nodePestaHijo.Tag = dGridChild

            ' Aquí recorremos los campos
            Dim lstCampos As ArrayList = dGridChild.TablaEx.camposTabla(False)
            Dim nCampo As Integer = 0
            Dim oCampo As braraZo.clsCampoGrid

            For Each oCampo In lstCampos
                If oCampo.Visible And Not oCampo.SoyNulo Then
                    If oCampo.ParaDatos Then
                        nCampo += 1
                        Dim node As TreeNode = nodePestaHijo.Nodes.Add(oCampo.Titulo)
                        node.Name = "campo_" & nCampo.ToString
                        ' Highlighted fields are drawn dark blue, the rest plain blue.
                        node.ForeColor = If(oCampo.Resaltado, Color.DarkBlue, Color.Blue)
                        node.Checked = False
                        node.Tag = oCampo
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns the grid on the selected tab of the current main page, updating nSubPagina from that
    ''' page's inner tab control on the way; pages 5 and 6 go one level deeper through auxSubSub_6
    ''' and auxSubSub_7, and any other nPagina returns Nothing.
    ''' </summary>
    Private Function gridActiva() As ctlDataGrid
        Dim oGrid As ctlDataGrid

        Select Case nPagina
            Case 0
                nSubPagina = TabControl2.SelectedIndex
                oGrid = CType(TabControl2.TabPages(nSubPagina).Controls(0), ctlDataGrid)
            Case 1
                nSubPagina = TabControl3.SelectedIndex
                oGrid = CType(TabControl3.TabPages(nSubPagina).Controls(0), ctlDataGrid)
            Case 2
                nSubPagina = TabControl4.SelectedIndex
                oGrid = CType(TabControl4.TabPages(nSubPagina).Controls(0), ctlDataGrid)
            Case 3
                nSubPagina = TabControl5.SelectedIndex
                oGrid = CType(TabControl5.TabPages(nSubPagina).Controls(0), ctlDataGrid)
            Case 4
                nSubPagina = TabControl6.SelectedIndex
                oGrid = CType(TabControl6.TabPages(nSubPagina).Controls(0), ctlDataGrid)
            Case 5
                nSubPagina = TabControl7.SelectedIndex
                oGrid = auxSubSub_6()
            Case 6
                nSubPagina = TabControl8.SelectedIndex
                oGrid = auxSubSub_7()
            Case Else
                Return Nothing
        End Select

        Return oGrid

    End Function

    ''' <summary>
    ''' Picks page 5's nested group control by nSubPagina (0 Aportaciones through 3 Demandas, as
    ''' filled in actualizaForm) and returns the grid on its selected tab; an empty group
    ''' (SelectedIndex -1) or an unknown group gives Nothing.
    ''' </summary>
    Private Function auxSubSub_6() As ctlDataGrid
        Dim oGrid As ctlDataGrid

        Select Case nSubPagina
            Case 0
                nSubSubPagina = TabControl_61.SelectedIndex
                If nSubSubPagina >= 0 Then oGrid = CType(TabControl_61.TabPages(nSubSubPagina).Controls(0), ctlDataGrid) Else oGrid = Nothing
            Case 1
                nSubSubPagina = TabControl_62.SelectedIndex
                If nSubSubPagina >= 0 Then oGrid = CType(TabControl_62.TabPages(nSubSubPagina).Controls(0), ctlDataGrid) Else oGrid = Nothing
            Case 2
                nSubSubPagina = TabControl_63.SelectedIndex
                If nSubSubPagina >= 0 Then oGrid = CType(TabControl_63.TabPages(nSubSubPagina).Controls(0), ctlDataGrid) Else oGrid = Nothing
            Case 3
                nSubSubPagina = TabControl_64.SelectedIndex
                If nSubSubPagina >= 0 Then oGrid = CType(TabControl_64.TabPages(nSubSubPagina).Controls(0), ctlDataGrid) Else oGrid = Nothing
            Case Else
                oGrid = Nothing
        End Select

        Return oGrid

    End Function

    ''' <summary>
    ''' Same lookup as auxSubSub_6 for page 6, over TabControl_71 to TabControl_74.
    ''' </summary>
    Private Function auxSubSub_7() As ctlDataGrid
        Dim oGrid As ctlDataGrid

        Select Case nSubPagina
            Case 0
                nSubSubPagina = TabControl_71.SelectedIndex
                If nSubSubPagina >= 0 Then oGrid = CType(TabControl_71.TabPages(nSubSubPagina).Controls(0), ctlDataGrid) Else oGrid = Nothing
            Case 1
                nSubSubPagina = TabControl_72.SelectedIndex
                If nSubSubPagina >= 0 Then oGrid = CType(TabControl_72.TabPages(nSubSubPagina).Controls(0), ctlDataGrid) Else oGrid = Nothing
            Case 2
                nSubSubPagina = TabControl_73.SelectedIndex
                If nSubSubPagina >= 0 Then oGrid = CType(TabControl_73.TabPages(nSubSubPagina).Controls(0), ctlDataGrid) Else oGrid = Nothing
            Case 3
                nSubSubPagina = TabControl_74.SelectedIndex
                If nSubSubPagina >= 0 Then oGrid = CType(TabControl_74.TabPages(nSubSubPagina).Controls(0), ctlDataGrid) Else oGrid = Nothing
            Case Else
                oGrid = Nothing
        End Select

        Return oGrid

    End Function

    ''' <summary>
    ''' Public entry point: shows the given output by rebuilding all tabs, then resets the page
    ''' indices to the first page and refreshes the toolbar.
    ''' </summary>
    Public Sub Tablas(ByVal esaSalida As clsGrafoSalida)

        _salida = esaSalida

        ' TabIndex sets keyboard focus order, not the selected tab; the selected main page is
        ' reset inside actualizaForm.
        Me.TabControl1.TabIndex = 0
        Me.TabControl2.TabIndex = 0
        Me.TabControl3.TabIndex = 0
        Me.TabControl4.TabIndex = 0
        Me.TabControl5.TabIndex = 0
        Me.TabControl6.TabIndex = 0
        Me.TabControl7.TabIndex = 0
        Me.TabControl8.TabIndex = 0

        ' Cleared before the rebuild so the new grids bind to a fresh DataSet rather than to
        ' tables kept from the previous output.
        miDataSet = Nothing
        actualizaForm()

        ' Reset after actualizaForm, so visibilidadBotones looks up the grid of the first page.
        nPagina = 0
        nSubPagina = 0
        nSubSubPagina = 0

        visibilidadBotones()

    End Sub

    ''' <summary>
    ''' Shows the chart button when the active table is temporal or XY, and the multi-series button
    ''' only for temporal tables on pages 5 and 6; with no active grid both stay hidden.
    ''' </summary>
    Private Sub visibilidadBotones()
        Dim existe As Boolean, esTemporal As Boolean
        Dim oGrid As ctlDataGrid = gridActiva()

        existe = False
        esTemporal = False

        If Not oGrid Is Nothing Then
            Dim oTabla As clsTabla = oGrid.TablaEx
            existe = (Not oTabla Is Nothing AndAlso (oTabla.Temporal Or oTabla.XY))
            esTemporal = (Not oTabla Is Nothing AndAlso oTabla.Temporal AndAlso (nPagina = 5 Or nPagina = 6))
        End If

        ' The separator is always shown here, while the inner-tab handler can hide it on pages 5
        ' and 6.
        ToolStripSeparator1.Visible = True
        ToolStripButton2.Visible = existe
        ToolStripButton5.Visible = esTemporal

    End Sub

#Region "  Eventos  "

    ''' <summary>
    ''' The chart's import request is received and ignored.
    ''' </summary>
    Private Sub fGrafi_ImportarSeries(ByVal elFormu As System.Windows.Forms.Form) Handles fGrafi.ImportarSeries
        ' No hacer nada
    End Sub

    ''' <summary>
    ''' When the chart window reports it is closing, its reference is dropped so ToolStripButton5
    ''' builds a new one next time, and focus returns to this form.
    ''' </summary>
    Private Sub fGrafi_meCierro() Handles fGrafi.meCierro
        If Not fGrafi Is Nothing AndAlso Not fGrafi.IsDisposed Then
            fGrafi.Close()
            fGrafi = Nothing
        End If

        Me.Focus()
    End Sub

    ''' <summary>
    ''' Runs only on a real close, not on the toolbar hide, so Excel and any open chart are released
    ''' only when the form itself goes away.
    ''' </summary>
    Private Sub frmGrafoSalida_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Hay que cerrar el excel
        cerrarExcel()
        If Not fGrafi Is Nothing AndAlso Not fGrafi.IsDisposed Then
            fGrafi.Close()
            fGrafi = Nothing
        End If

    End Sub

    Private Sub frmGrafoSalida_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MinimumSize = New Size(630, 200)
    End Sub

    ''' <summary>Evento de cambio de una pestaña de las principales</summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' SelectedIndex is the position among visible tabs; aPaginas converts it to the fixed page
        ' number that gridActiva and the other handlers switch on.
        nPagina = aPaginas(TabControl1.SelectedIndex)

        Select Case nPagina
            Case 0
                nSubPagina = TabControl2.SelectedIndex
            Case 1
                nSubPagina = TabControl3.SelectedIndex
            Case 2
                nSubPagina = TabControl4.SelectedIndex
            Case 3
                nSubPagina = TabControl5.SelectedIndex
            Case 4
                nSubPagina = TabControl6.SelectedIndex
            Case 5
                nSubPagina = TabControl7.SelectedIndex
            Case 6
                nSubPagina = TabControl8.SelectedIndex
        End Select

        visibilidadBotones()

        ' The multi-series chart was built from the previous page's selection, so it is closed on
        ' every main page change.
        If Not fGrafi Is Nothing AndAlso Not fGrafi.IsDisposed Then
            fGrafi.Close()
            fGrafi = Nothing
        End If
    End Sub

#Region " Coloreo de Tabs en el tabcontrol "

    Private Sub TabControl4_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl4.DrawItem

    End Sub

#End Region

    ''' <summary>
    ''' Shared by all inner tab controls: it stores the sender's index whichever control changed,
    ''' and on pages 5 and 6 re-evaluates only the chart button and separator, leaving the
    ''' multi-series button as it was.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles TabControl2.SelectedIndexChanged, TabControl3.SelectedIndexChanged, _
        TabControl4.SelectedIndexChanged, TabControl5.SelectedIndexChanged, _
        TabControl6.SelectedIndexChanged, TabControl7.SelectedIndexChanged, TabControl8.SelectedIndexChanged

        Dim elTab As TabControl = CType(sender, TabControl)
        nSubPagina = elTab.SelectedIndex

        If nPagina = 5 Or nPagina = 6 Then
            Dim existe As Boolean = False
            Dim oGrid As ctlDataGrid = gridActiva()

            If Not oGrid Is Nothing Then
                Dim oTabla As clsTabla = oGrid.TablaEx
                existe = (Not oTabla Is Nothing AndAlso (oTabla.Temporal Or oTabla.XY))
            End If

            ToolStripSeparator1.Visible = existe
            ToolStripButton2.Visible = existe

        End If

    End Sub

    ''' <summary>
    ''' Only the nested index is stored; the toolbar is not refreshed when a nested tab changes.
    ''' </summary>
    Private Sub TabControl_61_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles TabControl_61.SelectedIndexChanged, TabControl_62.SelectedIndexChanged, _
        TabControl_63.SelectedIndexChanged, TabControl_64.SelectedIndexChanged, _
        TabControl_71.SelectedIndexChanged, TabControl_72.SelectedIndexChanged, _
        TabControl_73.SelectedIndexChanged, TabControl_74.SelectedIndexChanged

        Dim elTab As TabControl = CType(sender, TabControl)

        nSubSubPagina = elTab.SelectedIndex

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Drops the DataSet and hides the form instead of closing it, so Instance hands back the
        ' same window later; since hiding raises no closing event, MeHeCerrado tells the owner.
        miDataSet = Nothing

        Me.DialogResult = DialogResult.Cancel
        ' Salimos del formulario
        Me.Hide()
        RaiseEvent MeHeCerrado()
    End Sub

    Private Sub ToolStripDropDownButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton1.Click

    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim elSetup As System.Drawing.Printing.PrinterSettings = Nothing
        clsSetupImpresion.PrinterSetup(elSetup)
    End Sub

    ''' <summary>Evento clic del botón de gráfico temporal</summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Opens a modal chart of the active table: a time chart for temporal tables, an XY chart
        ' for XY tables, and nothing for other tables or when no grid is active.
        Dim oGrid As ctlDataGrid = gridActiva()
        Dim oTabla As clsTabla
        Dim sUnidades As String
        Dim oTareaTempo As funTrasero.funDeclara.ITratamientoTempo
        Dim unGrafico As funTrasero.frmGraficoTempo = Nothing
        Dim nTipoGrafi As Integer
        Dim sRotulo As String
        Dim unGrafico_XY As funTrasero.frmGraficoXY = Nothing

        If oGrid Is Nothing Then Return

        oTabla = oGrid.TablaEx

        ' Ecologico graphs always use hm3; other graph types read the units from the table's
        ' TomoMiTempo tag.
        If _salida.MiGrafo.Tipo_Grafo = TipoGrafo.Ecologico Then
            sUnidades = "hm3"

        Else
            sUnidades = CType(oTabla.Tag, funGrafoMuni.TomoMiTempo).misUnidades
        End If

        If oTabla.Temporal Then
            ' The time range comes from the whole graph for Ecologico graphs and from the table's
            ' own tag otherwise.
            If _salida.MiGrafo.Tipo_Grafo = TipoGrafo.Ecologico Then
                oTareaTempo = _salida.MiGrafo
            Else
                oTareaTempo = CType(oTabla.Tag, funGrafoMuni.TomoMiTempo)
            End If


            unGrafico = New funTrasero.frmGraficoTempo(oTabla.Titulo, 1, "Fecha", sUnidades, oTabla, oTareaTempo)

            ' The dialog result is not used; the window is closed and disposed either way.
            If unGrafico.ShowDialog(Me) = DialogResult.OK Then

            End If

            unGrafico.Close()
            unGrafico.Dispose()
        ElseIf oTabla.XY Then

            sRotulo = ""
            nTipoGrafi = 0

            ' The axis label and chart type code depend on the graph type; a type other than
            ' Ecologico or Municipal leaves an empty label and code 0.
            If _salida.MiGrafo.Tipo_Grafo = TipoGrafo.Ecologico Then
                sRotulo = "Fecha"
                nTipoGrafi = 7374
            ElseIf _salida.MiGrafo.Tipo_Grafo = TipoGrafo.Municipal Then
                sRotulo = "Minutos"
            End If

            unGrafico_XY = New funTrasero.frmGraficoXY(oTabla.Titulo, 1, sRotulo, sUnidades, oTabla, nTipoGrafi)
            If unGrafico_XY.ShowDialog(Me) = DialogResult.OK Then

            End If

            unGrafico_XY.Close()
            unGrafico_XY.Dispose()

        End If

    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Acts on whatever grid gridActiva finds for the current page and tab.
        imprimeTabla(gridActiva)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Dim oGrid As ctlDataGrid = gridActiva()
        Dim oTabla As clsTabla

        If Not oGrid Is Nothing Then
            oTabla = oGrid.TablaEx
            If Not oTabla Is Nothing Then
                ' Exports the active table under its own title; nothing happens when no grid or
                ' table is active.
                tabla2Excel(oTabla, oTabla.Titulo)
            End If
        End If

    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Lists the grids and fields of page 5 or 6 in a selector; the chart is built only after
        ' OK.
        Dim miTree As TreeView = creaTreeView()

        If miTree.Nodes.Count > 0 Then
            Dim fSelector As New braraZo.frmSelListaAnidada(miTree)
            If fSelector.ShowDialog(Me) = DialogResult.OK Then

                ' An already open chart is reused as is, so a new selection is not applied until
                ' that chart is closed, e.g. by changing main page.
                If fGrafi Is Nothing OrElse fGrafi.IsDisposed Then fGrafi = creaGrafico(miTree)

                ' Owning the chart ties it to this form; FormClosing and the main page handler
                ' close it.
                Me.AddOwnedForm(fGrafi)
                fGrafi.Show()

            End If

            ' The selector is released whether or not the user confirmed.
            fSelector.Close()
            fSelector.Dispose()

        End If

    End Sub

#End Region

End Class
