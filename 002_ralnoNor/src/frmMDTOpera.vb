' Runs digital terrain model (MDT) grid operations for the polygon shape layers of a view and for
' up to two grid files loaded from disk. The polygon layer comes from a combo filled at load time.
' Grid files are picked into two slots, and each slot keeps its file name, its header grid and its
' labels. One handler serves all three run buttons and one of three jobs: rasterising polygons
' into a new grid, reading a zone of slot 0 then filtering it, or clipping or merging the two
' slots. DaButi is called after each state change, so a button is enabled only when the data it
' needs is loaded. Each job hands its result grid to funMDT.grabaMalla.
Option Strict Off
Option Explicit On

Imports funGene
Imports funGene.funGene
Imports funGene.funMisce
Imports funGene.funMates
Imports funGene.funADO
Imports funGene.funExtensiones
Imports funGene.funDeclara

Imports funGene.funWin32
Imports funGene.funWinFile.funArchivosWin
Imports funGene.funWinFile

Imports funGEN.funVectorNum

Imports funGene.clsGeoRectangulo
Imports brimeTec
Imports brimeTec.funCapas
Imports brimeTec.clsVista
Imports brimeTec.clsCapa
Imports brimeTec.funMDT
Imports brimeTec.clsMallaSingle
Imports brimeTec.clsCapaShape
Imports brimeTec.clsShape
Imports brimeTec.clsShapePoligono

Imports System.Data.SqlDbType
Imports funGene.funValidaTeclas
Imports funGene.funValidaTeclas.RestriccionTeclas

Public Class frmMDTOpera

    ''' <summary>
    ''' Stores the view before InitializeComponent runs, because the Load handler enumerates its
    ''' layers to fill the polygon combo.
    ''' </summary>
    Public Sub New(ByVal oVista As brimeTec.clsVista)
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        _miVista = oVista
        InitializeComponent()

        'Agregar código de inicialización después de la llamada a InitializeComponent
    End Sub

    ''' <summary>
    ''' The single open form, shared by every call to Instance.
    ''' </summary>
    Private Shared ChildInstance As frmMDTOpera = Nothing

    ''' <summary>
    ''' Returns the open form or builds a new one once the previous one is disposed; an existing
    ''' form keeps the view it was built with, so oVista only matters when a new form is created.
    ''' </summary>
    Public Shared Function Instance(ByVal oVista As brimeTec.clsVista) As frmMDTOpera

        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmMDTOpera(oVista)
        End If

        ChildInstance.BringToFront()

        Return ChildInstance

    End Function


    ''' <summary>
    ''' View whose layers feed the polygon combo; it is set once in the constructor.
    ''' </summary>
    Private _miVista As brimeTec.clsVista
    ''' <summary>
    ''' Polygon layer chosen in cmbDatos_0; it stays Nothing until the combo has a selection, and
    ''' btnRun_0 is disabled while it is.
    ''' </summary>
    Dim laCapaPoly As clsCapaShape

    ''' <summary>
    ''' File of grid slot 0; an empty NombreCompleto means no file is chosen, and it also gives the
    ''' starting folder for the next browse.
    ''' </summary>
    Dim eseArchiMDT_0 As New clsArchivo
    Dim eseArchiMDT_1 As New clsArchivo
    ''' <summary>
    ''' Slot 0 grid; after a browse it may hold only the header, with aMatriz still Nothing until
    ''' the data is read on demand.
    ''' </summary>
    Dim esaMalla_0 As clsMallaSingle = Nothing
    Dim esaMalla_1 As clsMallaSingle = Nothing


    ''' <summary>
    ''' Syncs the buttons with the current state: polygon rasterising needs a layer, the zone,
    ''' filter and edit controls need slot 0, and the two-grid operation needs slot 1. Both edit
    ''' buttons depend on slot 0 only. It always returns True.
    ''' </summary>
    Private Function DaButi() As Boolean
        DaButi = True

        Me.btnRun_0.Enabled = Not laCapaPoly Is Nothing
        Me.GroupBox5.Enabled = Not (esaMalla_0 Is Nothing)
        Me.cmdEdita_0.Visible = Not (esaMalla_0 Is Nothing)
        Me.cmdEdita_1.Visible = Not (esaMalla_0 Is Nothing)
        Me.btnRun_1.Enabled = Not (esaMalla_0 Is Nothing)
        Me.btnRun_2.Enabled = Not (esaMalla_1 Is Nothing)


    End Function

    ''' <summary>
    ''' Resets one slot (0 or 1) to "no grid": its text box and labels are cleared, its file name is
    ''' emptied and its grid is dropped. Other values do nothing.
    ''' </summary>
    Private Sub limpiaContextoMalla(ByVal nMalla As Integer)
        Select Case nMalla
            Case 0
                Me.txtBuscar_0.Text = ""
                Me.lblUTM_11.Text = ""
                Me.lblUTM_12.Text = ""
                Me.lblUTM_13.Text = ""
                Me.lblUTM_14.Text = ""
                Me.lblHuso_0.Text = ""
                Me.lblInfo_11.Text = ""
                Me.lblInfo_12.Text = ""
                Me.lblInfo_13.Text = ""
                Me.lblInfo_14.Text = ""
                Me.lblInfo_15.Text = ""
                Me.lblInfo_16.Text = ""
                Me.eseArchiMDT_0.NombreCompleto = ""
                esaMalla_0 = Nothing
            Case 1
                Me.txtBuscar_1.Text = ""
                Me.lblUTM_21.Text = ""
                Me.lblUTM_22.Text = ""
                Me.lblUTM_23.Text = ""
                Me.lblUTM_24.Text = ""
                Me.lblHuso_1.Text = ""
                Me.lblInfo_21.Text = ""
                Me.lblInfo_22.Text = ""
                Me.lblInfo_23.Text = ""
                Me.lblInfo_24.Text = ""
                Me.lblInfo_25.Text = ""
                Me.lblInfo_26.Text = ""
                Me.eseArchiMDT_1.NombreCompleto = ""
                esaMalla_1 = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' One handler for all run buttons: the index taken from the button's name picks the branch.
    ''' The cursor is saved here and restored at the end, and also before each early exit.
    ''' </summary>
    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun_0.Click, btnRun_1.Click, btnRun_2.Click
        Dim eseBtn As System.Windows.Forms.Button
        Dim nBtn As Integer
        Dim eseRect As clsGeoRectangulo

        eseBtn = CType(sender, Windows.Forms.Button)
        nBtn = funMisce.getIndex(eseBtn.Name)

        Dim antes As System.Windows.Forms.Cursor

        antes = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Select Case nBtn
            ' Rasterises each polygon of the chosen layer into a grid covering the layer extent,
            ' with square cells the size of NumericUpDown_0, and merges them into one grid that is
            ' then saved.
            Case 0

                Dim esaFormaPoligono As clsShapePoligono
                Dim esaFormaPoligonoMalla As clsMallaSingle
                Dim miMalla As clsMallaSingle

                If Not laCapaPoly Is Nothing Then
                    If laCapaPoly.Tipo_Elemento = TipoFormas.Poligonos Then
                        ' The shape file must be open before its elements are enumerated and read;
                        ' it is closed again before the grid is saved.
                        If laCapaPoly.FileOpen() Then
                            Dim nValor As Integer
                            nValor = NumericUpDown_0.Value
                            miMalla = New clsMallaSingle(laCapaPoly.xMin, laCapaPoly.yMin, laCapaPoly.xMax, laCapaPoly.yMax, nValor, nValor, 3, True)

                            For Each eseRect In laCapaPoly.Enumera()
                                ' ItemShape is zero-based while the enumerated rectangle IDE is
                                ' one-based, so IDE 1 reads item 0.
                                esaFormaPoligono = laCapaPoly.ItemShape(eseRect.IDE - 1)
                                If Not esaFormaPoligono Is Nothing Then
                                    ' With CheckBox1 unchecked every polygon is used; with it
                                    ' checked, only polygons whose rectangle is selected are used.
                                    If Not CheckBox1.Checked OrElse eseRect.Seleccionado = True Then 'Si esta marcado el check, solo los seleccionados
                                        esaFormaPoligonoMalla = funMDT.delimitaPoligono(esaFormaPoligono, nValor)
                                        ' Each polygon grid is merged into the running result,
                                        ' which is reassigned to what completaMalla returns.
                                        miMalla = funMDT.completaMalla(miMalla, esaFormaPoligonoMalla)
                                    End If
                                End If
                            Next
                            laCapaPoly.FileClose()
                            funMDT.grabaMalla(miMalla)
                        End If
                    End If
                End If
            ' Like branch 0, but each polygon's cells take a value looked up in an external table
            ' through the polygon's IDE attribute, instead of keeping the values produced when it
            ' is rasterised.
            Case -1
                'Para generar MDT con elementos de base de datos
                If Not laCapaPoly Is Nothing Then
                    If laCapaPoly.Tipo_Elemento = TipoFormas.Poligonos Then

                        Dim consulta As String
                        Dim path As String
                        Dim tabla As DataTable
                        consulta = "SELECT IDE, C_ACU, L_M2 FROM INFILTRA" & _
                                    " ORDER BY IDE DESC;"
                        path = "D:\PROYECTOS\PF0801 - MisSapos 2\Varios\Hidrogeologico 2010_03.mdb"

                        ' Reads IDE and L_M2 for every INFILTRA row; the branch does nothing if
                        ' the query returns no rows.
                        tabla = SacaTabla(consulta, path, 0, "")

                        'Recoger esta información de algún lado
                        '(…añadirlo en el shape, en la tabla dbf asociada)
                        Dim valorNoNulo_0 As Single() = {1, 2}
                        Dim valorNoNulo_1 As Single() = {3}

                        Dim esaFormaPoligono As clsShapePoligono
                        Dim esaFormaPoligonoMalla As clsMallaSingle
                        Dim miMalla As clsMallaSingle

                        If tabla IsNot Nothing AndAlso tabla.Rows.Count > 0 _
                                AndAlso laCapaPoly.FileOpen() Then
                            Dim nValor As Integer
                            nValor = NumericUpDown_0.Value
                            miMalla = New clsMallaSingle(laCapaPoly.xMin, laCapaPoly.yMin, laCapaPoly.xMax, laCapaPoly.yMax, nValor, nValor, -1, True)

                            ' The layer's attribute table is opened for devuelveFila and closed
                            ' after the loop, before the shape file is closed.
                            CType(laCapaPoly.TablaCapa, clsTablaDBF).abreDBF()
                            Dim nIDE As Integer

                            Dim fila As DataRow
                            Dim nRow As Integer = 0
                            Dim v() As DataRow
                            Dim idper As Integer
                            Dim valor As Single
                            For Each eseRect In laCapaPoly.Enumera()
                                If Not CheckBox1.Checked OrElse eseRect.Seleccionado = True Then 'Si esta marcado el check, solo los seleccionados
                                    esaFormaPoligono = laCapaPoly.ItemShape(eseRect.IDE - 1)
                                    If Not esaFormaPoligono Is Nothing Then
                                        ' nRow counts every enumerated element, including skipped
                                        ' ones, so it stays aligned with the attribute row order.
                                        fila = laCapaPoly.devuelveFila(nRow, esaFormaPoligono)
                                        If fila IsNot Nothing Then
                                            esaFormaPoligonoMalla = funMDT.delimitaPoligono(esaFormaPoligono, nValor)
                                            If Not esaFormaPoligonoMalla Is Nothing Then
                                                ' Gives the polygon grid the result grid's null
                                                ' value, so the cells set to null below match the
                                                ' null cells of the result.
                                                esaFormaPoligonoMalla.ValorNulo = miMalla.ValorNulo
                                                nIDE = fila("IDE") 'Consulto a la tabla
                                                ' Finds the table row for this IDE; if none exists
                                                ' the polygon gets 0. For example, IDE 12 with L_M2
                                                ' 3.5 fills the polygon's matching cells with 3.5.
                                                v = tabla.Select("IDE = " & nIDE.ToString)

                                                If Not v Is Nothing And v.Count > 0 Then
                                                    valor = v(0)("L_M2")
                                                Else
                                                    valor = 0 'Hay elementos sin datos!!
                                                End If

                                                funMDT.sustituyeValoresX(esaFormaPoligonoMalla, valorNoNulo_0, valor)
                                                funMDT.sustituyeValoresX(esaFormaPoligonoMalla, valorNoNulo_1, miMalla.ValorNulo)

                                                ' Merges the polygon into miMalla in place; unlike
                                                ' branch 0, the return value is not kept.
                                                funMDT.completaMallaMejor(miMalla, esaFormaPoligonoMalla)
                                            End If
                                        End If
                                    End If
                                End If
                                nRow += 1
                            Next
                            CType(laCapaPoly.TablaCapa, clsTablaDBF).cierraDBF()
                            laCapaPoly.FileClose()
                            funMDT.grabaMalla(miMalla)
                        End If
                    End If
                End If
            ' Reads a rectangular zone of slot 0's file, filters it and saves the result.
            Case 1
                If Not esaMalla_0 Is Nothing Then

                    Dim xMin As Single
                    Dim xMax As Single
                    Dim yMin As Single
                    Dim yMax As Single
                    Dim nVentana As Integer
                    Dim nSuavizado As Integer
                    Dim sReduce As Single
                    Dim nOpciones As Integer
                    '
                    Dim miMalla As clsMallaSingle

                    'Zona
                    xMax = funExtensiones.ToNumber(txtDatos_11.Text)
                    yMax = funExtensiones.ToNumber(txtDatos_12.Text)
                    xMin = funExtensiones.ToNumber(txtDatos_21.Text)
                    yMin = funExtensiones.ToNumber(txtDatos_22.Text)
                    If (xMax > 0 And yMax > 0 And xMin > 0 And yMin > 0) = False Then
                        xMax = esaMalla_0.xMax
                        yMax = esaMalla_0.yMax
                        xMin = esaMalla_0.xMin
                        yMin = esaMalla_0.yMin
                    Else
                        xMax = fMin(xMax, esaMalla_0.xMax)
                        yMax = fMin(yMax, esaMalla_0.yMax)
                        xMin = fMax(xMin, esaMalla_0.xMin)
                        yMin = fMax(yMin, esaMalla_0.yMin)
                    End If


                    'Malla reducida (|o nueva?)
                    nVentana = NumericUpDown_2.Value 'Para media
                    ' txtDatos_1 (kept between 0 and 3) sets the reduction factor as 10 raised to
                    ' 1 minus that value: 0 gives 10, 1 gives 1, 3 gives 0.01.
                    sReduce = 10 ^ (1 - CInt(txtDatos_1.Text)) 'Para reducir

                    'Malla final (si es otro elemento diferente leer mas lineas)
                    nOpciones = NumericUpDown_3.Value 'Pixels de tolerancia


                    ' Only the chosen zone of the file is read here, so the header-only grid in
                    ' slot 0 is left unchanged.
                    miMalla = funMDT.lecturaDatosBinaria( _
                        eseArchiMDT_0.NombreCompleto, _
                        xMin, yMin, xMax, yMax, _
                        nVentana, 0)

                    'Necesito algun dato mas que me informe de lo correcto de los datos

                    miMalla = funMDT.filtraMalla(miMalla, 1, nVentana, nOpciones, sReduce)

                    funMDT.grabaMalla(miMalla)

                End If
            ' Combines the two slots: optOpera_0 clips one with the other and optOpera_1 merges
            ' them. With neither option checked, nothing is saved.
            Case 2
                'Necesito que sea dependiente pro, si no es mejor pensar
                Dim miMalla As clsMallaSingle
                Dim contadores As Integer()

                If Not esaMalla_0 Is Nothing AndAlso Not esaMalla_1 Is Nothing Then
                    ' Grids loaded by a browse hold only the header, so the cell data is read here
                    ' the first time it is needed and the filled grid replaces the slot's grid.
                    If esaMalla_0.aMatriz Is Nothing Then
                        esaMalla_0 = funMDT.lecturaDatosBinaria(eseArchiMDT_0.NombreCompleto, esaMalla_0)
                    End If
                    ' If reading the data returns Nothing, the slot is cleared and the handler
                    ' exits early, so the cursor has to be restored here.
                    If esaMalla_0 Is Nothing Then
                        limpiaContextoMalla(0)
                        Me.Cursor = antes
                        Exit Sub
                    End If
                    If esaMalla_1.aMatriz Is Nothing Then
                        esaMalla_1 = funMDT.lecturaDatosBinaria(eseArchiMDT_1.NombreCompleto, esaMalla_1)
                    End If
                    If esaMalla_1 Is Nothing Then
                        limpiaContextoMalla(1)
                        Me.Cursor = antes
                        Exit Sub
                    End If

                    If optOpera_0.Checked = True Then
                        miMalla = funMDT.clipeaMalla(esaMalla_0, esaMalla_1)
                        funMDT.grabaMalla(miMalla)
                    ElseIf optOpera_1.Checked = True Then
                        miMalla = funMDT.completaMalla(esaMalla_0, esaMalla_1)
                        funMDT.grabaMalla(miMalla)
                    End If

                End If

        End Select

        Me.Cursor = antes

    End Sub

    ''' <summary>
    ''' Keeps laCapaPoly in step with the combo; each item wraps the layer object next to its
    ''' display name.
    ''' </summary>
    Private Sub cmbDatos_0_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_0.SelectedIndexChanged

        Dim combo As System.Windows.Forms.ComboBox
        combo = sender
        Dim eseDato As vTipoDuploObjeto
        eseDato = combo.SelectedItem
        laCapaPoly = eseDato.oDato

    End Sub

    ''' <summary>
    ''' Shared browse handler for both slots; the index from the button's name says which slot is
    ''' filled.
    ''' </summary>
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click, cmdBuscar_1.Click

        Dim eseArchi As New clsArchivo
        Dim esaMalla As clsMallaSingle
        Dim indice As Integer
        Dim boton As System.Windows.Forms.Button
        Dim elPath As String = ""
        Dim ruta As String

        boton = sender
        indice = funMisce.getIndex(boton.Name)

        'Path
        ruta = dirActual()
        ' The dialog starts in the folder of the slot's current file, or in sMDE25 when the slot
        ' has no file.
        If indice = 0 AndAlso eseArchiMDT_0.NombreCompleto <> "" Then
            elPath = eseArchiMDT_0.PathArchivo
        ElseIf indice = 1 AndAlso eseArchiMDT_1.NombreCompleto <> "" Then
            elPath = eseArchiMDT_1.PathArchivo
        Else
            elPath = sMDE25
        End If

        Dim tipo As String
        tipo = funCapas.strMDT
        eseArchi.Filtro = tipo
        ' buscaArchivo returns a list of files, and only the first is used; an empty
        ' NombreCompleto means the dialog was cancelled, and then the slot is left as it was.
        eseArchi = buscaArchivo(True, "Selección de archivo MDT...", elPath, "", "bin", tipo, 0, False)(0)

        If eseArchi.NombreCompleto <> "" Then
            ' Only the header is read here, enough for the extent, cell size, size and value
            ' labels; the cell data is loaded later when a job needs it.
            esaMalla = funMDT.LecturaCabeceraBinaria(eseArchi.NombreCompleto)
            ' A header that is missing or has zero rows or columns clears the slot instead of
            ' loading it.
            If Not esaMalla Is Nothing AndAlso esaMalla.Filas * esaMalla.Colus > 0 Then
                If indice = 0 Then
                    Me.txtBuscar_0.Text = eseArchi.NombreCompleto
                    Me.lblUTM_11.Text = esaMalla.xMax.ToString
                    Me.lblUTM_12.Text = esaMalla.yMax.ToString
                    Me.lblUTM_13.Text = esaMalla.xMin.ToString
                    Me.lblUTM_14.Text = esaMalla.yMin.ToString
                    Me.lblHuso_0.Text = "Huso " & esaMalla.HusoUTM.ToString
                    Me.lblInfo_11.Text = esaMalla.PasoMallaX.ToString
                    Me.lblInfo_12.Text = esaMalla.Filas.ToString
                    Me.lblInfo_13.Text = esaMalla.Colus.ToString
                    Me.lblInfo_14.Text = esaMalla.ValorNulo.ToString
                    Me.lblInfo_15.Text = esaMalla.ValorMax.ToString
                    Me.lblInfo_16.Text = esaMalla.ValorMin.ToString
                    Me.eseArchiMDT_0.NombreCompleto = eseArchi.NombreCompleto
                    esaMalla_0 = esaMalla
                    ' Slot 0 also seeds the zone boxes with its full extent, so branch 1 works on
                    ' the whole grid unless the user edits them.
                    Me.txtDatos_11.Text = esaMalla.xMax.ToString
                    Me.txtDatos_12.Text = esaMalla.yMax.ToString
                    Me.txtDatos_21.Text = esaMalla.xMin.ToString
                    Me.txtDatos_22.Text = esaMalla.yMin.ToString
                    lblHuso.Text = "Huso " & esaMalla.HusoUTM.ToString
                    ' The averaging window is tied to the cell size: a 5 m grid allows 5 to 100 in
                    ' steps of 5, with a starting value of 5.
                    NumericUpDown_2.Minimum = esaMalla.PasoMallaX
                    NumericUpDown_2.Maximum = esaMalla.PasoMallaX * 20
                    NumericUpDown_2.Increment = esaMalla.PasoMallaX
                    NumericUpDown_2.Value = esaMalla.PasoMallaX
                Else
                    Me.txtBuscar_1.Text = eseArchi.NombreCompleto
                    Me.lblUTM_21.Text = esaMalla.xMax.ToString
                    Me.lblUTM_22.Text = esaMalla.yMax.ToString
                    Me.lblUTM_23.Text = esaMalla.xMin.ToString
                    Me.lblUTM_24.Text = esaMalla.yMin.ToString
                    Me.lblHuso_1.Text = "Huso " & esaMalla.HusoUTM.ToString
                    Me.lblInfo_21.Text = esaMalla.PasoMallaX.ToString
                    Me.lblInfo_22.Text = esaMalla.Filas.ToString
                    Me.lblInfo_23.Text = esaMalla.Colus.ToString
                    Me.lblInfo_24.Text = esaMalla.ValorNulo.ToString
                    Me.lblInfo_25.Text = esaMalla.ValorMax.ToString
                    Me.lblInfo_26.Text = esaMalla.ValorMin.ToString
                    Me.eseArchiMDT_1.NombreCompleto = eseArchi.NombreCompleto
                    esaMalla_1 = esaMalla
                End If
            Else
                limpiaContextoMalla(indice)
            End If
        End If

        ChDir(ruta)

        ' Refreshes the buttons, because a browse may have loaded or cleared a slot.
        DaButi()

    End Sub

    ''' <summary>
    ''' Acts on slot 0 only, whichever button was pressed: index 0 opens the editor dialog on the
    ''' grid and index 1 saves it. Both read the cell data first if only the header is loaded.
    ''' </summary>
    Private Sub cmdEdita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdita_0.Click, cmdEdita_1.Click
        Dim eseBoton As System.Windows.Forms.Button
        eseBoton = sender

        Dim nIndice As Integer
        nIndice = funGene.funMisce.getIndex(eseBoton.Name)

        If Not esaMalla_0 Is Nothing Then

            Select Case nIndice
                Case 0
                    If esaMalla_0.aMatriz Is Nothing Then
                        esaMalla_0 = funMDT.lecturaDatosBinaria(eseArchiMDT_0.NombreCompleto, esaMalla_0)
                    End If
                    Dim dlg As New frmMDTEdi(esaMalla_0)
                    If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    End If
                    dlg.Close()
                    dlg.Dispose()

                Case 1
                    If esaMalla_0.aMatriz Is Nothing Then
                        esaMalla_0 = funMDT.lecturaDatosBinaria(eseArchiMDT_0.NombreCompleto, esaMalla_0)
                    End If
                    funMDT.grabaMalla(esaMalla_0)
            End Select
        End If

    End Sub

    Private Sub frmMDTOpera_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Fills the combo with the polygon shape layers of the view. Selecting the first item raises
    ''' SelectedIndexChanged, which sets laCapaPoly before DaButi runs.
    ''' </summary>
    Private Sub frmMDTOpera_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim eseCapa As clsCapa
        Dim esaCapaShape As clsCapaShape


        Me.cmbDatos_0.Items.Clear()
        For Each eseCapa In _miVista.Enumera

            If TypeOf eseCapa Is clsCapaShape Then
                esaCapaShape = eseCapa
                If eseCapa.Tipo_Elemento = TipoFormas.Poligonos Then

                    Me.cmbDatos_0.Items.Add( _
                        New vTipoDuploObjeto(esaCapaShape, _
                        esaCapaShape.Nombre))
                End If
            End If
        Next

        If Me.cmbDatos_0.Items.Count > 0 Then Me.cmbDatos_0.SelectedIndex = 0

        ' Cell size for polygon rasterising, 5 to 1000 in steps of 5.
        Me.NumericUpDown_0.Minimum = 5
        Me.NumericUpDown_0.Maximum = 1000
        Me.NumericUpDown_0.Increment = 5
        Me.NumericUpDown_0.Value = 25

        ' These starting limits for the averaging window are replaced by the cell size multiples
        ' once a slot 0 grid is loaded.
        Me.NumericUpDown_2.Minimum = 5
        Me.NumericUpDown_2.Maximum = 1000
        Me.NumericUpDown_2.Increment = 5
        Me.NumericUpDown_2.Value = 25

        Me.NumericUpDown_3.Minimum = 0
        Me.NumericUpDown_3.Maximum = 20
        Me.NumericUpDown_3.Increment = 1
        Me.NumericUpDown_3.Value = 0

        ' A starting value of 0 gives a reduction factor of 10 in branch 1.
        txtDatos_1.Text = "0"

        DaButi()
    End Sub

    ''' <summary>
    ''' Only digits and a decimal separator are accepted.
    ''' </summary>
    Private Sub txtDatos_1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub

    ''' <summary>
    ''' Clamps the value to the range 0 to 3 when focus leaves the box, so branch 1 reads a value in
    ''' that range.
    ''' </summary>
    Private Sub txtDatos_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus
        Dim valor As Single

        valor = funExtensiones.ToNumber(txtDatos_1.Text)
        valor = funMates.fMax(0, funMates.fMin(valor, 3))
        txtDatos_1.Text = valor.ToString


    End Sub

    ''' <summary>
    ''' Zone coordinate boxes also accept a minus sign.
    ''' </summary>
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_11.KeyPress, txtDatos_12.KeyPress, txtDatos_21.KeyPress, txtDatos_22.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos, "")
    End Sub

    ''' <summary>
    ''' Clamps a typed coordinate into slot 0's extent when focus leaves the box. An odd index from
    ''' the box's name is treated as X and an even one as Y, so with X from 400000 to 480000, 500000
    ''' becomes 480000. A blank box is left blank, so branch 1 uses the full extent.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_11.LostFocus, txtDatos_12.LostFocus, txtDatos_21.LostFocus, txtDatos_22.LostFocus
        Dim eseText As System.Windows.Forms.TextBox
        Dim nIndice As Integer
        Dim valor As Single

        eseText = sender
        nIndice = funMisce.getIndex(eseText.Name)

        If eseText.Text <> "" Then
            valor = funExtensiones.ToNumber(eseText.Text)
            If nIndice Mod 2 = 1 Then
                valor = funMates.fMax(esaMalla_0.xMin, funMates.fMin(valor, esaMalla_0.xMax))
            Else
                valor = funMates.fMax(esaMalla_0.yMin, funMates.fMin(valor, esaMalla_0.yMax))
            End If
            eseText.Text = valor.ToString
        End If
        DaButi()
    End Sub

End Class
