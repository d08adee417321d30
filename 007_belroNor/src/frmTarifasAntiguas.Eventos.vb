' Event handling for a form that edits tariff tables, each laid out as boxes named by a
' three-digit code: TarifaBaja and TarifaAlta have columns 11 to 28 and Reactiva has columns 11 to
' 14, each in rows 1, 2 and 3 (the first digit), plus the txtDatos boxes. A shared flag,
' modificado, records unsaved edits: key-press, text-changed and option handlers set it, and every
' path that closes the form or switches file offers to save through GrabaCadena first. The current
' file is held in _archivoTarifas. Load and Open pass it to leeArchiTarifas and hand the Integer
' result to iniFormu, while Save As replaces it, saves and raises CambiaFicheroTarifas. While
' optAsi_1 is checked, sumatoriaTotales fills row 3 with the sum of rows 1 and 2.
Option Strict Off
Option Explicit On

Imports funGene
Imports funGene.funGene
Imports funGene.funFicheros
Imports funGene.funCadenas

Imports funGene.funDeclara
Imports funGene.funValidaTeclas
Imports braraZo

Partial Public Class frmTarifasAntiguas
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Signature for the event raised after Open or Save As has replaced the current file; the
	''' argument is the clone now held in _archivoTarifas.
	''' </summary>
	Public Delegate Sub CambiaFicheroTarifasEventHandler(ByVal elFicheroTarifas As clsArchivo)
	''' <summary>
	''' Signature for the help request; ToolStripButton4 passes 1.
	''' </summary>
	Public Delegate Sub MuestraAyudaEventHandler(ByVal nLoQue As Integer)

	''' <summary>
	''' Writes row 3 of every table as row 1 plus row 2, column by column. Each operand goes through
	''' CambiaComita2 and then CDbl, and the sum is written with sFormato. For example, 1.5 in 111
	''' and 2.25 in 211 put 3.75, in sFormato, into 311. Nothing here checks the text first, so the
	''' sums depend on CDbl accepting what CambiaComita2 returns for each box. It is called when
	''' optAsi_1 is confirmed and when TabPage5 is entered. It is not called on each edit, so row 3
	''' can be out of date between those moments.
	''' </summary>
	Private Sub sumatoriaTotales()
		
			' These assignments raise txtTarifas_TextChanged, but the boxes' Modified flag is not
			' set by code, so a recalculation alone does not mark the form as changed.
			txtTarifaBaja_311.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_111.Text)) + CDbl(CambiaComita2(txtTarifaBaja_211.Text)), sFormato)
			txtTarifaBaja_312.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_112.Text)) + CDbl(CambiaComita2(txtTarifaBaja_212.Text)), sFormato)
			txtTarifaBaja_313.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_113.Text)) + CDbl(CambiaComita2(txtTarifaBaja_213.Text)), sFormato)
			txtTarifaBaja_314.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_114.Text)) + CDbl(CambiaComita2(txtTarifaBaja_214.Text)), sFormato)
			txtTarifaBaja_315.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_115.Text)) + CDbl(CambiaComita2(txtTarifaBaja_215.Text)), sFormato)
			txtTarifaBaja_316.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_116.Text)) + CDbl(CambiaComita2(txtTarifaBaja_216.Text)), sFormato)
			txtTarifaBaja_317.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_117.Text)) + CDbl(CambiaComita2(txtTarifaBaja_217.Text)), sFormato)
			txtTarifaBaja_318.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_118.Text)) + CDbl(CambiaComita2(txtTarifaBaja_218.Text)), sFormato)
			txtTarifaBaja_319.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_119.Text)) + CDbl(CambiaComita2(txtTarifaBaja_219.Text)), sFormato)
			txtTarifaBaja_320.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_120.Text)) + CDbl(CambiaComita2(txtTarifaBaja_220.Text)), sFormato)
			' 121/221 and 123/223 are hidden in frmTarifasAntiguas_Load, yet they still feed 321 and 323
			' here.
			txtTarifaBaja_321.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_121.Text)) + CDbl(CambiaComita2(txtTarifaBaja_221.Text)), sFormato)
			txtTarifaBaja_322.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_122.Text)) + CDbl(CambiaComita2(txtTarifaBaja_222.Text)), sFormato)
			txtTarifaBaja_323.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_123.Text)) + CDbl(CambiaComita2(txtTarifaBaja_223.Text)), sFormato)
			txtTarifaBaja_324.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_124.Text)) + CDbl(CambiaComita2(txtTarifaBaja_224.Text)), sFormato)
			txtTarifaBaja_325.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_125.Text)) + CDbl(CambiaComita2(txtTarifaBaja_225.Text)), sFormato)
			txtTarifaBaja_326.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_126.Text)) + CDbl(CambiaComita2(txtTarifaBaja_226.Text)), sFormato)
			txtTarifaBaja_327.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_127.Text)) + CDbl(CambiaComita2(txtTarifaBaja_227.Text)), sFormato)
			txtTarifaBaja_328.Text = Format(CDbl(CambiaComita2(txtTarifaBaja_128.Text)) + CDbl(CambiaComita2(txtTarifaBaja_228.Text)), sFormato)
			
			' Same pattern for the TarifaAlta table, again over columns 11 to 28.
			txtTarifaAlta_311.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_111.Text)) + CDbl(CambiaComita2(txtTarifaAlta_211.Text)), sFormato)
			txtTarifaAlta_312.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_112.Text)) + CDbl(CambiaComita2(txtTarifaAlta_212.Text)), sFormato)
			txtTarifaAlta_313.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_113.Text)) + CDbl(CambiaComita2(txtTarifaAlta_213.Text)), sFormato)
			txtTarifaAlta_314.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_114.Text)) + CDbl(CambiaComita2(txtTarifaAlta_214.Text)), sFormato)
			txtTarifaAlta_315.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_115.Text)) + CDbl(CambiaComita2(txtTarifaAlta_215.Text)), sFormato)
			txtTarifaAlta_316.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_116.Text)) + CDbl(CambiaComita2(txtTarifaAlta_216.Text)), sFormato)
			txtTarifaAlta_317.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_117.Text)) + CDbl(CambiaComita2(txtTarifaAlta_217.Text)), sFormato)
			txtTarifaAlta_318.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_118.Text)) + CDbl(CambiaComita2(txtTarifaAlta_218.Text)), sFormato)
			txtTarifaAlta_319.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_119.Text)) + CDbl(CambiaComita2(txtTarifaAlta_219.Text)), sFormato)
			txtTarifaAlta_320.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_120.Text)) + CDbl(CambiaComita2(txtTarifaAlta_220.Text)), sFormato)
			txtTarifaAlta_321.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_121.Text)) + CDbl(CambiaComita2(txtTarifaAlta_221.Text)), sFormato)
			txtTarifaAlta_322.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_122.Text)) + CDbl(CambiaComita2(txtTarifaAlta_222.Text)), sFormato)
			txtTarifaAlta_323.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_123.Text)) + CDbl(CambiaComita2(txtTarifaAlta_223.Text)), sFormato)
			txtTarifaAlta_324.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_124.Text)) + CDbl(CambiaComita2(txtTarifaAlta_224.Text)), sFormato)
			txtTarifaAlta_325.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_125.Text)) + CDbl(CambiaComita2(txtTarifaAlta_225.Text)), sFormato)
			txtTarifaAlta_326.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_126.Text)) + CDbl(CambiaComita2(txtTarifaAlta_226.Text)), sFormato)
			txtTarifaAlta_327.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_127.Text)) + CDbl(CambiaComita2(txtTarifaAlta_227.Text)), sFormato)
			txtTarifaAlta_328.Text = Format(CDbl(CambiaComita2(txtTarifaAlta_128.Text)) + CDbl(CambiaComita2(txtTarifaAlta_228.Text)), sFormato)
			
			' The Reactiva table has only columns 11 to 14.
			txtReactiva_311.Text = Format(CDbl(CambiaComita2(txtReactiva_111.Text)) + CDbl(CambiaComita2(txtReactiva_211.Text)), sFormato)
			txtReactiva_312.Text = Format(CDbl(CambiaComita2(txtReactiva_112.Text)) + CDbl(CambiaComita2(txtReactiva_212.Text)), sFormato)
			txtReactiva_313.Text = Format(CDbl(CambiaComita2(txtReactiva_113.Text)) + CDbl(CambiaComita2(txtReactiva_213.Text)), sFormato)
			txtReactiva_314.Text = Format(CDbl(CambiaComita2(txtReactiva_114.Text)) + CDbl(CambiaComita2(txtReactiva_214.Text)), sFormato)
			
	End Sub
	
	
	''' <summary>
	''' Runs for any close that goes through the normal closing sequence, including Button1_Click.
	''' Cancel keeps the form open, No closes without saving, and Yes saves before closing.
	''' </summary>
	Private Sub frmTarifasAntiguas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim result As DialogResult
		
		' When there are no unsaved edits, the form closes with no prompt.
		If modificado Then
			result = MessageBox.Show("¿Desea guardar los cambios antes de cerrar?", "Atención", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			
			' Setting e.Cancel stops the close, so the form stays open with modificado still True
			' and the edits kept.
			If result = DialogResult.Cancel Then
				e.Cancel = True
			ElseIf result = DialogResult.No Then
				
			ElseIf result = DialogResult.Yes Then
				' Saving happens before modificado is cleared, so the flag only drops after
				' GrabaCadena has returned.
				GrabaCadena()
				modificado = False
			End If
		End If
		
	End Sub
	
	
	''' <summary>
	''' Hides the six boxes, then loads the current tariff file into the controls.
	''' </summary>
	Private Sub frmTarifasAntiguas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim FF As Integer
		
		
		' Only the TarifaBaja boxes of columns 21 and 23 are hidden. The TarifaAlta boxes of the
		' same columns stay visible.
		txtTarifaBaja_121.Visible = False
		txtTarifaBaja_123.Visible = False
		txtTarifaBaja_221.Visible = False
		txtTarifaBaja_223.Visible = False
		txtTarifaBaja_321.Visible = False
		txtTarifaBaja_323.Visible = False
		
		
		' leeArchiTarifas must run before iniFormu, because iniFormu takes its Integer result.
		FF = leeArchiTarifas(_archivoTarifas)
		
		' Filling the boxes here does not set modificado, because text set by code leaves each
		' box's Modified flag unset.
		iniFormu(FF)
		
	End Sub
	
	
	''' <summary>
	''' Save: writes to the file already held in _archivoTarifas without asking for a name, then
	''' marks the form as unchanged.
	''' </summary>
	Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
		GrabaCadena()
		modificado = False
	End Sub
	
	Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
		
		
		' Print preview: the PrintDocument draws through OnPrintPage, and the preview dialog shows
		' it using the page settings kept in PageSettingsImagen.
		Dim printDoc As New System.Drawing.Printing.PrintDocument
		Dim vistaPr As ctlVistaPrevia
		Dim result As DialogResult
		
		printDoc.DocumentName = "Documento Tarifas"
		' The printer settings come from the shared clsSetupImpresion, so every print from this
		' form uses that setup.
		printDoc.PrinterSettings = clsSetupImpresion.PrinterSettings
		' The PrintPage handler is attached to a local document that is disposed at the end, so it
		' does not outlive this preview.
		AddHandler printDoc.PrintPage, AddressOf Me.OnPrintPage
		
		' The preview starts from the page settings kept by the previous preview.
		vistaPr = New ctlVistaPrevia(PageSettingsImagen, False)
		vistaPr.Document = printDoc
		
		result = vistaPr.ShowDialog(Me)
		
		' Only an OK result keeps the page settings changed in the preview. Any other result
		' discards them, and the next preview starts from the old ones.
		If result = DialogResult.OK Then
			
			PageSettingsImagen = vistaPr.miPageSettings
		End If
		
		' Both objects are created on each click and released here, after the settings have been
		' read back from vistaPr.
		vistaPr.Dispose()
		printDoc.Dispose()
		
	End Sub
	
	''' <summary>
	''' Close button: asks about unsaved edits, then disposes the form. Cancel returns and leaves
	''' everything as it was.
	''' </summary>
	Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
		Dim result As DialogResult
		
		
		' When there are no unsaved edits, the form is disposed at once with no prompt.
		If modificado Then
			result = MessageBox.Show("¿Desea guardar los cambios antes de cerrar?", "Atención", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			
			If result = DialogResult.Cancel Then
				Return
			ElseIf result = DialogResult.No Then
				' modificado is cleared on No as well, and frmTarifasAntiguas_FormClosing prompts only
				' while it is True.
				modificado = False
			ElseIf result = DialogResult.Yes Then
				GrabaCadena()
				modificado = False
			End If
		End If
		
		' Reached after No or Yes, or with no pending edits. In each of these cases modificado is
		' False at this point.
		Me.Dispose()
		
	End Sub
	
	Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
		
		' The form does not show help itself. It raises MuestraAyuda with 1, and whoever handles
		' the event decides what to show.
		RaiseEvent MuestraAyuda(1)
	End Sub
	
	
	''' <summary>
	''' Open: offers to save unsaved edits, lets the user pick another tariff file, loads it into
	''' the controls and tells listeners through CambiaFicheroTarifas.
	''' </summary>
	Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
		
		Dim filtro As String
		Dim titulo As String
		Dim milis As ArrayList
		Dim arcAux As clsArchivo
		Dim result As DialogResult
		Dim FF As Integer
		Dim dirTarif As String
		
		
		
		filtro = APLI_IXSAVEL_FILTROTARIFA
		titulo = APLI_GENE_ITEM_ABRIR & " " & APLI_IXSAVEL_TARIFA & "..."
		
	
		
		milis = New ArrayList
		arcAux = New clsArchivo
		
		
		' The save offer comes before the file dialog, so choosing Yes saves even if the user then
		' cancels the dialog.
		If modificado Then
			result = MessageBox.Show("¿Desea guardar los cambios antes de cambiar de fichero?", "Atención", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			
			If result = DialogResult.Cancel Then
				Return
			ElseIf result = DialogResult.No Then
				
			ElseIf result = DialogResult.Yes Then
				GrabaCadena()
				modificado = False
			End If
		End If
		
		
		' The start folder falls back to dirActual() when the current path is empty or buscaDir
		' returns an empty string for it. VB's Or evaluates both sides, so buscaDir is called even
		' when the path is empty.
		If buscaDir(_archivoTarifas.PathArchivo, FileAttribute.Directory) = "" Or _archivoTarifas.PathArchivo = "" Then
			dirTarif = dirActual()
		Else
			dirTarif = _archivoTarifas.PathArchivo
		End If
		
		' The first argument, True, asks buscaArchivo for a file to open, starting in dirTarif
		' with extension "act". The result is an ArrayList.
		milis = buscaArchivo(True, titulo, dirTarif, "", "act", filtro, 0, False)
		' Only the first entry of the returned list is used.
		arcAux = milis.Item(0)
		
		' An empty NombreCompleto means no file was chosen. In that case the current file, the
		' boxes and modificado are left untouched.
		If arcAux.NombreCompleto <> "" Then
			
			' A clone is stored, so later changes to arcAux do not reach _archivoTarifas.
			_archivoTarifas = arcAux.clonaClase
			
			FF = leeArchiTarifas(_archivoTarifas)
			
			iniFormu(FF)
			
			' Raised only after the boxes show the new file, so listeners receive the file that is
			' now loaded.
			RaiseEvent CambiaFicheroTarifas(_archivoTarifas)
			
		End If
		
	End Sub
	
	''' <summary>
	''' Save As: picks a target file, makes it the current one, writes to it and tells listeners
	''' through CambiaFicheroTarifas.
	''' </summary>
	Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
		Dim arcAux As clsArchivo
		Dim dirTope As String
		Dim filtro As String
		Dim nombre As String
		' Static, so its value lasts between clicks on this form. It remembers the last folder
		' used when the current file gives no usable path.
		Static nombrePorDefecto As String = ""
		Dim titulo As String
		Dim extension As String
		
		
		filtro = APLI_IXSAVEL_FILTROTARIFA
		dirTope = dirActual()
		arcAux = New clsArchivo
		
		
		' Same fallback test as in Open. With no usable path, the dialog suggests "Precios3.act"
		' in the remembered folder, or in dirActual() the first time.
		If buscaDir(_archivoTarifas.PathArchivo, FileAttribute.Directory) = "" Or _archivoTarifas.PathArchivo = "" Then
			' no hay antecedentes , por lo tanto no sabemos donde grabar.
			If nombrePorDefecto = "" Then nombrePorDefecto = dirActual()
			
			' Default name and extension, used only when the current file gives no usable path.
			nombre = "Precios3.act"
			extension = "act"
		Else
			' With a usable path, the dialog starts from the current file's own folder, name and
			' extension.
			nombrePorDefecto = _archivoTarifas.PathArchivo
			nombre = _archivoTarifas.NombreArchivo
			extension = _archivoTarifas.ExtensionArchivo
		End If
		
		titulo = APLI_GENE_ITEM_GUARDAR & " " & APLI_IXSAVEL_TARIFA & " " & APLI_GENE_ITEM_PREPOSI_COMO & "..."
		
		' The first argument, False, asks buscaArchivo for a file to save, with mode 1. Only the
		' first entry of the returned list is used.
		arcAux = buscaArchivo(False, titulo, nombrePorDefecto, nombre, extension, filtro, 1, False)(0)
		
		' An empty NombreCompleto means the dialog was cancelled. In that case nothing is saved
		' and _archivoTarifas keeps its old value.
		If arcAux.NombreCompleto <> "" Then
			' _archivoTarifas is replaced before GrabaCadena is called and before
			' CambiaFicheroTarifas is raised, so the event carries the file just chosen.
			_archivoTarifas = arcAux.clonaClase
			GrabaCadena()
			modificado = False
			
			' Remembers the chosen folder for a later Save As that finds no usable path.
			nombrePorDefecto = arcAux.PathArchivo
			RaiseEvent CambiaFicheroTarifas(_archivoTarifas)
		End If
		
		' Runs whether or not a file was chosen, changing back to the directory dirActual() gave
		' on entry.
		ChDir(dirTope)
		
	End Sub
	
	
	''' <summary>
	''' Calls Close rather than Dispose, so FormClosing runs and its unsaved-changes prompt applies.
	''' </summary>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Me.Close()
	End Sub
	
	
	''' <summary>
	''' Key filter for the Reactiva boxes, rows 1 to 3.
	''' </summary>
	Private Sub txtReactiva_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtReactiva_114.KeyPress, txtReactiva_112.KeyPress, txtReactiva_113.KeyPress, txtReactiva_111.KeyPress, txtReactiva_214.KeyPress, txtReactiva_212.KeyPress, txtReactiva_213.KeyPress, txtReactiva_211.KeyPress, txtReactiva_314.KeyPress, txtReactiva_312.KeyPress, txtReactiva_313.KeyPress, txtReactiva_311.KeyPress
		' limitaTeclas returns the event arguments that are used from here on. Later checks test
		' the KeyChar it leaves.
		e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
		' Enter is consumed and turned into a Tab, so pressing it moves focus to the next box
		' instead of typing a carriage return.
		If e.KeyChar = vbCr Then
			e.Handled = True
			SendKeys.Send("{TAB}")
		End If
		
		' Digit keys set modificado here. Other edits by the user, such as Backspace or a Ctrl+V
		' paste, are caught in txtTarifas_TextChanged.
		If IsNumeric(e.KeyChar) Then
			modificado = True
		End If
		
	End Sub
	
	''' <summary>
	''' Shared by every tariff box in all three tables. User edits that the KeyPress handlers miss
	''' still mark the form as changed.
	''' </summary>
	Private Sub txtTarifas_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReactiva_114.TextChanged, txtReactiva_112.TextChanged, txtReactiva_113.TextChanged, txtReactiva_111.TextChanged, txtReactiva_214.TextChanged, txtReactiva_212.TextChanged, txtReactiva_213.TextChanged, txtReactiva_211.TextChanged, txtReactiva_314.TextChanged, txtReactiva_312.TextChanged, txtReactiva_313.TextChanged, txtReactiva_311.TextChanged, txtTarifaAlta_118.TextChanged, txtTarifaAlta_114.TextChanged, txtTarifaAlta_117.TextChanged, txtTarifaAlta_120.TextChanged, txtTarifaAlta_113.TextChanged, txtTarifaAlta_116.TextChanged, txtTarifaAlta_115.TextChanged, txtTarifaAlta_119.TextChanged, txtTarifaAlta_111.TextChanged, txtTarifaAlta_127.TextChanged, txtTarifaAlta_123.TextChanged, txtTarifaAlta_125.TextChanged, txtTarifaAlta_121.TextChanged, txtTarifaAlta_126.TextChanged, txtTarifaAlta_124.TextChanged, txtTarifaAlta_128.TextChanged, txtTarifaAlta_122.TextChanged, txtTarifaAlta_112.TextChanged, txtTarifaAlta_217.TextChanged, txtTarifaAlta_220.TextChanged, txtTarifaAlta_213.TextChanged, txtTarifaAlta_216.TextChanged, txtTarifaAlta_212.TextChanged, txtTarifaAlta_215.TextChanged, txtTarifaAlta_219.TextChanged, txtTarifaAlta_211.TextChanged, txtTarifaAlta_227.TextChanged, txtTarifaAlta_223.TextChanged, txtTarifaAlta_225.TextChanged, txtTarifaAlta_221.TextChanged, txtTarifaAlta_226.TextChanged, txtTarifaAlta_224.TextChanged, txtTarifaAlta_228.TextChanged, txtTarifaAlta_222.TextChanged, txtTarifaAlta_218.TextChanged, txtTarifaAlta_214.TextChanged, txtTarifaAlta_317.TextChanged, txtTarifaAlta_320.TextChanged, txtTarifaAlta_313.TextChanged, txtTarifaAlta_316.TextChanged, txtTarifaAlta_312.TextChanged, txtTarifaAlta_315.TextChanged, txtTarifaAlta_319.TextChanged, txtTarifaAlta_311.TextChanged, txtTarifaAlta_327.TextChanged, txtTarifaAlta_323.TextChanged, txtTarifaAlta_325.TextChanged, txtTarifaAlta_321.TextChanged, txtTarifaAlta_326.TextChanged, txtTarifaAlta_324.TextChanged, txtTarifaAlta_328.TextChanged, txtTarifaAlta_322.TextChanged, txtTarifaAlta_318.TextChanged, txtTarifaAlta_314.TextChanged, txtTarifaBaja_112.TextChanged, txtTarifaBaja_111.TextChanged, txtTarifaBaja_127.TextChanged, txtTarifaBaja_125.TextChanged, txtTarifaBaja_120.TextChanged, txtTarifaBaja_119.TextChanged, txtTarifaBaja_122.TextChanged, txtTarifaBaja_121.TextChanged, txtTarifaBaja_114.TextChanged, txtTarifaBaja_113.TextChanged, txtTarifaBaja_128.TextChanged, txtTarifaBaja_126.TextChanged, txtTarifaBaja_124.TextChanged, txtTarifaBaja_123.TextChanged, txtTarifaBaja_118.TextChanged, txtTarifaBaja_117.TextChanged, txtTarifaBaja_116.TextChanged, txtTarifaBaja_115.TextChanged, txtTarifaBaja_224.TextChanged, txtTarifaBaja_223.TextChanged, txtTarifaBaja_218.TextChanged, txtTarifaBaja_217.TextChanged, txtTarifaBaja_216.TextChanged, txtTarifaBaja_215.TextChanged, txtTarifaBaja_227.TextChanged, txtTarifaBaja_225.TextChanged, txtTarifaBaja_220.TextChanged, txtTarifaBaja_219.TextChanged, txtTarifaBaja_222.TextChanged, txtTarifaBaja_221.TextChanged, txtTarifaBaja_214.TextChanged, txtTarifaBaja_213.TextChanged, txtTarifaBaja_228.TextChanged, txtTarifaBaja_226.TextChanged, txtTarifaBaja_212.TextChanged, txtTarifaBaja_211.TextChanged, txtTarifaBaja_324.TextChanged, txtTarifaBaja_323.TextChanged, txtTarifaBaja_318.TextChanged, txtTarifaBaja_317.TextChanged, txtTarifaBaja_316.TextChanged, txtTarifaBaja_315.TextChanged, txtTarifaBaja_327.TextChanged, txtTarifaBaja_325.TextChanged, txtTarifaBaja_320.TextChanged, txtTarifaBaja_319.TextChanged, txtTarifaBaja_322.TextChanged, txtTarifaBaja_321.TextChanged, txtTarifaBaja_314.TextChanged, txtTarifaBaja_313.TextChanged, txtTarifaBaja_328.TextChanged, txtTarifaBaja_326.TextChanged, txtTarifaBaja_312.TextChanged, txtTarifaBaja_311.TextChanged
		' Modified is set only by user edits, so text filled in by code is not counted. It is
		' cleared here, as Mono keeps it set when the code fills the box afterwards.
		If CType(sender, System.Windows.Forms.TextBox).Modified Then
			modificado = True
			CType(sender, System.Windows.Forms.TextBox).Modified = False
		End If
	End Sub
	
	''' <summary>
	''' On leaving a Reactiva box, rewrites numeric text in sFormato. For example, 3 becomes
	''' Format(3, sFormato).
	''' </summary>
	Private Sub txtReactiva_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReactiva_114.LostFocus, txtReactiva_112.LostFocus, txtReactiva_113.LostFocus, txtReactiva_111.LostFocus, txtReactiva_214.LostFocus, txtReactiva_212.LostFocus, txtReactiva_213.LostFocus, txtReactiva_211.LostFocus, txtReactiva_314.LostFocus, txtReactiva_312.LostFocus, txtReactiva_313.LostFocus, txtReactiva_311.LostFocus
		Dim dvalor As Double
		
		' Text CDbl does not accept, such as an empty box, is left as it is.
		If Not IsNumeric(CType(sender, System.Windows.Forms.TextBox).Text) Then Exit Sub
		dvalor = CDbl(CType(sender, System.Windows.Forms.TextBox).Text)
		' Reformatting does not recalculate row 3. The sums are refreshed only through
		' sumatoriaTotales.
		CType(sender, System.Windows.Forms.TextBox).Text = Format(dvalor, sFormato)
	End Sub
	
	
	''' <summary>
	''' Key filter for the TarifaAlta boxes, with the same rules as txtReactiva_KeyPress.
	''' </summary>
	Private Sub txtTarifaAlta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTarifaAlta_118.KeyPress, txtTarifaAlta_114.KeyPress, txtTarifaAlta_117.KeyPress, txtTarifaAlta_120.KeyPress, txtTarifaAlta_113.KeyPress, txtTarifaAlta_116.KeyPress, txtTarifaAlta_115.KeyPress, txtTarifaAlta_119.KeyPress, txtTarifaAlta_111.KeyPress, txtTarifaAlta_127.KeyPress, txtTarifaAlta_123.KeyPress, txtTarifaAlta_125.KeyPress, txtTarifaAlta_121.KeyPress, txtTarifaAlta_126.KeyPress, txtTarifaAlta_124.KeyPress, txtTarifaAlta_128.KeyPress, txtTarifaAlta_122.KeyPress, txtTarifaAlta_112.KeyPress, txtTarifaAlta_217.KeyPress, txtTarifaAlta_220.KeyPress, txtTarifaAlta_213.KeyPress, txtTarifaAlta_216.KeyPress, txtTarifaAlta_212.KeyPress, txtTarifaAlta_215.KeyPress, txtTarifaAlta_219.KeyPress, txtTarifaAlta_211.KeyPress, txtTarifaAlta_227.KeyPress, txtTarifaAlta_223.KeyPress, txtTarifaAlta_225.KeyPress, txtTarifaAlta_221.KeyPress, txtTarifaAlta_226.KeyPress, txtTarifaAlta_224.KeyPress, txtTarifaAlta_228.KeyPress, txtTarifaAlta_222.KeyPress, txtTarifaAlta_218.KeyPress, txtTarifaAlta_214.KeyPress, txtTarifaAlta_317.KeyPress, txtTarifaAlta_320.KeyPress, txtTarifaAlta_313.KeyPress, txtTarifaAlta_316.KeyPress, txtTarifaAlta_312.KeyPress, txtTarifaAlta_315.KeyPress, txtTarifaAlta_319.KeyPress, txtTarifaAlta_311.KeyPress, txtTarifaAlta_327.KeyPress, txtTarifaAlta_323.KeyPress, txtTarifaAlta_325.KeyPress, txtTarifaAlta_321.KeyPress, txtTarifaAlta_326.KeyPress, txtTarifaAlta_324.KeyPress, txtTarifaAlta_328.KeyPress, txtTarifaAlta_322.KeyPress, txtTarifaAlta_318.KeyPress, txtTarifaAlta_314.KeyPress
		e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
		
		If e.KeyChar = vbCr Then
			e.Handled = True
			SendKeys.Send("{TAB}")
		End If
		
		' Only a digit sets the flag here. A decimal separator alone does not, although
		' txtTarifas_TextChanged can still set it.
		If IsNumeric(e.KeyChar) Then
			modificado = True
		End If
	End Sub
	
	''' <summary>
	''' On leaving a TarifaAlta box, rewrites numeric text in sFormato. The new text is set by code,
	''' so it does not set modificado.
	''' </summary>
	Private Sub txtTarifaAlta_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTarifaAlta_118.LostFocus, txtTarifaAlta_114.LostFocus, txtTarifaAlta_117.LostFocus, txtTarifaAlta_120.LostFocus, txtTarifaAlta_113.LostFocus, txtTarifaAlta_116.LostFocus, txtTarifaAlta_115.LostFocus, txtTarifaAlta_119.LostFocus, txtTarifaAlta_111.LostFocus, txtTarifaAlta_127.LostFocus, txtTarifaAlta_123.LostFocus, txtTarifaAlta_125.LostFocus, txtTarifaAlta_121.LostFocus, txtTarifaAlta_126.LostFocus, txtTarifaAlta_124.LostFocus, txtTarifaAlta_128.LostFocus, txtTarifaAlta_122.LostFocus, txtTarifaAlta_112.LostFocus, txtTarifaAlta_217.LostFocus, txtTarifaAlta_220.LostFocus, txtTarifaAlta_213.LostFocus, txtTarifaAlta_216.LostFocus, txtTarifaAlta_212.LostFocus, txtTarifaAlta_215.LostFocus, txtTarifaAlta_219.LostFocus, txtTarifaAlta_211.LostFocus, txtTarifaAlta_227.LostFocus, txtTarifaAlta_223.LostFocus, txtTarifaAlta_225.LostFocus, txtTarifaAlta_221.LostFocus, txtTarifaAlta_226.LostFocus, txtTarifaAlta_224.LostFocus, txtTarifaAlta_228.LostFocus, txtTarifaAlta_222.LostFocus, txtTarifaAlta_218.LostFocus, txtTarifaAlta_214.LostFocus, txtTarifaAlta_317.LostFocus, txtTarifaAlta_320.LostFocus, txtTarifaAlta_313.LostFocus, txtTarifaAlta_316.LostFocus, txtTarifaAlta_312.LostFocus, txtTarifaAlta_315.LostFocus, txtTarifaAlta_319.LostFocus, txtTarifaAlta_311.LostFocus, txtTarifaAlta_327.LostFocus, txtTarifaAlta_323.LostFocus, txtTarifaAlta_325.LostFocus, txtTarifaAlta_321.LostFocus, txtTarifaAlta_326.LostFocus, txtTarifaAlta_324.LostFocus, txtTarifaAlta_328.LostFocus, txtTarifaAlta_322.LostFocus, txtTarifaAlta_318.LostFocus, txtTarifaAlta_314.LostFocus
		
		Dim dvalor As Double
		
		' Same rule as the reactive boxes: an empty box is left as it is.
		If Not IsNumeric(CType(sender, System.Windows.Forms.TextBox).Text) Then Exit Sub
		dvalor = CDbl(CType(sender, System.Windows.Forms.TextBox).Text)
		CType(sender, System.Windows.Forms.TextBox).Text = Format(dvalor, sFormato)
	End Sub
	
	''' <summary>
	''' Key filter for the TarifaBaja boxes, hidden ones included, with the same rules as
	''' txtReactiva_KeyPress.
	''' </summary>
	Private Sub txtTarifaBaja_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTarifaBaja_112.KeyPress, txtTarifaBaja_111.KeyPress, txtTarifaBaja_127.KeyPress, txtTarifaBaja_125.KeyPress, txtTarifaBaja_120.KeyPress, txtTarifaBaja_119.KeyPress, txtTarifaBaja_122.KeyPress, txtTarifaBaja_121.KeyPress, txtTarifaBaja_114.KeyPress, txtTarifaBaja_113.KeyPress, txtTarifaBaja_128.KeyPress, txtTarifaBaja_126.KeyPress, txtTarifaBaja_124.KeyPress, txtTarifaBaja_123.KeyPress, txtTarifaBaja_118.KeyPress, txtTarifaBaja_117.KeyPress, txtTarifaBaja_116.KeyPress, txtTarifaBaja_115.KeyPress, txtTarifaBaja_224.KeyPress, txtTarifaBaja_223.KeyPress, txtTarifaBaja_218.KeyPress, txtTarifaBaja_217.KeyPress, txtTarifaBaja_216.KeyPress, txtTarifaBaja_215.KeyPress, txtTarifaBaja_227.KeyPress, txtTarifaBaja_225.KeyPress, txtTarifaBaja_220.KeyPress, txtTarifaBaja_219.KeyPress, txtTarifaBaja_222.KeyPress, txtTarifaBaja_221.KeyPress, txtTarifaBaja_214.KeyPress, txtTarifaBaja_213.KeyPress, txtTarifaBaja_228.KeyPress, txtTarifaBaja_226.KeyPress, txtTarifaBaja_212.KeyPress, txtTarifaBaja_211.KeyPress, txtTarifaBaja_324.KeyPress, txtTarifaBaja_323.KeyPress, txtTarifaBaja_318.KeyPress, txtTarifaBaja_317.KeyPress, txtTarifaBaja_316.KeyPress, txtTarifaBaja_315.KeyPress, txtTarifaBaja_327.KeyPress, txtTarifaBaja_325.KeyPress, txtTarifaBaja_320.KeyPress, txtTarifaBaja_319.KeyPress, txtTarifaBaja_322.KeyPress, txtTarifaBaja_321.KeyPress, txtTarifaBaja_314.KeyPress, txtTarifaBaja_313.KeyPress, txtTarifaBaja_328.KeyPress, txtTarifaBaja_326.KeyPress, txtTarifaBaja_312.KeyPress, txtTarifaBaja_311.KeyPress
		e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
		
		If e.KeyChar = vbCr Then
			e.Handled = True
			SendKeys.Send("{TAB}")
		End If
		
		If IsNumeric(e.KeyChar) Then
			modificado = True
		End If
		
	End Sub
	
	''' <summary>
	''' On leaving a TarifaBaja box, rewrites numeric text in sFormato, exactly like the other two
	''' tables.
	''' </summary>
	Private Sub txtTarifaBaja_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTarifaBaja_112.LostFocus, txtTarifaBaja_111.LostFocus, txtTarifaBaja_127.LostFocus, txtTarifaBaja_125.LostFocus, txtTarifaBaja_120.LostFocus, txtTarifaBaja_119.LostFocus, txtTarifaBaja_122.LostFocus, txtTarifaBaja_121.LostFocus, txtTarifaBaja_114.LostFocus, txtTarifaBaja_113.LostFocus, txtTarifaBaja_128.LostFocus, txtTarifaBaja_126.LostFocus, txtTarifaBaja_124.LostFocus, txtTarifaBaja_123.LostFocus, txtTarifaBaja_118.LostFocus, txtTarifaBaja_117.LostFocus, txtTarifaBaja_116.LostFocus, txtTarifaBaja_115.LostFocus, txtTarifaBaja_224.LostFocus, txtTarifaBaja_223.LostFocus, txtTarifaBaja_218.LostFocus, txtTarifaBaja_217.LostFocus, txtTarifaBaja_216.LostFocus, txtTarifaBaja_215.LostFocus, txtTarifaBaja_227.LostFocus, txtTarifaBaja_225.LostFocus, txtTarifaBaja_220.LostFocus, txtTarifaBaja_219.LostFocus, txtTarifaBaja_222.LostFocus, txtTarifaBaja_221.LostFocus, txtTarifaBaja_214.LostFocus, txtTarifaBaja_213.LostFocus, txtTarifaBaja_228.LostFocus, txtTarifaBaja_226.LostFocus, txtTarifaBaja_212.LostFocus, txtTarifaBaja_211.LostFocus, txtTarifaBaja_324.LostFocus, txtTarifaBaja_323.LostFocus, txtTarifaBaja_318.LostFocus, txtTarifaBaja_317.LostFocus, txtTarifaBaja_316.LostFocus, txtTarifaBaja_315.LostFocus, txtTarifaBaja_327.LostFocus, txtTarifaBaja_325.LostFocus, txtTarifaBaja_320.LostFocus, txtTarifaBaja_319.LostFocus, txtTarifaBaja_322.LostFocus, txtTarifaBaja_321.LostFocus, txtTarifaBaja_314.LostFocus, txtTarifaBaja_313.LostFocus, txtTarifaBaja_328.LostFocus, txtTarifaBaja_326.LostFocus, txtTarifaBaja_312.LostFocus, txtTarifaBaja_311.LostFocus
		
		Dim dvalor As Double
		
		' Same rule as the reactive boxes: an empty box is left as it is.
		If Not IsNumeric(CType(sender, System.Windows.Forms.TextBox).Text) Then Exit Sub
		dvalor = CDbl(CType(sender, System.Windows.Forms.TextBox).Text)
		CType(sender, System.Windows.Forms.TextBox).Text = Format(dvalor, sFormato)
	End Sub
	
	''' <summary>
	''' CheckedChanged fires both when optAsi_1 is checked and when it is unchecked. The question
	''' and the recalculation happen only on checking.
	''' </summary>
	Private Sub optAsi_1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAsi_1.CheckedChanged
		Dim result As DialogResult
		
		' Yes fills row 3 at once. No sets optAsi_2 instead, so automatic sums stay off.
		If optAsi_1.Checked = True Then
			result = MessageBox.Show("¿Esta seguro quiere que los campos se completen de forma automatica mediante la sumatoria?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
			
			
			If result = DialogResult.Yes Then
				sumatoriaTotales()
				
				
			Else
				' Checking optAsi_2 is how a No answer switches the choice back.
				optAsi_2.Checked = True
				
			End If
		End If
		
		' Runs on every change of optAsi_1, including unchecking and a No answer, so the mode
		' setting counts as an unsaved edit.
		modificado = True
		
	End Sub
	
	
	''' <summary>
	''' While automatic sums are on, entering TabPage5 recomputes row 3, so it reflects any edits to
	''' rows 1 and 2 made since the last sum.
	''' </summary>
	Private Sub TabPage5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage5.Enter
		If optAsi_1.Checked = True Then
			sumatoriaTotales()
		End If
	End Sub
	
	''' <summary>
	''' Any key that raises KeyPress in the four txtDatos boxes sets modificado. No filter is
	''' applied to these boxes.
	''' </summary>
	Private Sub TextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress, txtDatos_0.KeyPress, txtDatos_2.KeyPress, txtDatos_3.KeyPress
		modificado = True
	End Sub
End Class
