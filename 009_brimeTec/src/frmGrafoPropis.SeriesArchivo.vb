' Binds a graph's time series to the form's data grids and keeps them in step with the graph, and
' handles opening, creating and saving graph files. Each series grid carries a clsTabla in its
' Tag; cargaTablaEnGrid builds that table from _miGrafo and asociaTabla2Grid binds its DataTable
' through a DataView kept in aDView, indexed 1 to 4 by page. Column edits (add, rename, replace,
' delete) act on the clsTabla fields, whose Contenido holds the clsSerieDatosTempo, and set
' HayCambios. sacaSeriesDesdeTabla and sacaSerieDesdeTabla read edited cells back into series,
' while actualizaForm rebuilds tabs and grids whenever _miGrafo changes.
Imports funGene
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Math
Imports System.Drawing
Imports funGene.clsGeoPunto
Imports funGene.clsCanal
Imports funGene.clsGeo
Imports funGene.funGene
Imports funGene.careBase
Imports funGene.funMates
Imports funGene.clsTabla
Imports funGene.clsBloque
Imports funGene.clsCampo
Imports funGene.funDeclara
Imports funGene.clsCadena
Imports funGene.funCadena
Imports funGene.clsArchivo
Imports funGene.funCTiempo
Imports funGene.clsSerieTempo
Imports funGene.clsParamConfig
Imports funGene.clsColor
Imports funGene.funColor
Imports funGene.funSistema
Imports funGene.clsDirini
Imports funGene.careH19

Imports funColeccion.funDeclara

Imports funHidro.funDeclara
Imports funHidro.clsFicheroDatos
Imports funHidro.clsMediosTransportes
Imports funHidro.clsTratamiento
Imports funHidro.clsTratCauce
Imports funHidro.clsEstacion
Imports funHidro.clsGrafoEle
Imports funHidro.clsGrafoNodo
Imports funHidro.clsGrafoEleArco
Imports funHidro.funTraspaso

Imports braraZo.careTablas
Imports braraZo.clsCampoGrid
Imports braraZo.clsColReorde
Imports braraZo.clsControlesPermisos
Imports braraZo.braraZoPermisos
Imports braraZo.clsFilaGrid
Imports braraZo.braraZo

Imports funSuiteCH

Imports funTrasero
Imports funTrasero.clsConfigTrasero
Imports funTrasero.funTrasero

Imports belroNor.funDeclara
Imports belroNor.belroNor

Imports funGDI.clsPunto
Imports funGDI.clsRect
Imports funGDI.clsVector4D
Imports funGDI.funDeclara
Imports funGDI.clsGraphicObjectCollection
Imports funGDI.clsGDI


Partial Public Class frmGrafoPropis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Collects the series for one page by matching sNombreTabla against the four funGrafos names,
    ''' builds a clsTabla from them and binds it. nDV (1 to 4) picks the slot in miTablaDV and
    ''' aDView used by asociaTabla2Grid. Returns False when no table could be built.
    ''' </summary>
    Private Function cargaTablaEnGrid(ByVal oGrid As DataGridView, ByVal sNombreTabla As String) As Boolean
        Dim miSerie As clsSerieDatosTempo
        Dim aSeries As New ArrayList
        Dim nDV As Integer = -1
        Dim sUnidades As String
        Dim miTabla As clsTabla
        Select Case sNombreTabla
            Case funGrafos.sTxt_1
                nDV = 1
                'FlujoEntraNodo sobre aportaciones o demandas
                For Each miSerie In _miGrafo.SeriesTemporales
                    If miSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Aportaciones Then
                        ' An inflow series whose units contain "/" is a rate, for example "m3/s",
                        ' so its TipoValor is set to Maximo before the table is built from it.
                        If miSerie.Unidades.Contains("/") Then miSerie.TipoValor = TipoValSerieTempo.Maximo
                        aSeries.Add(miSerie)
                    End If
                Next

            Case funGrafos.sTxt_2
                nDV = 2
                For Each miSerie In _miGrafo.SeriesTemporales
                    If miSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Demandas Then aSeries.Add(miSerie)
                Next

            Case funGrafos.sTxt_3
                nDV = 3
                ' Calibration series come from a separate collection and are all taken, with no
                ' type filter.
                For Each miSerie In _miGrafo.SeriesCalibracion
                    aSeries.Add(miSerie)
                Next

            Case funGrafos.sTxt_4
                nDV = 4
                For Each miSerie In _miGrafo.SeriesTemporales
                    If miSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Evapotranspiración Then aSeries.Add(miSerie)
                Next
        End Select

        ' The unit string goes to creaTablaConSeriesTempo: "hm3" for Ecologico graphs and "m3/h"
        ' for every other graph type.
        If _miGrafo.Tipo_Grafo = TipoGrafo.Ecologico Then
            sUnidades = "hm3"
        Else
            sUnidades = "m3/h"
        End If

        miTabla = creaTablaConSeriesTempo(sNombreTabla, _miGrafo, aSeries, True, sUnidades)

        If Not IsNothing(miTabla) Then
            oGrid.Tag = Nothing
            ' asociaTabla2Grid reads the table back from Tag, so it must be stored here before
            ' that call.
            oGrid.Tag = miTabla
            Return asociaTabla2Grid(oGrid, nDV)
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Takes the DataTable of the clsTabla in oGrid.Tag, wraps it in a new DataSet and binds its
    ''' DefaultView. A DataTable can belong to only one DataSet, so adding one that is already owned
    ''' by another DataSet throws.
    ''' </summary>
    Private Function asociaTabla2Grid(ByVal oGrid As DataGridView, ByVal nDV As Integer) As Boolean
        Dim mySet As New DataSet("MiDataSet")
        asociaTabla2Grid = False

        miTablaDV(nDV) = CType(oGrid.Tag, clsTabla).Tabla
        If Not IsNothing(miTablaDV(nDV)) Then
            mySet.Tables.Add(miTablaDV(nDV))
            marcaTendencia(oGrid)
            aDView(nDV) = mySet.Tables(miTablaDV(nDV).TableName).DefaultView

            ' Rows cannot be added or deleted through the view, so the row count set when the
            ' table was built stays fixed, while cells stay editable.
            aDView(nDV).AllowDelete = False
            aDView(nDV).AllowNew = False

            oGrid.DataSource = aDView(nDV)
            agregarEstiloDataGrid(oGrid)
            asociaTabla2Grid = True
        End If

        ' Only the local reference is dropped; the table stays in the DataSet and the view stays
        ' bound.
        mySet = Nothing
    End Function

    ''' <summary>
    ''' Adds a series as a new column only when its name is not already in the table. HayCambios is
    ''' set only when meteSerieEnTabla reports success.
    ''' </summary>
    Private Sub agregarColumna(ByVal oGrid As DataGridView, ByVal miSerie As clsSerieDatosTempo)
        Dim miTabla As clsTabla = oGrid.Tag

        If nombreSerieOK(miSerie.Nombre, miTabla) Then
            If meteSerieEnTabla(miTabla, miSerie, miSerie.IDE) Then
                oGrid.Tag = miTabla
                HayCambios = True
            End If
        Else
            MsgBox("La serie " & miSerie.Nombre & " ya está incoporada.", MsgBoxStyle.Exclamation, "Error Serie Repetida")
        End If


    End Sub
    ''' <summary>
    ''' Shows the name and type of the series under the current cell in status panels 1 and 2. Empty
    ''' strings are shown when the column holds no series, so the panels are cleared rather than
    ''' left stale.
    ''' </summary>
    Private Sub columnaSeleccionada(ByVal oGrid As DataGridView)
        Dim nCol As Integer
        Dim miColumna As DataColumn
        Dim miCampo As clsCampo
        Dim miSeries As clsSerieDatosTempo
        Dim miTabla As clsTabla
        Dim sNom As String = ""
        Dim sTipo As String = ""

        If Not oGrid Is Nothing AndAlso oGrid.CurrentCell.ColumnIndex >= 0 Then
            nCol = oGrid.CurrentCell.ColumnIndex
            miTabla = oGrid.Tag
            If Not miTabla Is Nothing AndAlso miTabla.misCampos.Count > 0 Then
                ' Treats the grid column index as the DataTable column index, then finds the field
                ' by column name rather than by position.
                miColumna = CType(oGrid.Tag, clsTabla).Tabla.Columns(nCol)

                miCampo = miTabla.buscaCampo(miColumna.ColumnName)
                If Not miCampo Is Nothing AndAlso TypeOf (miCampo) Is braraZo.clsCampoGrid AndAlso TypeOf (miCampo.Contenido) Is clsSerieDatosTempo Then
                    miSeries = miCampo.Contenido
                    If Not miSeries Is Nothing Then
                        sNom = miSeries.Nombre
                        sTipo = miSeries.TipoSerieTemporal.ToString
                    End If
                End If
            End If
        End If


        Call RefrescaPanel(1, sNom, "CC")
        Call RefrescaPanel(2, sTipo, "CC")
    End Sub
    ''' <summary>
    ''' Deletes the series column under the current cell, unless a node of the kind matching page
    ''' nPagina refers to the series through its IDE. For example, on page 2, a demand node whose
    ''' ColumnaAportDeman is 7 blocks deleting the series with IDE 7.
    ''' </summary>
    Private Sub eliminarColumna(ByVal Grid As DataGridView)
        Dim hayErr As Boolean = False
        Dim nCol As Integer
        Dim miColumna As DataColumn
        Dim miCampo As clsCampo
        Dim miNodo As clsGrafoEleNodo = Nothing
        Dim sMensa As String = ""

        hayErr = False

        Dim miSeries As clsSerieDatosTempo
        Dim miTabla As clsTabla = Grid.Tag
        If miTabla Is Nothing Then Exit Sub
        If miTabla.misCampos.Count <= 0 Then Exit Sub

        nCol = Grid.CurrentCell.ColumnIndex
        miColumna = miTabla.Tabla.Columns(nCol)
        miCampo = miTabla.buscaCampo(miColumna.ColumnName)

        If miCampo Is Nothing Then Exit Sub
        If Not TypeOf (miCampo) Is braraZo.clsCampoGrid Then Exit Sub
        If Not TypeOf (miCampo.Contenido) Is clsSerieDatosTempo Then Exit Sub

        miSeries = miCampo.Contenido
        If miSeries Is Nothing Then Exit Sub

        Dim sNomSerie As String = miSeries.Nombre
        Dim nIDE As Integer = miSeries.IDE
        Select Case nPagina
            Case 1
                sMensa = "aportación"
                ' Each GoTo leaves its loop with miNodo still set to the matching node, and the
                ' message below uses that node's Texto.
                For Each miNodo In _miGrafo.ListaNodos
                    If miNodo.TipoNodo = TipoNodos.Aportacion Then
                        If miNodo.ColumnaAportDeman = nIDE Then
                            hayErr = True
                            GoTo fin
                        End If
                    End If
                Next
fin:
            Case 2
                sMensa = "demanda"
                For Each miNodo In _miGrafo.ListaNodos
                    If miNodo.soyDemanda Then
                        If miNodo.ColumnaAportDeman = nIDE Then
                            hayErr = True
                            GoTo fin2
                        End If
                    End If
                Next
fin2:
            Case 3
                sMensa = "calibración"
                ' On the calibration page the reference is checked against aquifer nodes.
                For Each miNodo In _miGrafo.ListaNodos
                    If miNodo.TipoNodo = TipoNodos.Acuifero Then
                        If miNodo.ColumnaAportDeman = nIDE Then
                            hayErr = True
                            GoTo fin3
                        End If
                    End If
                Next
fin3:
            Case 4
                sMensa = "evaporación"
                For Each miNodo In _miGrafo.ListaNodos
                    If miNodo.TipoNodo = TipoNodos.Evaporacion Then
                        If miNodo.ColumnaAportDeman = nIDE Then
                            hayErr = True
                            GoTo fin4
                        End If
                    End If
                Next
fin4:
            ' Any page number other than 1 to 4 leaves without deleting anything.
            Case Else
                Exit Sub
        End Select


        If hayErr Then
            MessageBox.Show("La columna no se puede borrar." & vbCrLf _
                            & "Los datos de " & sMensa & " de esta serie son utilizadas por el nodo " & miNodo.Texto & ".", "Columna en uso")
        Else
            Dim sMsg As String = "Se va a borrar la serie de " & sMensa & " '" & sNomSerie & "'"
            Dim botonPulsado As DialogResult = MessageBox.Show(sMsg, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNo _
                                                                , MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

            ' After removal the style is reapplied to GridActiva, not to the Grid argument.
            If botonPulsado = DialogResult.Yes Then
                quitaSerieDeTabla(miTabla, miCampo)
                agregarEstiloDataGrid(GridActiva)
                HayCambios = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' Renames an existing series column. The DataColumn caption, the field alias and the field
    ''' title all change; the title takes the form "name|(units)", so "Caudal" in "m3/s" gives
    ''' "Caudal|(m3/s)".
    ''' </summary>
    Private Sub modificaColumna(ByVal Grid As DataGridView, ByVal miSerie As clsSerieDatosTempo, ByVal nCol As Integer)
        Dim miColumna As DataColumn = CType(Grid.Tag, clsTabla).Tabla.Columns(nCol)
        ' buscaCampo must return a braraZo.clsCampoGrid for this column, otherwise the cast fails.
        Dim miCampo As braraZo.clsCampoGrid = CType(Grid.Tag, clsTabla).buscaCampo(miColumna.ColumnName)

        miColumna.Caption = miSerie.Nombre
        miCampo.MiAlias = miSerie.Nombre
        miCampo.Titulo = miSerie.Nombre & "|(" & miSerie.Unidades & ")"

        HayCambios = True
    End Sub
    ''' <summary>
    ''' Applies the shared look and behaviour to a grid: one cell selected at a time, copying
    ''' without header text, fixed row height and no column reordering. The two curve grids get
    ''' 25-pixel headers and every other grid gets 40.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid
            .Font = Font

            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText

            If oGrid Is DataGridView_Curvas_1 Or oGrid Is DataGridView_Curvas_2 Then
                .ColumnHeadersHeight = 25
            Else
                .ColumnHeadersHeight = 40
            End If
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New Font(Font, FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing

            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .AllowUserToOrderColumns = False

            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20

            .RowsDefaultCellStyle.SelectionBackColor = Color.Blue
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 221, 236, 254)
        End With
    End Sub
    ''' <summary>
    ''' Shortcut for the series under the current cell of the active grid.
    ''' </summary>
    Private Function buscaSerie() As clsSerieDatosTempo
        Return buscaSerie(GridActiva, GridActiva.CurrentCell.ColumnIndex)
    End Function
    ''' <summary>
    ''' Unlike columnaSeleccionada, this indexes misCampos by position, so it relies on the field
    ''' list following the column order. It returns Nothing when the grid has no table, when the
    ''' index falls outside 0 to Count - 1, or when the field holds no series.
    ''' </summary>
    Private Function buscaSerie(ByVal oGrid As DataGridView, ByVal nIndex As Integer) As clsSerieDatosTempo
        Dim aCampos As ArrayList
        Dim miCampo As clsCampo
        Dim miSerie As clsSerieDatosTempo = Nothing

        Dim miTabla As clsTabla = oGrid.Tag
        If Not miTabla Is Nothing Then
            If miTabla.misCampos.Count > 0 Then
                If InterCerrado(0, nIndex, miTabla.misCampos.Count - 1) Then
                    aCampos = miTabla.misCampos
                    miCampo = aCampos(nIndex)
                    If TypeOf (miCampo) Is braraZo.clsCampoGrid Then
                        If TypeOf (CType(miCampo, braraZo.clsCampoGrid).Contenido) Is clsSerieDatosTempo Then
                            miSerie = CType(miCampo, braraZo.clsCampoGrid).Contenido
                        End If
                    End If
                End If
            End If
        End If

        Return miSerie
    End Function

    ''' <summary>
    ''' Writes esaSerie into the column of the active grid's current cell. Only when
    ''' cambiaSerieEnTabla succeeds does the field take esaSerie as its Contenido and get its own
    ''' HayCambios flag set. That flag lets sacaSeriesDesdeTabla know the column must be read back.
    ''' </summary>
    Private Function cambiaSerie(ByVal esaSerie As clsSerieDatosTempo) As Boolean
        Dim miTabla As clsTabla
        Dim nCol As Integer
        Dim miCampo As clsCampo
        Dim aCampos As ArrayList

        cambiaSerie = False

        'Cambio las series en la tabla asociada a rejilla  activa que es donde esta la serie activa
        miTabla = GridActiva.Tag
        nCol = GridActiva.CurrentCell.ColumnIndex

        If Not miTabla Is Nothing Then
            If miTabla.misCampos.Count > 0 Then
                If InterCerrado(0, nCol, miTabla.misCampos.Count - 1) Then
                    aCampos = miTabla.misCampos
                    miCampo = aCampos(nCol)

                    If TypeOf (miCampo) Is braraZo.clsCampoGrid Then
                        If TypeOf (miCampo.Contenido) Is clsSerieDatosTempo Then
                            If cambiaSerieEnTabla(miTabla, miCampo, esaSerie) Then
                                miCampo.Contenido = esaSerie
                                CType(miCampo, braraZo.clsCampoGrid).HayCambios = True
                                cambiaSerie = True
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Adds a series as a new column of the active grid, giving it a fresh IDE from nuevoIDE first.
    ''' </summary>
    Private Sub nuevaSerie(ByVal miSerie As clsSerieDatosTempo)
        Dim miTabla As clsTabla = GridActiva.Tag
        Dim nIDE As Integer

nueva:
        If nombreSerieOK(miSerie.Nombre, miTabla) Then
            nIDE = nuevoIDE(GridActiva)
            miSerie.IDE = nIDE

            agregarColumna(GridActiva, miSerie)
            agregarEstiloDataGrid(GridActiva)
            HayCambios = True
        Else
            ' A clashing name gets "_bis" appended and is checked again until it is unique. If
            ' "Rio" and "Rio_bis" already exist, the series becomes "Rio_bis_bis". The rename is
            ' applied to the series object that was passed in.
            miSerie.Nombre = miSerie.Nombre & "_bis"
            GoTo nueva
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the series of the active grid's current column from the cell values through
    ''' cargaSerieDesdeTabla. The field's Contenido is replaced only on success. Returns Nothing
    ''' when the column holds no series.
    ''' </summary>
    Private Function sacaSerieDesdeTabla() As clsSerieDatosTempo
        Dim miTabla As clsTabla
        Dim miSerie As clsSerieDatosTempo = Nothing
        Dim miCampo As clsCampo
        Dim nCol As Integer
        Dim aCampos As ArrayList
        Dim oGrid As DataGridView = GridActiva

        miTabla = GridActiva.Tag
        nCol = oGrid.CurrentCell.ColumnIndex

        If Not miTabla Is Nothing Then
            If miTabla.misCampos.Count > 0 Then
                If InterCerrado(0, nCol, miTabla.misCampos.Count - 1) Then
                    aCampos = miTabla.misCampos
                    miCampo = aCampos(nCol)

                    If TypeOf (miCampo) Is braraZo.clsCampoGrid Then
                        If TypeOf (miCampo.Contenido) Is clsSerieDatosTempo Then
                            miSerie = miCampo.Contenido
                            If cargaSerieDesdeTabla(miTabla, miCampo, miSerie) Then
                                miCampo.Contenido = miSerie
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Return miSerie
    End Function


    ''' <summary>
    ''' Passes every series column of the grid to the graph: temporal series when SonLasSeriesTempo
    ''' is True, calibration series otherwise. Only fields whose HayCambios flag is set are read
    ''' back from the cells; the others are passed on unchanged.
    ''' </summary>
    Private Function sacaSeriesDesdeTabla(ByVal oGrid As DataGridView, ByVal SonLasSeriesTempo As Boolean) As Boolean
        Dim miTabla As clsTabla = oGrid.Tag
        Dim miSerie As clsSerieDatosTempo
        Dim miCampo As clsCampo

        If Not miTabla Is Nothing Then
            For Each miCampo In miTabla.misCampos
                If TypeOf (miCampo) Is braraZo.clsCampoGrid Then
                    If TypeOf (miCampo.Contenido) Is clsSerieDatosTempo Then
                        miSerie = miCampo.Contenido
                        If CType(miCampo, braraZo.clsCampoGrid).HayCambios = True Then
                            If cargaSerieDesdeTabla(miTabla, miCampo, miSerie) Then
                                miCampo.Contenido = miSerie
                            Else
                                ' When reading back fails, the series stored in the field is the
                                ' one passed to the graph.
                                miSerie = miCampo.Contenido
                            End If
                        End If

                        If SonLasSeriesTempo Then
                            _miGrafo.AddSerieTempo(miSerie)
                        Else
                            _miGrafo.AddSerieCali(miSerie)
                        End If
                    End If
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the whole form from _miGrafo. With no graph, the form is disabled and tabs 1 to 4
    ''' are removed. Otherwise the tabs, curve tables and series grids depend on the graph type.
    ''' </summary>
    Private Sub actualizaForm()
        Dim fechas As String

        If _miGrafo Is Nothing Then
            Me.Text = "No hay ningún grafo iniciado"
            lblGrafoArchi.Text = "Archivo: "
            misTablasGrafo = Nothing

            GroupBox2.Enabled = False

            TabControl1.TabPages.Remove(TabPage_1)
            TabControl1.TabPages.Remove(TabPage_2)
            TabControl1.TabPages.Remove(TabPage_3)
            TabControl1.TabPages.Remove(TabPage_4)

            fechas = ""
        Else
            Me.Text = "Propiedades de " & _miGrafo.Nombre
            lblGrafoArchi.Text = "Archivo: " & _miGrafo.Archivo.NombreCompleto
            elToolTip.SetToolTip(lblGrafoArchi, lblGrafoArchi.Text)

            GroupBox2.Enabled = True

            ' Tabs are added only when missing, and Add puts them at the end, so re-adding gives
            ' the order 4, 2, 3 after tab 1.
            If TabControl1.TabPages.IndexOf(TabPage_1) < 0 Then TabControl1.TabPages.Add(TabPage_1)

            If _miGrafo.Tipo_Grafo = TipoGrafo.Municipal Then
                If TabControl1.TabPages.IndexOf(TabPage_2) >= 0 Then TabControl1.TabPages.Remove(TabPage_2)
                If TabControl1.TabPages.IndexOf(TabPage_3) >= 0 Then TabControl1.TabPages.Remove(TabPage_3)
                If TabControl1.TabPages.IndexOf(TabPage_4) >= 0 Then TabControl1.TabPages.Remove(TabPage_4)

                panTabla_1.Enabled = True

            Else
                ' Tabs 2 to 4 are shown for every non-Municipal type, but their grids are filled
                ' below only for Ecologico graphs.
                If TabControl1.TabPages.IndexOf(TabPage_4) < 0 Then TabControl1.TabPages.Add(TabPage_4)
                If TabControl1.TabPages.IndexOf(TabPage_2) < 0 Then TabControl1.TabPages.Add(TabPage_2)
                If TabControl1.TabPages.IndexOf(TabPage_3) < 0 Then TabControl1.TabPages.Add(TabPage_3)

                panTabla_1.Enabled = False
            End If

            If Not _miGrafo Is Nothing Then
                If _miGrafo.Tipo_Grafo = TipoGrafo.Municipal Then
                    ' actualizaGrid names its DataTables from these Tags and then fetches them by
                    ' name, so the Tags must be set first and must differ, because one DataSet
                    ' cannot hold two tables with the same name.
                    DataGridView_Curvas_1.Tag = "ListadoCurvas_1"
                    DataGridView_Curvas_2.Tag = "ListadoCurvas_2"

                    actualizaGrid()

                    cargaTablaCurvas(1, _miGrafo.CurvasBomba)
                    cargaTablaCurvas(2, _miGrafo.CurvasRendimiento)

                    ' The first two entries of Solutos fill the two solute boxes.
                    txtDatos_2.Text = _miGrafo.Solutos(0)
                    txtDatos_3.Text = _miGrafo.Solutos(1)
                End If
            End If

            actualizaPagina(0)

            cargaTablaEnGrid(DataGridView_1, funGrafos.sTxt_1)
            If _miGrafo.Tipo_Grafo = TipoGrafo.Ecologico Then
                cargaTablaEnGrid(DataGridView_2, funGrafos.sTxt_2)
                cargaTablaEnGrid(DataGridView_3, funGrafos.sTxt_3)
                cargaTablaEnGrid(DataGridView_4, funGrafos.sTxt_4)
            End If

            ' The date range shown in status panel 0 uses the graph's own date format.
            fechas = Format(_miGrafo.FechaInicio, _miGrafo.FormatoFecha) & " - " & Format(_miGrafo.FechaFinal, _miGrafo.FormatoFecha)
        End If

        TabControl1.SelectedIndex = 0

        mnuHerra.Enabled = Not _miGrafo Is Nothing AndAlso _miGrafo.Tipo_Grafo = TipoGrafo.Municipal
        ' misTablasGrafo is cleared only when there is no graph, so with a graph loaded the
        ' results menu keeps whatever state it had before.
        mnuResulta.Enabled = Not misTablasGrafo Is Nothing
        panCurvas.Enabled = Not _miGrafo Is Nothing AndAlso _miGrafo.Tipo_Grafo = TipoGrafo.Municipal

        Call RefrescaPanel(0, fechas, "CC")
    End Sub
    ''' <summary>
    ''' Builds two empty read-only curve tables (ID, Orden, Nombre, Puntos) in one DataSet and binds
    ''' each one through a view sorted by Orden. The views forbid edits, additions and deletions.
    ''' </summary>
    Private Sub actualizaGrid()
        Dim mySet As New DataSet("MiDataSet")

        miTabla_1 = New DataTable(DataGridView_Curvas_1.Tag.ToString)
        With miTabla_1
            .Columns.Add("ID", GetType(Integer))
            .Columns.Add("Orden", GetType(Integer))
            .Columns.Add("Nombre", GetType(String))
            .Columns.Add("Puntos", GetType(Integer))
        End With
        mySet.Tables.Add(miTabla_1)

        marcaTendencia(DataGridView_Curvas_1)

        dv_1 = mySet.Tables(DataGridView_Curvas_1.Tag.ToString).DefaultView

        dv_1.AllowDelete = False
        dv_1.AllowEdit = False
        dv_1.AllowNew = False

        'Con la coleccion de puntos ya ordenados
        dv_1.Sort = "Orden"

        DataGridView_Curvas_1.DataSource = dv_1
        agregarEstiloDataGrid_Curvas(DataGridView_Curvas_1)

        miTabla_2 = New DataTable(DataGridView_Curvas_2.Tag.ToString)
        With miTabla_2
            .Columns.Add("ID", GetType(Integer))
            .Columns.Add("Orden", GetType(Integer))
            .Columns.Add("Nombre", GetType(String))
            .Columns.Add("Puntos", GetType(Integer))
        End With
        mySet.Tables.Add(miTabla_2)

        marcaTendencia(DataGridView_Curvas_2)

        dv_2 = mySet.Tables(DataGridView_Curvas_2.Tag.ToString).DefaultView

        dv_2.AllowDelete = False
        dv_2.AllowEdit = False
        dv_2.AllowNew = False

        'Con la coleccion de puntos ya ordenados
        dv_2.Sort = "Orden"

        DataGridView_Curvas_2.DataSource = dv_2
        agregarEstiloDataGrid_Curvas(DataGridView_Curvas_2)

        mySet = Nothing
    End Sub
    ''' <summary>
    ''' Fills the controls for page nPag; only page 0, the general data, is handled. bMeMeto is
    ''' False while the controls are filled and is set back to True at the end.
    ''' </summary>
    Private Sub actualizaPagina(ByVal nPag As Integer)

        bMeMeto = False
        Select Case nPag
            Case 0
                Dim miNodo As clsGrafoEleNodo
                Dim miArco As clsGrafoEleArco
                txtDatos_0.Text = _miGrafo.Nombre
                txtDatos_1.Enabled = True
                txtDatos_1.Text = _miGrafo.TamEscala

                chkDatos_0.Checked = _miGrafo.PintoDescargas
                chkDatos_1.Checked = _miGrafo.PintoFiltraciones

                ' Each radio button is checked only for its own value, so a VerTextosElementos
                ' outside 1 to 3 leaves all three unchecked.
                optVer_1.Checked = _miGrafo.VerTextosElementos = 1
                optVer_2.Checked = _miGrafo.VerTextosElementos = 2
                optVer_3.Checked = _miGrafo.VerTextosElementos = 3

                DateTimePicker1.Format = DateTimePickerFormat.Custom
                ' Both pickers use the date format that matches the graph's time treatment, so the
                ' dates appear at the graph's own resolution.
                DateTimePicker1.CustomFormat = formatoFecha(_miGrafo.TratamientoTemporal)
                DateTimePicker1.Value = _miGrafo.FechaInicio
                DateTimePicker2.Format = DateTimePickerFormat.Custom
                DateTimePicker2.CustomFormat = formatoFecha(_miGrafo.TratamientoTemporal)
                DateTimePicker2.Value = _miGrafo.FechaFinal

                ListBox1.Items.Clear()
                For Each miNodo In _miGrafo.ListaNodos
                    ' Each list item pairs the node object with its label, so a selected item
                    ' leads straight to its node.
                    ListBox1.Items.Add(New vTipoDuploObjeto(miNodo, miNodo.Texto & " [" & miNodo.ToString & "]"))
                Next
                ListBox1.Sorted = True

                ListBox2.Items.Clear()
                For Each miArco In _miGrafo.ListaArcos
                    ' Only arcs for which soyNoObligada is True are listed.
                    If miArco.soyNoObligada Then
                        ListBox2.Items.Add(New vTipoDuploObjeto(miArco, miArco.Texto & " [" & miArco.ToString & "]"))
                    End If
                Next
                ListBox2.Sorted = True

        End Select
        bMeMeto = True
    End Sub

    ''' <summary>
    ''' Asks whether to save pending changes, then lets the user pick a .g_xml or .eco file and
    ''' loads it as a graph. Returns False when the user cancels, when the save prompt is aborted,
    ''' or when the loaded graph is rejected.
    ''' </summary>
    Private Function ArchivoAbrir() As Boolean
        Dim miArchivo As clsArchivo
        Dim miGrafoAbierto As clsCapaGrafo
        Dim sDir As String = sDirBusqueda

        'Salvar si procede
        If Not _miGrafo Is Nothing Then
            If Not confirCerrar(_miGrafo.HayCambios, sAviso1) Then Exit Function
        End If

        'Buscar el archvo y canalizarlo
        miArchivo = New clsArchivo
        miArchivo.Nombre = "*.g_xml"
        miArchivo.Descripcion = "Gestion hídrica"
        miArchivo.Filtro = "Gestion hídrica (*.g_xml)|*.g_xml|Gestion hídrica (*.eco)|*.eco"

        ' buscaArchivo returns an array of files; only the first is used, and an empty
        ' NombreCompleto means no file was chosen.
        miArchivo = buscaArchivo(True, "Selección de archivo como nueva capa de tipo grafo", sDir, miArchivo.Nombre, "g_xml", miArchivo.Filtro, 0, False)(0)

        If miArchivo.NombreCompleto = "" Then Exit Function

        miGrafoAbierto = New clsCapaGrafo(miArchivo)
        ' The graph, the form and the search folder are replaced only when the loaded graph
        ' reports EstoyOrdenado; else the current graph is kept.
        If miGrafoAbierto.EstoyOrdenado Then
            _miGrafo = miGrafoAbierto
            actualizaForm()
            bCambiaGrafo = True
            ' Later dialogs open in the folder of the last file that loaded successfully.
            sDirBusqueda = miArchivo.PathArchivo
            ArchivoAbrir = True
        End If
    End Function
    ''' <summary>
    ''' Creates a hidden graph layer and edits it in frmGrafoNuevo. On OK the dialog's Grafo becomes
    ''' the current graph. HayCambios is set so that the unsaved new graph triggers a save prompt
    ''' later. The dialog is closed and disposed whatever the result.
    ''' </summary>
    Private Function ArchivoNuevo() As Boolean
        Dim frmNu As frmGrafoNuevo
        Dim miGrafoNuevo As clsCapaGrafo

        'Salvar si procede
        If Not _miGrafo Is Nothing Then
            If Not confirCerrar(_miGrafo.HayCambios, sAviso1) Then Exit Function
        End If

        miGrafoNuevo = creaCapaGrafo("Gestion hídrica")
        miGrafoNuevo.Visible = False

        frmNu = New frmGrafoNuevo(miGrafoNuevo)
        If frmNu.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            _miGrafo = frmNu.Grafo

            actualizaForm()
            HayCambios = True
            ArchivoNuevo = True
        End If

        frmNu.Close()
        frmNu.Dispose()
    End Function

    ''' <summary>
    ''' Saves to the graph's current file, or falls back to Save As when it has none. Expects
    ''' _miGrafo to be set.
    ''' </summary>
    Private Function ArchivoGuarda() As Boolean

        If _miGrafo.Archivo.NombreCompleto <> "" Then
            Call grabaGrafo()
            ArchivoGuarda = _miGrafo.ficheroCapaEscribe
            ' The change flag is cleared only on a successful write: with pending changes, a good
            ' write gives True And False = False, and a failed write keeps it True.
            _miGrafo.HayCambios = _miGrafo.HayCambios And Not ArchivoGuarda
        Else
            ArchivoGuarda = ArchivoGuardaComo()
        End If
    End Function

    ''' <summary>
    ''' Writes the form data into the graph before the Save As dialog, then, on success, shows the
    ''' new name and path and sets bHaCambiadoNombre. Returns False when there is no graph or the
    ''' dialog fails.
    ''' </summary>
    Private Function ArchivoGuardaComo() As Boolean

        If _miGrafo Is Nothing Then Exit Function

        grabaGrafo()

        If grafoGuardaComo(_miGrafo) Then
            Me.Text = "Propiedades de " & _miGrafo.Nombre
            lblGrafoArchi.Text = "Archivo: " & _miGrafo.Archivo.NombreCompleto

            txtDatos_0.Text = _miGrafo.Nombre

            bHaCambiadoNombre = True
            ArchivoGuardaComo = True
        End If
    End Function

    ''' <summary>
    ''' Returns True when the caller may discard the current graph. Callers pass
    ''' _miGrafo.HayCambios, and because a property passed ByRef is copied back in VB, answering No
    ''' clears the graph's flag.
    ''' </summary>
    Private Function confirCerrar(ByRef bHayCambios As Boolean, ByVal sMensaje As String) As Boolean
        Dim Resp As MsgBoxResult

        confirCerrar = True

        Select Case bHayCambios
            Case True
                ' The OR-ed styles add up to YesNoCancel buttons (OKCancel 1 plus AbortRetryIgnore
                ' 2 gives 3), which is why only Yes, No and Cancel are tested below.
                Resp = MsgBox(sMensaje, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "Guardar archivo")
                Select Case Resp
                    Case MsgBoxResult.Yes
                        ' Yes saves first, and a failed save returns False, so the caller stops.
                        confirCerrar = ArchivoGuarda()
                    Case MsgBoxResult.No
                        bHayCambios = False
                        confirCerrar = True
                    Case MsgBoxResult.Cancel
                        confirCerrar = False
                End Select
            Case Else
                confirCerrar = True
        End Select

    End Function

End Class
