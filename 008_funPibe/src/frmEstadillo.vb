' Edits the timed readings of one observation point of a pumping test in a grid: either its water
' levels, with Descenso measured from the first level, or a spring's values. The readings can also
' be sent through an Excel workbook and read back. On load the texts come from the form's
' resources, a DataTable is built and bound through a DataView sorted by Minuto, and it is filled
' from the readings copied in the constructor. User edits are checked column by column once
' bMeMeto is set and raise bEstadilloModificado; menus cut, copy and paste levels, insert or
' delete rows and tick the Sí/No column. Saving rebuilds misMedidas from the table so the form
' closes with OK, and closing releases any Excel COM objects still held.
Imports funTrasero.funDeclara
Imports funGene.clsGeoPunto
Imports braraZo.funParaDataGridView
Imports braraZo
Imports funGene
Imports funGene.funValidaTeclas
Imports funGene.funDeclara

Imports System.Drawing.Printing

Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.DataGridView

''' <summary>
''' Acts as an application message filter only while the Minuto editor is open:
''' EditingControlShowing adds it for column 3 and CellEndEdit removes it, so PreFilterMessage sees
''' keys only during that edit.
''' </summary>
Public Class frmEstadillo
	Implements IMessageFilter

	''' <summary>
	''' 0 gives the level layout (eight columns, Nivel and Descenso), other values the spring layout
	''' (seven columns, Manantial); a few handlers act only when it is 1, and every column index in
	''' this form depends on it.
	''' </summary>
	Dim nOpcion As Byte
	'gestion datos tabla
	Dim miTabla As DataTable
	''' <summary>
	''' View over miTabla sorted by Minuto: grid row indexes, numDato positions and Find keys refer
	''' to this order, not to the table's own row order.
	''' </summary>
	Dim dv_1 As DataView

	Dim miEnsayo As clsEnsayoBombeo
	Dim miPunto As clsPuntoObserva

	''' <summary>
	''' Starts as a copy of the point's readings; cargaPunto2Tabla points it at the list it loads
	''' and GuardarDatos refills it from the table, and Medidas returns it.
	''' </summary>
	Dim misMedidas As ArrayList
	''' <summary>
	''' Only shown, with the test's start time, in lblDatos_4.
	''' </summary>
	Dim miFechaIni As Date

	'para exportar a excell
	Dim sDirTrabajo As String
	''' <summary>
	''' The workbook file, sDirTrabajo joined with the resource string archi; its existence enables
	''' the Tools menu items.
	''' </summary>
	Dim oArchiExc As clsArchivo
	''' <summary>
	''' Text of the cell when its edit began, compared in CellEndEdit to decide whether the sheet
	''' changed.
	''' </summary>
	Dim sTexto As String
	Dim PageSettingsTablas As PageSettings
	''' <summary>
	''' Unsaved edits: enables Save and makes closing ask about saving; only a save clears it.
	''' </summary>
	Dim bEstadilloModificado As Boolean
	''' <summary>
	''' Set once mnuArcFin has asked about saving, so FormClosing does not ask a second time.
	''' </summary>
	Dim bCerrarForm As Boolean
	''' <summary>
	''' False while the form loads and while code adds or removes rows; the cell edit handlers do
	''' nothing then, so only the user's edits are validated and flagged.
	''' </summary>
	Dim bMeMeto As Boolean
	''' <summary>
	''' Set by every save and never cleared, so the form closes with OK whenever something was saved
	''' in this session, even if later edits were dropped.
	''' </summary>
	Dim bHayCambiosQueComunicar As Boolean
	''' <summary>
	''' Column titles and sheet notes read from resources in Establecer_Idioma; they must be loaded
	''' before agregarEstiloGrid_Titulos or cargaTitulosExcel uses them.
	''' </summary>
	Dim sColu3 As String
	Dim sColu4 As String
	Dim sColu5 As String
	Dim sColu6 As String
	Dim sColu7 As String
	Dim sColuSN As String
	Dim sNota1 As String
	Dim sNota2 As String
	Dim sNota3 As String
	Dim sNota4 As String

	''' <summary>
	''' COM objects of the Excel session opened by mnuHerExc_Click; cerrarExcel quits and releases
	''' all three and sets them to Nothing, which the menus read as no session.
	''' </summary>
	Private oExcelApli As Excel.Application
	Private oExcelLibro As Excel.Workbook
	Private oExcelHoja As Excel.Worksheet
	''' <summary>
	''' Base date from which cargaTitulosExcel counts the days to the test's start in the sheet's
	''' date formulas.
	''' </summary>
	Private fechaIniDeExcell As Date
	''' <summary>
	''' Back colour of cells filled by code, also used as their selection colour so that they do not
	''' look selected.
	''' </summary>
	Private colorCeldaFija As Color

	'pantallita puntos
	Dim bMuevePanta As Boolean
	''' <summary>
	''' Mouse point inside imgPuntos where the drag of the panel began.
	''' </summary>
	Dim nRatonX As Integer
	Dim nRatonY As Integer
	''' <summary>
	''' Panel position computed during a drag.
	''' </summary>
	Dim nFormuX As Integer
	Dim nFormuY As Integer

	''' <summary>
	''' Row count of an Excel sheet in the older file format: export writes at most one row fewer,
	''' and import searches up from this row for the last filled one.
	''' </summary>
	Const ExcellTopeFilas As Integer = 65536

	''' <summary>
	''' The sheet of one point of the test: nOpc 0 edits the point's levels, 1 the spring's flows.
	''' The readings are a copy of the point's; Medidas gives them back after saving (OK).
	''' sDirectorio, ended by the separator, is where the Excel sheet is written.
	''' </summary>
	Public Sub New(ByVal eseEnsayo As clsEnsayoBombeo, ByVal esePunto As clsPuntoObserva, ByVal nOpc As Byte, ByVal sDirectorio As String)

		InitializeComponent()
		miEnsayo = eseEnsayo
		miPunto = esePunto
		nOpcion = nOpc
		sDirTrabajo = sDirectorio
		' A new ArrayList over the point's readings, so clearing and refilling it here leaves the
		' point's own list as it was.
		misMedidas = New ArrayList(esePunto.LasMedidas)
		miFechaIni = eseEnsayo.FechaInicio
	End Sub

	''' <summary>
	''' The readings as last loaded or saved; the caller reads them after the dialog returns OK.
	''' </summary>
	Public ReadOnly Property Medidas() As ArrayList
		Get
			Return misMedidas
		End Get
	End Property

	''' <summary>
	''' Builds an empty table in the layout of nOpcion, binds it to the grid through a Minuto-sorted
	''' view and styles the columns; the rows come later from cargaPunto2Tabla.
	''' </summary>
	Private Sub actualizaGrid()
		Dim miDA As DataSet = New DataSet("MiDataSet")
		Dim nFila As Integer

		' The grid's Tag names the table and is used again to look it up, so IniForm must set it
		' before this runs.
		miTabla = New DataTable(DataGridView_1.Tag.ToString)
		' The column order is fixed, because every handler reaches cells by index: 0 Sí/No, 1
		' date, 2 hour, 3 minute, 4 level or spring value, then Descenso and Caudal (level) or
		' Caudal alone (spring), and the note last.
		If nOpcion = 0 Then
			miTabla.Columns.Add("SN", GetType(Boolean))
			miTabla.Columns.Add("Fecha", GetType([String]))
			miTabla.Columns.Add("Hora", GetType([String]))
			miTabla.Columns.Add("Minuto", GetType([Single]))
			miTabla.Columns.Add("Nivel", GetType([Single]))
			miTabla.Columns.Add("Descenso", GetType([Single]))
			miTabla.Columns.Add("Caudal", GetType([Single]))
			miTabla.Columns.Add("Observa", GetType([String]))
		Else
			miTabla.Columns.Add("SN", GetType(Boolean))
			miTabla.Columns.Add("Fecha", GetType([String]))
			miTabla.Columns.Add("Hora", GetType([String]))
			miTabla.Columns.Add("Minuto", GetType([Single]))
			miTabla.Columns.Add("Manantial", GetType([Single]))
			miTabla.Columns.Add("Caudal", GetType([Single]))
			miTabla.Columns.Add("Observa", GetType([String]))
		End If
		miDA.Tables.Add(miTabla)

		' The grid's look and selection mode are set before binding, so the rows the binding
		' creates take the row template.
		marcaTendencia(DataGridView_1)

		dv_1 = miDA.Tables(DataGridView_1.Tag.ToString).DefaultView
		' The user cannot add or delete rows through the grid; mnuEdiInc_Click opens AllowNew only
		' while it adds a row itself.
		dv_1.AllowDelete = False
		dv_1.AllowNew = False
		' Keeps the grid in minute order. A committed minute moves its row, which is why
		' CellBeginEdit and PreFilterMessage hold the row while it is being edited.
		dv_1.Sort = "Minuto"

		DataGridView_1.DataSource = dv_1
		agregarEstiloGrid()

		' Only the local reference is dropped; the table stays alive through miTabla and the view.
		miDA = Nothing
	End Sub

	''' <summary>
	''' Sets type, alignment, format, width and read-only state per column index for each layout.
	''' Date, hour, Descenso and Caudal are read-only and coloured colorCeldaFija, while Sí/No,
	''' Minuto, the level or spring value and the note stay editable. No column sorts on a header
	''' click, so the view's Minuto order is the only order.
	''' </summary>
	Private Sub agregarEstiloGrid()
		Dim miColumna As DataGridViewColumn
		'son 8 columnas
		Dim dgvcmCabecera As ContextMenuStrip
		If nOpcion = 0 Then
			miColumna = DataGridView_1.Columns(0)
			' The Boolean column gets a check box cell, which has no editing control, so
			' EditingControlShowing is not raised for it.
			miColumna.CellTemplate = New DataGridViewCheckBoxCell
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = False
			miColumna.Width = 50

			miColumna = DataGridView_1.Columns(1)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Format = "dd/MM/yyyy"
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = True
			miColumna.Width = 90
			' The same back and selection colours keep read-only cells looking the same when they
			' are selected.
			miColumna.CellTemplate.Style.BackColor = colorCeldaFija
			miColumna.CellTemplate.Style.SelectionBackColor = miColumna.CellTemplate.Style.BackColor
			miColumna.CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

			miColumna = DataGridView_1.Columns(2)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Format = "HH:mm"
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = True
			miColumna.Width = 75
			miColumna.CellTemplate.Style.BackColor = colorCeldaFija
			miColumna.CellTemplate.Style.SelectionBackColor = miColumna.CellTemplate.Style.BackColor
			miColumna.CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

			miColumna = DataGridView_1.Columns(3)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = False
			miColumna.Width = 95

			miColumna = DataGridView_1.Columns(4)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = False
			miColumna.Width = 100

			miColumna = DataGridView_1.Columns(5)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = True
			miColumna.Width = 90
			miColumna.CellTemplate.Style.BackColor = colorCeldaFija
			miColumna.CellTemplate.Style.SelectionBackColor = miColumna.CellTemplate.Style.BackColor
			miColumna.CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

			miColumna = DataGridView_1.Columns(6)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = True
			miColumna.Width = 80
			miColumna.CellTemplate.Style.BackColor = colorCeldaFija
			miColumna.CellTemplate.Style.SelectionBackColor = miColumna.CellTemplate.Style.BackColor
			miColumna.CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

			miColumna = DataGridView_1.Columns(7)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = False
			miColumna.Width = 400
		Else
			' c advances one column per block, matching the seven-column spring layout built in
			' actualizaGrid.
			Dim c As Integer = 0
			miColumna = DataGridView_1.Columns(c)
			miColumna.CellTemplate = New DataGridViewCheckBoxCell
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = False
			miColumna.Width = 50

			c = c + 1
			miColumna = DataGridView_1.Columns(c)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Format = "dd/MM/yyyy"
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = True
			miColumna.Width = 90
			miColumna.CellTemplate.Style.BackColor = colorCeldaFija
			miColumna.CellTemplate.Style.SelectionBackColor = miColumna.CellTemplate.Style.BackColor
			miColumna.CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

			c = c + 1
			miColumna = DataGridView_1.Columns(c)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Format = "HH:mm"
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = True
			miColumna.Width = 75
			miColumna.CellTemplate.Style.BackColor = colorCeldaFija
			miColumna.CellTemplate.Style.SelectionBackColor = miColumna.CellTemplate.Style.BackColor
			miColumna.CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

			c = c + 1
			miColumna = DataGridView_1.Columns(c)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = False
			miColumna.Width = 95

			c = c + 1
			miColumna = DataGridView_1.Columns(c)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = False
			miColumna.Width = 110

			c = c + 1
			miColumna = DataGridView_1.Columns(c)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = True
			miColumna.Width = 90
			miColumna.CellTemplate.Style.BackColor = colorCeldaFija
			miColumna.CellTemplate.Style.SelectionBackColor = miColumna.CellTemplate.Style.BackColor
			miColumna.CellTemplate.Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

			c = c + 1
			miColumna = DataGridView_1.Columns(c)
			miColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			miColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
			miColumna.SortMode = DataGridViewColumnSortMode.NotSortable
			miColumna.ReadOnly = False
			miColumna.Width = 400
		End If
		' Titles are applied through their own method because Establecer_Idioma calls it again
		' when the grid is already bound.
		agregarEstiloGrid_Titulos()

		dgvcmCabecera = New ContextMenuStrip
		' The select-all and select-none items become the menu of the Sí/No header. Adding a
		' ToolStripItem to another strip removes it from the strip that held it, so these items
		' leave mnuPop.
		dgvcmCabecera.Items.Add(mnuPopSel_1)
		dgvcmCabecera.Items.Add(mnuPopSel_0)
		DataGridView_1.Columns(0).HeaderCell.ContextMenuStrip = dgvcmCabecera
	End Sub

	''' <summary>
	''' Sets header texts from the resource strings. Level sheets put sColu4, sColu5 and sColu6 on
	''' level, Descenso and Caudal. Spring sheets put sColu7 on the value column and sColu6 on
	''' Caudal.
	''' </summary>
	Private Sub agregarEstiloGrid_Titulos()
		If nOpcion = 0 Then
			DataGridView_1.Columns(0).HeaderText = APLI_GENE_ROTU_SiNo
			DataGridView_1.Columns(1).HeaderText = APLI_TRASERO_ITEM_FECHA.ToUpperFirst
			DataGridView_1.Columns(2).HeaderText = APLI_TRASERO_ITEM_HORA.ToUpperFirst
			DataGridView_1.Columns(3).HeaderText = sColu3
			DataGridView_1.Columns(4).HeaderText = sColu4
			DataGridView_1.Columns(5).HeaderText = sColu5
			DataGridView_1.Columns(6).HeaderText = sColu6
			DataGridView_1.Columns(7).HeaderText = APLI_PIBE_ROTU_OBSERVA
		Else
			Dim c As Integer = 0
			DataGridView_1.Columns(c).HeaderText = APLI_GENE_ROTU_SiNo
			c = c + 1
			DataGridView_1.Columns(c).HeaderText = APLI_TRASERO_ITEM_FECHA.ToUpperFirst
			c = c + 1
			DataGridView_1.Columns(c).HeaderText = APLI_TRASERO_ITEM_HORA.ToUpperFirst
			c = c + 1
			DataGridView_1.Columns(c).HeaderText = sColu3
			c = c + 1
			DataGridView_1.Columns(c).HeaderText = sColu7
			c = c + 1
			DataGridView_1.Columns(c).HeaderText = sColu6
			c = c + 1
			DataGridView_1.Columns(c).HeaderText = APLI_PIBE_ROTU_OBSERVA
		End If


	End Sub

	''' <summary>
	''' Moves the grid to the row whose Minuto equals nIDE. Find searches the view's sort key and
	''' gives -1 when no row matches; the row is scrolled to and made current only if InterCerrado
	''' accepts the index between 0 and the last row.
	''' </summary>
	Private Sub cambiaLinea(ByVal miGrid As DataGridView, ByVal nIDE As Integer)
		Dim nFila As Integer = dv_1.Find(nIDE)
		If InterCerrado(0, nFila, miGrid.Rows.Count - 1) Then
			miGrid.FirstDisplayedScrollingRowIndex = nFila
			miGrid.CurrentCell = miGrid.Rows(nFila).Cells(0)
			miGrid.Select()
		End If
	End Sub

	''' <summary>
	''' Fills the table from lasMedidas through cargaMedidasEnTabla, showing a notice and a wait
	''' cursor meanwhile. Afterwards the first row's minute is forced to 0 and locked, and
	''' misMedidas is pointed at the list just loaded, so a list read from Excel becomes the current
	''' one.
	''' </summary>
	Private Sub cargaPunto2Tabla(ByVal lasMedidas As ArrayList, Optional ByVal nLapso As Integer = 10, _
	Optional ByVal bTodos As Boolean = False)
		Dim miAviso As frmAviso
		Dim cCursor_AnteriorAlEntrar As Cursor

		cCursor_AnteriorAlEntrar = Me.Cursor
		Me.Cursor = Cursors.WaitCursor
		miAviso = New frmAviso(APLI_GENE_AVISO101)
		Call miAviso.Show()
		' DoEvents lets the notice paint before the load holds the UI thread.
		Application.DoEvents()

		cargaMedidasEnTabla(nOpcion, miEnsayo, lasMedidas, miTabla, nLapso, bTodos)

		' The first reading is the origin of the minutes: validaMinutos also writes 0 there, and
		' Descenso is measured from this row.
		DataGridView_1.Rows(0).Cells("Minuto").Value = 0
		DataGridView_1.Rows(0).Cells("Minuto").ReadOnly = True
		DataGridView_1.Rows(0).Cells("Minuto").Style.BackColor = colorCeldaFija
		DataGridView_1.Rows(0).Cells("Minuto").Style.SelectionBackColor = colorCeldaFija
		DataGridView_1.Rows(0).Cells("Minuto").Style.SelectionForeColor = DataGridView_1.DefaultCellStyle.ForeColor

		misMedidas = lasMedidas

		Call miAviso.cerrarMe()
		miAviso = Nothing
		Me.Cursor = cCursor_AnteriorAlEntrar
	End Sub

	''' <summary>
	''' Lays out the sheet of a new workbook. Notes go in rows 1 to 5 and titles in row 6. From row
	''' 7 to row 1000, formulas and formats derive the date, the hour and (for level sheets)
	''' Descenso from the minute and level columns. cargaDatosEnExcell then writes values only into
	''' the input columns, leaving these formulas in place.
	''' </summary>
	Private Sub cargaTitulosExcel()
		Dim miAviso As frmAviso
		Dim cCursor_AnteriorAlEntrar As Cursor

		Dim miCelda, miRangeI, miRangeF As Excel.Range
		Dim tfI, tfF, fInc, fNum, fMuestra, f As Integer
		Dim fNumVari, fDiaIni, dIni, dDur As Single
		Dim nFilaValParaFor As Integer
		Dim nColuValParaFor As Integer
		Dim sNumeDIF, sNumeRADox, sNumeFor As String
		Dim miColor As Color = Color.FromArgb(222, 248, 206)

		' Last row that gets formulas and formats; readings below it get values but no date, hour
		' or Descenso formula.
		nFilaValParaFor = 1000
		tfF = 0 ' contador para saber si el numero de simbolos FIn de titulo es par
		tfI = 0
		cCursor_AnteriorAlEntrar = Me.Cursor

		Me.Cursor = Cursors.WaitCursor
		miAviso = New frmAviso(APLI_TRASERO_AVISO84)
		Call miAviso.Show()
		Application.DoEvents()

		' Day number of the test's start in the sheet: 2 plus the whole days from
		' fechaIniDeExcell. The time of day is added separately as dIni.
		fDiaIni = 2 + DateDiff(DateInterval.Day, fechaIniDeExcell, miEnsayo.FechaInicio)
		' Time of day as a fraction of a day: a start at 06:00 gives 6/24 = 0.25, and 06:30 gives
		' 0.25 + 30/1440 = 0.2708.
		dIni = CSng(miEnsayo.FechaInicio.Hour / 24) + CSng(miEnsayo.FechaInicio.Minute / (60 * 24)) + CSng(miEnsayo.FechaInicio.Second / (60 * 60 * 24))
		' FormulaR1C1 takes formulas in English syntax, so a decimal comma from the current
		' culture becomes a point: 0,25 turns into 0.25.
		sNumeDIF = (fDiaIni + dIni).ToString.Replace(",", ".")
		sNumeRADox = dIni.ToString.Replace(",", ".")

		oExcelHoja.Name = "Datos"

		'linea6
		miCelda = oExcelHoja.Cells(6, 1)
		miCelda.Value2 = APLI_TRASERO_ITEM_FECHA.ToUpperFirst
		miCelda.EntireColumn.ColumnWidth = 10.71

		miRangeI = oExcelHoja.Cells(7, 1)
		miRangeF = oExcelHoja.Cells(nFilaValParaFor, 1)
		miCelda = oExcelHoja.Range(miRangeI, miRangeF)
		miCelda.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
		miCelda.NumberFormat = "dd/MM/yyyy"
		Try
			' Date is the start's day number plus the minutes in column 3 divided by 1440, and
			' stays blank while no minute is typed; the dd/MM/yyyy format shows only the day.
			sNumeFor = "=IF(RC[+2]="""",""""," & sNumeDIF & "+(RC[+2]/1440))"
			miCelda.FormulaR1C1 = sNumeFor
		Catch ex As Exception
		End Try
		miCelda.Interior.Pattern = Excel.XlPattern.xlPatternCrissCross
		miCelda.Interior.PatternColor = System.Drawing.ColorTranslator.ToOle(Color.White)
		miCelda.Interior.Color = System.Drawing.ColorTranslator.ToOle(miColor)
		miCelda.BorderAround(, Excel.XlBorderWeight.xlThin, _
		Excel.XlColorIndex.xlColorIndexAutomatic)

		'linea6
		miCelda = oExcelHoja.Cells(6, 2)
		miCelda.Value2 = APLI_TRASERO_ITEM_HORA.ToUpperFirst
		miCelda.EntireColumn.ColumnWidth = 10.71

		miRangeI = oExcelHoja.Cells(7, 2)
		miRangeF = oExcelHoja.Cells(nFilaValParaFor, 2)
		miCelda = oExcelHoja.Range(miRangeI, miRangeF)
		miCelda.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
		miCelda.NumberFormat = "HH:mm"
		Try
			' Hour is the start fraction plus the minutes in column 3 divided by 1440: with dIni
			' 0.25 (06:00) and 90 minutes, 0.25 + 0.0625 = 0.3125, shown as 07:30 by HH:mm.
			sNumeFor = "=IF(RC[+1]="""",""""," & sNumeRADox & "+(RC[+1]/1440))"
			miCelda.FormulaR1C1 = sNumeFor
		Catch ex As Exception
		End Try
		miCelda.Interior.Pattern = Excel.XlPattern.xlPatternCrissCross
		miCelda.Interior.PatternColor = System.Drawing.ColorTranslator.ToOle(Color.White)
		miCelda.Interior.Color = System.Drawing.ColorTranslator.ToOle(miColor)
		miCelda.BorderAround(, Excel.XlBorderWeight.xlThin, _
		Excel.XlColorIndex.xlColorIndexAutomatic)
		'--------------------------------------


		'linea 6
		miCelda = oExcelHoja.Cells(6, 3)
		miCelda.Value2 = sColu3
		miCelda.EntireColumn.ColumnWidth = 12.29

		If nOpcion = 0 Then
			miCelda = oExcelHoja.Cells(6, 4)
			miCelda.Value2 = sColu4
			miCelda.EntireColumn.ColumnWidth = 13.43

			miRangeI = oExcelHoja.Cells(7, 4)
			miRangeF = oExcelHoja.Cells(nFilaValParaFor, 4)
			miCelda = oExcelHoja.Range(miRangeI, miRangeF)
			miCelda.NumberFormat = "####0.0#"

			miCelda = oExcelHoja.Cells(6, 5)
			miCelda.Value2 = sColu5
			miCelda.EntireColumn.ColumnWidth = 11.86

			miRangeI = oExcelHoja.Cells(7, 5)
			miRangeF = oExcelHoja.Cells(nFilaValParaFor, 5)
			miCelda = oExcelHoja.Range(miRangeI, miRangeF)
			miCelda.NumberFormat = "####0.0#"
			Try
				' Descenso is this row's level minus the level in row 7, the first reading: 13.10
				' against 12.50 gives 0.60. It stays blank while no level is typed.
				miCelda.FormulaR1C1 = "=IF(RC[-1]="""","""",RC[-1]-R7C[-1])"
			Catch ex As Exception
			End Try
			miCelda.Interior.Pattern = Excel.XlPattern.xlPatternCrissCross
			miCelda.Interior.PatternColor = System.Drawing.ColorTranslator.ToOle(Color.White)
			miCelda.Interior.Color = System.Drawing.ColorTranslator.ToOle(miColor)
			miCelda.BorderAround(, Excel.XlBorderWeight.xlThin, _
			Excel.XlColorIndex.xlColorIndexAutomatic)

			miCelda = oExcelHoja.Cells(6, 6)
			miCelda.Value2 = sColu6
			miCelda.EntireColumn.ColumnWidth = 8.57

			miRangeI = oExcelHoja.Cells(7, 6)
			miRangeF = oExcelHoja.Cells(nFilaValParaFor, 6)
			miCelda = oExcelHoja.Range(miRangeI, miRangeF)
			miCelda.Interior.Pattern = Excel.XlPattern.xlPatternCrissCross
			miCelda.Interior.PatternColor = System.Drawing.ColorTranslator.ToOle(Color.White)
			miCelda.Interior.Color = System.Drawing.ColorTranslator.ToOle(miColor)
			miCelda.BorderAround(, Excel.XlBorderWeight.xlThin, _
			Excel.XlColorIndex.xlColorIndexAutomatic)
			' Next free column: the note goes in column 7 on level sheets and column 6 on spring
			' sheets, with the Sí/No column after it.
			nColuValParaFor = 7
		Else
			miCelda = oExcelHoja.Cells(6, 4)
			miCelda.Value2 = sColu7
			miCelda.EntireColumn.ColumnWidth = 13.43

			miRangeI = oExcelHoja.Cells(7, 4)
			miRangeF = oExcelHoja.Cells(nFilaValParaFor, 4)
			miCelda = oExcelHoja.Range(miRangeI, miRangeF)
			miCelda.NumberFormat = "####0.0#"

			miCelda = oExcelHoja.Cells(6, 5)
			miCelda.Value2 = sColu6
			miCelda.EntireColumn.ColumnWidth = 8.57

			miRangeI = oExcelHoja.Cells(7, 5)
			miRangeF = oExcelHoja.Cells(nFilaValParaFor, 5)
			miCelda = oExcelHoja.Range(miRangeI, miRangeF)
			miCelda.Interior.Pattern = Excel.XlPattern.xlPatternCrissCross
			miCelda.Interior.PatternColor = System.Drawing.ColorTranslator.ToOle(Color.White)
			miCelda.Interior.Color = System.Drawing.ColorTranslator.ToOle(miColor)
			miCelda.BorderAround(, Excel.XlBorderWeight.xlThin, _
			Excel.XlColorIndex.xlColorIndexAutomatic)
			nColuValParaFor = 6
		End If

		miCelda = oExcelHoja.Cells(6, nColuValParaFor)
		miCelda.Value2 = APLI_PIBE_ROTU_OBSERVA
		miCelda.EntireColumn.ColumnWidth = 46.14

		If nOpcion = 0 Then
			nColuValParaFor = 8
		Else
			nColuValParaFor = 7
		End If

		' The Sí/No column is exported as 1 or 0, and import counts a row as ticked only when this
		' column holds 1.
		miCelda = oExcelHoja.Cells(6, nColuValParaFor)
		miCelda.Value2 = sColuSN
		miCelda.EntireColumn.ColumnWidth = 3.43
		miRangeI = oExcelHoja.Cells(6, nColuValParaFor)
		miRangeF = oExcelHoja.Cells(nFilaValParaFor, nColuValParaFor)
		miCelda = oExcelHoja.Range(miRangeI, miRangeF)
		miCelda.BorderAround(, Excel.XlBorderWeight.xlThin, _
		Excel.XlColorIndex.xlColorIndexAutomatic)

		miCelda = oExcelHoja.Cells(7, 3)
		miCelda.Interior.Pattern = Excel.XlPattern.xlPatternCrissCross
		miCelda.Interior.PatternColor = System.Drawing.ColorTranslator.ToOle(Color.White)
		miCelda.Interior.Color = System.Drawing.ColorTranslator.ToOle(miColor)
		miCelda.BorderAround(, Excel.XlBorderWeight.xlThin, _
		Excel.XlColorIndex.xlColorIndexAutomatic)

		miCelda = oExcelHoja.Cells(6, 3)
		miCelda.BorderAround(, Excel.XlBorderWeight.xlThin, _
		Excel.XlColorIndex.xlColorIndexAutomatic)

		miCelda = oExcelHoja.Cells(6, nColuValParaFor)
		miCelda.BorderAround(, Excel.XlBorderWeight.xlThin, _
		Excel.XlColorIndex.xlColorIndexAutomatic)

		miRangeI = oExcelHoja.Cells(7, 1)
		miRangeF = oExcelHoja.Cells(nFilaValParaFor, nColuValParaFor)
		miCelda = oExcelHoja.Range(miRangeI, miRangeF)
		miCelda.BorderAround(, Excel.XlBorderWeight.xlThin, _
		Excel.XlColorIndex.xlColorIndexAutomatic)

		miRangeI = oExcelHoja.Cells(1, 1)
		miRangeF = oExcelHoja.Cells(5, nColuValParaFor)
		miCelda = oExcelHoja.Range(miRangeI, miRangeF)
		miCelda.Interior.Color = System.Drawing.ColorTranslator.ToOle(Color.LightYellow)
		miCelda.BorderAround(, Excel.XlBorderWeight.xlThin, _
		Excel.XlColorIndex.xlColorIndexAutomatic)


		' Rows 1 to 5 hold the notes: sNota1 as a heading in A1, sNota2 beside it, sNota3 merged
		' over rows 2 and 3, and sNota4 over rows 4 and 5.
		miCelda = oExcelHoja.Cells(1, 1)
		miCelda.Font.Bold = True
		miCelda.Font.Size = 12
		miCelda.HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
		miCelda.Value2 = sNota1 & ".-"

		miCelda = oExcelHoja.Cells(1, 2)
		miCelda.Font.Bold = True
		miCelda.Font.Italic = True
		miCelda.HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
		miCelda.Value2 = sNota2


		miRangeI = oExcelHoja.Cells(2, 2)
		miRangeF = oExcelHoja.Cells(3, nColuValParaFor)
		miCelda = oExcelHoja.Range(miRangeI, miRangeF)
		miCelda.Merge()
		miCelda.HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
		miCelda.VerticalAlignment = Excel.XlVAlign.xlVAlignJustify
		' Pipes in sNota3 mark bold spans; the cell gets the text without them, and the loop below
		' bolds the marked spans.
		Dim miTexto As String = sNota3.Replace("|", "")
		miCelda.Value2 = miTexto

		' Each pipe found is counted in tfF. An even count opens a span, which starts at the
		' pipe's position minus the pipes before it. An odd count closes it, with length equal to
		' the position minus the start minus the pipes before it. For ab|cd|e the first pipe at 3
		' gives start 3, and the second at 6 gives 6 - 3 - 1 = 2, so cd is bolded. A last unpaired
		' pipe bolds nothing.
		Do
			tfI = InStr(tfI + 1, sNota3, "|")
			If tfI = 0 Then Exit Do
			If tfF Mod 2 = 0 Then
				fInc = tfI - tfF
			Else
				fNum = tfI - fInc - tfF
				miCelda.Characters(fInc, fNum).Font.Bold = True
			End If
			tfF = tfF + 1
		Loop

		miRangeI = oExcelHoja.Cells(4, 2)
		miRangeF = oExcelHoja.Cells(5, 7)
		miCelda = oExcelHoja.Range(miRangeI, miRangeF)
		miCelda.Merge()
		miCelda.HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
		miCelda.VerticalAlignment = Excel.XlVAlign.xlVAlignJustify
		miCelda.Value2 = sNota4

		' Row 6 is the title row: taller, bold, centred, shaded and boxed with a medium border.
		miCelda = oExcelHoja.Cells(6, 1)
		miCelda.EntireRow.RowHeight = 28
		miCelda.EntireRow.Font.Bold = True
		miCelda.EntireRow.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
		miCelda.EntireRow.VerticalAlignment = Excel.XlVAlign.xlVAlignJustify

		miRangeI = oExcelHoja.Cells(6, 1)
		miRangeF = oExcelHoja.Cells(6, nColuValParaFor)
		miCelda = oExcelHoja.Range(miRangeI, miRangeF)
		miCelda.Interior.Color = System.Drawing.ColorTranslator.ToOle(miColor)
		miCelda.BorderAround(, Excel.XlBorderWeight.xlMedium, _
		Excel.XlColorIndex.xlColorIndexAutomatic)

		Call miAviso.cerrarMe()
		miAviso = Nothing
		Me.Cursor = cCursor_AnteriorAlEntrar
	End Sub

	''' <summary>
	''' Closes the active workbook without saving, quits Excel, and releases the sheet, workbook and
	''' application in that order. Any COM error is swallowed so that closing the form goes on.
	''' Nothing happens when no session is open.
	''' </summary>
	Private Sub cerrarExcel()
		Try
			If oExcelApli IsNot Nothing Then
				If oExcelApli.ActiveWorkbook IsNot Nothing Then
					oExcelApli.ActiveWorkbook.Close(False)
				End If
				oExcelApli.Quit()
				' ReleaseComObject drops the runtime's references so the Excel process can end
				' after Quit.
				Marshal.ReleaseComObject(oExcelHoja)
				Marshal.ReleaseComObject(oExcelLibro)
				Marshal.ReleaseComObject(oExcelApli)

				oExcelHoja = Nothing
				oExcelLibro = Nothing
				oExcelApli = Nothing
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Sets the thread's UI culture to the library language, then reads every menu text, label,
	''' column title and note, and the workbook file name, from the form's resources. If anything
	''' fails, idiomaError is called with the language. Load runs it before IniForm, whose grid
	''' takes these titles.
	''' </summary>
	Private Sub Establecer_Idioma()
		Dim rm As New Resources.ResourceManager(GetType(frmEstadillo))
		Try
			Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(funDeclara.IdiomaDeLaLibreria)

			Me.Text = rm.GetString("titulo") & ": " & miPunto.ToString

			'MENU Archivo
			mnuArc.Text = rm.GetString("mnu_1")
			mnuArcGua.Text = rm.GetString("mnu_11")
			mnuArcConfig.Text = rm.GetString("mnu_12")
			mnuArcConfigPag.Text = rm.GetString("mnu_121")
			mnuArcConfigImp.Text = rm.GetString("mnu_122")
			mnuArcImp.Text = rm.GetString("mnu_13")
			mnuArcFin.Text = rm.GetString("mnu_14")

			'MENU Edicion
			mnuEdi.Text = rm.GetString("mnu_2")
			mnuEdiDat_1.Text = rm.GetString("mnu_21")
			mnuEdiDat_2.Text = rm.GetString("mnu_22")
			mnuEdiDat_3.Text = rm.GetString("mnu_23")
			mnuEdiInc_0.Text = rm.GetString("mnu_24")
			mnuEdiInc_1.Text = rm.GetString("mnu_25")
			mnuEdiSel_1.Text = rm.GetString("mnu_26")
			mnuEdiSel_2.Text = rm.GetString("mnu_27")

			'MENU Herramientas
			mnuHer.Text = rm.GetString("mnu_3")
			mnuHerExc_0.Text = rm.GetString("mnu_32")
			mnuHerExc_1.Text = rm.GetString("mnu_33")
			mnuHerExc_2.Text = rm.GetString("mnu_34")

			'menu conte
			mnuPopInc_0.Text = rm.GetString("mnu_24")
			mnuPopInc_1.Text = rm.GetString("mnu_25")
			mnuPopSel_0.Text = rm.GetString("mnu_28")
			mnuPopSel_1.Text = rm.GetString("mnu_27")

			lblDatos_1.Text = rm.GetString("lbl_1")
			lblDatos_2.Text = rm.GetString("lbl_2")
			lblDatos_3.Text = rm.GetString("lbl_3")
			lblDatos_4.Text = rm.GetString("lbl_4") & " " & Format(miFechaIni, "dd/MM/yyyy HH:mm")
			sColu3 = rm.GetString("colu_3")
			sColu4 = rm.GetString("colu_4")
			sColu5 = rm.GetString("colu_5")
			sColu6 = rm.GetString("colu_6")
			sColu7 = rm.GetString("colu_7")
			sColuSN = rm.GetString("colu_SN")
			sNota1 = rm.GetString("nota_1")
			sNota2 = rm.GetString("nota_2")
			sNota3 = rm.GetString("nota_3")
			sNota4 = rm.GetString("nota_4")

			' The name is a resource, so it may change with the language; sDirTrabajo must already
			' end in the path separator.
			oArchiExc = New clsArchivo(sDirTrabajo & rm.GetString("archi"), "", "", "")


			' On the first call the grid is not yet bound and has no columns; agregarEstiloGrid
			' applies the titles later.
			If DataGridView_1.DataSource IsNot Nothing Then
				agregarEstiloGrid_Titulos()
			End If

		Catch
			Call funGene.funDeclara.idiomaError(funDeclara.IdiomaDeLaLibreria)
		End Try
	End Sub

	''' <summary>
	''' Fills the header boxes, limits the date picker to the test's span, builds the grid and loads
	''' the readings. The order matters: loading writes into the table and the grid rows that
	''' actualizaGrid creates.
	''' </summary>
	Private Sub IniForm()
		txtDatos_1.Text = miEnsayo.PozoBombeo.ToString
		txtDatos_2.Text = miPunto.ToString
		txtDatos_3.Text = miPunto.Distancia.ToString

		picPuntos.Visible = False
		DateTimePicker_1.Format = DateTimePickerFormat.Custom
		DateTimePicker_1.CustomFormat = "dd/MM/yyyy HH:mm"
		' A time picked for a spring reading cannot fall outside the test's start and end.
		DateTimePicker_1.MinDate = miEnsayo.FechaInicio
		DateTimePicker_1.MaxDate = miEnsayo.FechaFin

		DataGridView_1.Tag = "Serie"

		actualizaGrid()

		' preparaMatriz runs on the test and the readings before they are loaded into the table.
		preparaMatriz(miEnsayo, misMedidas)
		cargaPunto2Tabla(misMedidas)
	End Sub

	''' <summary>
	''' Sets the grid's shared look: fonts, fixed header and row sizes, blue selection and an
	''' alternate row colour.
	''' </summary>
	Private Sub marcaTendencia(oGrid As DataGridView)
		Dim oGridAux As DataGridView

		oGridAux = oGrid
		With oGridAux
			.Font = Me.Font
			' Row header selection with MultiSelect lets whole rows be picked for deletion or
			' insertion, while a click on a cell still edits it.
			.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
			.MultiSelect = True

			'los rotulos
			.ColumnHeadersHeight = 40
			.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
			.ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font, FontStyle.Bold)
			.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

			.RowHeadersWidth = 25
			.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

			.AllowUserToResizeRows = False
			.AllowUserToOrderColumns = False

			.RowTemplate.Resizable = DataGridViewTriState.[False]
			.RowTemplate.Height = 20

			'seleccionado
			.RowsDefaultCellStyle.SelectionBackColor = Color.Blue
			.RowsDefaultCellStyle.SelectionForeColor = Color.White
			.RowsDefaultCellStyle.BackColor = Color.WhiteSmoke

			'la otra linea
			.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 221, 236, 254)
		End With
		oGridAux = Nothing
	End Sub

	Public Function numDato() As Integer
		Dim miGC As CurrencyManager

		miGC = DataGridView_1.BindingContext.Item(dv_1)
		' The current row's number in the Minuto-sorted grid (the view's position), counted from 1; column 0
		' holds the Sí/No tick. Position is -1 when the view has no current row, and this returns -1 then.
		If miGC.Position >= 0 Then
			numDato = miGC.Position + 1
		Else
			numDato = -1
		End If
	End Function

	''' <summary>
	''' Export into a new workbook. Table rows, in the table's own order and up to ExcellTopeFilas -
	''' 1 through fMin, are copied into arrays, and each array is written from row 7 with one Value2
	''' assignment instead of one call per cell. Returns False without writing when no Excel session
	''' is open.
	''' </summary>
	Private Function cargaDatosEnExcell() As Boolean
		Dim miResultado As Boolean
		Dim mCursorInicial As Cursor
		Dim miMatrizTmp1(,) As Object
		Dim miMatrizTmp2(,) As Object
		Dim miFilaResul As Integer

		Dim miRow As Excel.Range

		miFilaResul = miTabla.Rows.Count
		miFilaResul = fMin(miFilaResul, ExcellTopeFilas - 1)

		ReDim miMatrizTmp2(miFilaResul - 1, 2)

		miResultado = False
		mCursorInicial = Me.Cursor
		Me.Cursor = Cursors.WaitCursor

		' Level sheets write minute and level into columns 3 and 4, then flow, note and tick into
		' 6 to 8, skipping column 5 so its Descenso formula stays. Spring sheets write all five
		' input values into columns 3 to 7.
		If nOpcion = 0 Then
			ReDim miMatrizTmp1(miFilaResul - 1, 1)
		Else
			ReDim miMatrizTmp1(miFilaResul - 1, 4)
		End If

		If oExcelApli IsNot Nothing Then
			Dim miFila As DataRow
			For nFila As Integer = 0 To miFilaResul - 1
				miFila = miTabla.Rows(nFila)
				If nOpcion = 0 Then
					miMatrizTmp1(nFila, 0) = miFila("Minuto")
					' A missing level is written as an empty string, which the sheet's IF(...="")
					' formulas treat as blank.
					If miFila("Nivel").ToString = "" Or miFila("Nivel") Is Nothing Then
						miMatrizTmp1(nFila, 1) = ""
					Else
						miMatrizTmp1(nFila, 1) = CSng(miFila("Nivel"))
					End If

					miMatrizTmp2(nFila, 0) = miFila("Caudal")
					miMatrizTmp2(nFila, 1) = miFila("Observa")
					miMatrizTmp2(nFila, 2) = If(CBool(miFila("SN")), 1, 0)

				Else
					miMatrizTmp1(nFila, 0) = miFila("Minuto")
					If miFila("Manantial").ToString = "" Or miFila("Manantial") Is Nothing Then
						miMatrizTmp1(nFila, 1) = ""
					Else
						miMatrizTmp1(nFila, 1) = CSng(miFila("Manantial"))
					End If
					miMatrizTmp1(nFila, 2) = miFila("Caudal")
					miMatrizTmp1(nFila, 3) = miFila("Observa")
					miMatrizTmp1(nFila, 4) = If(CBool(miFila("SN")), 1, 0)
				End If
			Next
			If nOpcion = 0 Then
				' Rows 7 to miFilaResul + 6: each range has exactly as many rows and columns as
				' the array written into it.
				miRow = oExcelHoja.Range(oExcelHoja.Cells(7, 3), oExcelHoja.Cells(miFilaResul + 6, 4))
				miRow.Value2 = miMatrizTmp1
				miRow = oExcelHoja.Range(oExcelHoja.Cells(7, 6), oExcelHoja.Cells(miFilaResul + 6, 8))
				miRow.Value2 = miMatrizTmp2
			Else
				miRow = oExcelHoja.Range(oExcelHoja.Cells(7, 3), oExcelHoja.Cells(miFilaResul + 6, 7))
				miRow.Value2 = miMatrizTmp1
			End If

			Try
				Marshal.ReleaseComObject(miRow)
				miRow = Nothing
			Catch ex As Exception
			End Try
			miResultado = True
		End If
		Me.Cursor = mCursorInicial
		Return miResultado
	End Function

	''' <summary>
	''' Export into the workbook file opened for level sheets on Excel 12 or later. No titles or
	''' formulas are written, only values: all eight columns, date, hour and Descenso included, in
	''' one Value2 assignment from row 7.
	''' </summary>
	Private Function cargaDatosEnExcell_2() As Boolean
		Dim miResultado As Boolean
		Dim mCursorInicial As Cursor
		Dim miMatrizTmp1(,) As Object
		Dim miFilaResul As Integer

		Dim miRow As Excel.Range

		miFilaResul = miTabla.Rows.Count
		miFilaResul = fMin(miFilaResul, ExcellTopeFilas - 1)

		ReDim miMatrizTmp1(miFilaResul - 1, 7)

		miResultado = False
		mCursorInicial = Me.Cursor
		Me.Cursor = Cursors.WaitCursor

		If oExcelApli IsNot Nothing Then
			Dim miFila As DataRow
			For nFila As Integer = 0 To miFilaResul - 1
				miFila = miTabla.Rows(nFila)
				miMatrizTmp1(nFila, 0) = miFila("Fecha")
				miMatrizTmp1(nFila, 1) = miFila("Hora")
				miMatrizTmp1(nFila, 2) = miFila("Minuto")

				If miFila("Nivel").ToString = "" Or miFila("Nivel") Is Nothing Then
					miMatrizTmp1(nFila, 3) = ""
				Else
					miMatrizTmp1(nFila, 3) = CSng(miFila("Nivel"))
				End If

				If miFila("Descenso").ToString = "" Or miFila("Descenso") Is Nothing Then
					miMatrizTmp1(nFila, 4) = ""
				Else
					miMatrizTmp1(nFila, 4) = CSng(miFila("Descenso"))
				End If

				miMatrizTmp1(nFila, 5) = miFila("Caudal")
				miMatrizTmp1(nFila, 6) = miFila("Observa")
				miMatrizTmp1(nFila, 7) = If(CBool(miFila("SN")), 1, 0)
			Next
			' The sheet's columns 1 to 8 follow the grid's order from the date onward, with the
			' tick moved to the end as 1 or 0.
			miRow = oExcelHoja.Range(oExcelHoja.Cells(7, 1), oExcelHoja.Cells(miFilaResul + 6, 8))
			miRow.Value2 = miMatrizTmp1


			Try
				Marshal.ReleaseComObject(miRow)
				miRow = Nothing
			Catch ex As Exception
			End Try
			miResultado = True
		End If
		Me.Cursor = mCursorInicial
		Return miResultado
	End Function

	''' <summary>
	''' Import: reads the sheet back from row 7 into a new list of readings. When the list holds
	''' more than one reading, it reloads the table through cargaPunto2Tabla. Only minute, value,
	''' note and tick are read. Excel is hidden while reading and shown again afterwards.
	''' </summary>
	Private Function sacarDatosDesdeExcel() As Boolean
		Dim miResultado As Boolean
		Dim mCursorInicial As Cursor

		Dim miMatrizTmp As ArrayList
		Dim oMetiDato As oMedida

		Dim vOpciones(,) As Object
		Dim nNumRecoInicial As Integer
		Dim sObserva As String
		Dim bVale As Boolean
		Dim bUtil As Boolean
		'para listos 
		Dim nRecordCount As Integer
		Dim miRango As Excel.Range
		Dim nFilaUltima As Integer
		Dim nAntiMinuto As Single
		Dim nMinuto As Single
		Dim nNivel As Single
		Dim nColuCaudal As Integer
		Dim nDato As Object

		' Number of rejected rows in succession that ends the read, so a run of empty or bad rows
		' ends the import.
		nNumRecoInicial = 5
		miMatrizTmp = New ArrayList()
		miResultado = False
		mCursorInicial = Me.Cursor
		Me.Cursor = Cursors.WaitCursor

		oExcelApli.Visible = False

		If oExcelApli IsNot Nothing Then
			miRango = oExcelHoja.Cells(ExcellTopeFilas, 3)

			' End(xlUp) from the sheet's last row in column 3 finds the last row that has a
			' minute.
			nFilaUltima = miRango.End(Excel.XlDirection.xlUp).Row

			If nOpcion = 0 Then
				miRango = oExcelHoja.Range(oExcelHoja.Cells(7, 3), oExcelHoja.Cells(nFilaUltima, 8))
			Else
				miRango = oExcelHoja.Range(oExcelHoja.Cells(7, 3), oExcelHoja.Cells(nFilaUltima, 7))
			End If

			' Value2 of a multi-cell range gives a 2-D array indexed from 1: array column 1 is
			' sheet column 3 (minute) and column 2 is sheet column 4 (level or spring value).
			' Array row i is sheet row i + 6.
			vOpciones = miRango.Value2
			Try
				Marshal.ReleaseComObject(miRango)
				miRango = Nothing
			Catch ex As Exception
			End Try

			nRecordCount = 0
			nAntiMinuto = -1
			For i As Integer = 1 To nFilaUltima - 6
				nDato = vOpciones(i, 1)
				If nDato Is Nothing OrElse nDato Is "" OrElse Not IsNumeric(nDato) Then
					bVale = False
				Else
					' The first accepted row always becomes minute 0, whatever the sheet holds,
					' matching the locked origin in the grid.
					If miMatrizTmp.Count <> 0 Then
						nMinuto = nDato
					Else
						nMinuto = 0
					End If
					' Minutes must rise strictly above the last accepted one: for 0, 5, 5, 8 the
					' reader keeps 0, 5 and 8 and rejects the second 5.
					bVale = nMinuto > nAntiMinuto
				End If

				If bVale Then
					Try
						nDato = vOpciones(i, 2)
						' A row with a valid minute but no numeric value is still kept, with no
						' level set and no tick.
						If nDato Is Nothing OrElse nDato Is "" OrElse Not IsNumeric(nDato) Then
							nNivel = 0
							bVale = False
						Else
							nNivel = nDato
							bVale = True
						End If

						' Note and tick come from sheet columns 7 and 8 on level sheets (array 5
						' and 6) and from columns 6 and 7 on spring sheets (array 4 and 5). A row
						' is ticked only when the cell holds 1 and the row has a value.
						If nOpcion = 0 Then
							nDato = vOpciones(i, 5)
							If nDato Is Nothing Then
								sObserva = ""
							Else
								sObserva = nDato
							End If

							nDato = vOpciones(i, 6)
							If nDato Is Nothing OrElse nDato Is "" OrElse Not IsNumeric(nDato) OrElse CInt(nDato) <> 1 Then
								bUtil = False
							Else
								bUtil = bVale
							End If
						Else
							nDato = vOpciones(i, 4)
							If nDato Is Nothing Then
								sObserva = ""
							Else
								sObserva = nDato
							End If

							nDato = vOpciones(i, 5)
							If nDato Is Nothing OrElse nDato Is "" OrElse Not IsNumeric(nDato) OrElse CInt(nDato) <> 1 Then
								bUtil = False
							Else
								bUtil = bVale
							End If
						End If

						' Spring values are stored in Nivel as well, as GuardarDatos does; each
						' kept row resets the count of rejected rows.
						Dim oMetiDato2 As New oMedida
						oMetiDato2.Minu = nMinuto
						If bVale Then oMetiDato2.Nivel = nNivel
						oMetiDato2.Observa = sObserva
						oMetiDato2.Util = bUtil
						miMatrizTmp.Add(oMetiDato2)
						oMetiDato2 = Nothing
						nRecordCount = 0
						nAntiMinuto = nMinuto
					Catch ex As Exception
						nRecordCount = nRecordCount + 1
					End Try
				Else
					nRecordCount = nRecordCount + 1
				End If
				If nRecordCount >= nNumRecoInicial Then Exit For
			Next

			' One reading or none counts as a failed import, and the table is left as it was.
			If miMatrizTmp.Count > 1 Then
				cargaPunto2Tabla(miMatrizTmp)
				miResultado = True
			End If
		End If
		Me.Cursor = mCursorInicial

		oExcelApli.Visible = True

		sacarDatosDesdeExcel = miResultado
	End Function

	''' <summary>
	''' Save: replaces misMedidas with one new reading per table row, in the table's row order,
	''' holding the tick, minute, level (or spring value) and note. Descenso and Caudal are not
	''' stored. An empty value leaves Nivel unset, and an empty note becomes "". Returns True.
	''' </summary>
	Private Function GuardarDatos() As Boolean
		Dim nFila As Integer
		Dim miFila As DataRow
		Dim miMede2 As oMedida
		Dim cCursorInicial As Cursor

		cCursorInicial = Me.Cursor
		Me.Cursor = Cursors.WaitCursor
		' misMedidas is refilled in place, so Medidas returns the same list object before and
		' after the save.
		misMedidas.Clear()

		For nFila = 0 To miTabla.Rows.Count - 1
			miFila = miTabla.Rows(nFila)
			miMede2 = New oMedida
			If nOpcion = 0 Then
				miMede2.Util = CBool(miFila("SN"))
				miMede2.Minu = CSng(miFila("Minuto"))
				If miFila("Nivel") IsNot DBNull.Value Then miMede2.Nivel = CSng(miFila("Nivel"))
				If miFila("Observa") IsNot DBNull.Value Then
					miMede2.Observa = miFila("Observa")
				Else
					miMede2.Observa = ""
				End If
			Else
				miMede2.Util = CBool(miFila("SN"))
				miMede2.Minu = CSng(miFila("Minuto"))
				If miFila("Manantial") IsNot DBNull.Value Then miMede2.Nivel = CSng(miFila("Manantial"))
				If miFila("Observa") IsNot DBNull.Value Then
					miMede2.Observa = miFila("Observa")
				Else
					miMede2.Observa = ""
				End If
			End If
			misMedidas.Add(miMede2)
			miMede2 = Nothing
		Next

		' Makes FormClosing return OK so the caller takes Medidas.
		bHayCambiosQueComunicar = True
		Me.Cursor = cCursorInicial
		Return True
	End Function

	''' <summary>
	''' Puts 0 into the first row's column 3 when that cell is empty or not numeric; runs after
	''' column 4 is edited on spring sheets.
	''' </summary>
	Private Sub validaCaudal(ByVal nFila As Integer)
		Dim miValor As Object
		Dim nNumValoresEncontrados As Integer

		miValor = DataGridView_1.Rows(0).Cells(3).Value
		If miValor Is Nothing OrElse Not IsNumeric(miValor) Then
			miValor = 0
			DataGridView_1.Rows(0).Cells(3).Value = 0
		End If
	End Sub

	''' <summary>
	''' Keeps minutes rising strictly down the grid: row 0 is set to 0, and any minute not above the
	''' one before it becomes that minute plus 0.1. For 0, 5, 5, 3 the grid ends as 0, 5, 5.1, 5.2.
	''' Every row is checked, whichever row was edited.
	''' </summary>
	Private Sub validaMinutos(ByVal nFila As Integer)
		Dim nLastMi As Single
		Dim nMinu As Single
		Dim nColu As Integer
		Dim nFila2 As Integer

		nColu = 3

		nLastMi = 0
		DataGridView_1.Rows(0).Cells(nColu).Value = 0
		For nFila2 = 1 To DataGridView_1.Rows.Count - 1
			nMinu = DataGridView_1.Rows(nFila2).Cells(nColu).Value
			If Not nMinu > nLastMi Then
				nMinu = nLastMi + 0.1F
				DataGridView_1.Rows(nFila2).Cells(nColu).Value = nMinu
			End If
			nLastMi = nMinu
		Next
	End Sub

	''' <summary>
	''' Recomputes Descenso (column 5) as the row's level minus the first row's level, first setting
	''' a missing first level to 0: 13.10 against 12.50 gives 0.60. A numeric level typed in column
	''' 4 ticks the row. A missing level clears Descenso and unticks the row, so ticking a row that
	''' has no level is undone.
	''' </summary>
	Private Sub validaNivel(ByVal nFila As Integer, ByVal nColu As Integer)
		Dim miValor As Object
		Dim miValor_Anterior As Object
		Dim nNumValoresEncontrados As Integer

		miValor_Anterior = DataGridView_1.Rows(0).Cells(4).Value
		miValor = DataGridView_1.Rows(nFila).Cells(4).Value
		If miValor_Anterior Is Nothing OrElse Not IsNumeric(miValor_Anterior) Then
			miValor_Anterior = 0
			DataGridView_1.Rows(0).Cells(4).Value = 0
		End If

		If miValor IsNot Nothing AndAlso IsNumeric(miValor) Then
			DataGridView_1.Rows(nFila).Cells(5).Value = CSng(miValor) - CSng(miValor_Anterior)
			If nColu = 4 Then DataGridView_1.Rows(nFila).Cells(0).Value = True
		Else
			DataGridView_1.Rows(nFila).Cells(5).Value = DBNull.Value
			DataGridView_1.Rows(nFila).Cells(0).Value = False
		End If
	End Sub

	''' <summary>
	''' Tick rule for spring sheets: a value in column 4 ticks the row when that column was edited,
	''' and a missing value unticks it.
	''' </summary>
	Private Sub validaSN(ByVal nFila As Integer, ByVal nColu As Integer)
		Dim miValor As Object

		miValor = DataGridView_1.Rows(nFila).Cells(4).Value

		If miValor IsNot Nothing AndAlso IsNumeric(miValor) Then
			If nColu = 4 Then DataGridView_1.Rows(nFila).Cells(0).Value = True
		Else
			DataGridView_1.Rows(nFila).Cells(0).Value = False
		End If
	End Sub

	''' <summary>
	''' Passes keys through limitaTeclas for decimal numbers in Minuto and the level column on level
	''' sheets, and in columns 2 and 3 on spring sheets; other columns take any key.
	''' </summary>
	Private Sub validar_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		Dim nCodigo As Integer
		nCodigo = DataGridView_1.CurrentCell.ColumnIndex
		If ((nOpcion = 0 And (nCodigo = 3 Or nCodigo = 4)) Or (nOpcion = 1 And (nCodigo = 2 Or nCodigo = 3))) Then
			e = limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")
		End If
	End Sub
	Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
		' A minute confirmed by key is written before the grid moves to the next cell, so its row can
		' move in the Minuto-sorted view while the grid is not yet moving; the key then moves no further.
		' The key is taken as its WM_KEYDOWN message, which every message loop passes here first: Mono raises
		' no PreviewKeyDown for a key pumped by DoEvents, and the grid takes the arrows before the editor's KeyDown.
		If m.Msg = &H100 AndAlso DataGridView_1.IsCurrentCellInEditMode AndAlso DataGridView_1.CurrentCell.ColumnIndex = 3 _
			AndAlso m.HWnd = DataGridView_1.EditingControl.Handle AndAlso (m.WParam = Keys.Enter OrElse m.WParam = Keys.Tab _
			OrElse m.WParam = Keys.Up OrElse m.WParam = Keys.Down) Then Return DataGridView_1.EndEdit()
	End Function
	Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK_0.Click, cmdOK_1.Click
		Dim nItem As Integer
		Dim cmdCommand As Button
		Dim nFila, nColu As Integer
		Dim miData As Date
		Dim nMinu As Single
		cmdCommand = sender
		nItem = getIndex(cmdCommand.Name)
		' Only cmdOK_1, for nOpcion 1 with column 2 (Hora) current, writes back a value: the minutes from the
		' test's start to the time picked, into the row's Minuto. Every button hides the panel and re-enables the grid.
		If nItem = 1 AndAlso nOpcion = 1 Then

			nFila = DataGridView_1.CurrentCell.RowIndex
			nColu = DataGridView_1.CurrentCell.ColumnIndex
			If nColu = 2 Then
				miData = DateTimePicker_1.Value
				' DateDiff counts whole minutes: a start of 10:00 and a pick of 11:30:45 give 90.
				nMinu = DateDiff(DateInterval.Minute, miEnsayo.FechaInicio, miData)
				DataGridView_1.Rows(nFila).Cells("Minuto").Value = nMinu
				Call validaMinutos(nFila)
				bEstadilloModificado = True
			End If
		End If
		picPuntos.Visible = False
		DataGridView_1.Enabled = True

	End Sub
	Private Sub DataGridView_1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView_1.CellBeginEdit
		Dim nFila, nColu As Integer
		nFila = e.RowIndex
		nColu = e.ColumnIndex
		If bMeMeto Then
			' Value.ToString gives "" for DBNull, so an empty cell compares as empty text in
			' CellEndEdit.
			sTexto = DataGridView_1.Rows(nFila).Cells(nColu).Value.ToString
			' A new minute stays in its row until CellEndEdit, so the Minuto-sorted view does not
			' move the row while the grid is still writing the edit.
			If nColu = 3 Then dv_1(nFila).BeginEdit()
		End If

	End Sub

	''' <summary>
	''' Runs after each user edit of a cell. A Minuto edit re-checks the order; a level or spring
	''' value edit refreshes Descenso and the tick. The sheet is flagged as modified when the cell's
	''' text changed.
	''' </summary>
	Private Sub DataGridView_1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.CellEndEdit
		Dim nFila, nColu As Integer
		Dim sTextoNu As String
		nFila = e.RowIndex
		nColu = e.ColumnIndex
		' The minute editor is closed, so the key filter added in EditingControlShowing is dropped
		' here.
		Application.RemoveMessageFilter(Me)
		If bMeMeto Then
			' Commits the held row, and the view re-sorts it by its new minute.
			If nColu = 3 Then dv_1(nFila).EndEdit()
			If nOpcion = 0 Then
				Select Case nColu
					Case 0
						Call validaNivel(nFila, nColu)
					Case 3
						Call validaMinutos(nFila)
					Case 4
						Call validaNivel(nFila, nColu)
					Case 1, 2

					Case Else
				End Select
			Else
				Select Case nColu
					Case 0
						Call validaSN(nFila, nColu)
					Case 3
						Call validaMinutos(nFila)
					Case 4
						Call validaCaudal(nFila)
					Case Else
				End Select
			End If

			sTextoNu = DataGridView_1.Rows(nFila).Cells(nColu).Value.ToString
			If sTextoNu <> sTexto Then bEstadilloModificado = True
		End If
	End Sub

	''' <summary>
	''' Header cells (row index -1) that carry a value are painted by pintaCabecera with the form's
	''' font; data cells keep the default painting.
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
	''' The grid reuses its TextBox editor, so the KeyPress handler is removed before it is added,
	''' which keeps it attached only once. For Minuto the message filter is added for the keys
	''' PreFilterMessage handles.
	''' </summary>
	Private Sub DataGridView_1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView_1.EditingControlShowing
		Dim miCtrlTexto As TextBox
		miCtrlTexto = e.Control
		RemoveHandler miCtrlTexto.KeyPress, AddressOf validar_Keypress
		AddHandler miCtrlTexto.KeyPress, AddressOf validar_Keypress
		If DataGridView_1.CurrentCell.ColumnIndex = 3 Then Application.AddMessageFilter(Me)
	End Sub

	Private Sub DataGridView_1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView_1.MouseClick
		If e.Button = MouseButtons.Right Then
			' A click on a row header leaves the current cell where it was (or none), so only a right-click on
			' a cell, which makes it current, adds its row to the selection.
			If DataGridView_1.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.Cell Then DataGridView_1.CurrentRow.Selected = True
			mnuPop.Show(Me, New Point(e.Location.X, e.Location.Y + Me.Panel1.Height))
		End If
	End Sub

	''' <summary>
	''' On spring sheets, a double click on the hour column opens picPuntos with the date picker at
	''' the row's time and locks the grid until cmdOK closes the panel. Minutes are ordered first,
	''' so the time shown is the row's final one: a start of 10:00 plus minute 90 gives 11:30.
	''' </summary>
	Private Sub DataGridView_1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView_1.MouseDoubleClick
		Dim miData As Date
		Dim nMinu As Single
		Dim nFila, nColu As Integer
		If e.Button = Windows.Forms.MouseButtons.Left Then
			If nOpcion = 1 Then
				nFila = DataGridView_1.CurrentCell.RowIndex
				nColu = DataGridView_1.CurrentCell.ColumnIndex
				If nColu = 2 Then
					Call validaMinutos(nFila)
					nMinu = DataGridView_1.Rows.Item(nFila).Cells("Minuto").Value

					miData = miEnsayo.FechaInicio.AddMinutes(nMinu)
					' The earliest time that can be picked is the row's current time, so a pick
					' can only move the reading later.
					DateTimePicker_1.MinDate = miData
					DateTimePicker_1.Value = miData
					picPuntos.Visible = True
					DataGridView_1.Enabled = False
				End If
			End If
		End If
	End Sub

	Private Sub DataGridView_1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DataGridView_1.Paint
	End Sub

	''' <summary>
	''' If the sheet changed and mnuArcFin has not handled it, the same save prompt runs here. Excel
	''' is then closed, and the dialog result tells the caller whether any save happened.
	''' </summary>
	Private Sub frmEstadillo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If Not bCerrarForm And bEstadilloModificado Then
			Call mnuArcFin_Click(mnuArcFin, New System.EventArgs)
		End If

		Call cerrarExcel()

		If bHayCambiosQueComunicar Then
			Me.DialogResult = Windows.Forms.DialogResult.OK
		Else
			Me.DialogResult = Windows.Forms.DialogResult.Cancel
		End If

	End Sub

	Private Sub frmEstadillo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
		With Me
			' Centres the form on the primary screen; only X and Y are given, so the size stays as
			' it is.
			.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
					0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
		End With

		Call Establecer_Idioma()
		' Hides the point and distance boxes when the point is the pumping well itself.
		If miPunto.SoyPozoBombeo Then
			lblDatos_2.Visible = False
			txtDatos_2.Visible = False
			lblDatos_3.Visible = False
			txtDatos_3.Visible = False
			lblUnis_3.Visible = False
		End If

		mnuArcConfigPag.Enabled = False
		' The Tools menu is enabled only when ComprobarAplicacion finds Excel.Application; page
		' setup stays disabled.
		Dim bHayExcel As Boolean = ComprobarAplicacion("Excel.Application")
		mnuHer.Enabled = bHayExcel
		mnuHerExc_0.Visible = bHayExcel
		mnuHerExc_1.Visible = bHayExcel
		mnuHerExc_2.Visible = bHayExcel

		Call IniForm()
		' Set last, so the loading above triggers no validation and marks nothing modified.
		bMeMeto = True
	End Sub

	''' <summary>
	''' Drags picPuntos by its image: MouseDown records the grab point, MouseMove shifts the panel
	''' by the mouse's travel from that point, and MouseUp ends the drag.
	''' </summary>
	Private Sub imgPuntos_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgPuntos.MouseDown
		If e.Button = MouseButtons.Left Then
			bMuevePanta = True
			nRatonX = e.X
			nRatonY = e.Y
		End If
	End Sub

	Private Sub imgPuntos_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgPuntos.MouseMove
		If bMuevePanta Then
			' The new left is the panel's left plus the mouse's travel: at Left 200, grabbed at x
			' 10 and now at x 30, it becomes 220. It is then passed through fMin with the form
			' width less the panel width and through fMax with the grid's left; the top is handled
			' the same way.
			nFormuX = fMax(DataGridView_1.Left, fMin(picPuntos.Left - nRatonX + e.X, Width - picPuntos.Width))
			nFormuY = fMax(DataGridView_1.Top, fMin(picPuntos.Top - nRatonY + e.Y, Height - picPuntos.Height))
			picPuntos.Location = New Point(nFormuX, nFormuY)
		End If
	End Sub

	Private Sub imgPuntos_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgPuntos.MouseUp
		bMuevePanta = False
	End Sub
	Private Sub imgPuntos_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles imgPuntos.Paint
	End Sub

	Private Sub mnuArc_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArc.DropDownOpening
		' Ends any open edit first, so its change has already set bEstadilloModificado before Save
		' is enabled.
		Call DataGridView_1.EndEdit()
		mnuArcGua.Enabled = bEstadilloModificado
	End Sub

	''' <summary>
	''' Saving keeps the form open; bHayCambiosQueComunicar, set by GuardarDatos, makes the later
	''' close return OK.
	''' </summary>
	Private Sub mnuArcGua_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcGua.Click
		If GuardarDatos() Then
			bEstadilloModificado = False
		End If
	End Sub

	Private Sub mnuArcConfigPag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcConfigPag.Click
	End Sub

	Private Sub mnuArcConfigImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcConfigImp.Click
		Dim poImpreFuturo As PrinterSettings = Nothing

		Call clsSetupImpresion.PrinterSetup(poImpreFuturo)
	End Sub

	Private Sub mnuArcImp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArcImp.Click
		PrintDGV.Print_DataGridView(DataGridView_1)
	End Sub

	''' <summary>
	''' Shared by the close item and FormClosing. It asks about saving only when there are unsaved
	''' edits: Yes saves, No drops them, and Cancel returns before hiding. Otherwise bCerrarForm is
	''' set, so FormClosing does not ask again, and the form is hidden.
	''' </summary>
	Private Sub mnuArcFin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcFin.Click
		Dim eRespuesta As MsgBoxResult

		eRespuesta = MsgBoxResult.Yes
		' A cell still in edit is committed first, so its change counts in the question.
		DataGridView_1.EndEdit()
		If bEstadilloModificado Then
			eRespuesta = MsgBox(APLI_GENE_AVISO80_1, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNoCancel, APLI_GENE_ITEM_GUARDAR & " " & APLI_GENE_ITEM_DATOS.ToUpperFirst)
			Select Case eRespuesta
				Case MsgBoxResult.Yes
					If GuardarDatos() Then bEstadilloModificado = False
				Case MsgBoxResult.No
				Case MsgBoxResult.Cancel
					Exit Sub
			End Select
		End If

		bCerrarForm = True
		Me.Hide()
	End Sub

	Private Sub mnuEdi_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdi.DropDownOpening
		Dim bHayClick As Boolean
		Dim bHayFila_1 As Boolean
		Dim bHayFila_x As Boolean
		Dim bTengoSeleccion As Boolean

		'Menu EDICION
		bHayClick = miTabla.Rows.Count > 0 AndAlso DataGridView_1.CurrentCellAddress.X = 2
		' Row actions need a current row below the first, or none: the grid has no current cell until a
		' cell is clicked (not when shown, not after a click on a row header), and rows selected by their
		' headers then stand alone.
		bHayFila_1 = DataGridView_1.Rows.Count > 1 AndAlso DataGridView_1.CurrentCellAddress.Y <> 0
		bTengoSeleccion = bHayFila_1 AndAlso DataGridView_1.SelectedRows.Count > 0

		' Cut and copy need a table row and the current cell in column 2 (hour). Paste needs a
		' Single on the clipboard under the format named after that type.
		mnuEdiDat_1.Enabled = bHayClick
		mnuEdiDat_2.Enabled = bHayClick
		mnuEdiDat_3.Enabled = Clipboard.ContainsData(GetType(Single).Name)

		' Delete is refused while row 0 is among the selected rows; insert needs only a selection.
		mnuEdiInc_0.Enabled = bTengoSeleccion AndAlso Not DataGridView_1.Rows(0).Selected
		mnuEdiInc_1.Enabled = bTengoSeleccion

		mnuEdiSel_1.Enabled = miTabla.Rows.Count > 0
		mnuEdiSel_2.Enabled = mnuEdiSel_1.Enabled

	End Sub
	''' <summary>
	''' Level clipboard actions on the current row. Item 1 copies the level and then clears it, item
	''' 2 only copies it, and item 3 writes the clipboard value into it. An empty level clears the
	''' clipboard instead of copying. After any change, validaNivel refreshes Descenso and the tick.
	''' Every item flags the sheet as modified.
	''' </summary>
	Private Sub mnuEdiDat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdiDat_1.Click, mnuEdiDat_2.Click, mnuEdiDat_3.Click
		Dim miItem As Integer
		Dim miItemNom As ToolStripMenuItem
		Dim nFila As Integer
		Dim sValor As String
		Dim miFila As DataRow

		miItemNom = sender
		If miItemNom.Name = "" Then Exit Sub
		miItem = getIndex(miItemNom.Name)
		' numDato counts from 1, so nFila - 1 is the row's index in the view.
		nFila = numDato()

		If miItem < 3 Then
			sValor = dv_1(nFila - 1).Item("Nivel").ToString
			If sValor <> "" Then
				Clipboard.SetData(GetType(Single).Name, CSng(sValor))
			Else
				Clipboard.Clear()
			End If
		End If

		If miItem = 3 AndAlso Clipboard.ContainsData(GetType(Single).Name) Then
			sValor = Clipboard.GetData(GetType(Single).Name).ToString
		Else
			sValor = ""
		End If

		If miItem <> 2 Then
			miFila = dv_1(nFila - 1).Row
			miFila.BeginEdit()
			miFila.Item("Nivel") = If(sValor = "", DBNull.Value, sValor)
			miFila.EndEdit()
			Call validaNivel(nFila - 1, 4)
		End If

		bEstadilloModificado = True
	End Sub
	Private Sub mnuEdiInc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdiInc_0.Click, mnuEdiInc_1.Click
		Dim nFila, nItem As Integer
		Dim nAnte, nPost, nInte As Single
		Dim miItemNom As ToolStripMenuItem
		Dim miFila As DataRow

		miItemNom = sender
		If miItemNom.Name = "" Then Exit Sub
		nItem = getIndex(miItemNom.Name)
		If nItem = 0 Then
			' bMeMeto is cleared so the edit handlers do not validate or flag rows while they are
			' added or removed in code. An edit still open (a right-click on the current cell opens one)
			' is ended first, or the grid writes it into the reading that moves into its row.
			DataGridView_1.EndEdit()
			bMeMeto = False
			' Rows are walked from the bottom up, so removing one does not shift the indexes still
			' to be visited. The loop stops at 1, so the minute-0 row is never deleted here. The rows
			' selected are taken first: removing the current row makes the grid drop the selection.
			Dim aElegidas = (From r As DataGridViewRow In DataGridView_1.SelectedRows Select r.Index).ToList()
			For nFila = DataGridView_1.Rows.Count - 1 To 1 Step -1
				If aElegidas.Contains(nFila) Then
					nInte = DataGridView_1.Rows(nFila).Cells("Minuto").Value
					' The table row is found by its minute. The invariant culture writes 5.1 with
					' a point, as DataTable filter expressions need, and the first match is
					' removed.
					miFila = miTabla.Select("Minuto = " & nInte.ToString(System.Globalization.CultureInfo.InvariantCulture))(0)
					miTabla.Rows.Remove(miFila)
				End If
			Next
			bMeMeto = True
		Else
			' Insert: a row goes between the current row and the one above it, at the rounded
			' midpoint minute. The current row must be at least the third, so no row is inserted
			' between rows 0 and 1.
			nFila = DataGridView_1.CurrentCellAddress.Y
			If nFila > 1 Then
				nAnte = DataGridView_1.Rows(nFila - 1).Cells("Minuto").Value
				nPost = DataGridView_1.Rows(nFila).Cells("Minuto").Value
				' Minutes 10 and 14 give 12. Math.Round rounds halves to even, so 10 and 11 give
				' 10.5, which rounds to 10, the same as the minute above. The row is added only
				' when InterAbierto accepts the new minute against both neighbours.
				nInte = (nAnte + nPost) / 2
				nInte = Math.Round(nInte)
				If InterAbierto(Of Single)(nAnte, nInte, nPost) Then
					bMeMeto = False
					' AllowNew is opened only while this row is added, and bMeMeto is cleared so
					' no edit handler runs; the Minuto sort places the new row between its
					' neighbours.
					dv_1.AllowNew = True
					miFila = miTabla.NewRow()
					miFila("SN") = False
					miFila("Minuto") = nInte
					' The flow comes from the test at the new minute through asignaCaudal, passed
					' through CambiaComita2; the level is left empty and the row unticked.
					miFila("Caudal") = CambiaComita2(miEnsayo.asignaCaudal(nInte).ToString)
					miTabla.Rows.Add(miFila)
					dv_1.AllowNew = False
					bMeMeto = True
				End If
			End If
		End If
		' The current row is selected again after the change, so the next action has a selection.
		If DataGridView_1.CurrentRow IsNot Nothing Then DataGridView_1.CurrentRow.Selected = True
		bEstadilloModificado = True
	End Sub

	Private Sub mnuEdiSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdiSel_1.Click, mnuEdiSel_2.Click
		Dim miItemNom As ToolStripMenuItem
		Dim nFila, nItem As Integer

		miItemNom = sender
		If miItemNom.Name = "" Then Exit Sub

		nItem = getIndex(miItemNom.Name)

		' Item 1 selects the current row, if there is one; item 2 selects every row.
		If nItem = 1 Then
			'para Sel Fila
			If DataGridView_1.CurrentRow IsNot Nothing Then DataGridView_1.CurrentRow.Selected = True
		Else
			'para SelTodas
			For nFila = 0 To miTabla.Rows.Count - 1
				DataGridView_1.Rows(nFila).Selected = True
			Next
		End If
	End Sub

	'menu Herramientas
	Private Sub mnuHer_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHer.DropDownOpening
		Dim bExisteArchiExcel As Boolean
		Dim bSinExcel As Boolean

		' All three items need the workbook file to exist. Item 0 is enabled only when no workbook
		' is open, and items 1 and 2 only while one is.
		bExisteArchiExcel = buscaDir(oArchiExc.NombreCompleto, FileAttribute.Normal) <> ""
		bSinExcel = Not (oExcelApli IsNot Nothing AndAlso oExcelApli.ActiveWorkbook IsNot Nothing)

		mnuHerExc_0.Enabled = bExisteArchiExcel AndAlso bSinExcel
		mnuHerExc_1.Enabled = bExisteArchiExcel AndAlso Not bSinExcel
		mnuHerExc_2.Enabled = bExisteArchiExcel AndAlso Not bSinExcel
	End Sub

	''' <summary>
	''' Item 0 starts Excel, or reuses a session already started, and fills a sheet. On Excel 12 or
	''' later with a level sheet, it opens the workbook file and writes every column into it.
	''' Otherwise it adds a new workbook, lays out titles and formulas, and writes the input
	''' columns. Any failure closes Excel, and Excel is shown only if data was written. Item 1
	''' imports from a visible session and then closes it; a failed import shows a message and
	''' leaves Excel open. Item 2 closes without importing.
	''' </summary>
	Private Sub mnuHerExc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHerExc_0.Click, mnuHerExc_1.Click, mnuHerExc_2.Click

		Dim miItem As Integer
		Dim miItemNom As ToolStripMenuItem
		Dim mCursorInicial As Cursor
		Dim miVersionExcell As Single
		Dim bHayDatosCargados As Boolean

		miItemNom = sender
		If miItemNom.Name = "" Then Exit Sub

		miItem = getIndex(miItemNom.Name)

		mCursorInicial = Me.Cursor
		Select Case miItem
			Case 0
				Me.Cursor = Cursors.WaitCursor
				Try
					If oExcelApli Is Nothing Then
						oExcelApli = New Excel.Application
					End If
					miVersionExcell = CSng(oExcelApli.Version.ToNumber)
					Try
						If miVersionExcell >= 12 And nOpcion = 0 Then
							oExcelLibro = oExcelApli.Workbooks.Open(oArchiExc.NombreCompleto)
							oExcelHoja = oExcelLibro.Sheets(1)
							bHayDatosCargados = cargaDatosEnExcell_2()
						Else
							oExcelLibro = oExcelApli.Workbooks.Add()
							oExcelHoja = oExcelLibro.Sheets(1)
							Call cargaTitulosExcel()
							bHayDatosCargados = cargaDatosEnExcell()
						End If
					Catch ex As Exception
						Call cerrarExcel()
					End Try

					If bHayDatosCargados Then oExcelApli.Visible = True
				Catch ex As Exception
					Call cerrarExcel()
				End Try
				Me.Cursor = mCursorInicial
			Case 1, 2
				If miItem = 1 AndAlso oExcelApli IsNot Nothing AndAlso oExcelApli.Visible Then
					If sacarDatosDesdeExcel() Then
						bEstadilloModificado = True
					Else
						MsgBox(APLI_TRASERO_HERRA_77, MsgBoxStyle.Exclamation, APLI_GENE_ITEM_IMPORTACION)
						Exit Sub
					End If
				End If
				' cerrarExcel closes the workbook without saving, so the workbook file is not
				' written by this form.
				Call cerrarExcel()
			Case Else
		End Select
	End Sub

	'menu contextual
	Private Sub mnuPop_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuPop.Opening
		Dim bHayFila_1 As Boolean
		Dim bTengoSeleccion As Boolean

		'Menu EDICION
		bHayFila_1 = DataGridView_1.Rows.Count > 1 AndAlso DataGridView_1.CurrentCellAddress.Y <> 0
		bTengoSeleccion = bHayFila_1 AndAlso DataGridView_1.SelectedRows.Count > 0

		' Same rules as the Edit menu: delete needs a selection that excludes row 0, and insert
		' needs a selection below the first row.
		mnuPopInc_0.Enabled = bTengoSeleccion AndAlso Not DataGridView_1.Rows(0).Selected
		mnuPopInc_1.Enabled = bTengoSeleccion

		ToolStripSeparator1.Visible = False
	End Sub

	''' <summary>
	''' The context items call the Edit menu's handler with the matching Edit item as sender, so
	''' getIndex there reads the same index.
	''' </summary>
	Private Sub mnuPopInc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopInc_0.Click, mnuPopInc_1.Click
		Dim miItem As Integer
		Dim miItemNom As ToolStripMenuItem

		miItemNom = sender
		miItem = getIndex(miItemNom.Name)
		Select Case miItem
			Case 0
				mnuEdiInc_Click(mnuEdiInc_0, e)
			Case 1
				mnuEdiInc_Click(mnuEdiInc_1, e)
		End Select

	End Sub

	''' <summary>
	''' Item 1 ticks each row that has both a minute and a level (or spring value) and unticks the
	''' rest; item 0 unticks every row.
	''' </summary>
	Private Sub mnuPopSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopSel_1.Click, mnuPopSel_0.Click
		'marcar 1=todas desmarca 0=ninguna
		Dim miItem As Integer
		Dim miItemNom As ToolStripMenuItem
		Dim miFila As DataRow
		Dim sColuValor As String = If(nOpcion = 0, "Nivel", "Manantial")

		miItemNom = sender
		miItem = getIndex(miItemNom.Name)

		For Each miFila In miTabla.Rows
			miFila.BeginEdit()
			' The tick is written into the table rather than the grid cell, so no cell edit
			' handler runs for it.
			miFila("SN") = miItem = 1 And miFila("Minuto") IsNot DBNull.Value And miFila(sColuValor) IsNot DBNull.Value
			miFila.EndEdit()
		Next

		bEstadilloModificado = True
	End Sub

End Class
