' Windows form that turns a gridded elevation file into a polygon shape layer grouped by value
' ranges. The user picks a binary grid file, and its header fills the frame boxes. Button3 then
' reads the cells inside that frame into aMDT. The Desde/Hasta table lists value intervals, and
' its Frecuencia column counts how many cells fall in each one. calcula filters and resamples
' aMDT, labels each cell with the row number of its interval, traces polygons for each label and
' builds the layer, which Button2 passes on through TengoUnSapo; DaButi runs after most changes
' and enables each group of controls only when the earlier steps are complete.
Imports funGene
Imports brimeTec
Imports braraZo
Imports funGene.funExtensiones
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funGene
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports brimeTec.funCapas
Imports brimeTec.funMDT
Imports brimeTec.funShapes

Public Class frmMDT2Poly

#Region "private"

    ''' <summary>
    ''' View passed to the constructor; its Count gates both loading and calculating, and it
    ''' receives the study rectangle once a grid is read.
    ''' </summary>
    Dim _miVista As clsVista
    ''' <summary>
    ''' Grid file chosen in cmdBuscar_0_Click; its NombreCompleto stays empty until a file with an
    ''' accepted header has been picked.
    ''' </summary>
    Dim eseMDT As clsArchivo = New clsArchivo
    ''' <summary>
    ''' Cells of the chosen file inside miRect, read by Button3_Click; set back to Nothing whenever
    ''' a new file is browsed, which disables the later stages in DaButi.
    ''' </summary>
    Dim aMDT As clsMallaSingle = Nothing
    ''' <summary>
    ''' Study rectangle last used to read aMDT; DaButi sets it to Nothing when the frame boxes no
    ''' longer match it, which forces a new read before calculating.
    ''' </summary>
    Dim miRect As clsGeoRectangulo = New clsGeoRectangulo
    ''' <summary>
    ''' Interval table bound to ctlDataGrid_2; its columns are read by position (0 = Desde, 1 =
    ''' Hasta, 2 = Frecuencia), so crearDataSet must keep that order.
    ''' </summary>
    Dim miTabla As DataTable

#End Region

#Region "funciones privadas"
    ''' <summary>
    ''' Instance calls this only when no live form exists; the view is kept for DaButi and
    ''' Button3_Click.
    ''' </summary>
    Sub New(ByVal oVista As clsVista)
        _miVista = oVista

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

#End Region

#Region "funciones públicas"

    ''' <summary>
    ''' Raised by Button2_Click with the layer from calcula, and only when that layer has a
    ''' non-empty Nombre.
    ''' </summary>
    Public Event TengoUnSapo(ByVal esaCapa As clsCapaShape)
    ''' <summary>
    ''' Returns Nothing unless DaButi passes, a grid and table rows exist, the ratio and size checks
    ''' pass and at least one polygon is traced; the source grid is only read, while labels go into
    ''' a separate grid of the same extent.
    ''' </summary>
    Public Function calcula() As clsCapaShape

        Dim aCapa As clsCapaShape = Nothing
        Dim desdeAcumu As New ArrayList
        Dim aPol As New ArrayList
        Dim descaPaso2 As New ArrayList
        Dim aPuntos As New ArrayList

        ' One attribute row per polygon holding ID, Desde and Hasta, matching the three fields
        ' declared in desdeAcumu.
        Dim dataTipoHabit() As Object

        Dim aMalla As clsMallaBool
        Dim aMallaSingle As clsMallaSingle
        Dim aMallaSavi As clsMallaSingle
        Dim esePunto As punto3D

        Dim eseDataRow As DataRow
        Dim m As Integer, n As Integer, i As Integer, j As Integer
        Dim desdeX As Single, desdeY As Single

        Dim aCapo As Single

        Dim cuantosPixelsParaImportar As Integer
        Dim pasoMallaSavi As Integer
        Dim minRadioSavi As Single
        Dim maxAlturaSavi As Integer
        Dim eseCursor As Cursor

        eseCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        If DaButi() Then
            cuantosPixelsParaImportar = NumericUpDown_1.Value
            pasoMallaSavi = NumericUpDown_2.Value
            ' txtDatos_1 is clamped to 0..3 when it loses focus, so this yields 10, 1, 0.1 or
            ' 0.01; for example "2" gives 10 ^ (1 - 2) = 0.1.
            minRadioSavi = 10 ^ (1 - CInt(txtDatos_1.Text))
            maxAlturaSavi = NumericUpDown_3.Value

            If Not aMDT Is Nothing AndAlso Not miTabla Is Nothing AndAlso miTabla.Rows.Count > 0 Then

                ' Integer ratio of the requested step to the source step; with a 25 m source and
                ' 100 m request m = 4, so the source needs at least 40 rows and 40 columns to pass
                ' the 10x10 check.
                m = pasoMallaSavi \ aMDT.PasoMallaX
                If aMDT.Filas \ m < 10 Or aMDT.Colus \ m < 10 Then
                    MsgBox("La malla resultante no debe ser inferior de 10x10", _
                           MsgBoxStyle.Information, "Matriz demasiado pequeña")
                Else

                    'aquí voy filtrando la malla original    
                    aMallaSingle = filtraMalla(aMDT, 1, pasoMallaSavi, maxAlturaSavi, minRadioSavi)
                    ' The size cap is checked on the filtered grid, after filtraMalla has already
                    ' run.
                    If aMallaSingle.Filas > 3000 Or aMallaSingle.Colus > 3000 Then
                        MsgBox("La malla debe ser como mucho de 3000x3000", _
                               MsgBoxStyle.Information, "Matriz demasiado grande")
                    Else
                        ' j becomes the 1-based row number of each table row and is incremented
                        ' even for rows skipped by the Desde < Hasta test, so IDs in the output
                        ' can have gaps.
                        j = 0
                        Dim desCodigos As New ArrayList

                        ' Field definitions of the attribute table; each entry later added to
                        ' desCodigos must supply these three values in this order.
                        desdeAcumu.Add(New clsCampo("ID", GetType(Integer).ToString, 11, 0, "", False, False, ""))
                        desdeAcumu.Add(New clsCampo("Desde", GetType(Single).ToString, 11, 2, "", False, False, ""))
                        desdeAcumu.Add(New clsCampo("Hasta", GetType(Single).ToString, 11, 2, "", False, False, ""))

                        'esta me define el campo de valores del shape que se va a crear
                        aMallaSavi = New clsMallaSingle(aMallaSingle.xMin, aMallaSingle.yMin, aMallaSingle.xMax, aMallaSingle.yMax, _
                                                      aMallaSingle.PasoMallaX, aMallaSingle.PasoMallaY, 0, True)

                        'ahora beo las características de cada polígono si es que lo hago con suavizados
                        For Each eseDataRow In miTabla.Rows
                            ' desdeX holds the row's lower bound (Desde) and desdeY its upper
                            ' bound (Hasta); they are values, not coordinates.
                            desdeX = eseDataRow(0).ToString.ToNumber
                            desdeY = eseDataRow(1).ToString.ToNumber
                            j += 1
                            ' Rows whose Hasta is not greater than Desde label no cells and
                            ' produce no polygons.
                            If desdeY > desdeX Then
                                ' m is reused here as the count of cells this interval labels.
                                m = 0
                                For i = 1 To aMallaSingle.Filas
                                    For n = 1 To aMallaSingle.Colus
                                        aCapo = aMallaSingle.aMatriz(i, n)
                                        If aCapo <> aMallaSingle.ValorNulo Then
                                            ' A cell matching several overlapping rows ends up
                                            ' with the number of the last matching row, because
                                            ' later rows overwrite earlier labels.
                                            If InterAbiertoMax(desdeX, aCapo, desdeY) Then
                                                aMallaSavi.aMatriz(i, n) = j
                                                m += 1
                                            End If
                                        End If
                                    Next
                                Next
                                ' Only intervals with more cells than the minimum pixel count are
                                ' kept; the point stores Desde, Hasta and the row number in x, y
                                ' and z.
                                If m > cuantosPixelsParaImportar Then
                                    descaPaso2.Add(New punto3D(desdeX, desdeY, j))
                                End If
                            End If
                        Next


                        'a ver si quito los cachos pequeños:
                        filtraPequesPorTam(aMallaSavi, cuantosPixelsParaImportar)


                        'si por algo uso filas como columnas:
                        aMalla = New clsMallaBool(aMallaSingle.xMin, aMallaSingle.yMin, aMallaSingle.xMax, aMallaSingle.yMax, _
                                                  aMallaSingle.PasoMallaX, aMallaSingle.PasoMallaY, False)
                        ' Second pass: for each kept interval, the cells still labelled with its
                        ' number after filtraPequesPorTam has run become a boolean mask that is
                        ' traced into polygons.
                        For Each obje As Object In descaPaso2
                            esePunto = obje
                            j = esePunto.z
                            desdeX = esePunto.x
                            desdeY = esePunto.y
                            'inicializo la matriz
                            aMalla.iniMatriz(False)
                            For i = 1 To aMallaSavi.Filas
                                For n = 1 To aMallaSavi.Colus
                                    If aMallaSavi.aMatriz(i, n) = j Then
                                        aMalla.aMatriz(i, n) = True
                                    End If
                                Next
                            Next


                            ' sacaPolisDeMalla gets the same pixel threshold used for counting
                            ' above.
                            aPol = sacaPolisDeMalla(aMalla, cuantosPixelsParaImportar)

                            If aPol.Count > 0 Then
                                ' aPuntos and desCodigos grow together, one attribute row per
                                ' polygon, so one interval can yield several polygons sharing its
                                ' ID.
                                For Each eseP As clsShapePoligono In aPol
                                    aPuntos.Add(eseP)
                                    ' A new array is made for each polygon because desCodigos
                                    ' holds the array itself, not its values.
                                    dataTipoHabit = New Object(2) {}
                                    dataTipoHabit(0) = j
                                    dataTipoHabit(1) = desdeX
                                    dataTipoHabit(2) = desdeY

                                    desCodigos.Add(dataTipoHabit)
                                    dataTipoHabit = Nothing

                                Next
                            End If

                            aPol = Nothing
                        Next
                        'aquí se crea la capa de polígonos
                        If aPuntos.Count > 0 Then
                            ' The layer name comes from txtDatos_0, which DaButi requires to be
                            ' non-blank before Button2 is enabled.
                            aCapa = creaCapaShape(TipoFormas.Poligonos, txtDatos_0.Text, _
                                              desdeAcumu, aPuntos, desCodigos)
                        End If
                    End If
                End If
            End If


        End If
        ' Every branch above falls through to here, so the wait cursor is always replaced before
        ' returning.
        Cursor.Current = eseCursor


        Return aCapa

    End Function

    ''' <summary>
    ''' Returns the single live form, building a new one only if none exists or the previous one was
    ''' disposed; oVista is used only in that case, so a reused form keeps its first view.
    ''' </summary>
    Public Shared Function Instance(ByVal oVista As clsVista) As frmMDT2Poly
        ' Este código de secuencia es un ejemplo para crear una instancia 
        ' de un formulario.  Mantiene esa instancia hasta que se cierra y la 
        ' devuelve al autor de la llamada.  Modifique esta secuencia para 
        ' personalizar el procedimiento de creación de instancias.
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmMDT2Poly(oVista)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance

    End Function

    ''' <summary>
    ''' Shared so that Instance can hand back the same form on later calls.
    ''' </summary>
    Private Shared ChildInstance As frmMDT2Poly = Nothing

#End Region


#Region "funciones privadas"

    ''' <summary>
    ''' Grid.Tag is passed as the style's name, the same tag crearDataSet uses as the table name;
    ''' miTabla must already exist because its column names are looked up here.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As braraZo.ctlDataGrid)

        Dim cadena As String = Grid.Tag.ToString
        Dim miDataColumn As DataColumn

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
            .AllowNew = True
            .FilasFijas = 0
        End With

        Dim resumenTableStyle1 As New ctlDataGridTableStyle(Grid, cadena)
        With resumenTableStyle1
        End With

        Dim miText As ctlDataGridTextBoxColumnSoloNumeros

        miDataColumn = miTabla.Columns("Desde")
        miText = New ctlDataGridTextBoxColumnSoloNumeros(resumenTableStyle1, miDataColumn.ColumnName)
        With miText
            .Alignment = HorizontalAlignment.Right
            .ReadOnly = False
            .EsDecimal = True
            .Width = 50
        End With
        resumenTableStyle1.GridColumnStyles.Add(miText)
        miText = Nothing

        miDataColumn = miTabla.Columns("Hasta")
        miText = New ctlDataGridTextBoxColumnSoloNumeros(resumenTableStyle1, miDataColumn.ColumnName)
        With miText
            .Alignment = HorizontalAlignment.Right
            .ReadOnly = False
            .EsDecimal = True
            .Width = 50
        End With
        resumenTableStyle1.GridColumnStyles.Add(miText)
        miText = Nothing

        ' Frecuencia is read-only because its values come only from compruebaTabla.
        miDataColumn = miTabla.Columns("Frecuencia")
        miText = New ctlDataGridTextBoxColumnSoloNumeros(resumenTableStyle1, miDataColumn.ColumnName)
        With miText
            .Alignment = HorizontalAlignment.Right
            .ReadOnly = True
            .Width = 62
        End With
        resumenTableStyle1.GridColumnStyles.Add(miText)
        miText = Nothing

        Grid.TableStyles.Add(resumenTableStyle1)
    End Sub

    ''' <summary>
    ''' Fills Frecuencia with the number of non-null aMDT cells that pass InterAbiertoMax against
    ''' each row's Desde and Hasta, so a cell can count toward several overlapping rows; returns
    ''' True only when a grid and a non-empty table exist.
    ''' </summary>
    Private Function compruebaTabla() As Boolean

        Dim aDistri() As punto3D
        Dim miDataRow As DataRow
        Dim i As Integer, j As Integer, k As Integer
        Dim aCapo As Single
        Dim eseCursor As Cursor
        eseCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        compruebaTabla = False
        If Not aMDT Is Nothing AndAlso Not miTabla Is Nothing AndAlso miTabla.Rows.Count > 0 Then
            ' One punto3D per table row: x = Desde, y = Hasta, z = running count, which starts at
            ' zero in the freshly sized array.
            ReDim aDistri(miTabla.Rows.Count - 1)
            j = 0
            For Each miDataRow In miTabla.Rows
                aDistri(j).x = miDataRow(0).ToString.ToNumber
                aDistri(j).y = miDataRow(1).ToString.ToNumber
                j += 1
            Next
            ' Every cell is tested against every row, so the work grows with rows × columns ×
            ' table rows.
            For i = 1 To aMDT.Filas
                For k = 1 To aMDT.Colus
                    aCapo = aMDT.aMatriz(i, k)
                    If aCapo <> aMDT.ValorNulo Then
                        For j = 0 To miTabla.Rows.Count - 1
                            If InterAbiertoMax(aDistri(j).x, aCapo, aDistri(j).y) Then
                                aDistri(j).z += 1
                            End If
                        Next
                    End If
                Next
            Next
            j = 0
            For Each miDataRow In miTabla.Rows
                ' Counts are written back in the same row order they were read, so index j still
                ' matches each row.
                miDataRow.BeginEdit()
                miDataRow(2) = aDistri(j).z
                miDataRow.EndEdit()
                j += 1
            Next
            compruebaTabla = True
        End If

        Cursor.Current = eseCursor


    End Function
    ''' <summary>
    ''' Both the table name and the grid's data member come from ctlDataGrid_2.Tag, so the tag must
    ''' be set before this runs.
    ''' </summary>
    Private Sub crearDataSet()

        'Se crea el DataSet
        Dim ds As New DataSet("MiDataSet")

        'Tabla Origen Manual
        miTabla = New DataTable(ctlDataGrid_2.Tag.ToString)
        Dim Column As DataColumn
        Column = New DataColumn("Desde", GetType(Single))
        miTabla.Columns.Add(Column)
        Column = Nothing
        Column = New DataColumn("Hasta", GetType(Single))
        miTabla.Columns.Add(Column)
        Column = Nothing
        Column = New DataColumn("Frecuencia", GetType(Integer))
        miTabla.Columns.Add(Column)
        Column = Nothing
        ds.Tables.Add(miTabla)

        ctlDataGrid_2.SetDataBinding(ds, ctlDataGrid_2.Tag.ToString)
        ds = Nothing

    End Sub

    ''' <summary>
    ''' Stage gate: each stage enables its controls only if all earlier stages passed, and the
    ''' function's result tells calcula whether everything is ready.
    ''' </summary>
    Private Function DaButi() As Boolean
        DaButi = True
        ' Stage 1: a file path is shown, which makes GroupBox1 usable.
        DaButi = Not txtBuscar_0.Text = ""

        GroupBox1.Enabled = DaButi

        ' Later stages are switched off first and turned back on only as each test passes, so any
        ' early exit leaves them disabled.
        GroupBox4.Enabled = False
        GroupBox5.Enabled = False
        Button2.Enabled = False

        If Not DaButi Then Exit Function

        'saco cuatro puntos del marco:
        Dim desdeX As Single = txtDatos_11.Text.ToNumber
        Dim desdeY As Single = txtDatos_12.Text.ToNumber
        Dim hastaX As Single = txtDatos_21.Text.ToNumber
        Dim hastaY As Single = txtDatos_22.Text.ToNumber

        ' If the frame boxes were edited after the last read, the rectangle no longer matches and
        ' is dropped, so Button3 must read the grid again.
        If Not miRect Is Nothing Then
            If Not (miRect.xMin = hastaX And miRect.yMin = hastaY And _
                    miRect.xMax = desdeX And miRect.yMax = desdeY) Then

                miRect = Nothing
            End If
        End If
        ' Stage 2: a non-empty view, a rectangle with positive area and a loaded grid enable
        ' GroupBox5.
        DaButi = _miVista.Count > 0 AndAlso Not miRect Is Nothing AndAlso miRect.Area > 0 AndAlso Not aMDT Is Nothing

        If Not DaButi Then Exit Function

        GroupBox5.Enabled = DaButi


        ' Stage 3: the interval table has rows, which enables GroupBox4.
        DaButi = Not miTabla Is Nothing AndAlso miTabla.Rows.Count > 0
        GroupBox4.Enabled = DaButi

        If Not DaButi Then Exit Function

        'tengo CRS y datos lo que falta:
        DaButi = Not txtDatos_0.Text.Trim = ""
        ' Stage 4: a non-blank output name; this is the only place Button2, which runs calcula,
        ' gets enabled.
        Button2.Enabled = DaButi


    End Function

    ''' <summary>
    ''' Shows the minimum patch area in km² as pixel count × square of the output step / 1,000,000;
    ''' for example 100 pixels at 100 m gives 1,000,000 / 1,000,000 = 1.000.
    ''' </summary>
    Private Sub dameLosKm()
        If Not aMDT Is Nothing Then
            Dim losKm As Double = NumericUpDown_1.Value * (NumericUpDown_2.Value ^ 2) / 1000000.0
            TextBox1.Text = Format(losKm, "#,##0.000")
        Else
            TextBox1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected row when its index lies between 0 and Filas - 1, reselects the current
    ''' row if any remain, then refreshes the stages.
    ''' </summary>
    Private Function quitaDato() As Boolean

        Dim nfila As Integer


        If miTabla.Rows.Count > 0 Then
            nfila = ctlDataGrid_2.FilaSel
            If InterCerrado(0, nfila, ctlDataGrid_2.Filas - 1) Then
                miTabla.Rows.RemoveAt(nfila)
                If miTabla.Rows.Count > 0 Then
                    ctlDataGrid_2.Select(ctlDataGrid_2.CurrentRowIndex)
                End If
            End If
        End If
        DaButi()
    End Function


#End Region

#Region "controles"


    ''' <summary>
    ''' The numeric suffix of the button's name picks the action: 1 recounts frequencies, 2 removes
    ''' the selected row, 3 clears every row after a Yes answer.
    ''' </summary>
    Private Sub btnTabla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnTabla_1.Click, btnTabla_2.Click, btnTabla_3.Click
        Dim ctlBoton As Button
        Dim ncontrol As Integer

        ctlBoton = CType(sender, Button)
        ncontrol = getIndex(ctlBoton.Name)
        Select Case ncontrol
            Case 1
                'comprobar tabla
                compruebaTabla()
            Case 2
                quitaDato()
            Case 3
                'borrar tabla
                Select Case MsgBox("Se van a borrar todas las líneas de la tabla", _
                                    MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                    "¿Borrar tabla?")
                    Case MsgBoxResult.Yes
                        miTabla.Clear()
                End Select
        End Select
        DaButi()
    End Sub

    ''' <summary>
    ''' Writes two derived grids from the loaded subset aMDT next to the chosen file, named with the
    ''' MDP_25_ and MDO_25_ prefixes, a timestamp and the source extension; the button then hides
    ''' itself and reappears only through lblHuso_Click.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not eseMDT.NombreCompleto = "" And Not aMDT Is Nothing Then
            Dim esePen As clsArchivo
            Dim esePat As clsArchivo
            esePen = New clsArchivo(eseMDT.PathBarra & "MDP_25_" & _
                                           Format(Now, "yyyyMMdd_HHmmss") & "." & eseMDT.ExtensionArchivo, _
                                           "", "", "")
            esePat = New clsArchivo(eseMDT.PathBarra & "MDO_25_" & _
                                          Format(Now, "yyyyMMdd_HHmmss") & "." & eseMDT.ExtensionArchivo, _
                                          "", "", "")

            crearMDT_Pendientes_Orientaciones(aMDT, -1, "MDP 1:25000", esePen, 999, _
                                      "MDO 1:25000", esePat)

        End If
        Button1.Visible = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim esaCapa As clsCapaShape
        esaCapa = calcula()
        If Not esaCapa Is Nothing AndAlso esaCapa.Nombre <> "" Then
            RaiseEvent TengoUnSapo(esaCapa)
        End If
    End Sub

    ''' <summary>
    ''' Reads the frame as max X and Y from boxes 11 and 12 and min X and Y from boxes 21 and 22;
    ''' boxes and labels are cleared first, so a failed read leaves them blank.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim desdeX As Single
        Dim desdeY As Single
        Dim hastaX As Single
        Dim hastaY As Single

        Dim eseCursor As Cursor

        eseCursor = Cursor.Current

        'saco cuatro puntos del marco:
        desdeX = txtDatos_11.Text.ToNumber
        desdeY = txtDatos_12.Text.ToNumber
        hastaX = txtDatos_21.Text.ToNumber
        hastaY = txtDatos_22.Text.ToNumber

        miRect = New clsGeoRectangulo(hastaX, hastaY, desdeX, desdeY)

        txtDatos_11.Text = ""
        txtDatos_12.Text = ""
        txtDatos_21.Text = ""
        txtDatos_22.Text = ""

        lblHuso.Text = "Huso 30"

        Label6.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label13.Text = ""
        Label14.Text = ""

        ' The grid is read only when the view is not empty, the rectangle has area and buscaDir
        ' finds the file.
        If _miVista.Count > 0 AndAlso miRect.Area > 0 AndAlso buscaDir(eseMDT.NombreCompleto, FileAttribute.Normal) <> "" Then

            Cursor.Current = Cursors.WaitCursor
            Label12.Text = "No está cargado el MDT"
            aMDT = lecturaDatosBinaria(eseMDT.NombreCompleto, miRect, 0, 0)
            If Not aMDT Is Nothing Then
                _miVista.RecuadroEstudio = miRect
                ' After a successful read the boxes show the extent of the grid actually read.
                txtDatos_11.Text = aMDT.xMax.ToString
                txtDatos_12.Text = aMDT.yMax.ToString
                txtDatos_21.Text = aMDT.xMin.ToString
                txtDatos_22.Text = aMDT.yMin.ToString
                lblHuso.Text = "Huso " & aMDT.HusoUTM.ToString
                Label6.Text = aMDT.PasoMallaX.ToString
                Label7.Text = aMDT.Filas.ToString
                Label8.Text = aMDT.Colus.ToString
                Label13.Text = aMDT.ValorMin.ToString
                Label14.Text = aMDT.ValorMax.ToString
                Label12.Text = "Min: " & Format(miRect.xMin, "###,###") & " - " & Format(miRect.yMin, "#,###,###") & _
                                    vbCrLf & _
                                    "Max: " & Format(miRect.xMax, "###,###") & " - " & Format(miRect.yMax, "#,###,###")


                ' Existing frequencies refer to the previous grid, so they are recounted.
                If Not miTabla Is Nothing AndAlso miTabla.Rows.Count > 0 Then
                    compruebaTabla()
                End If

            End If

            Cursor.Current = eseCursor
        End If
        dameLosKm()
        DaButi()
    End Sub

    Private Sub cmdBuscar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
        Dim esaDirActual As String
        Dim string2 As String

        Dim esaDir As String = ""


        Dim eseMiArchivo As New clsArchivo


        Dim laMalla As clsMallaSingle
        Dim itodo As Boolean

        ' The working directory is saved here and restored with ChDir at the end of the handler.
        esaDirActual = dirActual()

        ' Browsing starts in the folder of the current file, or in sMDE25 if no file has been
        ' chosen yet.
        If eseMDT.NombreCompleto <> "" Then
            esaDir = eseMDT.PathArchivo()
        Else
            esaDir = sMDE25
        End If
        itodo = False

        string2 = strMDT
        eseMiArchivo.Filtro = string2
        ' Only the first returned file is used.
        eseMiArchivo = buscaArchivo(True, "Selección de archivo MDT...", esaDir, "", "bin", string2, 0, itodo)(0)
        ' All state, including aMDT, is cleared before the choice is checked, so cancelling leaves
        ' the form with no grid loaded.
        txtBuscar_0.Text = ""
        txtDatos_11.Text = ""
        txtDatos_12.Text = ""
        txtDatos_21.Text = ""
        txtDatos_22.Text = ""
        lblHuso.Text = "Huso 30"
        Label6.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label12.Text = "No está cargado el MDT"
        aMDT = Nothing
        TextBox1.Text = ""

        If eseMiArchivo.NombreCompleto <> "" Then

            laMalla = LecturaCabeceraBinaria(eseMiArchivo.NombreCompleto)
            ' A header with zero rows or columns is rejected, leaving txtBuscar_0 empty and the
            ' later stages disabled.
            If Not laMalla Is Nothing AndAlso laMalla.Filas * laMalla.Colus > 0 Then

                txtBuscar_0.Text = eseMiArchivo.NombreCompleto
                txtDatos_11.Text = laMalla.xMax.ToString
                txtDatos_12.Text = laMalla.yMax.ToString
                txtDatos_21.Text = laMalla.xMin.ToString
                txtDatos_22.Text = laMalla.yMin.ToString
                lblHuso.Text = "Huso " & laMalla.HusoUTM.ToString
                Label6.Text = laMalla.PasoMallaX.ToString
                Label7.Text = laMalla.Filas.ToString
                Label8.Text = laMalla.Colus.ToString
                Label13.Text = laMalla.ValorMin.ToString
                Label14.Text = laMalla.ValorMax.ToString

                eseMDT = eseMiArchivo.clonaClase


                ' The output step is limited to 1 to 20 times the source step, in steps of the
                ' source step, so the ratio m in calcula starts at 1.
                NumericUpDown_2.Minimum = laMalla.PasoMallaX
                NumericUpDown_2.Maximum = laMalla.PasoMallaX * 20
                NumericUpDown_2.Increment = laMalla.PasoMallaX
                NumericUpDown_2.Value = laMalla.PasoMallaX

            End If
        End If

        ChDir(esaDirActual)
        DaButi()


    End Sub


    Private Sub ctlDataGrid_2_CambioEnTexto(ByVal sender As System.Windows.Forms.Control, ByVal numFil As Integer, ByVal numCol As Integer, ByVal sTexto As String) Handles ctlDataGrid_2.CambioEnTexto

    End Sub

#End Region

    Private Sub frmMDT2Poly_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    ''' <summary>
    ''' The tag must be set before crearDataSet and agregarEstiloDataGrid, because both read it.
    ''' </summary>
    Private Sub frmMDT2Poly_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Button1.Visible = False
        ctlDataGrid_2.Tag = "Agrupacion"

        crearDataSet()


        agregarEstiloDataGrid(ctlDataGrid_2)


        ' Minimum pixel count runs from 5 to 50000 with a default of 100.
        NumericUpDown_1.Minimum = 5
        NumericUpDown_1.Maximum = 50000
        NumericUpDown_1.Increment = 5
        NumericUpDown_1.Value = 100

        NumericUpDown_2.Minimum = 25
        NumericUpDown_2.Maximum = 1000
        NumericUpDown_2.Increment = 25
        NumericUpDown_2.Value = 25

        NumericUpDown_3.Minimum = 0
        NumericUpDown_3.Maximum = 20
        NumericUpDown_3.Increment = 1
        NumericUpDown_3.Value = 0

        ' Starting at "0" gives minRadioSavi = 10 ^ 1 = 10 in calcula.
        txtDatos_1.Text = "0"

        TextBox1.Text = ""
        TextBox1.ReadOnly = True
        DaButi()
    End Sub

    ''' <summary>
    ''' Both spinners feed dameLosKm, so the km² box updates when either changes.
    ''' </summary>
    Private Sub NumericUpDown_1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_1.ValueChanged, NumericUpDown_2.ValueChanged
        dameLosKm()
    End Sub

    ''' <summary>
    ''' Leaving the name box rechecks whether Button2 can be enabled.
    ''' </summary>
    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        DaButi()
    End Sub

    Private Sub txtDatos_1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress
        e = limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
    End Sub

    ''' <summary>
    ''' Clamped to 0..3 so the exponent in calcula stays between 1 and -2; for example 7 becomes 3.
    ''' </summary>
    Private Sub txtDatos_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus
        Dim nSiBy As Single = txtDatos_1.Text.ToNumber
        nSiBy = fMax(0, fMin(nSiBy, 3))
        txtDatos_1.Text = nSiBy.ToString
    End Sub

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_11.KeyPress, _
                        txtDatos_21.KeyPress, txtDatos_12.KeyPress, txtDatos_22.KeyPress
        e = limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Ninguna, "")

    End Sub

    ''' <summary>
    ''' The name's numeric suffix separates X from Y: 11 and 21 are odd and clamped to
    ''' 100,000–999,999, while 12 and 22 are even and clamped to 1,000,000–9,999,999; for example
    ''' 50000 typed in box 11 becomes 100000.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_11.LostFocus, txtDatos_21.LostFocus, _
               txtDatos_12.LostFocus, txtDatos_22.LostFocus
        Dim miTB As TextBox = CType(sender, TextBox)
        Dim casilla As Integer

        casilla = getIndex(miTB.Name)
        If miTB.Text <> "" Then

            Dim nSiBy As Single = miTB.Text.ToNumber
            If casilla Mod 2 = 1 Then
                nSiBy = fMax(100000, fMin(nSiBy, 999999))
            Else
                nSiBy = fMax(1000000, fMin(nSiBy, 9999999))
            End If
            miTB.Text = nSiBy.ToString

        End If
        ' Calling DaButi here drops miRect if the edited frame no longer matches it.
        DaButi()

    End Sub

    ''' <summary>
    ''' Clicking the zone label is the only way Button1 is shown.
    ''' </summary>
    Private Sub lblHuso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHuso.Click
        Button1.Visible = True
    End Sub
End Class
