' Edits the readings of one test (clsEnsayoSlug) in a five-column grid of tick, time, level,
' drawdown and notes, and moves them between the test object and an Excel workbook. meteDatos
' fills a DataTable through cargaMedidas2Tabla, and sacaDatos rebuilds the test's reading list
' from that table, storing each time as an integer scaled by ten to the test's decimal count. Grid
' edits pass through CellEndEdit, where validaTiempo keeps times strictly increasing and
' validaNivel recomputes drawdown from the initial level. Events then tell the host about the new
' duration, the first drawdown and the changed state. bMeMeto is switched off while the code
' itself refills or reshapes the table, so the grid handlers skip those writes.
Imports funGene
Imports brimeTec
Imports funHidro
Imports funSLUG

Partial Friend Class frmDatosMedidas
    Inherits braraZo.ctlFormRelleno
    Implements funGene.funDeclara.IFormuChild


    ''' <summary>
    ''' Raised by validaTiempo and by row appends with the last time in the table, so the host can
    ''' follow the test's duration.
    ''' </summary>
    Public Event CambiaDuracion(ByVal elEnsayo As clsEnsayoSlug, ByVal nDura As Single)
    ''' <summary>
    ''' Carries the drawdown of the first row. It is raised after every reload, after an edit of the
    ''' first row's level, and when the initial level changes.
    ''' </summary>
    Public Event CambiaH0(ByVal elEnsayo As clsEnsayoSlug, ByVal H0 As Single)
    Public Event CambiaPesta(ByVal nIndex As Integer)
    Public Event HeCambiado(ByVal formulario As funGene.funDeclara.IFormuChild) Implements funGene.funDeclara.IFormuChild.HeCambiado
    Public Event NoEstoyActivo()

    ''' <summary>
    ''' Backing table for the grid, with columns SN, Tiempo, Nivel, Descenso and Observa in that
    ''' order. Grid column indexes 0 to 4 refer to them by position throughout the form.
    ''' </summary>
    Private miTabla As DataTable
    Private dv_1 As DataView ' Link the DataGrid to the DataView
    ''' <summary>
    ''' Set by meteDatos. sacaDatos returns this project with its change flag raised when this form
    ''' had edits.
    ''' </summary>
    Private eseProyecto As clsProyectoSlugTest
    Private eseEnsayo As clsEnsayoSlug
    Private nIndice As Integer
    ''' <summary>
    ''' Passed to controlValorCampo on every cell edit, together with the column index.
    ''' </summary>
    Private nOrden As Integer

    Private bHayCambios As Boolean
    ''' <summary>
    ''' True only while the grid shows loaded data that the user may edit. CellBeginEdit,
    ''' CellEndEdit, CellValueChanged and Activated do nothing while it is False, so bulk writes by
    ''' code are not treated as edits.
    ''' </summary>
    Private bMeMeto As Boolean
    Private nOpcion As Integer
    Private pAquiEstoy As System.Drawing.Point
    Private colorCeldaFija As Color
    ''' <summary>
    ''' Cell text saved when an edit begins. CellEndEdit compares the new text with it and ignores
    ''' edits that changed nothing.
    ''' </summary>
    Private sTexto As String
    ''' <summary>
    ''' FormClosing cancels every close until cerrarMe sets this to True. Until then a close by the
    ''' user only hides the form.
    ''' </summary>
    Private bCerrarForm As Boolean

    'Recursos
    Private sColu3 As String
    Private sColu4 As String
    Private sColu5 As String
    Private sColuSN As String

    ''' <summary>
    ''' Excel objects live between the menu actions that open a sheet and read it back. cerrarExcel
    ''' releases all three and sets them to Nothing, and the Tools menu treats Nothing as no sheet
    ''' open.
    ''' </summary>
    Dim oExcelApli As Microsoft.Office.Interop.Excel.Application
    Dim oExcelLibro As Microsoft.Office.Interop.Excel.Workbook
    Dim oExcelHoja As Microsoft.Office.Interop.Excel.Worksheet

    ''' <summary>
    ''' Bottom row from which sacarDatosDesdeExcel searches upward for the last filled cell in
    ''' column B.
    ''' </summary>
    Private Const ExcellTopeFilas As Integer = 65536

    Public Property Index() As Integer Implements funGene.funDeclara.IFormuChild.Index
        Get
            Index = nIndice
        End Get
        Set(ByVal Value As Integer)
            nIndice = Value
        End Set
    End Property

    Public Property Orden() As Integer Implements funGene.funDeclara.IFormuChild.Orden
        Get
            Orden = nOrden
        End Get
        Set(ByVal Value As Integer)
            nOrden = Value
        End Set
    End Property

    Public Property HayCambios() As Boolean Implements funGene.funDeclara.IFormuChild.HayCambios
        Get
            Return bHayCambios
        End Get
        Set(ByVal value As Boolean)
            bHayCambios = value
        End Set
    End Property

    Public Property LocaPorDefecto() As System.Drawing.Point Implements funGene.funDeclara.IFormuChild.LocaPorDefecto
        Get
            Return pAquiEstoy
        End Get
        Set(ByVal value As System.Drawing.Point)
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

    ''' <summary>
    ''' The setter reloads the grid from the given test through meteDatos. Assigning a test
    ''' therefore discards any unsaved grid edits and clears HayCambios.
    ''' </summary>
    Public Property Ensayo() As clsEnsayoSlug
        Get
            Return eseEnsayo
        End Get
        Set(ByVal value As clsEnsayoSlug)
            meteDatos(value)
        End Set
    End Property

    Public ReadOnly Property Proyecto() As funGene.clsProyecto Implements funGene.funDeclara.IFormuChild.Proyecto
        Get
            Return eseProyecto
        End Get
    End Property

    Public Property Nombre As String Implements funGene.funDeclara.IFormuChild.Nombre

    Public Property Texto As String Implements funGene.funDeclara.IFormuChild.Texto

    ''' <summary>
    ''' Sets the thread UI culture before reading the resources, so every string comes from the
    ''' language in idiomaAplicacion. Column titles are kept in fields because the grid headers and
    ''' the Excel titles both use them. A failed lookup is reported through idiomaError.
    ''' </summary>
    Public Sub cambiaIdioma() Implements funGene.funDeclara.IFormuChild.cambiaIdioma
        Try

            Dim Contenedor As New System.Resources.ResourceManager(GetType(frmDatosMedidas))
            'Aqui permitimos seleccionar el lenguaje dinámicamente
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(funDeclara.idiomaAplicacion)

            Me.Text = Contenedor.GetString("titulo")
            lblIndice_1.Text = funGene.APLI_GENE_ITEM_PROYECTO.ToUpperFirst
            lblIndice_3.Text = APLI_HIDRO_ITEM_POZO.ToUpperFirst
            lblIndice_5.Text = APLI_SLUG_ITEM_ENSAYO.ToUpperFirst
            lblIndice_7.Text = sRotu4 & "..."

            mnuSal.Text = Contenedor.GetString("mnu_1")
            mnuEdi.Text = Contenedor.GetString("mnu_2")
            mnuEdiDat_1.Text = Contenedor.GetString("mnu_21")
            mnuEdiDat_2.Text = Contenedor.GetString("mnu_22")
            mnuEdiDat_3.Text = Contenedor.GetString("mnu_23")
            mnuEdiInc_0.Text = Contenedor.GetString("mnu_24")
            mnuEdiInc_1.Text = Contenedor.GetString("mnu_25")
            mnuEdiSel_1.Text = Contenedor.GetString("mnu_26")
            mnuEdiSel_2.Text = Contenedor.GetString("mnu_27")
            mnuHer.Text = Contenedor.GetString("mnu_3")
            mnuHerExc_0.Text = Contenedor.GetString("mnu_32")
            mnuHerExc_1.Text = Contenedor.GetString("mnu_33")
            mnuHerExc_2.Text = Contenedor.GetString("mnu_34")

            mnuPopInc_0.Text = Contenedor.GetString("mnu_24")
            mnuPopInc_1.Text = Contenedor.GetString("mnu_25")
            mnuPopSel_0.Text = Contenedor.GetString("mnu_28")
            mnuPopSel_1.Text = Contenedor.GetString("mnu_27")

            grpDatos.Text = Contenedor.GetString("grp_1")
            sColu3 = Contenedor.GetString("colu_3")
            sColu4 = Contenedor.GetString("colu_4")
            sColu5 = Contenedor.GetString("colu_5")
            sColuSN = Contenedor.GetString("colu_SN")

            ' Headers can only be retitled once actualizaGrid has bound the grid. Before that the
            ' columns do not exist yet.
            If DataGridView_1.DataSource IsNot Nothing Then
                agregarEstiloGrid_Titulos(DataGridView_1)
            End If

        Catch
            funGene.idiomaError(funDeclara.idiomaAplicacion)
        End Try
    End Sub

    ''' <summary>
    ''' Called by the host to really close the form, as opposed to a user close, which only hides
    ''' it.
    ''' </summary>
    Public Sub cerrarMe() Implements funGene.funDeclara.IFormuChild.cerrarMe
        Try
            ' Must be set before Close, or FormClosing cancels the close.
            bCerrarForm = True
            cerrarExcel()
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Always reports the data as acceptable.
    ''' </summary>
    Public Function comprobar() As Boolean Implements funGene.funDeclara.IFormuChild.comprobar

        Return True

    End Function

    Public Sub habilitaMe(ByVal bSi As Boolean) Implements funGene.funDeclara.IFormuChild.habilitaMe

        Me.Enabled = bSi
    End Sub

    ''' <summary>
    ''' Builds the empty bound table and checks whether Excel can be started. bHayExcel is what
    ''' enables the Excel menu items.
    ''' </summary>
    Public Sub iniFormu() Implements funGene.funDeclara.IFormuChild.iniFormu
        DataGridView_1.Tag = "Medidas"

        actualizaGrid()

        bHayExcel = ComprobarAplicacion("Excel.Application")

        bHayCambios = False

    End Sub


    ''' <summary>
    ''' Always loads the first test of the first well of the given project. The project must have at
    ''' least one well with one test.
    ''' </summary>
    Public Function meteDatos(ByVal miProyecto As funGene.clsProyecto) As Boolean Implements funGene.funDeclara.IFormuChild.meteDatos

        'Me cargo: EseProyecto>>EseEnsayo
        'y metemos sus datos en el formulario

        eseProyecto = miProyecto
        Call meteDatos(CType(eseProyecto.LosPozos(0).LosEnsayos(0), clsEnsayoSlug))

        bHayCambios = False

        Return True

    End Function

    ''' <summary>
    ''' Replaces the grid contents with the test's readings. bMeMeto is kept False during the load
    ''' so that the cell events raised by the refill do not mark the form as changed.
    ''' </summary>
    Private Function meteDatos(ByVal miEnsayo As clsEnsayoSlug) As Boolean

        ' A tick still open in the grid is first given to the test it was clicked on.
        DataGridView_1.EndEdit()
        eseEnsayo = miEnsayo
        bMeMeto = False
        Call cargaMedidas2Tabla(eseEnsayo.LasMedidas)
        bMeMeto = True
        bHayCambios = False

        Return True

    End Function

    ''' <summary>
    ''' Writes the grid back into the test and returns its project. Times become integers through
    ''' the test's decimal count, and the project's change flag is ORed with this form's.
    ''' </summary>
    Public Function sacaDatos() As funGene.clsProyecto Implements funGene.funDeclara.IFormuChild.sacaDatos

        Dim oMedida As funPibe.oMedida
        Dim nDeci As Integer
        Dim nCuanto As Integer
        Dim nMinutos As Single

        ' A tick still open in the grid (the last one clicked) is taken too.
        DataGridView_1.EndEdit()
        ' The decimal count is clamped to the range 0 to 5 before it is used as a power of ten.
        nDeci = fMax(0, fMin(eseEnsayo.decimales_tiempo, 5))
        Call validaTiempo()
        ' A time with decimals the test does not keep (an emptied or repeated time becomes the
        ' previous one + 0.01) takes the test to 2 decimals, or Minu rounds it back onto that time.
        For Each row As DataRow In miTabla.Rows
            If row.Item("Tiempo") IsNot DBNull.Value AndAlso CSng(row.Item("Tiempo")) <> Math.Round(CSng(row.Item("Tiempo")), nDeci) Then nDeci = fMax(nDeci, 2)
        Next
        eseEnsayo.decimales_tiempo = nDeci
        ' Example: with decimales_tiempo 1, times 0, 2, 2 become 0, 2, 2.01 in validaTiempo. 2.01
        ' differs from its 1-decimal rounding, so nDeci becomes 2, nCuanto 100, and Minu is stored
        ' as 0, 200, 201.
        nCuanto = 10 ^ nDeci

        ' Readings are rebuilt from the grid on every call. Rows without a time are dropped, and so
        ' is the empty last row that Enter on the last reading appends.
        eseEnsayo.LasMedidas.Clear() 'Las machaco siempre que saco datos

        For Each row As DataRow In miTabla.Rows
            ' The reference comparison with the last row drops only that row, and only when its
            ' level is empty. A row with no level elsewhere in the table is kept as a reading
            ' without Nivel.
            If row.Item("Tiempo") IsNot DBNull.Value AndAlso Not (row Is miTabla.Rows(miTabla.Rows.Count - 1) AndAlso row.Item("Nivel") Is DBNull.Value) Then
                oMedida = New funPibe.oMedida
                With oMedida
                    If row.Item("SN") IsNot DBNull.Value Then
                        ' An untouched tick cell holds DBNull, which is read as not ticked.
                        .Util = row.Item("SN")
                    Else
                        .Util = False
                    End If

                    ' Rounding before CInt absorbs Single error, so that for example 2.01 times
                    ' 100 gives 201 and not 200.
                    nMinutos = CSng(row.Item("Tiempo")) * nCuanto
                    .Minu = CInt(Math.Round(nMinutos))

                    If row.Item("Nivel") IsNot DBNull.Value Then .Nivel = CSng(row.Item("Nivel"))

                    If row.Item("Observa") IsNot DBNull.Value Then .Observa = row.Item("Observa") Else .Observa = ""
                End With
                eseEnsayo.LasMedidas.Add(oMedida)
                oMedida = New funPibe.oMedida
            End If
        Next

        ' Raises the project's flag without ever clearing a flag set elsewhere.
        eseProyecto.HayCambios = eseProyecto.HayCambios Or bHayCambios
        bHayCambios = False

        Return eseProyecto

    End Function

    Public Function validar() As Boolean Implements funGene.funDeclara.IFormuChild.validar
        Dim bSeguimos As Boolean

        bSeguimos = True

        Return bSeguimos
    End Function


#Region "exportar a EXCELL"

    ''' <summary>
    ''' Writes the whole table into the sheet below the title row with two block assignments, rather
    ''' than cell by cell. Columns A and B get time and level, and columns D and E get the notes and
    ''' a 1/0 tick. Column C keeps the formula set by cargaTitulosExcel.
    ''' </summary>
    Private Function cargaDatosEnExcell() As Boolean

        Dim bSalida As Boolean
        Dim nFilas As Integer
        Dim aTotalDato(,) As Object
        Dim aDescrip(,) As Object
        Dim oRango As Microsoft.Office.Interop.Excel.Range

        Dim mySavCursor As Cursor

        mySavCursor = Me.Cursor

        nFilas = miTabla.Rows.Count
        ' Row 1 holds the titles, so at most 65535 data rows fit below it within a 65536-row
        ' sheet.
        nFilas = fMin(nFilas, 65535)

        ReDim aTotalDato(nFilas - 1, 1)
        ReDim aDescrip(nFilas - 1, 1)

        bSalida = False
        Me.Cursor = Cursors.WaitCursor

        ' Does nothing and returns False when Excel has not been started.
        If Not oExcelApli Is Nothing Then
            For row As Integer = 0 To nFilas - 1
                With miTabla.Rows(row)
                    aTotalDato(row, 0) = .Item("Tiempo")
                    ' An empty level is written as an empty string, so the sheet cell stays blank
                    ' and the column C formula shows nothing for that row.
                    If .Item("Nivel").ToString = "" Or .Item("Nivel") Is Nothing Then
                        aTotalDato(row, 1) = ""
                    Else
                        aTotalDato(row, 1) = CSng(.Item("Nivel"))
                    End If

                    aDescrip(row, 0) = .Item("Observa")
                    ' The tick is exported as 1 or 0 because sacarDatosDesdeExcel only takes a
                    ' value of exactly 1 as ticked.
                    aDescrip(row, 1) = If(.Item("SN") IsNot DBNull.Value AndAlso CBool(.Item("SN")), 1, 0)

                End With
            Next
            ' The range is nFilas rows by 2 columns, matching the array bounds, so Value2 fills it
            ' in one call.
            oRango = oExcelHoja.Range(oExcelHoja.Cells(2, 1), oExcelHoja.Cells(nFilas + 1, 2))
            oRango.Value2 = aTotalDato

            oRango = oExcelHoja.Range(oExcelHoja.Cells(2, 4), oExcelHoja.Cells(nFilas + 1, 5))
            oRango.Value2 = aDescrip

            Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oRango)
                oRango = Nothing
            Catch ex As Exception
            End Try
            bSalida = True

        End If


        Me.Cursor = mySavCursor

        Return bSalida

    End Function

    ''' <summary>
    ''' Prepares the sheet: titles and widths for the five columns, a number format on rows 2 to
    ''' 1000 of columns B and C, and a drawdown formula in column C.
    ''' </summary>
    Private Sub cargaTitulosExcel()

        Dim colorAzulClar As Color
        Dim rango As Microsoft.Office.Interop.Excel.Range
        Dim nMaxRegis As Integer

        colorAzulClar = Color.FromArgb(222, 248, 206)
        nMaxRegis = 1000

        oExcelHoja.Name = "Medidas"

        rango = CType(oExcelHoja.Cells(1, 1), Microsoft.Office.Interop.Excel.Range)
        rango.Value2 = sColu3
        rango.EntireColumn.ColumnWidth = 12.29
        rango = CType(oExcelHoja.Cells(1, 2), Microsoft.Office.Interop.Excel.Range)
        rango.Value2 = sColu4
        rango.EntireColumn.ColumnWidth = 13.43
        ' The format covers only the first 1000 rows, while cargaDatosEnExcell may write up to
        ' 65535.
        rango = oExcelHoja.Range(oExcelHoja.Cells(2, 2), oExcelHoja.Cells(nMaxRegis, 2))
        rango.NumberFormat = "####0.0#"
        rango = CType(oExcelHoja.Cells(1, 3), Microsoft.Office.Interop.Excel.Range)
        rango.Value2 = sColu5
        rango.EntireColumn.ColumnWidth = 11.86
        rango = oExcelHoja.Range(oExcelHoja.Cells(2, 3), oExcelHoja.Cells(nMaxRegis, 3))
        rango.NumberFormat = "####0.0#"
        Try
            ' The formula makes column C blank when B is blank and otherwise the initial level
            ' minus B. Example: NivelIni 10 and B 7.5 give 2.5, the same value the grid shows as
            ' Descenso. The initial level is written into the formula as text with CStr. If Excel
            ' rejects the formula, the exception is ignored and column C keeps only its format.
            rango.FormulaR1C1 = "=IF(RC[-1]="""",""""," & CStr(eseEnsayo.NivelIni) & "-(RC[-1]))"
        Catch ex As Exception
        End Try
        rango.Interior.Pattern = Microsoft.Office.Interop.Excel.XlPattern.xlPatternCrissCross
        rango.Interior.PatternColor = ColorTranslator.ToOle(Color.White)
        rango.Interior.Color = ColorTranslator.ToOle(colorAzulClar)
        rango.BorderAround(, Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic,)

        rango = CType(oExcelHoja.Cells(1, 4), Microsoft.Office.Interop.Excel.Range)
        rango.Value2 = funGene.APLI_GENE_ITEM_OBSERVA
        rango.EntireColumn.ColumnWidth = 46.14
        rango = CType(oExcelHoja.Cells(1, 5), Microsoft.Office.Interop.Excel.Range)
        rango.Value2 = sColuSN
        rango.EntireColumn.ColumnWidth = 3.43
        ' Draws a thin frame around the tick column, from the title down to row 1000.
        rango = oExcelHoja.Range(oExcelHoja.Cells(1, 5), oExcelHoja.Cells(nMaxRegis, 5))
        rango.BorderAround(, Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic,)

        rango = CType(oExcelHoja.Cells(1, 1), Microsoft.Office.Interop.Excel.Range)
        rango.EntireRow.RowHeight = 26.25
        rango.EntireRow.Font.Bold = True
        rango.EntireRow.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
        rango.EntireRow.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignJustify

        rango = oExcelHoja.Range(oExcelHoja.Cells(1, 1), oExcelHoja.Cells(1, 5))
        rango.Interior.Color = ColorTranslator.ToOle(colorAzulClar)
        rango.BorderAround(, Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic,)

    End Sub

    ''' <summary>
    ''' Closes the active workbook without saving, quits Excel and releases the sheet, workbook and
    ''' application objects. Setting the fields to Nothing is what mnuHer_DropDownOpening and
    ''' mnuHerExc_Click take as no Excel open. Errors are swallowed, so it can be called when Excel
    ''' is already gone.
    ''' </summary>
    Public Sub cerrarExcel()

        Try
            If Not oExcelApli Is Nothing Then
                If Not oExcelApli.ActiveWorkbook Is Nothing Then
                    oExcelApli.ActiveWorkbook.Close(False)
                End If
                oExcelApli.Quit()
                ' The sheet is released before its workbook and the workbook before the
                ' application.
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oExcelHoja)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oExcelLibro)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oExcelApli)
                oExcelHoja = Nothing
                oExcelLibro = Nothing
                oExcelApli = Nothing
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads columns A to E of the sheet back into readings and, when more than one is accepted,
    ''' replaces the grid and the test's reading list with them. Returns False when Excel is not
    ''' open or too few rows qualify.
    ''' </summary>
    Private Function sacarDatosDesdeExcel() As Boolean

        Dim bSalida As Boolean
        Dim oMedida As funPibe.oMedida
        Dim aMedida As ArrayList
        Dim nMaxContigVacia As Integer
        Dim nContigVacia As Integer
        Dim nMaxUltReg As Integer
        Dim fLastMinu As Single
        Dim fLastNivel As Single
        Dim fMinu As Single, fNivel As Single
        Dim nDeci As Integer
        Dim nCuanto As Integer
        Dim oRango As Microsoft.Office.Interop.Excel.Range
        Dim aBloqDato(,) As Object
        Dim oContenido As Object
        Dim bTieneNivel As Boolean
        Dim sObserva As String
        Dim bUtil As Boolean
        Dim nFil As Integer
        Dim mySavCursor As Cursor

        mySavCursor = Me.Cursor

        ' Reading stops after this many rejected rows in a row, so blank rows at the bottom end
        ' the import.
        nMaxContigVacia = 5
        aMedida = New ArrayList

        bSalida = False
        nDeci = fMax(0, fMin(eseEnsayo.decimales_tiempo, 5))
        nCuanto = 10 ^ nDeci
        Me.Cursor = Cursors.WaitCursor
        If Not oExcelApli Is Nothing Then
            oExcelApli.Visible = False
            ' Column B is searched upward from the bottom row, so the block read covers every row
            ' down to the last level.
            oRango = oExcelHoja.Cells(ExcellTopeFilas, 2)
            nMaxUltReg = oRango.End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row
            ' Value2 of a multi-cell range returns a 1-based two-dimensional array, which is why
            ' the loop starts at row 1 and column 1 means sheet column A.
            oRango = oExcelHoja.Range(oExcelHoja.Cells(2, 1), oExcelHoja.Cells(nMaxUltReg, 5))
            aBloqDato = oRango.Value2
            Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oRango)
                oRango = Nothing
            Catch ex As Exception

            End Try
            nContigVacia = 0
            fLastNivel = -1
            ' nMaxUltReg - 1 is the number of data rows, since row 1 of the sheet holds the
            ' titles.
            For nFil = 1 To nMaxUltReg - 1

                oContenido = aBloqDato(nFil, 1)
                ' Column A must be a number strictly greater than the last accepted one.
                ' fLastNivel starts at -1, so the first row may be 0. A blank, non-numeric or
                ' non-increasing value rejects the row.
                If oContenido Is Nothing OrElse oContenido Is "" OrElse Not IsNumeric(oContenido) Then
                    bTieneNivel = False
                Else
                    fNivel = CSng(oContenido)
                    bTieneNivel = (fNivel > fLastNivel)
                End If
                If bTieneNivel Then
                    Try
                        oContenido = aBloqDato(nFil, 2)
                        ' A row with a valid column A but no numeric column B is still imported,
                        ' only without a level and without a tick.
                        If oContenido Is Nothing OrElse oContenido Is "" OrElse Not IsNumeric(oContenido) Then
                            fMinu = 0
                            bTieneNivel = False
                        Else
                            fMinu = CSng(oContenido)
                            bTieneNivel = True
                        End If

                        oContenido = aBloqDato(nFil, 4)
                        If oContenido Is Nothing Then
                            sObserva = ""
                        Else
                            sObserva = CStr(oContenido)
                        End If

                        oContenido = aBloqDato(nFil, 5)
                        ' Only a numeric value equal to 1 ticks the row, and only if the row has a
                        ' level.
                        If oContenido Is Nothing OrElse oContenido Is "" OrElse Not IsNumeric(oContenido) OrElse CInt(oContenido) <> 1 Then
                            bUtil = False
                        Else
                            bUtil = bTieneNivel
                        End If

                        oMedida = New funPibe.oMedida
                        ' The column A value is scaled to the test's integer time. Example: with 1
                        ' decimal, 2.4 becomes Minu 24.
                        fLastMinu = fNivel * nCuanto
                        oMedida.Minu = CInt(Math.Round(fLastMinu))
                        If bTieneNivel Then oMedida.Nivel = fMinu
                        oMedida.Observa = sObserva
                        oMedida.Util = bUtil

                        aMedida.Add(oMedida)
                        oMedida = New funPibe.oMedida
                        nContigVacia = 0

                        'Hasta aquí EXCELL me ha interpretado la formula de la Col. C
                        'Guardo los datos leídos para poder añadirlo a "miTabla"
                        fLastNivel = fNivel

                    Catch ex As Exception
                        ' Any error while reading the row counts it as rejected.
                        nContigVacia += 1

                    End Try

                Else
                    nContigVacia += 1

                End If

                ' Rejected rows already counted stay counted. Only an accepted row resets the run
                ' to zero.
                If nContigVacia >= nMaxContigVacia Then Exit For


            Next
            ' A single accepted row is treated as a failed import and leaves the grid unchanged.
            If aMedida.Count > 1 Then
                bMeMeto = False
                Call cargaMedidas2Tabla(aMedida)
                Call validaTiempo()
                ' Rows(0) exists here because cargaMedidas2Tabla has just loaded at least two
                ' readings.
                RaiseEvent CambiaH0(eseEnsayo, CSng(miTabla.Rows(0).Item("Descenso")))
                bMeMeto = True
                bSalida = True
            End If


            ' Excel was hidden for the read and is shown again whether or not the import
            ' succeeded.
            oExcelApli.Visible = True

        End If

        Me.Cursor = mySavCursor

        Return bSalida

    End Function
#End Region

    ''' <summary>
    ''' Creates a new table named after the grid's Tag, binds the grid to its default view and
    ''' styles the columns. Any rows in the previous table are dropped.
    ''' </summary>
    Private Sub actualizaGrid()
        Dim ds As New DataSet("MiDataSet")
        miTabla = New DataTable(DataGridView_1.Tag.ToString)

        'Crear una columna de checkboxcell
        miTabla.Columns.Add("SN", GetType(Boolean))
        miTabla.Columns.Add("Tiempo", GetType(Single))
        miTabla.Columns.Add("Nivel", GetType(Single))
        miTabla.Columns.Add("Descenso", GetType(Single))
        miTabla.Columns.Add("Observa", GetType(String))

        ds.Tables.Add(miTabla)

        marcaTendencia(DataGridView_1)

        ' Assign the table to the DataView.
        dv_1 = ds.Tables(DataGridView_1.Tag.ToString).DefaultView

        ' Prevent BindingContext.Position from changing 
        dv_1.AllowDelete = False
        ' With AllowNew False the grid shows no new-row line. Rows are only added by code, through
        ' InsertAt or the Enter handling in validar_KeyDown.
        dv_1.AllowNew = False

        ' No sort: the view keeps the table's order, whose times validaTiempo keeps increasing. A
        ' sort on Tiempo moved rows under the grid's current cell while an edit was committed.

        DataGridView_1.DataSource = dv_1

        agregarEstiloDataGrid(DataGridView_1)

        ds = Nothing

    End Sub

    ''' <summary>
    ''' Styles the columns by position. Column 0 is the tick, columns 1 and 2 are time and level
    ''' (editable), column 3 is drawdown (read-only) and column 4 is the notes. Sorting is disabled
    ''' on every column so rows stay in table order.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As System.Windows.Forms.DataGridView)

        Dim Columna As DataGridViewColumn
        Dim sPart As String
        Dim nColu As Integer

        sPart = Grid.Tag.ToString

        nColu = 0
        If sPart = DataGridView_1.Tag.ToString Then
            Columna = DataGridView_1.Columns(nColu)
            Columna.CellTemplate = New DataGridViewCheckBoxCell()
            Columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Columna.SortMode = DataGridViewColumnSortMode.NotSortable
            Columna.ReadOnly = False
            Columna.Width = 45

            nColu += 1
            Columna = DataGridView_1.Columns(nColu)
            Columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Columna.SortMode = DataGridViewColumnSortMode.NotSortable
            Columna.ReadOnly = False
            Columna.Width = 65

            nColu += 1
            Columna = DataGridView_1.Columns(nColu)
            Columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Columna.SortMode = DataGridViewColumnSortMode.NotSortable
            Columna.ReadOnly = False
            Columna.Width = 80


            nColu += 1
            Columna = DataGridView_1.Columns(nColu)
            Columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Columna.SortMode = DataGridViewColumnSortMode.NotSortable
            Columna.ReadOnly = True
            Columna.Width = 80
            ' Selection colours equal the normal ones, so the read-only drawdown cells look the
            ' same when selected.
            Columna.CellTemplate.Style.BackColor = colorCeldaFija
            Columna.CellTemplate.Style.SelectionBackColor = Columna.CellTemplate.Style.BackColor()
            Columna.CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

            nColu += 1
            Columna = DataGridView_1.Columns(nColu)
            Columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Columna.SortMode = DataGridViewColumnSortMode.NotSortable
            Columna.ReadOnly = False
            Columna.Width = 180

            Call agregarEstiloGrid_Titulos(Grid)

            ' A right-click on the tick column header offers the mnuPopSel_1 and mnuPopSel_0
            ' items, which tick or clear every row.
            Dim mnuPopSel As New System.Windows.Forms.ContextMenuStrip
            mnuPopSel.Items.Add(mnuPopSel_1)
            mnuPopSel.Items.Add(mnuPopSel_0)
            DataGridView_1.Columns(0).HeaderCell.ContextMenuStrip = mnuPopSel
        End If
    End Sub
    ''' <summary>
    ''' Also called from cambiaIdioma, so the headers follow a language change without rebuilding
    ''' the grid.
    ''' </summary>
    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As System.Windows.Forms.DataGridView)

        Dim sPart As String
        Dim nColu As Integer

        sPart = Grid.Tag.ToString

        nColu = 0
        If sPart = DataGridView_1.Tag.ToString Then
            nColu = 0
            DataGridView_1.Columns(nColu).HeaderText = funGene.APLI_GENE_ROTU_SiNo

            nColu += 1
            DataGridView_1.Columns(nColu).HeaderText = sColu3

            nColu += 1
            DataGridView_1.Columns(nColu).HeaderText = sColu4

            nColu += 1
            DataGridView_1.Columns(nColu).HeaderText = sColu5

            nColu += 1
            DataGridView_1.Columns(nColu).HeaderText = funGene.APLI_GENE_ITEM_OBSERVA.ToUpperFirst

        End If
    End Sub

    ''' <summary>
    ''' Recomputes every drawdown after the test's initial level has changed. Example: NivelIni 10
    ''' and level 7.5 give Descenso 2.5. Rows without a level keep their drawdown.
    ''' </summary>
    Public Sub cambiaNivelInicial()

        Dim elDataRow As DataRow
        Dim fNivel As Single
        Dim H0 As Single
        Dim objNivel As Object
        Dim fDescen As Single

        H0 = eseEnsayo.NivelIni
        For row As Integer = 0 To miTabla.Rows.Count - 1
            elDataRow = miTabla.Rows(row)
            objNivel = elDataRow.Item("Nivel")
            If Not objNivel Is Nothing AndAlso IsNumeric(objNivel) Then
                fNivel = CSng(objNivel)
                fDescen = -(fNivel - H0)
                elDataRow.BeginEdit()
                elDataRow.Item("Descenso") = fDescen
                elDataRow.EndEdit()
            End If

        Next

        ' Reads Rows(0), so the table must have a row and that row must have a drawdown.
        RaiseEvent CambiaH0(eseEnsayo, CSng(Math.Round(CSng(miTabla.Rows(0).Item("Descenso")), 5)))

    End Sub

    ''' <summary>
    ''' Copies the Util flags of the given list onto the tick column, row by row. A reading without
    ''' a level is never ticked. If the list is shorter than the table, the error ends the loop
    ''' quietly and the later rows keep their ticks.
    ''' </summary>
    Public Sub cambiaUtil(ByVal lasMedidas As ArrayList)

        Dim bSiAnota As Boolean
        Dim oMedida As funPibe.oMedida
        Dim elDataRow As DataRow
        Try
            For row As Integer = 0 To miTabla.Rows.Count - 1
                oMedida = CType(lasMedidas.Item(row), funPibe.oMedida)

                bSiAnota = oMedida.Nivel.HasValue

                elDataRow = miTabla.Rows(row)
                elDataRow.BeginEdit()
                elDataRow.Item("SN") = oMedida.Util And bSiAnota
                elDataRow.EndEdit()

            Next

        Catch ex As Exception


        End Try

    End Sub


    ''' <summary>
    ''' Fills the table from the readings and makes that list the test's reading list. Times are
    ''' Minu divided by ten to the test's decimal count, and the first row is forced to 0. nLapso
    ''' and bTodos have no effect here.
    ''' </summary>
    Private Sub cargaMedidas2Tabla(ByVal lasMedidas As ArrayList, Optional ByVal nLapso As Integer = 10, Optional ByVal bTodos As Boolean = False)

        Dim oMedida As funPibe.oMedida
        Dim fNivel As Single
        Dim dfTiem As Single
        Dim H0 As Single
        Dim elDataRow As DataRow

        Dim nDeci As Integer
        Dim nCuanto As Integer
        Dim bSiAnota As Boolean  ' Si tiene nivel: entonces hay medida

        H0 = eseEnsayo.NivelIni

        nDeci = fMax(0, fMin(eseEnsayo.decimales_tiempo, 5))
        ' Example: with 2 decimals, nCuanto is 100 and Minu 151 shows as 1.51.
        nCuanto = 10 ^ nDeci

        miTabla.Rows.Clear()

        For row As Integer = 0 To lasMedidas.Count - 1
            oMedida = CType(lasMedidas.Item(row), funPibe.oMedida)

            bSiAnota = oMedida.Nivel.HasValue
            elDataRow = miTabla.NewRow()
            elDataRow.Item("SN") = oMedida.Util And bSiAnota

            If row = 0 Then
                dfTiem = 0
            Else
                dfTiem = oMedida.Minu / nCuanto
            End If
            elDataRow.Item("Tiempo") = funGene.funCadenas.CambiaComita2(dfTiem.ToString)
            If bSiAnota Then
                fNivel = oMedida.Nivel
                elDataRow.Item("Nivel") = funGene.funCadenas.CambiaComita2(fNivel.ToString)
                ' Drawdown is the initial level minus the level, rounded to 3 decimals. Example:
                ' H0 10 and level 7.5 give 2.5.
                fNivel = -CSng(Math.Round(fNivel - H0, 3))
                elDataRow.Item("Descenso") = funGene.funCadenas.CambiaComita2(fNivel.ToString)
            End If

            elDataRow.Item("Observa") = oMedida.Observa

            miTabla.Rows.Add(elDataRow)
        Next

        Call validaTiempo()

        ' The first row's time is fixed at 0 and locked, with the read-only colour.
        ' frmDatosMedidas_Activated reapplies this when the form comes back.
        If DataGridView_1.Rows.Count > 0 Then
            DataGridView_1.Rows(0).Cells("Tiempo").Value = 0
            DataGridView_1.Rows(0).Cells("Tiempo").ReadOnly = True
            DataGridView_1.Rows(0).Cells("Tiempo").Style.BackColor = colorCeldaFija
            DataGridView_1.Rows(0).Cells("Tiempo").Style.SelectionBackColor = colorCeldaFija
            DataGridView_1.Rows(0).Cells("Tiempo").Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor
            ' Mono leaves the reloaded grid without a current cell, which the right-click menu reads.
            DataGridView_1.CurrentCell = DataGridView_1.Rows(0).Cells(0)
        End If

        ' The test now shares this list object, so a later sacaDatos clears and refills the same
        ' list.
        eseEnsayo.LasMedidas = lasMedidas

        RaiseEvent CambiaH0(eseEnsayo, CSng(miTabla.Rows(0).Item("Descenso")))

    End Sub

    ''' <summary>
    ''' True only when time, level and drawdown are all numeric. DBNull fails IsNumeric, so a row
    ''' with no level counts as incomplete.
    ''' </summary>
    Private Function hagoChequeoFila(ByVal nFila As Integer) As Boolean

        Dim bSalida As Boolean

        bSalida = False

        If IsNumeric(miTabla.Rows(nFila).Item("Tiempo")) AndAlso _
              IsNumeric(miTabla.Rows(nFila).Item("Nivel")) AndAlso _
              IsNumeric(miTabla.Rows(nFila).Item("Descenso")) Then


            bSalida = True
        End If

        Return bSalida

    End Function


    ''' <summary>
    ''' Sets grid appearance and behaviour: row-header selection with multiselect, fixed header and
    ''' row sizes, no column reordering, and alternating row colours.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)

        With oGrid

            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = True

            .ColumnHeadersHeight = 40
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font, FontStyle.Bold)
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing


            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20

            .RowsDefaultCellStyle.SelectionBackColor = funDeclara.oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
            .RowsDefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke ' varia la cosa
            .AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(255, 236, 255, 221)

        End With

    End Sub

    ''' <summary>
    ''' Returns the 1-based number of the current row from the view's CurrencyManager, or -1 when
    ''' there is no current row. Callers use it minus 1 as a table index.
    ''' </summary>
    Public Function numDato() As Integer

        Dim cm As CurrencyManager
        Dim dgr As DataGridViewRow = Nothing
        Dim cId As Integer = -1

        cm = CType(DataGridView_1.BindingContext(dv_1), CurrencyManager)

        If Not cm.Position < 0 Then
            ' The 1-based number of the current row (the view keeps the table's order).
            Return cm.Position + 1
        Else
            Return cId
        End If

    End Function

    ''' <summary>
    ''' Recomputes one row's drawdown from the initial level, rounded to 4 decimals. A level that is
    ''' missing or not numeric clears both drawdown and tick.
    ''' </summary>
    Private Sub validaNivel(ByVal nFila As Integer)

        Dim H0 As Object
        Dim nivel As Object
        Dim fDes As Single
        Dim oDescen As Object

        H0 = eseEnsayo.NivelIni
        nivel = miTabla.Rows(nFila).Item("Nivel")

        ' A missing or non-numeric initial level is taken as 0, so the drawdown becomes minus the
        ' level.
        If H0 Is Nothing OrElse Not IsNumeric(H0) Then
            H0 = 0
        End If

        If nivel IsNot Nothing AndAlso IsNumeric(nivel) Then
            fDes = -CSng(Math.Round(CSng(nivel) - CSng(H0), 4))
            miTabla.Rows(nFila).Item("Descenso") = fDes
            ' The tick keeps its current value: a row with a level is never newly ticked here, and
            ' DBNull counts as unticked.
            miTabla.Rows(nFila).Item("SN") = True And
                                             (miTabla.Rows(nFila).Item("SN") IsNot DBNull.Value AndAlso CBool(miTabla.Rows(nFila).Item("SN")))

        Else
            miTabla.Rows(nFila).Item("Descenso") = DBNull.Value
            miTabla.Rows(nFila).Item("SN") = False
        End If

    End Sub

    ''' <summary>
    ''' Forces the first time to 0 and makes every later time strictly larger than the one before
    ''' it, then reports the last time as the duration. The table must have at least one row. With
    ''' exactly one row the reported duration is 0.
    ''' </summary>
    Private Sub validaTiempo()

        Dim fTiem As Single
        Dim lastTiem As Single

        lastTiem = 0
        ' The first reading is always at time 0, whatever the grid or import held.
        miTabla.Rows(0).Item("Tiempo") = 0

        ' Each time must be strictly greater than the one before it. A time that is not is moved
        ' to the previous time plus 0.01. Example: 0, 1, 1, 0.5 becomes 0, 1, 1.01, 1.02. Unique,
        ' increasing times keep the table in time order, and the view shows the table's order, so
        ' table row indexes can be used as grid row indexes.
        For row As Integer = 1 To miTabla.Rows.Count - 1
            fTiem = miTabla.Rows(row).Item("Tiempo")
            If fTiem <= lastTiem Then
                fTiem = CSng(Math.Round(lastTiem + 0.01, 2))
                miTabla.Rows(row).Item("Tiempo") = fTiem
            End If
            lastTiem = fTiem
        Next

        RaiseEvent CambiaDuracion(eseEnsayo, fTiem)

    End Sub

    ''' <summary>
    ''' Moves the cursor after Enter and appends a row when the last row is complete. Enter on the
    ''' level (column 2) skips the read-only drawdown and goes to the notes (column 4). Enter on the
    ''' notes goes to the next row's tick, except on the last row. Enter on any other column moves
    ''' one column to the right.
    ''' </summary>
    Private Sub validar_KeyDown(ByVal nFila As Integer, ByVal nColu As Integer, ByVal tecla As System.Windows.Forms.Keys)

        Dim bPonFoco As Boolean
        Dim elDataRow As DataRow

        bPonFoco = False

        Select Case tecla

            Case System.Windows.Forms.Keys.Enter

                If nColu = 2 Then
                    nColu = 4

                ElseIf nColu = 4 Then
                    If nFila < DataGridView_1.Rows.Count - 1 Then
                        nColu = 0
                        nFila += 1
                    End If

                Else
                    nColu += 1

                End If

                bPonFoco = True

        End Select

        ' A new row is appended only when the cursor ends on the notes of the last row and that
        ' row has time, level and drawdown. Example: Enter on the level of a complete last row
        ' moves to column 4, and a row is appended.
        If nColu = 4 And nFila = DataGridView_1.Rows.Count - 1 AndAlso
            hagoChequeoFila(nFila) Then
            elDataRow = miTabla.NewRow()
            ' The new row gets the previous time plus 1 and no level. sacaDatos drops it while its
            ' level stays empty.
            elDataRow.Item("Tiempo") = If(nFila >= 0, CSng(miTabla.Rows(nFila).Item("Tiempo")) + 1, 0)
            miTabla.Rows.Add(elDataRow)
            RaiseEvent CambiaDuracion(eseEnsayo, CSng(elDataRow.Item("Tiempo")))

            nColu = 0
            nFila += 1
            elDataRow = Nothing

        End If

        If bPonFoco Then
            braraZo.funParaDataGridView.activaCelda(DataGridView_1, nFila, nColu)
        End If

    End Sub

    ''' <summary>
    ''' Filters keys typed into the time (column 1) and level (column 2) editors through
    ''' limitaTeclas. Control characters below code 32, such as Backspace, are not filtered.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim nColu As Integer
        Dim AscII As Integer

        nColu = DataGridView_1.CurrentCell.ColumnIndex
        AscII = AscW(e.KeyChar)
        If AscII >= 32 Then
            Select Case nColu
                Case 1
                    e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal_menos, "")
                Case 2
                    e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Saves the cell's current text so CellEndEdit can tell whether the edit changed anything.
    ''' </summary>
    Private Sub DataGridView_1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView_1.CellBeginEdit
        Dim nFila As Integer
        Dim nColu As Integer

        nFila = e.RowIndex
        nColu = e.ColumnIndex

        If bMeMeto Then
            sTexto = miTabla.Rows(nFila).Item(nColu).ToString
        End If

    End Sub

    ''' <summary>
    ''' Applies a finished cell edit. Unchanged text is ignored. Otherwise the value goes through
    ''' controlValorCampo, times are revalidated or the drawdown is recomputed, and the form is
    ''' marked changed. An edit on the last row may append a new row.
    ''' </summary>
    Private Sub DataGridView_1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellEndEdit
        Dim nFila As Integer
        Dim nColu As Integer
        Dim bFinFila As Boolean
        Dim sNuevo As String

        nFila = e.RowIndex
        nColu = e.ColumnIndex
        bFinFila = False

        If bMeMeto Then

            sNuevo = miTabla.Rows(nFila).Item(nColu).ToString
            If sNuevo <> sTexto Then

                If nColu > 0 Then
                    ' An emptied cell is stored as 0 instead of being left empty.
                    If sNuevo = "" Then
                        sNuevo = "0"
                    End If
                    ' Column 0 is the tick and is not passed through controlValorCampo. Its
                    ' changes are handled in CellValueChanged.
                    miTabla.Rows(nFila).Item(nColu) = funSLUG.funSlug.controlValorCampo(Orden, nColu, sNuevo)
                End If

                Select Case nColu

                    Case 0
                    Case 1
                        Call validaTiempo()

                    Case 2
                        Call validaNivel(nFila)
                        ' Only the first row's drawdown is sent as the test's initial drawdown.
                        If nFila = 0 Then RaiseEvent CambiaH0(eseEnsayo, CSng(miTabla.Rows(0).Item("Descenso")))

                End Select

                bHayCambios = bHayCambios Or bMeMeto
                bFinFila = nFila >= miTabla.Rows.Count - 1
                ' 13 is the Enter key code, so editing the last row follows the same path as
                ' pressing Enter there.
                If bFinFila Then validar_KeyDown(nFila, nColu, 13)

                ' Marcamos la cosa
                RaiseEvent HeCambiado(Me)

            End If

        End If
    End Sub

    Private Sub DataGridView_1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView_1.DataError

        ' Mono's grid cannot parse an emptied numeric cell (.NET gives it DBNull) and keeps it
        ' open: it takes the "0" that CellEndEdit stores for an emptied cell, and the edit ends. A
        ' check-box cell has no editing control.
        If DataGridView_1.IsCurrentCellInEditMode AndAlso DataGridView_1.EditingControl IsNot Nothing AndAlso DataGridView_1.EditingControl.Text = "" Then
            DataGridView_1.EditingControl.Text = "0"
            DataGridView_1.EndEdit()
        End If

    End Sub

    ''' <summary>
    ''' Header cells (row -1) are drawn by pintaCabecera. All other cells, and cells with no value,
    ''' use default painting.
    ''' </summary>
    Private Sub DataGridView_1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting

        If e.Value Is Nothing Then Exit Sub

        If e.RowIndex = -1 Then
            e = braraZo.funParaDataGridView.pintaCabecera(e, Me.Font)
            Exit Sub
        End If

    End Sub

    Private Sub DataGridView_1_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellValidated
        Dim nFila As Integer
        Dim nColu As Integer

        nFila = e.RowIndex
        nColu = e.ColumnIndex

    End Sub

    ''' <summary>
    ''' A tick change is checked against the row's level: validaNivel clears the tick on rows
    ''' without a numeric level.
    ''' </summary>
    Private Sub DataGridView_1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellValueChanged
        Dim nFila As Integer
        Dim nColu As Integer

        nFila = e.RowIndex
        nColu = e.ColumnIndex

        If bMeMeto And nColu = 0 And nFila >= 0 Then
            Call validaNivel(nFila)
        End If

    End Sub

    Private Sub DataGridView_1_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_1.CurrentCellDirtyStateChanged

        Dim nFila As Integer
        Dim nColu As Integer

        nFila = DataGridView_1.CurrentCell.RowIndex
        nColu = DataGridView_1.CurrentCell.ColumnIndex


    End Sub

    ''' <summary>
    ''' Every time an editor is shown, the key filter is attached to its TextBox. The cast requires
    ''' a TextBox editor.
    ''' </summary>
    Private Sub DataGridView_1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView_1.EditingControlShowing
        Dim tb As TextBox

        tb = CType(e.Control, TextBox)
        AddHandler tb.KeyPress, AddressOf validar_Keypress

    End Sub

    ''' <summary>
    ''' Moves the cursor the way validar_KeyDown decides. Marking Enter as handled stops the grid
    ''' from also moving down a row.
    ''' </summary>
    Private Sub DataGridView_1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView_1.KeyDown

        Dim nFilas As Integer
        Dim nColu As Integer
        Dim elDataGrid As DataGridView

        elDataGrid = CType(sender, DataGridView)

        nFilas = elDataGrid.CurrentCell.RowIndex
        nColu = elDataGrid.CurrentCell.ColumnIndex

        Call validar_KeyDown(nFilas, nColu, e.KeyCode)

        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' A right-click selects the current row and opens the row menu. Its vertical position is
    ''' shifted by the title panel's height, because the point is taken relative to the form.
    ''' </summary>
    Private Sub DataGridView_1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView_1.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            DataGridView_1.Rows(DataGridView_1.CurrentCell.RowIndex).Selected = True
            mnuPop.Show(Me, New Point(e.Location.X, e.Location.Y + panTitulo.Height))
        End If

    End Sub

    Private Sub DataGridView_1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DataGridView_1.Paint
    End Sub


    ''' <summary>
    ''' Reapplies the fixed, locked 0 of the first time cell whenever the form is activated with
    ''' data loaded.
    ''' </summary>
    Private Sub frmDatosMedidas_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If bMeMeto AndAlso DataGridView_1.Rows.Count > 0 Then
            DataGridView_1.Rows(0).Cells("Tiempo").Value = 0
            DataGridView_1.Rows(0).Cells("Tiempo").ReadOnly = True
            DataGridView_1.Rows(0).Cells("Tiempo").Style.BackColor = colorCeldaFija
            DataGridView_1.Rows(0).Cells("Tiempo").Style.SelectionBackColor = colorCeldaFija
            DataGridView_1.Rows(0).Cells("Tiempo").Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor
        End If

    End Sub

    Private Sub frmDatosMedidas_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

        RaiseEvent NoEstoyActivo()

    End Sub

    ''' <summary>
    ''' Every close is cancelled unless cerrarMe allowed it. A close by the user hides the form, so
    ''' it can be shown again with its data intact.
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
    ''' Sets size and position, loads the texts, then builds the grid and checks for Excel.
    ''' cambiaIdioma runs before iniFormu, so the column titles already exist when the grid is
    ''' styled.
    ''' </summary>
    Private Sub frmDatos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Size = New Size(450, 460)
        Me.Location = LocaPorDefecto
        Call cambiaIdioma()

        DataGridView_1.ContextMenuStrip = mnuPop
        Call iniFormu()

    End Sub

    Private Sub lblIndice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIndice_1.Click, lblIndice_3.Click, lblIndice_5.Click
        Dim lblEseLabel As Label
        Dim nIndex As Integer

    End Sub

    Private Sub lblIndice_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblIndice_1.MouseClick, lblIndice_3.MouseClick, lblIndice_5.MouseClick
        Dim lblEseLabel As Label
        Dim nIndex As Integer

        lblEseLabel = CType(sender, Label)
        nIndex = funGene.funMisce.getIndex(lblEseLabel.Name)

        ' Labels with indexes 1, 3 and 5 map to tabs 1, 2 and 3 through (nIndex + 1) \ 2. Example:
        ' index 5 gives (5 + 1) \ 2 = 3.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then RaiseEvent CambiaPesta((nIndex + 1) \ 2)

    End Sub

    Private Sub lblIndice_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIndice_1.MouseEnter, lblIndice_3.MouseEnter, lblIndice_5.MouseEnter
        Dim lblEseLabel As Label

        lblEseLabel = CType(sender, Label)
        lblEseLabel.ForeColor = Color.YellowGreen

    End Sub

    Private Sub lblIndice_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIndice_1.MouseLeave, lblIndice_3.MouseLeave, lblIndice_5.MouseLeave
        Dim lblEseLabel As Label

        lblEseLabel = CType(sender, Label)
        lblEseLabel.ForeColor = Color.DarkBlue

    End Sub

    ''' <summary>
    ''' Asks the host for tab 3.
    ''' </summary>
    Private Sub mnuSal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSal.Click

        RaiseEvent CambiaPesta(3)

    End Sub

    ''' <summary>
    ''' Enables the Edit menu items for the current grid state before the menu opens.
    ''' </summary>
    Private Sub mnuEdi_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdi.DropDownOpening

        Dim bAcumu As Boolean
        Dim bDatos As Boolean
        Dim bSeleRow As Boolean

        ' Copy and cut only apply to the Nivel column. Paste needs a Single stored on the
        ' clipboard by an earlier copy. A grid reloaded while hidden has no current cell until one
        ' is clicked.
        bAcumu = miTabla.Rows.Count > 0 AndAlso DataGridView_1.CurrentCell IsNot Nothing AndAlso DataGridView_1.CurrentCell.ColumnIndex = 2 'Nivel
        bSeleRow = DataGridView_1.Rows.Count > 1 AndAlso DataGridView_1.CurrentCell IsNot Nothing AndAlso DataGridView_1.CurrentCell.RowIndex > 0 _
                   AndAlso DataGridView_1.SelectedRows.Count > 0

        mnuEdiDat_1.Enabled = bAcumu
        mnuEdiDat_2.Enabled = bAcumu
        mnuEdiDat_3.Enabled = Clipboard.ContainsData(GetType(Single).Name)

        ' Removing rows is offered only while the first row is not selected, because the first row
        ' holds time 0.
        mnuEdiInc_0.Enabled = bSeleRow AndAlso Not DataGridView_1.Rows(0).Selected
        mnuEdiInc_1.Enabled = bSeleRow 'Inserta Dato

        mnuEdiSel_1.Enabled = miTabla.Rows.Count > 0
        mnuEdiSel_2.Enabled = mnuEdiSel_1.Enabled

    End Sub

    ''' <summary>
    ''' Handles cut (1), copy (2) and paste (3) on the current row's level. Options 1 and 2 put the
    ''' level on the clipboard as a Single, or clear the clipboard when the level is empty. Options
    ''' 1 and 3 then write the level: empty for a cut, the clipboard value for a paste. Every option
    ''' marks the form as changed, even a copy.
    ''' </summary>
    Private Sub mnuEdiDat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdiDat_3.Click, mnuEdiDat_2.Click, mnuEdiDat_1.Click

        Dim mnuOtro As ToolStripMenuItem
        Dim nOpcio As Integer
        Dim nDato As Integer
        Dim sDato As String
        Dim drEdid As DataRow

        mnuOtro = CType(sender, ToolStripMenuItem)
        If mnuOtro.Name = "" Then Exit Sub


        nOpcio = funGene.funMisce.getIndex(mnuOtro.Name)
        nDato = numDato()
        ' A level cell still being edited is ended first: left open, it wrote its old text back
        ' over the cut or pasted level when the cell was left.
        DataGridView_1.EndEdit()

        ' Options 1 and 2 copy the level.
        If nOpcio < 3 Then
            sDato = miTabla.Rows(nDato - 1).Item("Nivel").ToString

            If Not sDato = "" Then
                Clipboard.SetData(GetType(Single).Name, CSng(sDato))

            Else
                Clipboard.Clear()
            End If
        End If

        ' Only a paste reads the clipboard. Cut reaches the write step with an empty value.
        If nOpcio = 3 AndAlso Clipboard.ContainsData(GetType(Single).Name) Then
            sDato = Clipboard.GetData(GetType(Single).Name).ToString
        Else
            sDato = ""

        End If
        ' Copy changes nothing in the row. Cut and paste write the level and then recompute
        ' drawdown and tick through validaNivel.
        If nOpcio <> 2 Then
            drEdid = miTabla.Rows(nDato - 1)
            drEdid.BeginEdit()
            ' A cut leaves no level: the Single column takes DBNull, not "".
            If sDato = "" Then drEdid.Item("Nivel") = DBNull.Value Else drEdid.Item("Nivel") = sDato
            drEdid.EndEdit()
            Call validaNivel(nDato - 1)

        End If

        bHayCambios = True
        RaiseEvent HeCambiado(Me)

    End Sub

    ''' <summary>
    ''' Option 0 removes the selected rows and option 1 inserts a row before the current one. Both
    ''' run with bMeMeto off so the grid events do not act on the table while it is being changed.
    ''' </summary>
    Private Sub mnuEdiInc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdiInc_1.Click, mnuEdiInc_0.Click

        Dim mnuOtro As ToolStripMenuItem
        Dim nOpcio As Integer
        Dim nDato As Integer
        Dim fAntes As Single
        Dim fDespu As Single
        Dim fEnMedio As Single
        Dim drEdid As DataRow

        mnuOtro = CType(sender, ToolStripMenuItem)
        If mnuOtro.Name = "" Then Exit Sub
        nOpcio = funGene.funMisce.getIndex(mnuOtro.Name)
        If nOpcio = 0 Then 'Elimina Fila
            bMeMeto = False
            ' Rows are visited from the bottom up so removals do not shift rows still to be
            ' visited. Row 0 is never reached, so time 0 always stays.
            For row As Integer = DataGridView_1.Rows.Count - 1 To 1 Step -1
                If DataGridView_1.Rows(row).Selected Then
                    fDespu = DataGridView_1.Rows(row).Cells("Tiempo").Value
                    ' Each selected row is found in the table by its time. Times are unique after
                    ' validaTiempo, and InvariantCulture keeps a dot as the decimal mark in the
                    ' filter expression.
                    drEdid = miTabla.Select("Tiempo = " & fDespu.ToString(System.Globalization.CultureInfo.InvariantCulture))(0)
                    miTabla.Rows.Remove(drEdid)
                End If
            Next
            bMeMeto = True


        Else 'Inserta Fila
            nDato = DataGridView_1.CurrentCell.RowIndex
            ' Inserting before the first or second row is not allowed, so the new time always
            ' falls between two later readings.
            If nDato > 1 Then
                fAntes = DataGridView_1.Rows(nDato - 1).Cells("Tiempo").Value
                fDespu = DataGridView_1.Rows(nDato).Cells("Tiempo").Value
                ' Example: times 2 and 3 give an inserted time of 2.5. Times 2 and 2.01 give
                ' 2.005, rounded to 2.
                fEnMedio = CSng(Math.Round((fAntes + fDespu) / 2, 2))

                ' The row is added only when InterAbierto accepts the midpoint with the two
                ' neighbouring times. Otherwise nothing is inserted, but the form is still marked
                ' changed.
                If InterAbierto(fAntes, fEnMedio, fDespu) Then
                    bMeMeto = False
                    dv_1.AllowNew = True

                    drEdid = miTabla.NewRow
                    drEdid.Item("SN") = False
                    drEdid.Item("Tiempo") = fEnMedio
                    ' InsertAt places the row at the current row's index, which also matches its
                    ' position in the grid because the view is unsorted.
                    miTabla.Rows.InsertAt(drEdid, nDato)
                    dv_1.AllowNew = False
                    bMeMeto = True
                End If

            End If


        End If
        DataGridView_1.Rows(DataGridView_1.CurrentCell.RowIndex).Selected = True
        bHayCambios = True
        RaiseEvent HeCambiado(Me)

    End Sub

    ''' <summary>
    ''' Option 1 selects the current row. The other option selects every row.
    ''' </summary>
    Private Sub mnuEdiSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdiSel_2.Click, mnuEdiSel_1.Click

        Dim mnuOtro As ToolStripMenuItem
        Dim nOpcio As Integer

        mnuOtro = CType(sender, ToolStripMenuItem)

        If mnuOtro.Name = "" Then Exit Sub
        nOpcio = funGene.funMisce.getIndex(mnuOtro.Name)

        If nOpcio = 1 Then
            DataGridView_1.CurrentRow.Selected = True
        Else

            For row As Integer = 0 To miTabla.Rows.Count - 1
                DataGridView_1.Rows(row).Selected = True
            Next
        End If

    End Sub

    ''' <summary>
    ''' Opening Excel is offered only when Excel is available and no workbook is open. Reading back
    ''' or closing is offered only when a workbook is open.
    ''' </summary>
    Private Sub mnuHer_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHer.DropDownOpening

        Dim bExiste As Boolean
        Dim bNoExcell As Boolean

        bExiste = bHayExcel
        bNoExcell = oExcelApli Is Nothing OrElse oExcelApli.ActiveWorkbook Is Nothing

        mnuHerExc_0.Enabled = bExiste AndAlso bNoExcell
        mnuHerExc_1.Enabled = bExiste AndAlso Not bNoExcell
        mnuHerExc_2.Enabled = bExiste AndAlso Not bNoExcell

    End Sub

    ''' <summary>
    ''' Option 0 opens a new workbook, writes titles and data, and shows it. Any failure closes
    ''' Excel again. Option 1 reads the visible sheet back into the grid. Option 2 closes Excel
    ''' without importing. Options 1 and 2 both end with cerrarExcel.
    ''' </summary>
    Private Sub mnuHerExc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHerExc_1.Click, mnuHerExc_2.Click, mnuHerExc_0.Click
        Dim mnuOtro As ToolStripMenuItem
        Dim nOpcio As Integer
        Dim bBuenVal As Boolean
        Dim mySavCursor As Cursor
        Dim sVers As Single
        Dim ex As Exception

        mnuOtro = CType(sender, ToolStripMenuItem)
        If mnuOtro.Name = "" Then Exit Sub

        nOpcio = funGene.funMisce.getIndex(mnuOtro.Name)
        bBuenVal = False

        mySavCursor = Me.Cursor

        Select Case nOpcio

            Case 0

                'Mostrar la hoja Excell

                Me.Cursor = Cursors.WaitCursor
                Try
                    If oExcelApli Is Nothing Then
                        oExcelApli = New Microsoft.Office.Interop.Excel.Application()
                    End If
                    ' A new workbook is added on each open, and its first sheet becomes the one
                    ' used for both export and import.
                    oExcelLibro = oExcelApli.Workbooks.Add
                    oExcelHoja = CType(oExcelLibro.Sheets(1), Microsoft.Office.Interop.Excel.Worksheet)
                    sVers = ToNumber(oExcelApli.Version)

                    Try
                        Call cargaTitulosExcel()
                        bBuenVal = cargaDatosEnExcell()
                        If bBuenVal Then oExcelApli.Visible = True

                    Catch ex
                        cerrarExcel()
                    End Try
                    If bBuenVal Then oExcelApli.Visible = True

                Catch ex
                    cerrarExcel()
                End Try
                Me.Cursor = mySavCursor

            Case 1, 2

                'Capturar datos del EXCELL
                If nOpcio = 1 AndAlso Not oExcelApli Is Nothing Then
                    ' The import runs only while Excel is visible, which is the case once option 0
                    ' has shown the workbook.
                    If oExcelApli.Visible Then
                        ' esto es que estamos inspeccionando el libro. 
                        If sacarDatosDesdeExcel() Then
                            ' After an import, the same Enter handling as a finished edit on the
                            ' last row's notes runs, so a blank row is appended when the last
                            ' imported row is complete.
                            Call validar_KeyDown(DataGridView_1.Rows.Count - 1, 4, 13)
                            bHayCambios = True
                            ' Marcamos la cosa
                            RaiseEvent HeCambiado(Me)
                        Else
                            MsgBox(funGene.APLI_GENE_AVISO88, MsgBoxStyle.Exclamation, funGene.APLI_GENE_ITEM_IMPORTACION)
                        End If
                    End If
                End If

                cerrarExcel()

        End Select

    End Sub

    ''' <summary>
    ''' Enables the row menu for the current selection, with the same rule as the Edit menu:
    ''' removing rows is not offered while the first row is selected.
    ''' </summary>
    Private Sub mnuPop_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuPop.Opening

        Dim bSeleRow As Boolean
        Dim bSeleOpci As Boolean

        'Se selecciona fila cuando estalla cualquier menú
        bSeleRow = DataGridView_1.Rows.Count > 1 AndAlso DataGridView_1.CurrentCell.RowIndex > 0 _
                   AndAlso DataGridView_1.SelectedRows.Count > 0

        bSeleOpci = DataGridView_1.Rows.Count > 1 AndAlso DataGridView_1.CurrentCell.RowIndex = 0 _
                    AndAlso DataGridView_1.CurrentCell.ColumnIndex = 0

        mnuPopInc_0.Enabled = bSeleRow AndAlso Not DataGridView_1.Rows(0).Selected
        mnuPopInc_1.Enabled = bSeleRow
        ToolStripSeparator1.Visible = False

    End Sub

    ''' <summary>
    ''' Forwards the menu choice to mnuEdiInc_Click, passing the matching Edit menu item as the
    ''' sender, since that handler takes its option from the sender's name.
    ''' </summary>
    Private Sub mnuPopInc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopInc_0.Click, mnuPopInc_1.Click

        Dim mnuOtro As ToolStripMenuItem
        Dim nOpcio As Integer

        mnuOtro = CType(sender, ToolStripMenuItem)

        nOpcio = funGene.funMisce.getIndex(mnuOtro.Name)
        Select Case nOpcio
            Case 0
                Call mnuEdiInc_Click(mnuEdiInc_0, e)
            Case 1
                Call mnuEdiInc_Click(mnuEdiInc_1, e)
        End Select

    End Sub

    ''' <summary>
    ''' With option 1, every row that has both a time and a level is ticked. With option 0, every
    ''' row is cleared. The whole operation marks the form as changed.
    ''' </summary>
    Private Sub mnuPopSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopSel_0.Click, mnuPopSel_1.Click

        Dim mnuOtro As ToolStripMenuItem
        Dim nOpcio As Integer

        mnuOtro = CType(sender, ToolStripMenuItem)

        nOpcio = funGene.funMisce.getIndex(mnuOtro.Name)

        For Each drEdid As DataRow In miTabla.Rows
            drEdid.BeginEdit()
            ' The comparison binds before And, so this is (nOpcio = 1) And has time And has level.
            drEdid.Item("SN") = nOpcio = 1 And Not drEdid.Item("Tiempo") Is DBNull.Value And _
                                               Not drEdid.Item("Nivel") Is DBNull.Value
            drEdid.EndEdit()
        Next
        bHayCambios = True
        RaiseEvent HeCambiado(Me)

    End Sub

    ''' <summary>
    ''' Panel hijo de la ventana principal (miPapa), en la posición miOrden y situado en andeAndo.
    ''' </summary>
    Public Sub New(ByVal miPapa As Form, ByVal miOrden As Integer, ByVal andeAndo As System.Drawing.Point)
        InitializeComponent()
        ' Index and Orden both start as the given position. Orden is later passed to
        ' controlValorCampo for each edited cell.
        MdiParent = miPapa
        nIndice = miOrden
        nOrden = miOrden
        pAquiEstoy = andeAndo
    End Sub

End Class
