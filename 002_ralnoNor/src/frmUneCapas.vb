''' <summary>
''' Windows form that merges the shapes of several shapefiles of one geometry type into a new
''' shapefile, then adds that layer to the view given at construction and redraws it. The user picks
''' the shape type in ComboBox_1, picks a destination file, and adds source files to a grid backed
''' by miTabla, where each row's IDE value can be edited. Button2 then reads every source layer of
''' the chosen type, clones its shapes and tags each clone with its row's IDE in a single "ID"
''' field. DaButi is called after every user action to recompute which controls are enabled, so the
''' type can only change while the grid is empty. Instance keeps one open copy of the form.
''' </summary>
Public Class frmUneCapas

    ''' <summary>
    ''' View passed in at construction; the merged layer is added to it, and its Count must be above
    ''' zero before merging is enabled.
    ''' </summary>
    Private _miVista As brimeTec.clsVista

    ''' <summary>
    ''' Destination shapefile, set only by cmdBuscar_0_Click when the chosen file has a .shp
    ''' extension; Button2 writes the merged layer here.
    ''' </summary>
    Private oArchivoSHP As funGene.clsArchivo

    ''' <summary>
    ''' Geometry type currently chosen; source layers whose Tipo_Element differs from it are skipped
    ''' during the merge.
    ''' </summary>
    Private tipoDeElementos As brimeTec.funCapas.TipoFormas

    Private miDataSet As DataSet = Nothing
    Private miTabla As DataTable

    '	Definicion para SDI
    Private Shared ChildInstance As frmUneCapas = Nothing

    Public Sub New(ByVal oVista As brimeTec.clsVista)

        'incicializar las variables miembro
        _miVista = oVista
        'requerido por el Diseñador de Windows Forms
        InitializeComponent()


    End Sub

    ''' <summary>
    ''' Returns the existing form unless it was never created or has been disposed; when an open
    ''' form is reused, oVista is ignored and the form keeps the view it was first built with.
    ''' </summary>
    Public Shared Function Instance(ByVal oVista As brimeTec.clsVista) As frmUneCapas
        'usando la propiedad shared: _acceso al formulario
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            'creo nueva instancia
            ChildInstance = New frmUneCapas(oVista)
        End If

        ChildInstance.BringToFront()   ' Return a reference to the MDI Child form. 
        Return ChildInstance
    End Function

    ''' <summary>
    ''' The grid's Tag must equal the name of a table in miDataSet, which holds because crearDataSet
    ''' names miTabla from the same Tag.
    ''' </summary>
    Private Sub actualizaTabla(ByVal Grid As braraZo.ctlDataGrid)
        Dim nombreTabla As String
        nombreTabla = Grid.Tag
        Grid.SetDataBinding(miDataSet, nombreTabla)
        ' Formatear el DataGrid de la Tabla, sino da error
        agregarEstiloDataGrid(Grid)

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the grid's table style with three columns in table order: Nombre
    ''' read-only, IDE editable and restricted to numbers, and Path hidden with zero width. It reads
    ''' the columns from miTabla by name, so crearDataSet must have run first, or temp is Nothing
    ''' and temp.ColumnName throws.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As braraZo.ctlDataGrid)

        Dim estilo As braraZo.ctlDataGridTableStyle

        ' Formatear el DataGrid de la Tabla, sino da error
        Dim nombreTabla As String = Grid.Tag.ToString
        With Grid
            .TableStyles.Clear()
            .CaptionVisible = False
            .AllowNavigation = False
            .AllowColResize = False
            .AllowRowResize = False
            .AllowSelect = False
            .AllowSorting = False
            .AlternatingBackColor = Color.FromArgb(255, 255, 236, 221)
            .MultiSelect = False

            .PreferredRowHeight = 16
            .ReadOnly = False

            .RowHeaderWidth = 15
            .ColumnHeadersVisible = True
            .NumFilasTitulo = 1
            .HayColSel = False
            .Titulo_Color1 = Color.FromArgb(255, 255, 192, 192)
            .Titulo_Color2 = Color.MistyRose
            .HeaderForeColor = Color.DarkBlue
            .AllowNew = False
            .FilasFijas = 0

        End With

        estilo = New braraZo.ctlDataGridTableStyle(Grid, nombreTabla)
        With estilo
        End With

        'Si el estilo no corresponde con ninguna tablla no añade un DataView ni ordena las columnas.
        Dim temp As DataColumn

        ' Formatear el DataGrid de la Tabla, sino da error
        Dim temp0 As braraZo.ctlDataGridTextBoxColumn
        temp = miTabla.Columns("Nombre")
        temp0 = New braraZo.ctlDataGridTextBoxColumn(estilo, temp.ColumnName)
        With temp0
            .Alignment = HorizontalAlignment.Left
            .ReadOnly = True
            .Width = 120
        End With

        estilo.GridColumnStyles.Add(temp0)
        temp0 = Nothing

        ' Formatear el DataGrid de la Tabla, sino da error
        Dim temp1 As braraZo.ctlDataGridTextBoxColumnSoloNumeros
        temp = miTabla.Columns("IDE")
        temp1 = New braraZo.ctlDataGridTextBoxColumnSoloNumeros(estilo, temp.ColumnName)
        With temp1
            .Alignment = HorizontalAlignment.Right
            .ReadOnly = False
            .Width = 90
        End With

        estilo.GridColumnStyles.Add(temp1)
        temp1 = Nothing


        Dim temp2 As braraZo.ctlDataGridTextBoxColumn
        ' Formatear el DataGrid de la Tabla, sino da error
        temp = miTabla.Columns("Path")
        temp2 = New braraZo.ctlDataGridTextBoxColumn(estilo, temp.ColumnName)
        With temp2
            .Alignment = HorizontalAlignment.Left
            .ReadOnly = True
            .Visible = False
            .Width = 0
        End With

        estilo.GridColumnStyles.Add(temp2)
        temp2 = Nothing

        Grid.TableStyles.Add(estilo)


    End Sub

    ''' <summary>
    ''' The table takes its name from ctlDataGrid_1.Tag, so iniFormu sets the Tag before calling
    ''' this. IDE is Int32, so an empty edited cell arrives later as DBNull, which Button2_Click
    ''' treats as zero.
    ''' </summary>
    Private Sub crearDataSet()
        'creamos los objetos del dataset
        miDataSet = New DataSet("MiDataSet")
        miTabla = New DataTable(ctlDataGrid_1.Tag.ToString)

        'formamos el datatable
        Dim c0 As DataColumn
        c0 = New DataColumn("Nombre", GetType(System.String))
        miTabla.Columns.Add(c0)
        c0 = Nothing

        c0 = New DataColumn("IDE", GetType(System.Int32))
        miTabla.Columns.Add(c0)
        c0 = Nothing

        c0 = New DataColumn("Path", GetType(System.String))
        miTabla.Columns.Add(c0)
        c0 = Nothing

        'añadimos el datatable al dataset
        miDataSet.Tables.Add(miTabla)
    End Sub

    ''' <summary>
    ''' Recomputes control states and returns whether a merge can run. The combo is locked once any
    ''' file is listed, and adding files is allowed only for Lineas, Poligonos or Puntos. Merging
    ''' also needs layers in the view, non-blank destination and layer-name text boxes, and at least
    ''' one listed row. For example, a Puntos type with two rows but a blank txtDatos_0 returns
    ''' False and disables Button2.
    ''' </summary>
    Public Function DaButi() As Boolean

        Dim resultado As Boolean = True

        ComboBox_1.Enabled = (miTabla Is Nothing OrElse miTabla.Rows.Count = 0)

        cmdBuscar_1.Enabled = (tipoDeElementos = brimeTec.funCapas.TipoFormas.Lineas Or _
                               tipoDeElementos = brimeTec.funCapas.TipoFormas.Poligonos Or _
                               tipoDeElementos = brimeTec.funCapas.TipoFormas.Puntos)

        resultado = (_miVista.Count > 0 AndAlso _
                                    Me.txtBuscar_0.Text.Trim <> "" AndAlso _
                                    Me.txtDatos_0.Text.Trim <> "" AndAlso _
                                    (tipoDeElementos = brimeTec.funCapas.TipoFormas.Lineas Or _
                               tipoDeElementos = brimeTec.funCapas.TipoFormas.Poligonos Or _
                               tipoDeElementos = brimeTec.funCapas.TipoFormas.Puntos))

        If resultado Then
            Try
                resultado = (Not miTabla Is Nothing AndAlso miTabla.Rows.Count > 0)
            Catch ex As Exception
                resultado = False

            End Try
        End If
        Me.Button2.Enabled = resultado

        Return resultado

    End Function

    ''' <summary>
    ''' Order matters here: the Tag must be set before crearDataSet, and the table must exist before
    ''' the grid is styled. Setting SelectedIndex to 0 raises SelectedIndexChanged, which parses the
    ''' first enum name into tipoDeElementos. The next line then overrides it with Ninguna. The type
    ''' therefore stays Ninguna, whatever the combo shows, until the user picks a different item.
    ''' </summary>
    Private Sub iniFormu()


        Dim Tipos As Type = GetType(brimeTec.funCapas.TipoFormas)
        Dim nombres() As String
        nombres = [Enum].GetNames(Tipos)

        ctlDataGrid_1.Tag = "Capas"
        crearDataSet()
        actualizaTabla(ctlDataGrid_1)

        Me.ComboBox_1.Items.Clear()
        Dim txtTipo As String

        For Each txtTipo In nombres
            Me.ComboBox_1.Items.Add(txtTipo)
        Next
        Me.ComboBox_1.SelectedIndex = 0
        tipoDeElementos = brimeTec.funCapas.TipoFormas.Ninguna

    End Sub

    ''' <summary>
    ''' Adds one row for a .shp file unless a row with the same full path already exists. Returns
    ''' True only when a row was added. A duplicate or a non-shp file leaves the table unchanged and
    ''' returns False.
    ''' </summary>
    Public Function meteDato(ByVal oArchivo As funGene.clsArchivo) As Boolean

        Dim numFilas As Integer
        numFilas = miTabla.Rows.Count

        Dim numeros() As String
        If oArchivo.NombreArchivo <> "" And oArchivo.ExtensionArchivo.ToLower = "shp" Then


            Dim nuevo As Boolean = True
            Dim oFila As DataRow
            For Each oFila In miTabla.Rows
                If oFila("Path").ToString = oArchivo.NombreCompleto Then
                    nuevo = False
                    Exit For
                End If
            Next

            If nuevo Then
                ' The default IDE is the first underscore-separated part of the file name whose
                ' Val is non-zero. For example, "zona_12_b" splits into "zona" (0) and "12",
                ' giving 12, and "mapa_0_5" skips the 0 and gives 5. With no numeric part the IDE
                ' stays 0, and that file contributes nothing to the merge unless the cell is
                ' edited.
                numeros = oArchivo.NombreArchivo.Split("_"c)

                Dim ide As Integer = 0
                Dim s As String

                For Each s In numeros
                    If Val(s) <> 0 Then
                        ide = CInt(Val(s))
                        Exit For
                    End If
                Next s
                ' AllowNew is opened only around the insertion and closed again at once, so the
                ' user cannot type new rows directly in the grid.
                ctlDataGrid_1.AllowNew = True

                oFila = miTabla.NewRow
                oFila("Nombre") = oArchivo.NombreArchivo
                oFila("IDE") = ide
                oFila("Path") = oArchivo.NombreCompleto
                miTabla.Rows.Add(oFila)

                oFila = Nothing
                ctlDataGrid_1.AllowNew = False

                ' numFilas is the count taken before the insert, so it is the index of the new
                ' row. When InterCerrado accepts it against 0 and Filas - 1, the grid's current
                ' row moves to the new row and that row is highlighted.
                If funGene.funMates.InterCerrado(Of Integer)(0, numFilas, ctlDataGrid_1.Filas - 1) Then
                    If numFilas <> ctlDataGrid_1.CurrentRowIndex Then
                        ctlDataGrid_1.UnSelect(ctlDataGrid_1.CurrentRowIndex)
                        ctlDataGrid_1.CurrentRowIndex = numFilas
                    End If
                    ctlDataGrid_1.Select(ctlDataGrid_1.CurrentRowIndex)

                End If
                DaButi()
                Return True
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Removes the row given by the grid's FilaSel when InterCerrado accepts it against 0 and Filas
    ''' - 1, then re-highlights the grid's current row if any rows remain.
    ''' </summary>
    Private Function quitaDato() As Boolean
        Dim FilaBorrar As Integer

        'Vemos si hay que borrar una fila. Si hay filas en la tabla y la fila seleccionada esta dentro del rango de filas de la tabla. Buscamos en el DataView del formulario

        If miTabla.Rows.Count > 0 Then
            'tenemos que borrar la línea seleccionada.  Buscamos su PK, llamando a PKreg(ilinea,iColum) que me
            'devuelve la PK de laQuery seleccionada de la fila iLinea y la columna iColum esta dentro de las columnas que componenen
            'la PK en la tabla que queremos insertre
            FilaBorrar = ctlDataGrid_1.FilaSel

            If funGene.funMates.InterCerrado(Of Integer)(0, FilaBorrar, ctlDataGrid_1.Filas - 1) Then

                miTabla.Rows.RemoveAt(FilaBorrar)

                ' Seleccionamos la siguente fila
                If miTabla.Rows.Count > 0 Then
                    ctlDataGrid_1.Select(ctlDataGrid_1.CurrentRowIndex)
                End If
            End If
        End If

        DaButi()
    End Function

    ''' <summary>
    ''' Handles both table buttons; getIndex reads the number from the button name, so 2 deletes the
    ''' selected row and 3 empties the table after a Yes answer. Clearing the table lets the shape
    ''' type be changed again on the following DaButi.
    ''' </summary>
    Private Sub btnTabla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTabla_3.Click, _
            btnTabla_2.Click

        Dim button As Button = CType(sender, Button)
        Dim fila As Integer
        fila = funGene.funMisce.getIndex(button.Name)
        Select Case fila

            Case 2
                quitaDato()

            Case 3
                Dim borramos As MsgBoxResult
                borramos = MsgBox("Se van a borrar todas las líneas de la tabla", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, _
                                  "¿Borrar tabla?")
                If borramos = MsgBoxResult.Yes Then
                    miTabla.Clear()
                End If

        End Select
        DaButi()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim oArchivoTemp As New funGene.clsArchivo

        Dim oFila As DataRow = Nothing
        Dim ID As Integer
        Dim oShapes As New ArrayList
        Dim oCampos As New ArrayList
        Dim oListDatos As New ArrayList

        ' Calling DaButi here both guards the merge and refreshes the control states.
        If DaButi Then

            ' The merged layer has exactly one attribute, an integer "ID" field, and each entry in
            ' oListDatos is a one-element array holding its value.
            oCampos.Add(New funGene.clsCampo("ID", GetType(System.Int32).ToString, 11, 0, "", False, False, ""))

            For Each MiFila As DataRow In miTabla.Rows

                oArchivoTemp.NombreCompleto = MiFila("Path").ToString
                If oArchivoTemp.NombreArchivo <> "" And oArchivoTemp.ExtensionArchivo.ToLower = "shp" Then
                    Dim oLayerChapuzas As brimeTec.clsCapaShape
                    ' Each row's file is loaded on its own. A file that fails to load, has a
                    ' different geometry type or does not open is skipped without a message.
                    oLayerChapuzas = brimeTec.funCapas.cargaCapaDesdeArchi(brimeTec.funCapas.TipoCapa.tipoShape, oArchivoTemp)
                    If Not oLayerChapuzas Is Nothing Then

                        If oLayerChapuzas.Tipo_Elemento = tipoDeElementos Then

                            If oLayerChapuzas.FileOpen Then

                                For Each itemRect As funGene.clsGeoRectangulo In oLayerChapuzas.Enumera

                                    Dim itemshape As brimeTec.clsShape
                                    ' Enumerated rectangles carry a one-based IDE, while ItemShape
                                    ' and devuelveFila take a zero-based index, hence the - 1.
                                    itemshape = oLayerChapuzas.ItemShape(itemRect.IDE - 1)

                                    oFila = oLayerChapuzas.devuelveFila(itemRect.IDE - 1, itemshape)

                                    ' The shape's own ID comes from the layer's ID field when the
                                    ' layer defines one and the record was found, otherwise from
                                    ' the rectangle's IDE. It only decides whether the shape is
                                    ' taken (it must be above zero). The value written is then
                                    ' replaced by the row's IDE.
                                    If oFila Is Nothing Or oLayerChapuzas.TablaCapa.campoID = "" Then
                                        ID = itemRect.IDE
                                    Else
                                        ID = CInt(oFila(oLayerChapuzas.TablaCapa.campoID))
                                    End If

                                    If Not itemshape Is Nothing And ID > 0 Then
                                        If TypeOf MiFila("IDE") Is System.DBNull Then
                                            ID = 0
                                        Else
                                            ID = CInt(MiFila("IDE"))
                                        End If
                                        ' A row whose IDE is zero or empty contributes no shapes.
                                        ' Every shape taken from one file gets the same ID, so for
                                        ' example all shapes from "zona_12.shp" end up with ID 12.
                                        If ID > 0 Then
                                            ' Shapes are cloned before the source layer is closed.
                                            ' oShapes and oListDatos grow together, so the Nth
                                            ' attribute array belongs to the Nth shape.
                                            oShapes.Add(itemshape.clonaClase)
                                            Dim valores(0) As Object
                                            valores(0) = ID
                                            oListDatos.Add(valores)
                                            valores = Nothing
                                        End If
                                    End If
                                Next
                                oLayerChapuzas.FileClose()
                            End If

                        End If
                    End If
                End If
            Next
            If oShapes.Count > 0 Then
                Dim miCapaFinal As brimeTec.clsCapaShape
                ' txtDatos_0 supplies the new layer's name. The layer is written to oArchivoSHP,
                ' and only if writing succeeds is it added to the view. Only if adding succeeds is
                ' the map refreshed.
                miCapaFinal = brimeTec.funShapes.creaCapaShape(tipoDeElementos, Me.txtDatos_0.Text, oCampos, oShapes, oListDatos)

                If Not miCapaFinal Is Nothing Then
                    If miCapaFinal.Nombre <> "" Then
                        If miCapaFinal.ficheroCapaEscribe(oArchivoSHP) Then
                            If _miVista.AddCapa(miCapaFinal.Tipo_Capa, miCapaFinal.Archivo, miCapaFinal) Then
                                _miVista.actualizaMapa(miCapaFinal)
                            End If
                        End If
                    End If
                End If
            End If


        End If

    End Sub

    ''' <summary>
    ''' The new type is taken only while the table is empty, converting the displayed enum name back
    ''' with Enum.Parse. Once rows exist, a change in the combo is ignored.
    ''' </summary>
    Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged

        'Sólo se puede cambiar el tipo de capa cuando se cargan las capas que se van a unir
        If miTabla Is Nothing OrElse miTabla.Rows.Count = 0 Then

            Dim Tipos As Type = GetType(brimeTec.funCapas.TipoFormas)

            Dim VisualName As String = ComboBox_1.SelectedItem
            Dim nTipo As brimeTec.funCapas.TipoFormas = [Enum].Parse(Tipos, VisualName)

            tipoDeElementos = nTipo
        End If

        DaButi()


    End Sub

    ''' <summary>
    ''' Uses the single-file dialog and keeps its first result. A cancelled or non-shp choice leaves
    ''' the previous destination and text unchanged.
    ''' </summary>
    Private Sub cmdBuscar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
        Dim opeBusqueda As String

        'buscamos un fichero
        opeBusqueda = "ESRI Shapefiles (*.shp)|*.shp"
        Dim oArchivoElegido As funGene.clsArchivo = New funGene.clsArchivo

        oArchivoElegido = funGene.funGene.buscaArchivo(False, oArchivoElegido, "Fichero ShapeFile destino...", opeBusqueda, 1, False)(0)

        If oArchivoElegido.NombreArchivo <> "" And oArchivoElegido.ExtensionArchivo.ToLower = "shp" Then
            oArchivoSHP = oArchivoElegido
            Me.txtBuscar_0.Text = oArchivoSHP.NombreCompleto

        End If

        DaButi()

    End Sub

    ''' <summary>
    ''' Uses the multi-select dialog and passes each .shp file to meteDato, which skips paths
    ''' already listed. Nothing happens unless a usable geometry type is chosen.
    ''' </summary>
    Private Sub cmdBuscar_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_1.Click

        Dim oArchivo As funGene.clsArchivo
        Dim oListArchivos As ArrayList
        Dim opeBusqueda As String

        If tipoDeElementos = brimeTec.funCapas.TipoFormas.Lineas Or _
                                tipoDeElementos = brimeTec.funCapas.TipoFormas.Poligonos Or _
                                tipoDeElementos = brimeTec.funCapas.TipoFormas.Puntos Then


            'buscamos un fichero
            opeBusqueda = "ESRI Shapefiles (*.shp)|*.shp"
            oArchivo = New funGene.clsArchivo
            oListArchivos = New ArrayList

            oListArchivos = funGene.funGene.buscaArchivo(True, oArchivo, "Fichero/s ShapeFile para unir elementos...", opeBusqueda, 1, True)

            For Each oArchivo In oListArchivos
                If oArchivo.NombreArchivo <> "" And oArchivo.ExtensionArchivo.ToLower = "shp" Then
                    meteDato(oArchivo)

                End If
            Next


        End If

        DaButi()

    End Sub

    Private Sub frmUneCapas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                            Handles Me.FormClosing



    End Sub

    ''' <summary>
    ''' Builds the table, grid and combo before the first DaButi, because DaButi reads miTabla and
    ''' the combo.
    ''' </summary>
    Private Sub frmUneCapas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        iniFormu()
        DaButi()

    End Sub


    ''' <summary>
    ''' Typing the layer name does not re-evaluate the buttons. Leaving the box does, so Button2 can
    ''' become enabled.
    ''' </summary>
    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        DaButi()
    End Sub

End Class
