' Shows one time series as an editable grid of row number, date and value, and writes the edits
' back to that series. On load, the grid's Tag names a DataTable that cargaSerie2Tabla fills from
' the series and actualizaTabla binds through a sorted DataView. Menu handlers then edit the Valor
' strings, and SerieGuardar rebuilds a 1-based Single vector from them for insertarDatosVector. An
' optional Excel round trip exports to a "Datos" sheet, reads columns 2 and 3 back into a new
' series, and releases the COM objects in cerrarExcel. The bEstadilloModificado, bCerrarForm and
' HayCambios flags decide whether closing asks to save and which DialogResult is returned.
Imports funGene.funDeclara, funGene.funMates, funGene.funCadenas, funGene.funMisce, funGene.funValidaTeclas
Imports System.Drawing.Printing
Imports funSuiteCH.modDeclarados
Imports funGene
Imports braraZo.PrintDGV
Imports braraZo.funParaDataGridView

Public Class frmEstadillo
    Private miDataSet As DataSet
    Private miTabla As DataTable
    ''' <summary>
    ''' Default view of miTabla, sorted by ID; the grid binds to it and numDato reads the current
    ''' row through its CurrencyManager.
    ''' </summary>
    Private dv_1 As DataView
    Private miSerie As clsSerieDatosTempo
    ''' <summary>
    ''' Start date handed to the series on save and used for the first row added to an empty table;
    ''' an Excel import replaces it with the imported series' start.
    ''' </summary>
    Private miFechaIni As Date
    ''' <summary>
    ''' Text of the cell when editing began, compared in CellEndEdit to detect a real change.
    ''' </summary>
    Private sTexto As String
    Private _soloLectura As Boolean
    Private PageSettingsTablas As PageSettings
    ''' <summary>
    ''' True when the grid differs from the last saved state; it drives the save prompt on close and
    ''' the Save menu item.
    ''' </summary>
    Private bEstadilloModificado As Boolean
    ''' <summary>
    ''' Set only once closing has been confirmed, so FormClosing stops re-prompting.
    ''' </summary>
    Private bCerrarForm As Boolean
    ''' <summary>
    ''' Stays False until Load finishes, so filling the grid is not counted as user edits.
    ''' </summary>
    Private bMeMeto As Boolean
    Private oExcelApli As Microsoft.Office.Interop.Excel.Application
    Private oExcelLibro As Microsoft.Office.Interop.Excel.Workbook
    Private oExcelHoja As Microsoft.Office.Interop.Excel.Worksheet
    ''' <summary>
    ''' Base day for Excel date serials: serial n maps to this date plus n-1 days.
    ''' </summary>
    Private fechaIniDeExcell As Date
    ''' <summary>
    ''' Excel import looks upward from this row to find the last filled cell in the date column.
    ''' </summary>
    Private Const ExcellTopeFilas As Integer = 65536

    ''' <summary>
    ''' The series being edited; SerieGuardar and the close prompt change it in place, so callers
    ''' read results from here.
    ''' </summary>
    Public ReadOnly Property serie() As clsSerieDatosTempo
        Get
            Return miSerie
        End Get
    End Property
    ''' <summary>
    ''' Builds the single table named after the grid's Tag, so Load must set the Tag before IniForm
    ''' runs.
    ''' </summary>
    Private Sub crearDataSet()
        miDataSet = New DataSet("MiDataSet")
        miTabla = New DataTable(Me.DataGridView_1.Tag.ToString)
        '
        miTabla.Columns.Add("ID", GetType(Integer))
        miTabla.Columns.Add("Fecha", GetType(Date))
        miTabla.Columns.Add("Valor", GetType(String))  ' este es un String porque metere un formato
        '
        miDataSet.Tables.Add(miTabla)
    End Sub
    ''' <summary>
    ''' Rebinds the grid to the table's default view and reapplies column styles, which are lost
    ''' whenever DataSource is replaced.
    ''' </summary>
    Private Sub actualizaTabla()
        dv_1 = miDataSet.Tables(Me.DataGridView_1.Tag.ToString).DefaultView
        dv_1.AllowDelete = False
        dv_1.AllowNew = False
        dv_1.Sort = "ID"
        Me.DataGridView_1.DataSource = dv_1
        agregarEstiloGrid()
    End Sub
    Private Sub agregarEstiloGrid()
        Dim miColDGV As DataGridViewColumn
        Dim iW As Integer = 0
        ' Starting width reserves the row headers plus 20 pixels of margin, so the value column
        ' takes exactly the remaining width.
        iW = Me.DataGridView_1.RowHeadersWidth + 20
        '
        miColDGV = Me.DataGridView_1.Columns(0)
        miColDGV.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        miColDGV.HeaderText = ""
        miColDGV.ReadOnly = True
        miColDGV.Width = 50
        iW = iW + miColDGV.Width
        '
        miColDGV = Me.DataGridView_1.Columns(1)
        miColDGV.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        miColDGV.DefaultCellStyle.Format = formatoFecha(miSerie.TratamientoTemporal)
        miColDGV.HeaderText = funGene.funExtensiones.ToUpperFirst(APLI_TRASERO_ITEM_FECHA)
        miColDGV.ReadOnly = True
        miColDGV.Width = 100
        iW = iW + miColDGV.Width
        '
        miColDGV = Me.DataGridView_1.Columns(2)
        miColDGV.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dim sUnid As String
        If miSerie.Unidades.Trim = "" Then
            sUnid = ""
        Else
            sUnid = " (" & miSerie.Unidades & ")"
        End If
        miColDGV.HeaderText = funExtensiones.ToUpperFirst(EnumToString(miSerie.TipoSerieTemporal)) & sUnid
        miColDGV.ReadOnly = _soloLectura
        ' With RowHeadersWidth 25 set by marcaTendencia, iW = 45 + 50 + 100 = 195; on a 500-pixel
        ' grid the value column gets 305.
        miColDGV.Width = Me.DataGridView_1.Width - iW
    End Sub
    Private Sub agregarEstiloGrid_Titulos()
        Me.DataGridView_1.Columns(0).HeaderText = ""
        Me.DataGridView_1.Columns(1).HeaderText = funGene.funExtensiones.ToUpperFirst(APLI_TRASERO_ITEM_FECHA)
        Dim sUnid As String
        If miSerie.Unidades.Trim = "" Then
            sUnid = ""
        Else
            sUnid = " (" & miSerie.Unidades & ")"
        End If
        Me.DataGridView_1.Columns(2).HeaderText = funExtensiones.ToUpperFirst(EnumToString(miSerie.TipoSerieTemporal)) & sUnid
    End Sub
    ''' <summary>
    ''' Replaces every table row with the data of esaSerie, which may be miSerie or a series
    ''' imported from Excel, while a notice window stays up.
    ''' </summary>
    Private Sub cargaSerie2Tabla(ByVal esaSerie As clsSerieDatosTempo)
        Dim oCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        '
        Dim oAviso As New braraZo.frmAviso(APLI_GENE_AVISO101) : oAviso.Show() : Application.DoEvents()
        Dim vDatos() As Single
        Dim resul As Single
        ' Saving later uses this start date, so loading an imported series also moves the start
        ' date that will be stored.
        miFechaIni = esaSerie.FechaInicio
        vDatos = esaSerie.obtenerDatosVector
        miTabla.Rows.Clear()
        Dim iweso As Integer, FF As Date
        Dim EL_ID As String
        ' Series indexes and the data vector are 1-based, and each ID equals that index, so table
        ' row i-1 has ID i.
        For iweso = 1 To esaSerie.NumeroDatos
            Dim miFila As DataRow = miTabla.NewRow
            FF = esaSerie.Index(iweso)
            EL_ID = FF.Day.ToString & FF.Month.ToString & FF.Year.ToString
            miFila("ID") = iweso
            ' Dates are formatted with miSerie's rules even when esaSerie is a different series.
            miFila("Fecha") = fechaConFormato(miSerie, FF)
            resul = vDatos(iweso)
            ' The series' null marker becomes an empty cell; every other value is stored as text
            ' produced by CambiaComita2.
            miFila("Valor") = If(resul = miSerie.ValorNulo, "", CambiaComita2(resul.ToString))
            miTabla.Rows.Add(miFila)
        Next
        oAviso.cerrarMe() : oAviso = Nothing
        Me.Cursor = oCursor
    End Sub
    ''' <summary>
    ''' Closes the open workbook without saving, quits Excel and releases the sheet, workbook and
    ''' application COM objects; any exception during shutdown is ignored so closing continues.
    ''' </summary>
    Private Sub cerrarExcel()
        Try
            If oExcelApli IsNot Nothing Then
                If oExcelApli.ActiveWorkbook IsNot Nothing Then
                    oExcelApli.ActiveWorkbook.Close(False)
                End If
                '
                oExcelApli.Quit()
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oExcelHoja)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oExcelLibro)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oExcelApli)
                oExcelHoja = Nothing : oExcelLibro = Nothing : oExcelApli = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Switches the thread's UI culture to the library language, then loads the caption and menu
    ''' texts from this form's resources; any failure is reported through idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Dim Mi_Rm As Resources.ResourceManager
        Mi_Rm = New Resources.ResourceManager(GetType(frmEstadillo))
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(IdiomaDeLaLibreria)
            Me.Text = Mi_Rm.GetString("titulo") & ": " & miSerie.Nombre
            '
            mnuArc.Text = Mi_Rm.GetString("mnu_1")
            mnuArcGua.Text = Mi_Rm.GetString("mnu_11")
            mnuArcConfig.Text = Mi_Rm.GetString("mnu_12")
            mnuArcConfigPag.Text = Mi_Rm.GetString("mnu_121")
            mnuArcConfigImp.Text = Mi_Rm.GetString("mnu_122")
            mnuArcImp.Text = Mi_Rm.GetString("mnu_13")
            mnuArcFin.Text = Mi_Rm.GetString("mnu_14")
            '
            mnuEdi.Text = Mi_Rm.GetString("mnu_2")
            mnuEdiDat_1.Text = Mi_Rm.GetString("mnu_21")
            mnuEdiDat_2.Text = Mi_Rm.GetString("mnu_22")
            mnuEdiDat_3.Text = Mi_Rm.GetString("mnu_23")
            mnuEdiInc_0.Text = Mi_Rm.GetString("mnu_24")
            mnuEdiInc_1.Text = Mi_Rm.GetString("mnu_25")
            mnuEdiSel_1.Text = Mi_Rm.GetString("mnu_26")
            mnuEdiSel_2.Text = Mi_Rm.GetString("mnu_27")
            '
            mnuHer.Text = Mi_Rm.GetString("mnu_3")
            mnuHerMul.Text = Mi_Rm.GetString("mnu_31")
            mnuHerExc_0.Text = Mi_Rm.GetString("mnu_32")
            mnuHerExc_1.Text = Mi_Rm.GetString("mnu_33")
            mnuHerExc_2.Text = Mi_Rm.GetString("mnu_34")
        Catch ex As Exception
            idiomaError(IdiomaDeLaLibreria)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: the table must exist before it is filled, and filling must come before
    ''' binding and styling the columns.
    ''' </summary>
    Private Sub IniForm()
        crearDataSet()
        cargaSerie2Tabla(miSerie)
        actualizaTabla()
    End Sub
    ''' <summary>
    ''' Sets grid appearance and selection rules; the 25-pixel row header width here feeds the
    ''' column width sum in agregarEstiloGrid.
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
            .AllowUserToOrderColumns = False
            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20
            '
            ' Default style for all rows normal and alternating 
            .RowsDefaultCellStyle.SelectionBackColor = Color.Blue
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 221, 236, 254)
        End With
    End Sub
    ''' <summary>
    ''' Returns the ID of the grid's current row, or -1 when there is none; callers subtract 1 from
    ''' it to index miTabla.Rows.
    ''' </summary>
    Public Function numDato() As Integer
        Dim oMiCurrencyMAnager As CurrencyManager = CType(Me.DataGridView_1.BindingContext(dv_1), CurrencyManager)
        If oMiCurrencyMAnager.Position >= 0 Then
            Dim miRow As DataGridViewRow = Me.DataGridView_1.Rows(oMiCurrencyMAnager.Position)
            Return CInt(miRow.Cells(0).Value)
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Reads the active Excel sheet into a new series and loads it into the grid, returning True
    ''' only when more than iT (5) points were read.
    ''' </summary>
    Private Function sacarDatosDesdeExcel() As Boolean
        Dim oCursor As Cursor = Me.Cursor
        Dim iT As Integer = 5
        Dim miSerieExc As New clsSerieDatosTempo
        Dim guarde As Boolean = False
        '
        Me.Cursor = Cursors.WaitCursor
        oExcelApli.Visible = False
        If oExcelApli IsNot Nothing Then
            ' The new series is filled from miSerie by copiaClase before the sheet's points are
            ' inserted into it.
            miSerieExc.copiaClase(miSerie, False)
            '
            Dim FinDatos As Integer
            Dim miRango As Microsoft.Office.Interop.Excel.Range
            With Me.oExcelHoja
                miRango = CType(.Cells(ExcellTopeFilas, 2), Microsoft.Office.Interop.Excel.Range)
                ' Moving up from the last sheet row finds the lowest filled cell in column 2, the
                ' date column written by the export.
                FinDatos = miRango.End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row
                ' Row 1 holds the headers, so data starts at row 2; Value2 gives a 1-based 2-D
                ' array, so array row 1 is sheet row 2.
                miRango = .Range(.Cells(2, 1), .Cells(FinDatos, 3))
            End With
            Dim vD(,) As Object = CType(miRango.Value2, Object(,))
            Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(miRango)
                miRango = Nothing
            Catch ex As Exception
            End Try
            '
            Dim ii As Integer, fallados As Integer = 0, FF As Date, FechaOK As Boolean
            Dim dato As Object, valor As Single
            '
            For ii = 1 To FinDatos - 1
                Try
                    dato = vD(ii, 2)
                    If dato Is Nothing OrElse dato Is "" Then
                        FechaOK = False
                    Else
                        ' Column 2 holds an Excel day serial; for example serial 1 yields
                        ' fechaIniDeExcell itself and serial 31 yields 30 days later.
                        FF = DateAdd(DateInterval.Day, CType(dato, Integer) - 1, Me.fechaIniDeExcell)
                        FechaOK = InterCerrado(#1/1/1900#, FF, #1/1/2100#)
                    End If
                Catch ex As Exception
                    FechaOK = False
                End Try
                '
                If FechaOK Then
                    ' The first accepted date sets the imported series' start date.
                    If miSerieExc.NumeroDatos = 0 Then miSerieExc.FechaInicio = FF
                    Try
                        dato = vD(ii, 3)
                        If dato Is Nothing OrElse dato Is "" Then
                            valor = miSerie.ValorNulo
                        Else
                            valor = CType(dato, Single)
                        End If
                    Catch ex As Exception
                        valor = miSerie.ValorNulo
                    End Try
                    miSerieExc.insertarDatos(FF, valor)
                    ' Only consecutive bad dates count; one good row resets the counter.
                    fallados = 0
                Else
                    fallados += 1
                End If
                ' After 5 bad dates in a row the sheet is treated as ended, so stray cells further
                ' down are not read.
                If fallados >= iT Then Exit For
            Next ii
            '
            If miSerieExc.NumeroDatos > iT Then
                Me.DataGridView_1.DataSource = Nothing
                cargaSerie2Tabla(miSerieExc)
                actualizaTabla()
                guarde = True
            End If
        End If
        '
        Me.Cursor = oCursor
        oExcelApli.Visible = True
        '
        Return guarde
    End Function
    ''' <summary>
    ''' Turns the grid back into a Single vector, applies it to miSerie, and marks the series as
    ''' changed only if insertarDatosVector succeeds.
    ''' </summary>
    Private Function SerieGuardar() As Boolean
        Dim FechaOK As Boolean
        Dim oCursor As Cursor = Me.Cursor
        ' Sized Count+1 so the vector is 1-based like obtenerDatosVector; element 0 is not filled.
        Dim vDatos(miTabla.Rows.Count) As Single
        Me.Cursor = Cursors.WaitCursor
        For ii As Integer = 0 To Me.miTabla.Rows.Count - 1
            Dim miFila As DataRow = Me.miTabla.Rows(ii)
            If miFila("Valor").ToString <> "" Then
                ' Table row ii becomes vector element ii+1; empty cells become the series' null
                ' marker.
                vDatos(ii + 1) = CType(miFila("Valor"), Single)
            Else
                vDatos(ii + 1) = miSerie.ValorNulo
            End If
        Next
        miSerie.FechaInicio = miFechaIni
        FechaOK = miSerie.insertarDatosVector(vDatos)
        miSerie.HayCambios = FechaOK
        Me.Cursor = oCursor
        Return FechaOK
    End Function
    ''' <summary>
    ''' Limits typing to decimal-number keys in the value column only; the date and ID columns are
    ''' read-only anyway.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim columnaActual As Integer
        columnaActual = Me.DataGridView_1.CurrentCell.ColumnIndex
        If columnaActual = 2 Then
            e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
        End If
    End Sub
#Region "eventos de grid"
    ''' <summary>
    ''' Records the cell text before editing so CellEndEdit can tell a real change from a plain
    ''' visit.
    ''' </summary>
    Private Sub DataGridView_1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView_1.CellBeginEdit
        If bMeMeto Then
            sTexto = miTabla.Rows(e.RowIndex).Item(e.ColumnIndex).ToString
        End If
    End Sub
    Private Sub DataGridView_1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellEndEdit
        If bMeMeto Then
            If miTabla.Rows(e.RowIndex).Item(e.ColumnIndex).ToString <> sTexto Then bEstadilloModificado = True
        End If
    End Sub
    ''' <summary>
    ''' Header cells (row index -1) are redrawn by pintaCabecera with the form font; cells without a
    ''' value are skipped.
    ''' </summary>
    Private Sub DataGridView_1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        If e.Value Is Nothing Then Exit Sub
        If e.RowIndex = -1 Then
            e = pintaCabecera(e, Me.Font)
        End If
    End Sub
    Private Sub DataGridView_1_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellValidated
    End Sub
    ''' <summary>
    ''' The editing TextBox can be reused across cells, so the handler is removed before it is added
    ''' to keep a single subscription.
    ''' </summary>
    Private Sub DataGridView_1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView_1.EditingControlShowing
        Dim currentTextBox As TextBox = CType(e.Control, TextBox)
        RemoveHandler currentTextBox.KeyPress, AddressOf validar_Keypress
        AddHandler currentTextBox.KeyPress, AddressOf validar_Keypress
    End Sub
#End Region
#Region "eventos de form"
    ''' <summary>
    ''' Closing by the window's close button runs the same save prompt as the Exit menu; if that
    ''' prompt is cancelled, bCerrarForm stays False and the close is cancelled.
    ''' </summary>
    Private Sub frmEstadillo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then
            ' Unsaved changes already applied to the series also count, so the prompt appears for
            ' them too.
            bEstadilloModificado = (bEstadilloModificado Or miSerie.HayCambios)
            mnuArcFin_Click(mnuArcFin, New System.EventArgs)
            If Not bCerrarForm Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        '
        cerrarExcel()
        '
        If miSerie.HayCambios Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub
    Private Sub frmEstadillo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With Me
            ' Centres the form on the primary screen; an 800-pixel-wide form on a 1920-pixel
            ' screen gets x = 560.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With
        Establecer_Idioma()
        '
        mnuArcConfigPag.Enabled = False
        ' Excel menu items are shown only when an Excel application is found.
        Dim HayExcel As Boolean = ComprobarAplicacion("Excel.Application")
        ToolStripMenuItem5.Visible = HayExcel
        mnuHerExc_0.Visible = HayExcel
        mnuHerExc_1.Visible = HayExcel
        mnuHerExc_2.Visible = HayExcel
        '
        DataGridView_1.Tag = "Serie"
        marcaTendencia(DataGridView_1)
        '
        IniForm()
        ' Edit tracking starts only here, after the grid has been filled.
        bMeMeto = True
    End Sub
#End Region
#Region "eventos de menu"
    Private Sub mnuArc_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArc.DropDownOpening
        ' Save is offered only when there are unsaved edits and the form is not read-only.
        mnuArcGua.Enabled = (bEstadilloModificado And (Not _soloLectura))
    End Sub
    Private Sub mnuArcGua_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcGua.Click
        If SerieGuardar() Then
            bEstadilloModificado = False
        End If
    End Sub
    Private Sub mnuArcConfigPag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcConfigPag.Click
    End Sub
    Private Sub mnuArcConfigImp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcConfigImp.Click
        Dim oPS As PrinterSettings = Nothing
        clsSetupImpresion.PrinterSetup(oPS)
    End Sub
    Private Sub mnuArcImp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcImp.Click
        Print_DataGridView(Me.DataGridView_1)
    End Sub
    ''' <summary>
    ''' Asks whether to save pending edits, then hides the form; Cancel leaves bCerrarForm False so
    ''' FormClosing can cancel the close.
    ''' </summary>
    Private Sub mnuArcFin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcFin.Click
        Dim ok As MsgBoxResult = MsgBoxResult.Yes
        ' Commits any cell still in edit mode so its value is counted before the modified flag is
        ' checked.
        Me.DataGridView_1.EndEdit()
        If bEstadilloModificado Then
            ok = MsgBox(APLI_GENE_AVISO80_1, MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, APLI_GENE_ITEM_GUARDAR & " " & funGene.funExtensiones.ToUpperFirst(APLI_TRASERO_ITEM_SERIE))
            '
            Select Case ok
                Case MsgBoxResult.Yes
                    If SerieGuardar() Then
                        bEstadilloModificado = False
                    End If
                Case MsgBoxResult.No
                    ' Discarding also clears the series' change flag, so the caller receives
                    ' Cancel.
                    miSerie.HayCambios = False
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If
        '
        bCerrarForm = True
        Me.Hide()
    End Sub
    Private Sub mnuEdi_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdi.DropDownOpening
        Dim Inicio As Integer
        ' Copy and cut need at least one row and the value column as the current cell.
        If miTabla.Rows.Count <= 0 OrElse Me.DataGridView_1.CurrentCell.ColumnIndex <> 2 Then Inicio = 0 Else Inicio = 1
        ' VB And on Integer and Boolean: Inicio 1 And Not False (-1) gives 1, True; when
        ' read-only, 1 And 0 gives 0, False.
        Dim bEnabled As Boolean = CBool(Inicio And (Not _soloLectura))
        mnuEdiDat_1.Enabled = bEnabled
        mnuEdiDat_2.Enabled = bEnabled
        ' Paste is offered when the clipboard holds data stored under the Single type name, the
        ' format the copy step writes.
        mnuEdiDat_3.Enabled = (Clipboard.ContainsData(GetType(Single).Name) And (Not _soloLectura))
        '
        mnuEdiInc_0.Enabled = (Me.DataGridView_1.SelectedRows.Count > 0 And (Not _soloLectura))
        mnuEdiInc_1.Enabled = (Not _soloLectura)
        '
        mnuEdiSel_1.Enabled = (miTabla.Rows.Count > 0 And (Not _soloLectura))
        mnuEdiSel_2.Enabled = mnuEdiSel_1.Enabled
    End Sub
    Private Sub mnuEdiDat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdiDat_1.Click, mnuEdiDat_2.Click, mnuEdiDat_3.Click
        Dim mnu As ToolStripMenuItem
        mnu = CType(sender, ToolStripMenuItem)
        If mnu.Name = "" Then Exit Sub
        '
        Dim mnuInd As Integer
        ' getIndex turns the item name into an index: below 3 copies the current value, 3 pastes,
        ' and every index except 2 then overwrites the cell.
        mnuInd = getIndex(mnu.Name)
        '
        Dim cadena As String
        Dim iRow As Integer = numDato()
        Dim miFila As DataRow
        ' For indexes 1 and 2, the value is copied to the clipboard as a Single, or the clipboard
        ' is cleared when the cell is empty.
        If mnuInd < 3 Then
            cadena = miTabla.Rows(iRow - 1).Item("Valor").ToString
            If cadena <> "" Then
                Clipboard.SetData(GetType(Single).Name, CSng(cadena))
            Else
                Clipboard.Clear()
            End If
        End If
        If mnuInd = 3 AndAlso Clipboard.ContainsData(GetType(Single).Name) Then
            cadena = Clipboard.GetData(GetType(Single).Name).ToString
        Else
            cadena = ""
        End If
        '
        If mnuInd <> 2 Then
            miFila = miTabla.Rows(iRow - 1)
            miFila.BeginEdit()
            miFila("Valor") = cadena
            miFila.EndEdit()
        End If
        '
        bEstadilloModificado = True
    End Sub
    ''' <summary>
    ''' Index 0 blanks the selected rows, removing the last one outright; any other index appends
    ''' one row after the last date.
    ''' </summary>
    Private Sub mnuEdiInc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdiInc_0.Click, mnuEdiInc_1.Click
        Dim mnu As ToolStripMenuItem
        mnu = CType(sender, ToolStripMenuItem)
        If mnu.Name = "" Then Exit Sub
        '
        Dim mnuInd As Integer
        mnuInd = getIndex(mnu.Name)
        '
        Dim [iF] As Date, iFila As Integer, iUlti As Integer
        iUlti = Me.DataGridView_1.Rows.Count
        If mnuInd = 0 Then
            ' Walking from the bottom up lets the last row be removed without shifting the indexes
            ' of rows still to be checked.
            For iFila = Me.DataGridView_1.Rows.Count - 1 To 0 Step -1
                If Me.DataGridView_1.Rows(iFila).Selected Then
                    Dim miFila As DataRow = miTabla.Rows(iFila)
                    ' Only the final row is deleted, so the dates stay contiguous; earlier rows
                    ' just lose their value.
                    If iFila = Me.DataGridView_1.Rows.Count - 1 Then
                        ' es la última. Se borra entera. Arreglo de bug en libDatos_SDGRwin 2.5.10
                        miTabla.Rows.Remove(miFila)
                    Else
                        miFila.BeginEdit()
                        miFila("Valor") = ""
                        miFila.EndEdit()
                    End If
                End If
            Next
        Else
            ' The view's AllowNew is switched on only while the row is added, then turned off
            ' again.
            dv_1.AllowNew = True
            Dim miFila As DataRow = miTabla.NewRow
            If miTabla.Rows.Count > 0 Then
                ' The new date is one step of the series' time interval after the last row, for
                ' example one month later in a monthly series; an empty table starts at
                ' miFechaIni.
                [iF] = CDate(miTabla.Rows(miTabla.Rows.Count - 1).Item("Fecha"))
                [iF] = DateAdd(intervaloFecha(miSerie.TratamientoTemporal), 1, [iF])
            Else
                [iF] = miFechaIni
            End If
            ' The ID continues the 1-based sequence, so numDato minus 1 still indexes this row.
            miFila("ID") = iUlti + 1
            miFila("Fecha") = fechaConFormato(miSerie, [iF])
            miFila("Valor") = ""
            miTabla.Rows.Add(miFila)
            dv_1.AllowNew = False
        End If
        '
        bEstadilloModificado = True
    End Sub
    Private Sub mnuEdiSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdiSel_1.Click, mnuEdiSel_2.Click
        Dim m As ToolStripMenuItem
        m = CType(sender, ToolStripMenuItem)
        If m.Name = "" Then Exit Sub
        '
        Dim mnuInd As Integer
        mnuInd = getIndex(m.Name)
        ' Index 1 selects only the current row; any other index selects every row.
        If mnuInd = 1 Then
            Me.DataGridView_1.CurrentRow.Selected = True
            Exit Sub
        End If
        '
        Dim iFila As Integer
        For iFila = 0 To miTabla.Rows.Count - 1
            Me.DataGridView_1.Rows(iFila).Selected = True
        Next iFila
    End Sub
    Private Sub mnuHer_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHer.DropDownOpening
        Dim inicio As Integer
        ' inicio is 1 when no Excel workbook is open: export is then enabled, while import and
        ' close need an open workbook and a writable form.
        If oExcelApli IsNot Nothing AndAlso oExcelApli.ActiveWorkbook IsNot Nothing Then inicio = 0 Else inicio = 1
        '
        Dim bNoHayExcell As Boolean = CBool(inicio)
        '
        mnuHerMul.Enabled = (Not _soloLectura)
        '
        mnuHerExc_0.Enabled = (bNoHayExcell)
        mnuHerExc_1.Enabled = (Not bNoHayExcell) And (Not _soloLectura)
        mnuHerExc_2.Enabled = (Not bNoHayExcell) And (Not _soloLectura)
    End Sub
    Private Sub mnuHerMul_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHerMul.Click
        Dim frmC As New frmCoef
        ' Only a dialog closed with OK scales the data; each non-empty value is multiplied by the
        ' coefficient and stored back as text, and empty cells stay empty.
        If frmC.ShowDialog() = Windows.Forms.DialogResult.OK Then
            For ii As Integer = 0 To Me.miTabla.Rows.Count - 1
                Dim miFila As DataRow = Me.miTabla.Rows(ii)
                If miFila("Valor").ToString <> "" Then
                    miFila.BeginEdit()
                    Dim v As Single = CType(miFila("Valor"), Single) * frmC.coeficiente
                    miFila("Valor") = v.ToString
                    miFila.EndEdit()
                End If
            Next
            bEstadilloModificado = True
        End If
        frmC.Dispose()
    End Sub
    Private Sub mnuHerExc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHerExc_0.Click, mnuHerExc_1.Click, mnuHerExc_2.Click
        Dim mnu As ToolStripMenuItem
        mnu = CType(sender, ToolStripMenuItem)
        If mnu.Name = "" Then Exit Sub
        '
        Dim mnuInd As Integer
        mnuInd = getIndex(mnu.Name)
        Dim oRn As Microsoft.Office.Interop.Excel.Range
        Dim oCursor As Cursor = Me.Cursor
        Select Case mnuInd
            Case 0
                ' Export reuses a running Excel instance, adds a workbook, and writes headings in
                ' row 1 above the date column (2) and the value column (3), the layout that import
                ' reads back.
                If oExcelApli Is Nothing Then
                    oExcelApli = New Microsoft.Office.Interop.Excel.Application
                End If
                oExcelLibro = oExcelApli.Workbooks.Add
                oExcelHoja = CType(oExcelLibro.Sheets(1), Microsoft.Office.Interop.Excel.Worksheet)
                oExcelHoja.Name = "Datos"
                oRn = CType(oExcelHoja.Cells(1, 2), Microsoft.Office.Interop.Excel.Range)
                oRn.Value2 = funGene.funExtensiones.ToUpperFirst(APLI_TRASERO_ITEM_FECHA)
                ' The date column's display format follows the series' time step: day, month or
                ' year.
                Select Case miSerie.TratamientoTemporal
                    Case Tratamiento_Temporal.diario : oRn.EntireColumn.NumberFormat = "dd/MM/yyyy"
                    Case Tratamiento_Temporal.mensual : oRn.EntireColumn.NumberFormat = "MM/yyyy"
                    Case Tratamiento_Temporal.anual : oRn.EntireColumn.NumberFormat = "yyyy"
                End Select
                oRn.EntireColumn.Interior.Pattern = Microsoft.Office.Interop.Excel.XlPattern.xlPatternSolid
                oRn.EntireColumn.Interior.Color = ColorTranslator.ToOle(Color.LightSkyBlue)
                oRn = CType(oExcelHoja.Cells(1, 3), Microsoft.Office.Interop.Excel.Range)
                oRn.Value2 = funGene.funExtensiones.ToUpperFirst(APLI_TRASERO_ITEM_DATO)
                oRn.EntireColumn.NumberFormat = "0.00"
                With oExcelHoja
                    ' Header styling covers as many columns as the table has; Excel is shown only
                    ' if loading the data succeeds.
                    .Range(.Cells(1, 1), .Cells(1, miTabla.Columns.Count)).Font.Bold = True
                    .Range(.Cells(1, 1), .Cells(1, miTabla.Columns.Count)).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                End With
                '
                If Me.cargaDatosEnExcell() Then oExcelApli.Visible = True
                '
            Case 1, 2
                ' Import runs only while Excel is visible; on failure a warning is shown and Excel
                ' stays open so the sheet can be corrected.
                If mnuInd = 1 Then
                    If oExcelApli IsNot Nothing AndAlso oExcelApli.Visible Then
                        If sacarDatosDesdeExcel() Then
                            bEstadilloModificado = True
                        Else
                            MsgBox(APLI_TRASERO_HERRA_77, MsgBoxStyle.Exclamation, APLI_GENE_ITEM_IMPORTACION)
                            Exit Sub
                        End If
                    End If
                End If
                ' Reached after a successful import or for index 2, so Excel is closed without
                ' saving in both cases.
                cerrarExcel()
        End Select
    End Sub
#End Region
End Class
