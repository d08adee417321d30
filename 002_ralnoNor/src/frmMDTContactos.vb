' Collects polylines from the view's active polygon layer into a grid, samples a digital elevation
' raster along them and writes the resulting elevation points to a new Access database. A caller
' feeds rows in through meteDato, and Button1 reads the raster for the view's current extent into
' aMDT. DaButi keeps Button2 disabled until the view, layer, extent, raster, table rows, spacing
' and output file are all in place. Button2 then runs three passes under a cancellable progress
' window: it densifies the vertices, drops near-duplicates and inserts the rows. Grid clicks raise
' CambioEnTabla for the element named in the clicked row.
Imports braraZo
Imports funGene
Imports funGene.funDeclara
Imports brimeTec
Imports brimeTec.funCapas

Public Class frmMDTContactos
    ''' <summary>
    ''' Holds the single open instance returned by Instance; it is replaced only once the previous
    ''' form has been disposed.
    ''' </summary>
    Private Shared ChildInstance As frmMDTContactos = Nothing
    Private _miVista As clsVista
    ''' <summary>
    ''' Only set when the layer passed to the constructor holds polygons; otherwise it stays
    ''' Nothing, which makes meteDato reject every row and DaButi return False.
    ''' </summary>
    Private _miCapa As clsCapaShape = Nothing
    ''' <summary>
    ''' Path of the elevation raster that Button1 reads, fixed when the form is built.
    ''' </summary>
    Private eseMDT As String
    ''' <summary>
    ''' Raster loaded by Button1 for the extent in miRect; Button2 uses its bounds to clip vertices
    ''' and AuxMetePunto uses it for heights.
    ''' </summary>
    Private aMDT As clsMallaSingle
    ''' <summary>
    ''' Map extent captured by Button1; Label5 double-click sends the view back to it.
    ''' </summary>
    Private miRect As clsGeoRectangulo
    ''' <summary>
    ''' Output database chosen in cmdBuscar_0; Button2 deletes and recreates this file.
    ''' </summary>
    Private oArchivo As clsArchivo
    Private miDataSet As System.Data.DataSet = Nothing
    Private miTablaLin As System.Data.DataTable
    ''' <summary>
    ''' Stays False until the form has loaded, so grid events raised while the table is bound do not
    ''' reach cambiaLinea.
    ''' </summary>
    Private bMeMeto As Boolean

    ''' <summary>
    ''' Carries the layer element whose record number is in the clicked grid row; cambiaLinea raises
    ''' it only for elements not already selected.
    ''' </summary>
    Public Event CambioEnTabla(ByVal eseEle As clsGeoRectangulo)

    ''' <summary>
    ''' Mirrors chkTabla_1; while it is checked, Label4 shows the prompt to add polylines from the
    ''' view's active layer.
    ''' </summary>
    Public ReadOnly Property PreparadoParaMeter() As Boolean
        Get
            Return chkTabla_1.Checked
        End Get
    End Property

    Public Sub New(ByVal oVista As clsVista, ByVal laCapa As clsCapaShape)
        Dim sTitu2 As String

        _miVista = oVista
        ' Only a polygon layer is kept; any other kind leaves the form with no layer, and the
        ' label reports none.
        If laCapa IsNot Nothing AndAlso laCapa.Tipo_Elemento = TipoFormas.Poligonos Then
            _miCapa = laCapa
            sTitu2 = "Capa activa: " & Me._miCapa.Nombre
        Else
            _miCapa = Nothing
            sTitu2 = "Capa activa: Ninguna"
        End If

        ' Uses sMDTInfo when it is filled in and falls back to sMDE25 when it is empty.
        eseMDT = IIf(funDeclara.sMDTInfo = "", funDeclara.sMDE25, funDeclara.sMDTInfo)

        InitializeComponent()

        Label6.Text = sTitu2
    End Sub
    ''' <summary>
    ''' Returns the existing form if it is still alive, and in that case the new view and layer
    ''' arguments are ignored; a fresh form is built only when none exists or the old one was
    ''' disposed.
    ''' </summary>
    Public Shared Function Instance(ByVal oVista As clsVista, ByVal laCapa As clsCapaShape) As frmMDTContactos
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmMDTContactos(oVista, laCapa)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    ''' <summary>
    ''' Binds the grid to the table in miDataSet whose name equals the grid's Tag, then rebuilds its
    ''' column styles, so crearDataSet must run first.
    ''' </summary>
    Private Sub actualizaTabla(ByVal Grid As ctlDataGrid)
        Dim sNombreTabla As String

        sNombreTabla = Grid.Tag
        Grid.SetDataBinding(Me.miDataSet, sNombreTabla)
        agregarEstiloDataGrid(Grid)
    End Sub
    ''' <summary>
    ''' Builds a table style named after the grid's Tag so it maps onto the bound table, and adds
    ''' the three column styles only for the "Polilineas" table.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As ctlDataGrid)
        Dim sNombreTabla As String
        Dim ts As ctlDataGridTableStyle
        Dim myColumnTextBox As ctlDataGridTextBoxColumnSoloNumeros
        Dim colum As DataColumn
        Dim odt As DataTable

        sNombreTabla = Grid.Tag.ToString

        With Grid 'ctlDataGrid
            ' Clearing first lets this run again without stacking a second style for the same
            ' table.
            .TableStyles.Clear()

            .CaptionVisible = False
            .AllowNavigation = False
            .AllowColResize = False
            .AllowRowResize = False
            .AllowSelect = False
            .AllowSorting = False
            .AlternatingBackColor = Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(236, Byte), CType(221, Byte))
            .MultiSelect = False
            .PreferredRowHeight = 16
            .ReadOnly = False
            .RowHeaderWidth = 15
            .ColumnHeadersVisible = True
            .NumFilasTitulo = 1

            .HayColSel = False
            .Titulo_Color1 = Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(192, Byte))
            .Titulo_Color2 = Color.MistyRose
            .HeaderForeColor = Color.DarkBlue

            .AllowNew = False
            .FilasFijas = 0
        End With
        ts = New ctlDataGridTableStyle(Grid, sNombreTabla)
        With ts
        End With

        If sNombreTabla = "Polilineas" Then
            odt = Me.miTablaLin

            colum = odt.Columns("Recno")
            myColumnTextBox = New ctlDataGridTextBoxColumnSoloNumeros(ts, colum.ColumnName)
            With myColumnTextBox
                .Alignment = HorizontalAlignment.Right
                .HeaderText = "Núm. interno"
                .ReadOnly = True
                .Width = 90
            End With
            ts.GridColumnStyles.Add(myColumnTextBox)
            myColumnTextBox = Nothing

            colum = odt.Columns("Largo")
            myColumnTextBox = New ctlDataGridTextBoxColumnSoloNumeros(ts, colum.ColumnName)
            With myColumnTextBox
                .Alignment = HorizontalAlignment.Right
                .HeaderText = "Longitud"
                .ReadOnly = True
                .Width = 90
            End With
            ts.GridColumnStyles.Add(myColumnTextBox)
            myColumnTextBox = Nothing

            ' The only editable column; no header text is set for it, and a positive integer here
            ' is what makes Button2 process the row.
            colum = odt.Columns("IDE")
            myColumnTextBox = New ctlDataGridTextBoxColumnSoloNumeros(ts, colum.ColumnName)
            With myColumnTextBox
                .Alignment = HorizontalAlignment.Right
                .ReadOnly = False
                .Width = 90
            End With
            ts.GridColumnStyles.Add(myColumnTextBox)
            myColumnTextBox = Nothing

        End If
        Grid.TableStyles.Add(ts)
    End Sub

    ''' <summary>
    ''' Takes a grid row index, reads the record number from that row's first column and looks up
    ''' the matching element of the layer. It does so only while the form's layer is the view's
    ''' active layer.
    ''' </summary>
    Public Sub cambiaLinea(ByVal nFila As Integer)
        Dim Linea As clsGeoRectangulo
        Dim bmostrarEvento As Boolean

        If _miVista IsNot Nothing AndAlso _miVista.Count > 0 Then
            If _miCapa IsNot Nothing AndAlso _miCapa Is _miVista.capaActiva AndAlso TypeOf (_miCapa) Is funCapas.IConElementos Then
                ' The parameter is reused to hold the 1-based record number read from column 0
                ' (Recno) of that row.
                nFila = CInt(ctlDataGrid_1.ContenidoCelda(0, nFila))

                ' Record numbers start at 1 and element indexes start at 0, so record 7 maps to
                ' Item(6).
                Linea = CType(_miCapa, funCapas.IConElementos).Item(nFila - 1)
                If Linea IsNot Nothing And Not Linea.Seleccionado Then
                    bmostrarEvento = True
                End If

                If bmostrarEvento Then
                    RaiseEvent CambioEnTabla(Linea)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates the dataset with one table named from ctlDataGrid_1.Tag, which must already be
    ''' "Polilineas". The table has three Int32 columns: Recno, Largo (length) and IDE.
    ''' </summary>
    Private Sub crearDataSet()
        Dim columnaEntera As System.Data.DataColumn
        Dim Odt As DataTable

        miDataSet = New System.Data.DataSet("MiDataSet")

        '-- Crear tabla LP
        miTablaLin = New DataTable(ctlDataGrid_1.Tag.ToString)
        ' Crear los datos de las columnas
        ' con la definición de tipo de columna "Entero"
        columnaEntera = New DataColumn("Recno", GetType(System.Int32))
        Odt = miTablaLin
        Odt.Columns.Add(columnaEntera)
        columnaEntera = Nothing
        columnaEntera = New DataColumn("Largo", GetType(System.Int32))
        Odt = miTablaLin
        Odt.Columns.Add(columnaEntera)
        columnaEntera = Nothing
        columnaEntera = New DataColumn("IDE", GetType(System.Int32))
        Odt = miTablaLin
        Odt.Columns.Add(columnaEntera)
        columnaEntera = Nothing

        Odt = miTablaLin
        miDataSet.Tables.Add(Odt)

    End Sub
    ''' <summary>
    ''' Returns True and enables Button2 only when every input that Button2_Click needs is present.
    ''' Every handler that changes an input calls it again.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bButi As Boolean = True

        If _miVista.Count <= 0 OrElse _miCapa Is Nothing OrElse Me.miRect Is Nothing _
                OrElse Me.aMDT Is Nothing OrElse Me.miTablaLin Is Nothing OrElse Me.miTablaLin.Rows.Count <= 0 Then
            bButi = False
        End If

        If bButi Then
            Dim nPasito As Integer = ToNumber(Me.txtDatosX.Text)
            ' The spacing must fall between 10 and 1000 as tested by InterCerrado, and an output
            ' path must be set. With the initial "0", or with "5", the button stays off; "50"
            ' together with a chosen file turns it on.
            bButi = InterCerrado(10, nPasito, 1000) And txtBuscar_0.Text.Trim <> ""
        End If

        Button2.Enabled = bButi
        Return bButi
    End Function
    ''' <summary>
    ''' Order matters: the Tag names the table in crearDataSet and selects the column styles in
    ''' agregarEstiloDataGrid.
    ''' </summary>
    Private Sub iniFormu()
        ctlDataGrid_1.Tag = "Polilineas"
        crearDataSet()
        actualizaTabla(Me.ctlDataGrid_1)
        txtDatosX.Text = "0"
    End Sub
    ''' <summary>
    ''' Adds one polyline row taken from a row with __RECNO__ and __LONGITUD__ columns, but only
    ''' when it belongs to this form's layer. It returns True only when a new row was appended, and
    ''' in both cases the grid moves to the row for that record.
    ''' </summary>
    Public Function meteDato(ByVal esaCapa As clsCapaShape, ByVal miLista As DataRow) As Boolean
        Dim bMeter As Boolean
        Dim Fila As DataRow
        Dim nPos As Integer
        If esaCapa Is Nothing OrElse Me._miCapa Is Nothing OrElse esaCapa IsNot Me._miCapa Then
            Return False
        End If

        bMeter = True
        nPos = 0
        ' nPos ends as the index of an existing row with the same record number; if none exists,
        ' the row is appended and nPos is reset to the new last index.
        For Each Fila In miTablaLin.Rows
            If CInt(Fila("Recno")) = CInt(miLista("__RECNO__")) Then
                bMeter = False
                Exit For
            End If
            nPos = nPos + 1
        Next

        If bMeter Then
            nPos = miTablaLin.Rows.Count
            ' The grid is opened to new rows only around the single insert and closed again right
            ' after.
            ctlDataGrid_1.AllowNew = True
            Fila = miTablaLin.NewRow
            Fila("Recno") = miLista("__RECNO__")
            Fila("Largo") = miLista("__LONGITUD__")
            miTablaLin.Rows.Add(Fila)
            Fila = Nothing
            ctlDataGrid_1.AllowNew = False
        End If

        ' Moves the grid selection to the matching row only when that index is inside the grid's
        ' row range.
        If InterCerrado(0, nPos, ctlDataGrid_1.Filas - 1) Then
            If nPos <> ctlDataGrid_1.CurrentRowIndex Then
                ctlDataGrid_1.UnSelect(ctlDataGrid_1.CurrentRowIndex)
                ctlDataGrid_1.CurrentRowIndex = nPos
            End If
            ctlDataGrid_1.Select(ctlDataGrid_1.CurrentRowIndex)
        End If

        DaButi()
        Return bMeter

    End Function
    ''' <summary>
    ''' Removes the row at the grid's selected row, if that index is in range, and reselects the
    ''' current row when rows remain.
    ''' </summary>
    Private Function quitaDato() As Boolean
        Dim nPos As Integer
        If miTablaLin.Rows.Count > 0 Then
            nPos = ctlDataGrid_1.FilaSel
            If InterCerrado(0, nPos, ctlDataGrid_1.Filas - 1) Then
                miTablaLin.Rows.RemoveAt(nPos)
                If miTablaLin.Rows.Count > 0 Then
                    ctlDataGrid_1.Select(ctlDataGrid_1.CurrentRowIndex)
                End If
            End If
        End If
        DaButi()
    End Function
    ''' <summary>
    ''' The button index comes from getIndex on the button's name: 2 removes the selected row, and 3
    ''' empties the table after a Yes/No confirmation.
    ''' </summary>
    Private Sub btnTabla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabla_3.Click, btnTabla_2.Click
        Dim ob As Button
        Dim ind As Integer
        Dim res As Microsoft.VisualBasic.MsgBoxResult

        ob = sender
        ind = getIndex(ob.Name)

        Select Case ind
            Case 2
                quitaDato()
            Case 3
                res = MsgBox("Se van a borrar todas las líneas de la tabla", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "¿Borrar tabla?")
                If res = MsgBoxResult.Yes Then
                    miTablaLin.Clear()
                End If
        End Select

        DaButi()
    End Sub
    ''' <summary>
    ''' Captures the view's current extent, shows its corners in Label5 and loads the raster for
    ''' that extent. Nothing happens when the view has no layers.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim curActual As Cursor

        curActual = Cursor.Current

        If _miVista.Count > 0 Then
            miRect = _miVista.GetRecuadroMapa(funVistas.TipoRecuadroVista.Actual)
            Cursor.Current = Cursors.WaitCursor
            Me.Label5.Text = "Min: " & Format(miRect.xMin, "###,###") & " - " & Format(miRect.yMin, "#,###,###") _
                  & Space(5) & "Max: " & Format(miRect.xMax, "###,###") & " - " & Format(miRect.yMax, "#,###,###")

            ' Replaces any raster read earlier, so points are always sampled against the extent
            ' from the latest click.
            Me.aMDT = lecturaDatosBinaria(eseMDT, Me.miRect, 0, 0)
            Cursor.Current = curActual
        End If
    End Sub

    ''' <summary>
    ''' Produces the output in three passes. Pass 1 walks the vertices of each row whose IDE is
    ''' positive, inserting points every nPasito units along each segment. Pass 2 keeps only points
    ''' at least 1 unit from every point already kept. Pass 3 writes the kept points to a new
    ''' CONTACTOS table.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim bMeter As Boolean
        Dim tPolil As clsShapePolilinea
        Dim Fila As DataRow
        Dim arreglo As New ArrayList
        Dim bCancelado As Boolean = False
        Dim nIDE As Integer
        Dim puntoFinEId As System.Drawing.PointF
        Dim nDistancia As Double
        Dim nPasito As Integer
        Dim X0, Y0 As Double
        Dim dX, dY As Double

        If Not DaButi() Then Exit Sub
        ' Nothing is read while the layer is being edited.
        If _miCapa.ModoEdicion Then Exit Sub

        If CType(_miCapa, clsCapa).Tipo_Elemento = TipoFormas.Poligonos Then
            If _miCapa.FileOpen() Then
                Dim registrosTotales, nReg As Integer
                Dim nRecno As Integer
                Dim Porcen As Integer

                Dim miXY As System.Drawing.PointF
                Dim tPart As clsShapePart
                Dim mint As punto3DconID
                Dim listaVerif As ArrayList
                Dim miPuntoEncontrado As punto3DconID

                Dim oFrm As New frmBarraProgreso
                With oFrm
                    .Titulo = "Pasar contactos a ristra de puntos con cota (en tres pasos)"
                    .Aviso = "Paso 1 : Leyendo lista de contactos"
                    .Show()
                End With

                '-- Cogemos registro a registro de la tabla de polilíneas
                registrosTotales = Me.miTablaLin.Rows.Count
                nReg = 0
                nPasito = ToNumber(Me.txtDatosX.Text)
                ' Each pass calls DoEvents and then checks CortaYa, so the progress window can
                ' cancel between items; cancelling here skips passes 2 and 3.
                For Each Fila In Me.miTablaLin.Rows
                    System.Windows.Forms.Application.DoEvents()
                    If oFrm.CortaYa Then
                        bCancelado = True
                        Exit For
                    End If
                    nReg = nReg + 1
                    oFrm.Aviso = "Paso 1 de 3 (Leyendo lista de contactos) " & nReg & " / " & registrosTotales
                    ' Pass 1 fills 0–5 % of the bar: with 3 of 4 rows done, 75 becomes 0.05 × 75 =
                    ' 3.75, stored as 4 in the Integer.
                    Porcen = fMax(0, fMin(CInt(100 * (nReg / registrosTotales)), 100)) '(calculado al 5%)
                    Porcen = 0.05 * Porcen
                    oFrm.BarraAvance = Porcen
                    oFrm.BarraRotulo = Porcen.ToString & " %"

                    nRecno = CInt(Fila("Recno"))
                    ' An empty IDE counts as 0, and any row without a positive IDE produces no
                    ' points.
                    If TypeOf (Fila("IDE")) Is System.DBNull Then
                        nIDE = 0
                    Else
                        nIDE = Fila("IDE")
                    End If

                    '-- introducimos el punto inicial 
                    If nIDE > 0 Then
                        tPolil = _miCapa.ItemShape(nRecno - 1)
                        ' Each part is handled on its own, and parts with fewer than two vertices
                        ' are skipped.
                        For Each tPart In tPolil.Enumera
                            If tPart.Count > 1 Then
                                '- punto inicial vacio para que se introduzca el primer punto
                                puntoFinEId = New PointF(0, 0)
                                ' Vertices outside the raster bounds are skipped and do not become
                                ' the previous point.
                                For Each miXY In tPart.Enumera
                                    '- vemos si el punto está dentro del mdt
                                    If InterCerrado(Me.aMDT.xMin, miXY.X, Me.aMDT.xMax) And InterCerrado(Me.aMDT.yMin, miXY.Y, Me.aMDT.yMax) Then
                                        '- Ahora vemos si está muy cerca del anterior
                                        nDistancia = distPuntoPunto(puntoFinEId, miXY)
                                        ' A vertex within 1 unit of the previous point adds
                                        ' nothing, yet it still becomes the new previous point.
                                        If nDistancia > 1 Then
                                            If puntoFinEId.X = 0 OrElse nDistancia <= nPasito Then
                                                arreglo.Add(AuxMetePunto(nIDE, miXY))
                                            Else
                                                ' Step vector of length nPasito toward the vertex.
                                                ' With previous (1000,2000), vertex (1250,2000) and
                                                ' spacing 100, this gives points at 1100 and 1200;
                                                ' the remaining 50 is more than 1, so 1250 is added
                                                ' too.
                                                dX = nPasito * (miXY.X - puntoFinEId.X) / nDistancia
                                                dY = nPasito * (miXY.Y - puntoFinEId.Y) / nDistancia
                                                X0 = puntoFinEId.X
                                                Y0 = puntoFinEId.Y

                                                ' The remaining distance is rounded after each step,
                                                ' and the loop ends once it is no more than one
                                                ' spacing.
                                                While nDistancia > nPasito
                                                    X0 = X0 + dX
                                                    Y0 = Y0 + dY
                                                    arreglo.Add(AuxMetePunto(nIDE, New PointF(X0, Y0)))
                                                    '-- Calculamos la nueva distancia
                                                    nDistancia = Math.Round(distPuntoPunto(X0, Y0, miXY.X, miXY.Y))
                                                End While

                                                If nDistancia > 1 Then
                                                    arreglo.Add(AuxMetePunto(nIDE, miXY))
                                                End If
                                            End If
                                        End If
                                        '-- puesto ya asignado pasamos a dar valor al punto
                                        puntoFinEId = miXY
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
                ' The shape file is closed here, including after a cancel, before the later passes
                ' run.
                _miCapa.FileClose()

                ' Pass 2 compares each point with every point kept so far, so its time grows with
                ' the square of the point count; the first point is always kept.
                If Not bCancelado And arreglo.Count > 0 Then
                    '-- Paso 2 de lectura de todos los puntos: Los ponemos en una lista automáticamente depurada
                    oFrm.Aviso = "Paso 2 : Comprobación de puntos"
                    registrosTotales = arreglo.Count
                    listaVerif = New ArrayList
                    nReg = 0
                    For Each mint In arreglo
                        If nReg = 0 Then
                            listaVerif.Add(mint)
                        Else
                            bMeter = True
                            '-- Recorremos los puntos anteriores para ver si lo metemos o no
                            For Each miPuntoEncontrado In listaVerif
                                '-- lo metemos si no hay distancia 
                                nDistancia = mint.distConPunto(miPuntoEncontrado)
                                '-- Esta distancia es la mínima válida sin necesidad de ser la del MDT
                                '-- ya que me he pasado al pasar la distancia del MDT a un 10% del MDE.
                                If nDistancia < 1 Then
                                    bMeter = False
                                    Exit For
                                End If
                            Next
                            If bMeter Then
                                listaVerif.Add(mint)
                            End If
                        End If

                        nReg = nReg + 1
                        System.Windows.Forms.Application.DoEvents()
                        If oFrm.CortaYa Then
                            bCancelado = True
                            Exit For
                        End If
                        oFrm.Aviso = "Paso 2 de 3 (Comprobación de puntos) " & nReg & " / " & registrosTotales
                        Porcen = fMax(0, fMin(CInt(100 * (nReg / registrosTotales)), 100)) '(calculado 10%)
                        ' Pass 2 fills 5–15 % of the bar and pass 3 fills 15–100 %.
                        Porcen = 5 + CInt(0.1 * Porcen)
                        oFrm.BarraAvance = Porcen
                        oFrm.BarraRotulo = Porcen.ToString & " %"
                    Next

                    '-- Paso 3 - Metemos los puntos en la tabla
                    If Not bCancelado And listaVerif.Count > 0 Then
                        oFrm.Aviso = "Paso 3 : Carga en la base de datos"
                        registrosTotales = listaVerif.Count

                        ' Any existing file at the chosen path is deleted before a new database is
                        ' created there.
                        If buscaDir(oArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then Kill(oArchivo.NombreCompleto)
                        ' The database is opened through the Jet 4.0 OLE DB provider, with a table
                        ' CONTACTOS of two short and two long integer columns.
                        If CreaAccessDB(oArchivo.NombreCompleto, 97) Then
                            Dim odb As System.Data.OleDb.OleDbConnection
                            Dim connectionString As String = ""
                            Dim nombreTabla As String
                            Dim tStrucTabla As String
                            Dim StrucTabla, strContenidos As String

                            connectionString = connectionString & "Provider=Microsoft.Jet.OLEDB.4.0;"
                            connectionString = connectionString & "Data Source=" & oArchivo.NombreCompleto & ";"

                            odb = New System.Data.OleDb.OleDbConnection(connectionString)
                            nombreTabla = "CONTACTOS"
                            tStrucTabla = "[LITO] short not NULL,[X] long not NULL,[Y] long not NULL,[COTA] short not NULL"
                            If creaTabla(odb, nombreTabla, tStrucTabla) Then

                                StrucTabla = "[LITO],[X],[Y],[COTA]"

                                nReg = 0
                                For Each mint In listaVerif
                                    ' Columns receive, in order, the row's IDE, integer X, integer
                                    ' Y and the scaled height from AuxMetePunto. A cancel during
                                    ' this loop leaves the rows inserted so far in the file.
                                    strContenidos = mint.ID.ToString & "," & mint.x.ToString & "," & mint.y.ToString & "," & mint.z.ToString
                                    insertaLinea(odb, nombreTabla, StrucTabla, strContenidos)

                                    System.Windows.Forms.Application.DoEvents()
                                    If oFrm.CortaYa Then
                                        bCancelado = True
                                        Exit For
                                    End If

                                    nReg = nReg + 1
                                    oFrm.Aviso = "Paso 3 de 3 (Carga en la base de datos) " & nReg & " / " & registrosTotales
                                    Porcen = fMax(0, fMin(CInt(100 * (nReg / registrosTotales)), 100)) ' (calculado 85%)
                                    Porcen = 15 + CInt(0.85 * Porcen)
                                    oFrm.BarraAvance = Porcen
                                    oFrm.BarraRotulo = Porcen.ToString & " %"
                                Next
                            End If
                        End If
                    End If
                End If

                ' The progress window is closed in every case once the layer file was opened,
                ' whether the run finished or was cancelled.
                oFrm.cerrarMe()
                oFrm = Nothing

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rounds the point to integer coordinates, finds its raster row and column, and stores the
    ''' cell value times ten as an Integer height; a cell value of 523.4 becomes 5234.
    ''' </summary>
    Private Function AuxMetePunto(ByVal nIDE As Integer, ByVal p2 As System.Drawing.PointF) As punto3DconID
        Dim pt As System.Drawing.Point
        Dim Px, Py As Integer
        Dim ZCalc As Integer     ' Es la cota calculada

        ' Each Single coordinate is converted to an Integer, so the stored X and Y are whole
        ' units.
        pt = New System.Drawing.Point(p2.X, p2.Y)
        Py = Me.aMDT.numFila(pt.Y)
        Px = Me.aMDT.numColu(pt.X)
        ZCalc = Me.aMDT.valor(Py, Px) * 10

        AuxMetePunto = New punto3DconID(nIDE, pt.X, pt.Y, ZCalc)
    End Function

    Private Sub chkTabla_1_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkTabla_1.CheckedChanged
        If chkTabla_1.Checked Then
            Me.Label4.Text = "Añadir polilínea a la tabla desde la Capa Activa de la Vista"
        Else
            Me.Label4.Text = ""
        End If
    End Sub
    Private Sub cmdBuscar_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBuscar_0.Click
        Dim esp As String

        esp = "Access (*.mdb)|*.mdb"
        oArchivo = New clsArchivo
        ' Only the first entry returned by the file dialog is used.
        oArchivo = buscaArchivo(False, oArchivo, "Fichero para salida de resultados...", esp, 1, False)(0)

        ' Only a name with an .mdb extension, in any letter case, is accepted; otherwise the path
        ' is cleared, which keeps Button2 disabled.
        If oArchivo.NombreArchivo <> "" And oArchivo.ExtensionArchivo.ToLower = "mdb" Then
            txtBuscar_0.Text = oArchivo.NombreCompleto
        Else
            txtBuscar_0.Text = ""
        End If
        DaButi()
    End Sub

    Private Sub ctlDataGrid_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlDataGrid_1.Click

    End Sub

    Private Sub ctlDataGrid_1_ClickEnColumna(ByVal sender As System.Windows.Forms.Control, ByVal Columna As ctlDataGridTextBoxColumn, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ctlDataGrid_1.ClickEnColumna

    End Sub

    ''' <summary>
    ''' Both grid handlers discard any exception thrown by cambiaLinea.
    ''' </summary>
    Private Sub ctlDataGrid_1_ClickEnFila(ByVal sender As System.Windows.Forms.Control, ByVal Fila As DataRow, ByVal e As MouseEventArgs) Handles ctlDataGrid_1.ClickEnFila
        Try
            If bMeMeto Then
                cambiaLinea(ctlDataGrid_1.CurrentRowIndex)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ctlDataGrid_1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlDataGrid_1.CurrentCellChanged
        Try
            If bMeMeto Then
                cambiaLinea(ctlDataGrid_1.CurrentRowIndex)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmMDTContactos_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub
    ''' <summary>
    ''' bMeMeto is set only after the table is created and bound, so binding events during start-up
    ''' do not raise CambioEnTabla.
    ''' </summary>
    Private Sub frmMDTContactos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iniFormu()

        bMeMeto = True
        DaButi()
    End Sub

    ''' <summary>
    ''' Sends the view back to the extent used for the last raster read.
    ''' </summary>
    Private Sub Label5_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.DoubleClick
        If Me.miRect IsNot Nothing Then
            Me._miVista.SetRecuadroMapa(Me.miRect, True, True, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Lets only numeric keys into the spacing box, so ToNumber receives digits.
    ''' </summary>
    Private Sub txtDatosX_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatosX.KeyPress
        e = limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
    End Sub
    ''' <summary>
    ''' Rechecks Button2 once the spacing has been edited.
    ''' </summary>
    Private Sub txtDatosX_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatosX.LostFocus
        DaButi()
    End Sub
End Class
