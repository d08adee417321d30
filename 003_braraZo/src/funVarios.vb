' Handles the Excel export and import side of the program, plus a few UI helpers. The Excel
' routines share the oExcelApli, oExcelLibro and oExcelHoja objects with funDataBase: grid2Excel,
' listaHojasExcel and tabla2Excel close or create that session and fill a sheet, and excel2Tabla
' later reads back the current sheet. Table sheets put field titles in row 1 and data from row 2,
' so the read-back starts at row 2. The file-lookup routines keep the last successful directory in
' a static variable for later calls. The rest captures windows as bitmaps, prints grids, shows
' version lists, loads cursors and picks folders.
Imports System.Runtime.InteropServices
Imports funGene
Imports funGene.funDeclara
Imports funGene.funExtensiones
Imports funGene.funGene
Imports funGene.funDataBase
Imports funGene.funMisce


Public Module funVarios
    ''' <summary>
    ''' Page settings that imprimeTabla passes to the preview dialog. Nothing in this module assigns
    ''' it, so it keeps whatever value other code has given it.
    ''' </summary>
    Public PageSettingsTablas As System.Drawing.Printing.PageSettings


#Region "Copy to Excel"

    ''' <summary>
    ''' Reads the data block of the current shared sheet into DataArray. Its width is the number of
    ''' visible, non-null, non-system fields of esaTablaEx, and its height is the table's row count.
    ''' It returns False, without raising, if there is no session, if the sheet is not named
    ''' nombreHoja, if either size is zero, or on any Excel error.
    ''' </summary>
    Public Function excel2Tabla(ByVal esaTablaEx As clsTabla, ByVal nombreHoja As String, _
                                ByRef DataArray As Object(,)) As Boolean
        ' Coloca los datos de una Hoja de Excel en un array
        ' Ancho, Alto
        Dim bOK As Boolean = False
        If oExcelApli IsNot Nothing Then
            If oExcelLibro IsNot Nothing Then
                If oExcelHoja IsNot Nothing Then
                    ' Only the sheet that is currently held in oExcelHoja is read, and only when
                    ' its name matches exactly. No other sheet of the workbook is looked up.
                    If oExcelHoja.Name = nombreHoja Then
                        Dim nFilas As Integer, nCol As Integer = 0
                        nFilas = esaTablaEx.Filas()
                        ' This uses the same field filter as tabla2Excel's default columns, so the
                        ' width matches a sheet written without bVerNoVisibles.
                        For Each esC As clsCampo In esaTablaEx.misCampos
                            If esC.Visible And Not esC.SoyNulo And Not esC.Sistema Then
                                nCol += 1
                            End If
                        Next
                        If nCol > 0 And nFilas > 0 Then
                            Try
                                ' Row 1 holds the titles, so data spans from row 2 to nFilas+1.
                                ' For example, 3 fields and 10 rows read A2:C11. Value2 of a
                                ' multi-cell range comes back as a 1-based two-dimensional array.
                                Dim oRange1 As Microsoft.Office.Interop.Excel.Range = _
                                           CType(oExcelHoja, Microsoft.Office.Interop.Excel._Worksheet) _
                                           .Range(oExcelHoja.Cells(2, 1), oExcelHoja.Cells(nFilas + 1, nCol))
                                DataArray = oRange1.Value2

                                Try
                                    ' Releases the COM reference to the range. A failed release is
                                    ' ignored so that it doesn't undo the read that already
                                    ' succeeded.
                                    Marshal.ReleaseComObject(oRange1)
                                    oRange1 = Nothing
                                Catch ex As Exception

                                End Try
                                bOK = True
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                End If
            End If
        End If
        Return bOK
    End Function

    ''' <summary>
    ''' Opens a new Excel workbook showing the grid. Column A holds the row headers, row 1 holds the
    ''' visible column headers, and the data starts at B2. Excel is left open and visible for the
    ''' user.
    ''' </summary>
    Public Sub grid2Excel(ByVal elGrid As DataGridView, Optional ByVal bQuitarColumnaEncabeza As Boolean = False)
        Dim nFilas As Integer = elGrid.Rows.Count
        Dim nColums As Integer = elGrid.Columns.Count
        ' Ancho, Alto
        Dim DataArray(,) As Object
        Dim oRange As Microsoft.Office.Interop.Excel.Range
        Dim valor As Object
        Dim vDouble As Double
        Dim ColorTitles As System.Drawing.Color = System.Drawing.Color.LightYellow
        Dim ColorColumnHeader As System.Drawing.Color = System.Drawing.Color.LightSkyBlue

        Dim i, k, j, nCol As Integer


        ' Any previous shared session is closed first, so each call starts in a fresh Excel
        ' instance and workbook.
        If funDataBase.oExcelApli IsNot Nothing Then : funDataBase.cerrarExcel() : End If

        oExcelApli = New Microsoft.Office.Interop.Excel.Application
        oExcelLibro = oExcelApli.Workbooks.Add
        oExcelHoja = oExcelLibro.Sheets(1)

        ' The grid's Tag becomes the sheet name and is also written into A1. A Tag of Nothing
        ' makes ToString fail here.
        oExcelHoja.Name = elGrid.Tag.ToString

        ' Copiamos los Titulos de las Columnas
        i = 0
        ' Only visible columns get a header, and i counts them. This count replaces the initial
        ' nColums, which was the total number of columns.
        For Each esCol As DataGridViewColumn In elGrid.Columns
            If esCol.Visible Then
                i += 1
                oRange = oExcelHoja.Cells(1, i + 1)
                oRange.Value2 = esCol.HeaderText
            End If
        Next
        nColums = i

        ' Nombramos los Titulos de Filas y Columnas
        oRange = oExcelHoja.Cells(1, 1)
        oRange.EntireRow.RowHeight = elGrid.ColumnHeadersHeight
        oRange.EntireRow.Font.Bold = True
        oRange.EntireRow.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
        oRange.EntireRow.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignJustify
        ' Titles are coloured from B1 to the last visible column, which leaves A1 for the corner
        ' cell.
        oRange = CType(oExcelHoja, Microsoft.Office.Interop.Excel._Worksheet).Range(oExcelHoja.Cells(1, 2), oExcelHoja.Cells(1, nColums + 1))
        oRange.Interior.Color = System.Drawing.ColorTranslator.ToOle(ColorTitles)
        oRange.BorderAround(, Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)

        i = 0
        ' Each grid row's header value goes in column A, one row below its data index, because row
        ' 1 holds the titles.
        For Each esRow As System.Windows.Forms.DataGridViewRow In elGrid.Rows
            i += 1
            oRange = oExcelHoja.Cells(i + 1, 1)
            oRange.Value2 = esRow.HeaderCell.Value
        Next
        oRange = oExcelHoja.Cells(1, 1)
        ' The column width is the row-header pixel width divided by 5 with integer division. For
        ' example, 41 pixels gives a width of 8.
        oRange.EntireColumn.ColumnWidth = elGrid.RowHeadersWidth \ 5
        oRange.EntireColumn.Font.Bold = True
        oRange.EntireColumn.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
        oRange.EntireColumn.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignJustify
        oRange = CType(oExcelHoja, Microsoft.Office.Interop.Excel._Worksheet).Range(oExcelHoja.Cells(2, 1), oExcelHoja.Cells(nFilas + 1, 1))
        oRange.Interior.Color = System.Drawing.ColorTranslator.ToOle(ColorColumnHeader)
        oRange.BorderAround(, Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)

        ' The corner cell shows the sheet name over a patterned grey-on-white fill.
        oRange = oExcelHoja.Cells(1, 1)
        oRange.Value2 = oExcelHoja.Name
        oRange.Interior.Pattern = Microsoft.Office.Interop.Excel.XlPattern.xlPatternUp
        oRange.Interior.PatternColor = System.Drawing.ColorTranslator.ToOle(Color.LightGray)
        oRange.Interior.Color = System.Drawing.ColorTranslator.ToOle(Color.White)

        ' Recorremos el Grid
        ReDim DataArray(nFilas - 1, nColums - 1)
        ' i and k both count grid rows. j counts only visible columns and sets the array column,
        ' while nCol counts every column so that Cells(nCol) still points at the right grid cell
        ' when hidden columns are skipped.
        i = 0 : k = 0
        For Each esRow As System.Windows.Forms.DataGridViewRow In elGrid.Rows
            j = 0 : nCol = 0
            For Each esCol As DataGridViewColumn In elGrid.Columns
                If esCol.Visible Then
                    Try
                        valor = elGrid.Rows(k).Cells(nCol).Value
                        ' Numeric-looking values are stored as Double so that Excel receives
                        ' numbers. Everything else is passed through as it is.
                        If IsNumeric(valor) Then
                            vDouble = valor
                            DataArray(i, j) = vDouble
                        Else
                            DataArray(i, j) = valor
                        End If
                    Catch ex As Exception
                        ' If a cell can't be read or converted, it is left blank instead of
                        ' stopping the export.
                        DataArray(i, j) = ""
                    End Try
                    j += 1
                End If
                nCol += 1
            Next
            i += 1 : k += 1
        Next esRow
        ' The whole block is written in one assignment. For example, 5 rows and 3 visible columns
        ' fill B2:D6.
        oRange = CType(oExcelHoja, Microsoft.Office.Interop.Excel._Worksheet).Range(oExcelHoja.Cells(2, 2), oExcelHoja.Cells(nFilas + 1, nColums + 1))
        oRange.Value2 = DataArray
        oRange.BorderAround(, Microsoft.Office.Interop.Excel.XlBorderWeight.xlHairline, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)

        ' Deleting column A removes the row headers and the corner cell, and the data moves one
        ' column to the left.
        If bQuitarColumnaEncabeza Then
            oRange = oExcelHoja.Cells(1, 1)
            oRange.EntireColumn.Delete()
        End If

        Try
            Marshal.ReleaseComObject(oRange)
            oRange = Nothing
        Catch ex As Exception

        End Try


        ' The session stays in the shared fields, so later calls such as tabla2Excel or
        ' cerrarExcel can act on it.
        oExcelApli.Visible = True

    End Sub

    ''' <summary>
    ''' Returns the sheet names of a workbook in Excel's own 1-based order. Any failure gives an
    ''' empty list, and cerrarExcel is called in every case, so no workbook is left in the shared
    ''' fields.
    ''' </summary>
    Public Function listaHojasExcel(ByVal elArchivoXLS As clsArchivo) As List(Of String)
        Dim lista As New List(Of String)
        Dim k As Integer
        Dim suHoja As Microsoft.Office.Interop.Excel.Worksheet

        Try
            If oExcelApli IsNot Nothing Then : funDataBase.cerrarExcel() : End If
            oExcelApli = New Microsoft.Office.Interop.Excel.Application

            oExcelLibro = oExcelApli.Workbooks.Open(elArchivoXLS.NombreCompleto)
            If oExcelLibro.Sheets.Count > 0 Then
                ' Sheets are indexed from 1 to Count, as Excel's collection requires.
                For k = 1 To oExcelLibro.Sheets.Count
                    suHoja = oExcelLibro.Sheets(k)
                    lista.Add(suHoja.Name)
                Next
            End If
        Catch ex As Exception
            ' A partial list is discarded, so callers see either every name or none.
            lista.Clear()
        End Try
        funDataBase.cerrarExcel()
        Return lista
    End Function

    ''' <summary>
    ''' Puts a table on the next sheet of the shared workbook and names that sheet from nombreHoja.
    ''' On success it shows Excel, activates the sheet and returns the name that was finally used
    ''' through nombreHoja.
    ''' </summary>
    Public Function tabla2Excel(ByVal esaTablaEx As clsTabla, _
                                ByRef nombreHoja As String, _
                                Optional ByVal bVerNoVisibles As Boolean = False, _
                                Optional ByVal bIncluirNombreCampo As Boolean = False) As Boolean
        ' This is the 1-based index of the last sheet used. It survives between calls, so repeated
        ' exports fill sheets 1, 2, 3 and so on of the same workbook, and it resets to 0 whenever
        ' a new workbook is created.
        Static hojaGlobal As Integer = 0
        Dim sNombreHoja As String
        Dim nLong As Integer

        Dim bTienesqueSerUnico As Boolean

        '-- Verificar el estado de la creacion
        If oExcelApli IsNot Nothing Then
            ' An existing session that is not visible is closed, so the export starts over in a
            ' new application and workbook.
            If Not oExcelApli.Visible Then
                funDataBase.cerrarExcel()
            End If
        End If

        If oExcelApli Is Nothing Then
            oExcelApli = New Microsoft.Office.Interop.Excel.Application
        End If

        If oExcelLibro Is Nothing Then
            oExcelLibro = oExcelApli.Workbooks.Add
            hojaGlobal = 0
        End If

        ' If the index passes the number of existing sheets, one sheet is appended at the end and
        ' the index is moved to the new last sheet.
        hojaGlobal += 1
        ' creación de todas loas hojas que se necesiten
        If hojaGlobal > oExcelLibro.Sheets.Count Then
            oExcelLibro.Sheets.Add(After:=oExcelLibro.Sheets(oExcelLibro.Sheets.Count))
            hojaGlobal = oExcelLibro.Sheets.Count
        End If
        oExcelHoja = oExcelLibro.Sheets(hojaGlobal)

        ' Sheet names are limited to 31 characters. An empty name becomes the generic data label,
        ' and a longer name keeps its last 30 characters behind a "_". For example, a 40-character
        ' name becomes "_" followed by characters 11 to 40.
        sNombreHoja = nombreHoja.Trim()


        nLong = sNombreHoja.Length
        If nLong = 0 Then
            sNombreHoja = APLI_GENE_ITEM_DATOS.ToUpperFirst
        ElseIf nLong > 31 Then
            sNombreHoja = "_" & sNombreHoja.Substring(nLong - 30)
        End If
        bTienesqueSerUnico = False
        ' Renaming is retried until Excel accepts the name. Each failure adds "_1" and applies the
        ' length rule again, so "Datos" becomes "Datos_1" and then "Datos_1_1".
        Do
            Try
                oExcelHoja.Name = sNombreHoja
                bTienesqueSerUnico = True
            Catch ex As Exception
                sNombreHoja &= "_1"
                nLong = sNombreHoja.Length
                If nLong = 0 Then
                    sNombreHoja = APLI_GENE_ITEM_DATOS.ToUpperFirst
                ElseIf nLong > 31 Then
                    sNombreHoja = "_" & sNombreHoja.Substring(nLong - 30)
                End If
            End Try
        Loop Until bTienesqueSerUnico

        ' The actual fill is done by the overload that takes a worksheet. Excel is shown only if
        ' that fill succeeded.
        If tabla2Excel(esaTablaEx, oExcelHoja, bVerNoVisibles, bIncluirNombreCampo) Then
            oExcelApli.Visible = True
            oExcelHoja.Activate()
            nombreHoja = oExcelHoja.Name
            Return True
        End If
        Return False

    End Function
    ''' <summary>
    ''' Writes titles to row 1 and the table rows from row 2 on the given sheet. A column is written
    ''' for each field that is visible (or any field when bVerNoVisibles is set) and is neither null
    ''' nor a system field. Errors are shown in a message box and return False.
    ''' </summary>
    Public Function tabla2Excel(ByVal esaTablaEx As clsTabla, ByVal esaHojaX As Microsoft.Office.Interop.Excel.Worksheet, Optional ByVal bVerNoVisibles As Boolean = False, _
                                Optional ByVal bIncluirNombreCampo As Boolean = False) As Boolean
        Dim bOK As Boolean
        Dim DataArray(,) As Object
        Dim ArrayCampos As New Collections.ArrayList

        bOK = False
        Dim esC As clsCampo
        Dim nCol, nFila As Integer

        Dim txt As String
        Dim valor As Object
        Dim oRange As Microsoft.Office.Interop.Excel.Range
        Try

            ' por columnas entre esC,
            nCol = 0
            For Each esC In esaTablaEx.misCampos
                ' The title is the field name when bIncluirNombreCampo is set. Otherwise grid
                ' fields use their title with "|" replaced by spaces, and other fields use their
                ' alias.
                If (esC.Visible Or bVerNoVisibles) And Not esC.SoyNulo And Not esC.Sistema Then
                    If bIncluirNombreCampo Then
                        txt = esC.Nombre
                    Else
                        If TypeOf esC Is clsCampoGrid Then
                            txt = CType(esC, clsCampoGrid).Titulo
                            txt = txt.Replace("|", "   ")
                        Else
                            txt = esC.MiAlias
                        End If
                    End If

                    oRange = esaHojaX.Cells(1, nCol + 1)
                    oRange.Value2 = txt
                    ' The fields are kept in column order, so that the data loop below reads
                    ' exactly the same columns as the headers.
                    ArrayCampos.Add(esC)
                    nCol += 1
                End If
            Next
            ' These two lines make the title row bold and centred across all the written columns.
            CType(esaHojaX, Microsoft.Office.Interop.Excel._Worksheet).Range(esaHojaX.Cells(1, 1), esaHojaX.Cells(1, nCol)).Font.Bold = True
            CType(esaHojaX, Microsoft.Office.Interop.Excel._Worksheet).Range(esaHojaX.Cells(1, 1), esaHojaX.Cells(1, nCol)).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter

            nFila = esaTablaEx.Filas()
            ' The array is zero-based, with rows by fields. Each row reads its value from the
            ' table by field name.
            ReDim DataArray(nFila - 1, nCol - 1)
            For i As Integer = 0 To nFila - 1
                Dim j As Integer = 0
                For Each esC In ArrayCampos
                    valor = esaTablaEx.valor(i, esC.Nombre)
                    If valor IsNot Nothing Then
                        ' Only fields whose OLE DB type maps to String get the prefix. A Nothing
                        ' value is left as Nothing and gives an empty cell.
                        If funDataBase.TipoOleDB2TipoSystem(esC.TipoOleDB) = System.Type.GetType("System.String") Then
                            valor = "'" & valor.ToString ' Para que no le ponga el formato propio de Excel
                        End If
                    End If

                    DataArray(i, j) = valor
                    j += 1
                Next
            Next
            ' The data range starts at A2. For example, 4 columns and 20 rows fill A2:D21.
            oRange = CType(esaHojaX, Microsoft.Office.Interop.Excel._Worksheet).Range(esaHojaX.Cells(2, 1), esaHojaX.Cells(nFila + 1, nCol))
            oRange.Value2 = DataArray

            Try
                Marshal.ReleaseComObject(oRange)
                oRange = Nothing
            Catch ex As Exception

            End Try

            bOK = True
        Catch ex As Exception
            MessageBox.Show(APLI_GENE_AVISO33 & " - " & ex.Message)
        End Try

        Return bOK

    End Function

#End Region


#Region " Varios "


    ''' <summary>
    ''' Makes sure a database connection is available and returns whether one is. If bCambiarConex
    ''' is set, or if there is no live connection, the connection dialog is shown, and miConexionBDA
    ''' is replaced only when the user accepts.
    ''' </summary>
    Public Function conexionBDA(ByRef miConexionBDA As clsConexBD, ByVal bCambiarConex As Boolean) As Boolean
        Dim frmC As frmProConexBD
        Dim halaHay As Integer
        Dim bOK As Boolean = False

        If bCambiarConex Then
            halaHay = 0
        Else
            ' A Nothing connection counts as not connected.
            halaHay = If(miConexionBDA Is Nothing, 0, If(miConexionBDA.HayConexion, 1, 0))
        End If
        ' The integer is converted to Boolean, with 0 giving False and 1 giving True.
        bOK = halaHay

        If Not bOK Then
            ' The dialog starts from the current connection object, which may be Nothing.
            frmC = New frmProConexBD(miConexionBDA, False, "es-ES", False)
            bOK = (frmC.ShowDialog = Windows.Forms.DialogResult.OK)
            If bOK Then
                miConexionBDA = frmC.Conexion
            End If
            frmC.Close()
            frmC.Dispose()
        End If
        Return bOK

    End Function

    ''' <summary>
    ''' Esta función localiza el archivo o archivos que son pasados por referencia,
    ''' Si y solo si sPath tiene Información comprobará que está en esa ruta y en ningún otro lado
    ''' </summary>
    ''' <param name="sPath">Path donde se buscará (Si se especifica la primera vez)</param>
    ''' <param name="sArchi">Primer archivo donde se le asigna el directorio encontrado</param>
    ''' <param name="sExt">Extensión del archivo</param>
    ''' <param name="sFiltro">Filtro para la búsqueda del archivo</param>
    ''' <returns>
    ''' 0 - No existe la primera vez / 1 Decide el usuario / 2 Existe
    ''' </returns>
    ''' <remarks>
    ''' Se mantendrá una variable estática privada, que marcará el último directorio donde se ha seleccionado
    ''' </remarks>
    Public Function fExisteArchi(ByRef sPath As String, ByRef sArchi As String, _
                                 ByRef sExt As String, ByVal sFiltro As String) As Byte
        ' Builds "path\name" and adds ".ext" only when an extension is given, then searches with
        ' the object overload using no origin directory. Only when that search returns 2 are the
        ' found path, name and extension written back into the ByRef arguments.
        Dim sPompa As String = sPath & "\" & sArchi
        If sExt <> "" Then : sPompa = sPompa & "." & sExt : End If

        Dim esA As New clsArchivo(sPompa, "", "", sFiltro)
        Dim nRes As Byte = fExisteArchi(esA, "")
        If nRes = 2 Then
            sPompa = esA.NombreCompleto
            sPath = esA.PathArchivo()
            sArchi = esA.NombreArchivo()
            sExt = esA.ExtensionArchivo()
        End If
        Return nRes
    End Function

    ''' <summary>
    ''' Search order: the name as given, the same path on the current drive, the current or sDirOri
    ''' directory, the whole tree under sDirOri (or the file's path), then DirGene, and finally the user. The
    ''' first hit returns 2. oArchivo changes only on 2.
    ''' </summary>
    Public Function fExisteArchi(ByRef oArchivo As clsArchivo, Optional ByVal sDirOri As String = "") As Byte
        ' 0 - No existe la primera vez
        ' 1 - Decide el Usuario
        ' 2 - Existe
        Static DirGene As String = ""
        Dim oArchivoX As New clsArchivo
        Dim NombreArchivo As String
        Dim nLargo As Integer
        Dim esDirOri As String
        Dim nRes As Byte

        ' The working directory is saved here so that it can be restored after the file dialog.
        esDirOri = dirActual()
        ' The search works on a clone, so the caller's object changes only at Salida, and only
        ' when the file is found.
        oArchivoX = oArchivo.clonaClase()

        If oArchivoX.NombreCompleto <> "" Then
            If buscaDir(oArchivoX.NombreCompleto, FileAttribute.Normal) <> "" Then
                nRes = 2
                GoTo Salida
            End If
        End If

        If oArchivoX.DiscoArchivo <> "" Then
            NombreArchivo = CurDir()
            nLargo = InStr(CurDir(), ":")
            If nLargo > 0 Then
                ' This keeps the drive letter of the current directory and replaces the first
                ' character of the full name. For example, CurDir "D:\work" and "C:\data\a.txt"
                ' give InStr = 2 and the path "D:\data\a.txt".
                oArchivoX.NombreCompleto = NombreArchivo.Substring(0, nLargo - 1) & oArchivoX.NombreCompleto.Substring(1)
                If buscaDir(oArchivoX.NombreCompleto, FileAttribute.Normal) <> "" Then
                    nRes = 2
                    GoTo Salida
                End If
            End If
        End If

        Try
            'Buscar en Directorio Actual o Especificado
            NombreArchivo = oArchivoX.NombreArchivoExtension
            ' With no sDirOri, dirActual() is joined directly to the file name. With an sDirOri,
            ' Path.Combine supplies the separator.
            If sDirOri = "" Then
                oArchivoX.NombreCompleto = dirActual() & NombreArchivo
            Else
                oArchivoX.NombreCompleto = IO.Path.Combine(sDirOri, NombreArchivo)
            End If
            If buscaDir(oArchivoX.NombreCompleto, FileAttribute.Normal) <> "" Then
                nRes = 2
                GoTo Salida
            End If

            ' Mirar Toda el Arbol
            NombreArchivo = If(sDirOri = "", oArchivo.PathArchivo, sDirOri)
            Dim sDir As System.IO.DirectoryInfo
            Dim rDir() As System.IO.FileInfo
            sDir = New System.IO.DirectoryInfo(NombreArchivo)
            ' Subfolders are searched recursively and the first match found is used. If the folder
            ' is missing or inaccessible, the exception is swallowed and the search moves on to
            ' DirGene.
            rDir = sDir.GetFiles(oArchivoX.NombreArchivoExtension, System.IO.SearchOption.AllDirectories)
            If rDir.Length > 0 Then
                NombreArchivo = rDir(0).FullName()
                oArchivoX.NombreCompleto = NombreArchivo
                If buscaDir(oArchivoX.NombreCompleto, FileAttribute.Normal) <> "" Then
                    nRes = 2
                    GoTo Salida
                End If
            End If

        Catch ex As Exception

        End Try

        'Si No lo encuentra hasta ahora
        If oArchivoX.NombreArchivoExtension <> "" AndAlso DirGene <> "" Then
            ' DirGene is the directory where the last file was found. It ends with a separator
            ' because it comes from PathBarra.
            oArchivoX.NombreCompleto = DirGene & oArchivoX.NombreArchivoExtension
            If buscaDir(oArchivoX.NombreCompleto, FileAttribute.Normal) <> "" Then
                nRes = 2
                GoTo Salida
            End If
        End If

        'Preguntar la Ruta buscando
        Dim miForm As frmArchivo
        Dim nResDialogo As DialogResult

        ' The dialog starts from the caller's original object. OK gives 2, Abort gives 0 and any
        ' other result gives 1.
        miForm = New frmArchivo(oArchivo, True, 0, sDirOri)
        nResDialogo = miForm.ShowDialog
        If nResDialogo = Windows.Forms.DialogResult.OK Then
            oArchivoX.NombreCompleto = miForm.Archivo.NombreCompleto
            nRes = 2
        ElseIf nResDialogo = Windows.Forms.DialogResult.Abort Then
            nRes = 0
        Else
            nRes = 1
        End If
        miForm.Dispose()
        ' The directory is restored only on the dialog path, because earlier hits jump straight to
        ' Salida.
        ChDir(esDirOri)
Salida:
        ' A hit saves its folder for later calls and copies the full name into the caller's
        ' object.
        If nRes = 2 Then
            DirGene = oArchivoX.PathBarra
            oArchivo.NombreCompleto = oArchivoX.NombreCompleto
        End If
        Return nRes

    End Function

    ''' <summary>
    ''' Rutina que calcula el FormToImagen de un objeto FORM.
    ''' </summary>
    ''' <param name="miFormu">Formulario origen del copiado</param>
    ''' <returns>La imagen (Bitmap) que ha copiado del form</returns>
    ''' <remarks></remarks>
    Function FormToImagen(ByVal miFormu As Form) As Bitmap

        ' Renders the form into a 24-bit bitmap through a memory DC and PrintWindow, and shows the
        ' wait cursor while it does so. The screen DC is used only to create the compatible memory
        ' DC and is released straight away.
        Dim myBmpInfo As Win32APICall.BITMAPINFOHEADER
        Dim miCursor As System.Windows.Forms.Cursor = Cursor.Current

        Cursor.Current = Cursors.WaitCursor

        Dim hdcDest As IntPtr
        Dim hbmDest As IntPtr
        Dim holdBmp As IntPtr
        Dim elForm As IntPtr
        Dim escritoMedio As Bitmap
        Dim myHdc As IntPtr

        elForm = miFormu.Handle
        myHdc = Win32APICall.GetDC(IntPtr.Zero)
        hdcDest = Win32APICall.CreateCompatibleDC(myHdc)
        Win32APICall.ReleaseDC(IntPtr.Zero, myHdc)
        myBmpInfo.biBitCount = 24
        myBmpInfo.biClrImportant = 0
        myBmpInfo.biClrUsed = 0
        myBmpInfo.biCompression = 0
        ' 40 is the size of BITMAPINFOHEADER. A positive height gives a bottom-up DIB, and
        ' compression 0 means uncompressed RGB.
        myBmpInfo.biSize = 40
        myBmpInfo.biHeight = miFormu.Height
        myBmpInfo.biPlanes = 1
        myBmpInfo.biSizeImage = 0
        myBmpInfo.biWidth = miFormu.Width
        myBmpInfo.biXPelsPerMeter = 0
        myBmpInfo.biYPelsPerMeter = 0
        hbmDest = Win32APICall.CreateDIBSection(hdcDest, myBmpInfo, 0, _
        IntPtr.Zero, IntPtr.Zero, 0)
        holdBmp = Win32APICall.SelectObject(hdcDest, hbmDest)
        ' The whole bitmap is painted with a fixed raster operation before PrintWindow draws into
        ' it, so any pixels the window leaves alone still have a set value.
        Win32APICall.PatBlt(hdcDest, 0, 0, miFormu.Width, miFormu.Height, &HFF0062)
        Win32APICall.PrintWindow(elForm, hdcDest, 0)
        ' The original bitmap is put back into the DC before the DIB is converted. After that, the
        ' memory DC and the DIB are deleted, and only the managed Bitmap is returned.
        Win32APICall.SelectObject(hdcDest, holdBmp)
        escritoMedio = System.Drawing.Image.FromHbitmap(hbmDest)
        Win32APICall.DeleteDC(hdcDest)
        Win32APICall.DeleteObject(hbmDest)
        Cursor.Current = miCursor

        Return escritoMedio
    End Function

    ''' <summary>
    ''' This is the same capture as FormToImagen, but sized to the control and taken from the
    ''' control's own window handle.
    ''' </summary>
    Function ControlToImagen(ByVal elControl As Control) As Bitmap
        Dim myBmpInfo As Win32APICall.BITMAPINFOHEADER
        Dim miCursor As System.Windows.Forms.Cursor = Cursor.Current

        Cursor.Current = Cursors.WaitCursor

        Dim hdcDest, hbmDest, holdBmp, elControlH, myHdc As IntPtr
        Dim escritoMedio As Bitmap

        elControlH = elControl.Handle
        myHdc = Win32APICall.GetDC(IntPtr.Zero)
        hdcDest = Win32APICall.CreateCompatibleDC(myHdc)
        Win32APICall.ReleaseDC(IntPtr.Zero, myHdc)
        myBmpInfo.biBitCount = 24
        myBmpInfo.biClrImportant = 0
        myBmpInfo.biClrUsed = 0
        myBmpInfo.biCompression = 0
        myBmpInfo.biSize = 40
        myBmpInfo.biHeight = elControl.Height
        myBmpInfo.biPlanes = 1
        myBmpInfo.biSizeImage = 0
        myBmpInfo.biWidth = elControl.Width
        myBmpInfo.biXPelsPerMeter = 0
        myBmpInfo.biYPelsPerMeter = 0
        hbmDest = Win32APICall.CreateDIBSection(hdcDest, myBmpInfo, 0, _
        IntPtr.Zero, IntPtr.Zero, 0)
        holdBmp = Win32APICall.SelectObject(hdcDest, hbmDest)
        Win32APICall.PatBlt(hdcDest, 0, 0, elControl.Width, elControl.Height, &HFF0062)
        Win32APICall.PrintWindow(elControlH, hdcDest, 0)
        Win32APICall.SelectObject(hdcDest, holdBmp)
        escritoMedio = System.Drawing.Image.FromHbitmap(hbmDest)
        Win32APICall.DeleteDC(hdcDest)
        Win32APICall.DeleteObject(hbmDest)
        Cursor.Current = miCursor

        Return escritoMedio

    End Function

    ''' <summary>
    ''' Default and Stretch share the value 0, so they can't be told apart once stored.
    ''' </summary>
    Public Enum DGVHeaderImageAlignments
        [Default] = 0
        Stretch = 0
        Tile = 5
        FillCell = 1
        SingleLeft = 3
        SingleRight = 4
        SingleCentered = 2
    End Enum

    ''' <summary>
    ''' Builds a print document from the grid, named after the table title, and shows it in a
    ''' preview that uses PageSettingsTablas. It prints only when the preview returns OK. Errors are
    ''' shown in a message box and give False.
    ''' </summary>
    Public Function imprimeTabla(ByVal miGrid As ctlDataGrid) As Boolean
        Try
            Dim esteDocumento As New ctlDataGridPrintDocument(miGrid, -1)
            esteDocumento.DocumentName = APLI_GENE_ITEM_TABLA.ToUpperFirst & " " & miGrid.TablaEx.Titulo
            esteDocumento.PrinterSettings = clsSetupImpresion.PrinterSettings()

            Dim oVistaPre As New ctlVistaPrevia(PageSettingsTablas, False)
            oVistaPre.Document = esteDocumento
            If oVistaPre.ShowDialog() = DialogResult.OK Then
                esteDocumento.Print()
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(APLI_GENE_AVISO35 & " - " & ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Rutina que coloca el control de versiones de las aplicaciones que se estén utilizando
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub muestraControlVersiones(ByVal miFormu As Form)
        ' Builds an RTF text with one line for each entry from controlVersiones and shows it
        ' modally over miFormu. Each entry's oDato must be a vCampos whose sCampo and sAlias fill
        ' the version and date columns.
        Dim esaLista As List(Of vTipoDuploObjeto) = controlVersiones()
        Dim esaMuestra As frmNotasPlus
        ' The window height grows by 20 for each entry, on top of a base of 50. For example, 3
        ' entries give 110.
        Dim nLong As Integer = 50 + 20 * esaLista.Count()
        Dim nRes As DialogResult
        Dim esteCampo As vCampos
        Dim esteTexto As String = ""
        ' This header sets up the font and colour tables. Colour index 4 (cf4) is used below for
        ' the application name.
        esteTexto = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
        esteTexto &= "\uc1\pard\f0\fs20\cf0\ql \par"
        For Each elTipo As vTipoDuploObjeto In esaLista
            esteCampo = CType(elTipo.oDato, vCampos)
            ' The name is upper-cased and padded to 30, and the version and date are each centred
            ' in 10, so that the Courier New columns line up.
            esteTexto &= "\pard\ql\tab {\b " & APLI_GENE_ITEM_APLICACION.ToUpperFirst & " } : {\cf4 " & elTipo.sCadena.ToUpper.PadFillLeft(30) & " }{\b " & _
                APLI_GENE_ITEM_VERSION.ToUpperFirst & " } : " & esteCampo.sCampo.PadFillCenter(10) & "{\b " & _
                APLI_GENE_ITEM_FECHA.ToUpperFirst & " } : " & esteCampo.sAlias.PadFillCenter(10) & " \par "
        Next
        esteTexto &= "}"

        esaMuestra = New frmNotasPlus
        esaMuestra.Titulo = APLI_GENE_ROTU_LISTAAPLI
        esaMuestra.Texto = esteTexto
        esaMuestra.Ventana = New Rectangle(30, 30, 780, nLong)
        esaMuestra.VentanaTexto = New Rectangle(10, 10, 780, nLong)

        nRes = esaMuestra.ShowDialog(owner:=miFormu)
        If nRes = Windows.Forms.DialogResult.OK Then

        End If
        esaMuestra.Close()
        esaMuestra.Dispose()

    End Sub

    ''' <summary>
    ''' Maps a code to a cursor. 0 gives Arrow, and 1 to 4 load custom cursors from resources, each
    ''' with a built-in fallback if its resource is missing. Any other code gives the default
    ''' cursor.
    ''' </summary>
    Public Function queCursor(ByVal nnn As Integer) As System.Windows.Forms.Cursor
        Dim poCursor As System.Windows.Forms.Cursor = Cursors.Default
        Dim esaImag() As Byte
        Dim esaStream As System.IO.MemoryStream
        Select Case nnn
            Case 0 : poCursor = Cursors.Arrow
            Case 1
                esaImag = My.Resources.Cur_LupaMas
                If esaImag IsNot Nothing Then
                    esaStream = New System.IO.MemoryStream(esaImag)
                    poCursor = New Cursor(esaStream)
                Else
                    poCursor = Cursors.Cross
                End If
            Case 2
                esaImag = My.Resources.Cur_LupaMenos
                If esaImag IsNot Nothing Then
                    esaStream = New System.IO.MemoryStream(esaImag)
                    poCursor = New Cursor(esaStream)
                Else
                    poCursor = Cursors.Cross
                End If
            Case 3
                esaImag = My.Resources.Cur_Info
                If esaImag IsNot Nothing Then
                    esaStream = New System.IO.MemoryStream(esaImag)
                    poCursor = New Cursor(esaStream)
                Else
                    poCursor = Cursors.IBeam
                End If
            Case 4
                esaImag = My.Resources.Cur_Mover
                If esaImag IsNot Nothing Then
                    esaStream = New System.IO.MemoryStream(esaImag)
                    poCursor = New Cursor(esaStream)
                Else
                    poCursor = Cursors.Hand
                End If
        End Select

        Return poCursor

    End Function

    ''' <summary>
    ''' Shows a folder picker that starts at sDirOriginal. It returns "" when the user cancels or
    ''' chooses nothing, and otherwise returns the chosen path with a trailing backslash.
    ''' </summary>
    Public Function seleccionDirectorio(ByVal sDirOriginal As String) As String
        Dim nRes As DialogResult
        Dim enr As FolderBrowserDialog
        enr = New FolderBrowserDialog
        With enr
            .SelectedPath = sDirOriginal
            nRes = .ShowDialog()
            If nRes = DialogResult.Cancel Then Return ""
            If nRes <> DialogResult.OK Or .SelectedPath = "" Then Return ""
            sDirOriginal = .SelectedPath
            ' A trailing "\" is added when missing, so "C:\Datos" becomes "C:\Datos\" and callers
            ' can append file names directly.
            If sDirOriginal.Substring(sDirOriginal.Length - 1, 1) <> "\" Then sDirOriginal += "\"
        End With
        Return sDirOriginal

    End Function

#End Region

End Module
