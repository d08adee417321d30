' Loads an arc element's stored values into this dialog, lets the user edit them, and writes them
' back to the arc on acceptance. The array aVar is the shared working copy: Ini_ArcoConduc reads
' it into the controls, the event handlers update it, and meteVaris copies it into the arc.
' Conditions are cloned into lasCondiciones when the dialog loads and edited there through
' cmdOpe_Click, which keeps each nId equal to its 1-based list position. Every period has two
' slots in sExpreBool for the boolean expressions that combine its conditions. meteVaris then
' regroups the conditions by period and by type and renumbers them.
Imports belroNor
Imports belroNor.funDeclara
Imports funGDI.funGDI
Imports belroNor.funFuncIxsavel
Imports funGene.funDeclara
Imports funGene.funMates
Imports brimeTec.brimeTec
Imports funGrafoMuni
Imports funGrafoMuni.caracteristicasArco
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports funProyGraf.funProyGraf
Imports funGene.funExtensiones
Imports funGDI.clsLayout
Imports braraZo

''' <summary>
''' Entrada de datos para el elemento de proyecto arco
''' </summary>
Partial Public Class frmProEleArco_2
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Fills the combos, text boxes, option buttons and grids from aVar and the arc, then calls
	''' cambiaVisualControles once everything is loaded. Combo 3 lists the pump curves with no blank
	''' entry, so a stored curve N is shown at index N-1. Combo 4 starts with "Por defecto", so its
	''' stored index is used as it stands.
	''' </summary>
	Private Sub Ini_ArcoConduc()

		lblCombo_0.Visible = True
		cmbDatos_0.Visible = True
		lblCombo_0.Text = "Nodo receptor de filtraciones"
		cargaCombo(cmbDatos_0, _miGrafo, _miArco, 11, True, True, True)

		cmbDatos_3.Items.Clear()
		Dim vFT As clsCurvaBomba
		For Each vFT In _miGrafo.CurvasBomba.LasCurvas
			cmbDatos_3.Items.Add(vFT.Nombre)
		Next
		' For example, with three curves a stored value of 2 selects index 1, while 0 or 4 leaves
		' nothing selected.
		If InterCerrado(1, _miArco.CurvaCaracteristica, cmbDatos_3.Items.Count) Then
			cmbDatos_3.SelectedIndex = _miArco.CurvaCaracteristica - 1
		End If

		cmbDatos_4.Items.Clear()
		cmbDatos_4.Items.Add("Por defecto")
		Dim vEF As clsCurvaBomba
		For Each vEF In _miGrafo.CurvasRendimiento.LasCurvas
			cmbDatos_4.Items.Add(vEF.Nombre)
		Next
		' Out-of-range efficiency indices fall back to the "Por defecto" entry at index 0.
		If InterCerrado(0, _miArco.CurvaRendimiento, cmbDatos_4.Items.Count - 1) Then
			cmbDatos_4.SelectedIndex = _miArco.CurvaRendimiento
		Else
			cmbDatos_4.SelectedIndex = 0
		End If

		lblRotulo_7.Visible = True
		txtDatos_7.Visible = True
		lblUnis_7.Visible = True

		lblRotulo_8.Visible = True
		lblRotulo_8.Text = "Coeficiente de filtraciones"
		txtDatos_8.Visible = True
		lblUnis_8.Visible = True

		Panel2.Visible = True
		Panel9.Visible = True

		' Forcing the box unchecked fires chkDatos_2_CheckedChanged if it was checked, which sets
		' aVar(0) to 0 and disables the curve panels.
		If eseEleIni.TipoNodo = TipoNodos.Sondeo Then
			chkDatos_2.Checked = False
			chkDatos_2.Enabled = False
		End If

		If eseEleFin.TipoNodo = TipoNodos.Deposito Then
			chkDatos_3.Visible = True
			' The box is checked when aVar(12) is 0; meteVaris writes the inverse mapping back to
			' Variable(12).
			chkDatos_3.Checked = aVar(12) = 0
		End If

		txtDatos_22.Text = aVar(3)		'Longitud
		txtDatos_23.Text = aVar(4)		'Desnivel
		txtDatos_24.Text = aVar(10)		'Caudal
		txtDatos_25.Text = aVar(11)		'Coef poda

		txtDatos_31.Text = aVar(6)		'Densidad
		txtDatos_32.Text = aVar(7)		'Resto

		Tramo_11.Text = aVar(8)			'Diametro
		Tramo_12.Text = aVar(9)			'Espesor
		_material = _miArco.sMaterial
		Tramo_13.Text = _material
		_presion = _miArco.sPresion
		Tramo_14.Text = _presion

		' -9999 marks "no value" and is shown as an empty box.
		txtDatos_33.Text = If(aVar(20) = -9999, "", aVar(20).ToString)
		txtDatos_34.Text = If(aVar(21) = -9999, "", aVar(21).ToString)

		marcaTendencia(DataGridView_11)
		marcaTendencia2(DataGridView_1)
		marcaTendencia2(DataGridView_2)
		marcaTendencia2(DataGridView_3)
		marcaTendencia2(DataGridView_4)

		crearDataSet()

		' aVar(5) is 0 for one option and greater than 0 for the periodic mode, which enables the
		' period panels and the tariff grid; values 1, 2, 3, 4 and 6 pick the matching optPer
		' button.
		optCalcuEle_0.Checked = aVar(5) = 0
		optCalcuEle_1.Checked = aVar(5) > 0
		txtDatos_24.Enabled = aVar(5) = 0

		Panel5.Enabled = aVar(5) > 0
		GroupBox3.Enabled = aVar(5) > 0
		DataGridView_11.Enabled = aVar(5) > 0
		Dim K As Integer
		Dim oFT As DataRow
		' Assumes crearDataSet has just built miTablaTarifas with at least six rows. Row K-1
		' receives VolMax and VolMin in columns Potencia and Energia, rounded to six decimals,
		' mirroring the copy back in meteVaris.
		For K = 1 To 6
			oFT = miTablaTarifas.Rows(K - 1)
			oFT.BeginEdit()
			oFT("Potencia") = Math.Round(_miArco.VolMax(K - 1), 6)
			oFT("Energia") = Math.Round(_miArco.VolMin(K - 1), 6)
			oFT.EndEdit()
		Next

		optPer_1.Checked = aVar(5) = 1
		optPer_2.Checked = aVar(5) = 2
		optPer_3.Checked = aVar(5) = 3
		optPer_4.Checked = aVar(5) = 4
		optPer_6.Checked = aVar(5) = 6

		' The conditions are renumbered 1..n before cloning, because cmdOpe_Click maps a grid
		' row's ID to list position ID-1. Edits act on the clones until meteVaris replaces the
		' arc's list.
		K = 0
		lasCondiciones.Clear()
		Dim oFF_0 As laCondicion
		For Each oFF_0 In _miArco.misCondiciones
			K = K + 1
			oFF_0.nId = K
			lasCondiciones.Add(oFF_0.clonaMe())
		Next

		cargaTablaCondicion(1)
		cargaTablaCondicion(2)
		' From mode 2 upward, tables 3 and 4 show the conditions of period 1.
		If aVar(5) >= 2 Then
			nPeriodo = 1
			cargaTablaCondicion(3)
			cargaTablaCondicion(4)
			optPesta_1.Checked = True
		End If

		cambiaVisualControles()

	End Sub

	''' <summary>
	''' Only disables GroupBox2.
	''' </summary>
	Private Sub Ini_ArcoObliga()

		GroupBox2.Enabled = False

	End Sub

	Private Function meteVaris() As Boolean

		If todoOK() Then

			_miArco.Texto = sNombre
			_miArco.VerTexto = bVerTexto

			_miArco.Simbolo.miTexto.X = nTXx
			_miArco.Simbolo.miTexto.Y = nTYy
			_miArco.Simbolo.miTexto.Alineacion = oAlinea
			_miArco.Simbolo.miTexto.Rotacion = nRotacion
			_miArco.Simbolo.miTexto.Font = miFuente
			_miArco.Simbolo.miTexto.ColorFont = miColorF

			_miArco.Prioridad = nPrior

			Dim K As Integer
			For K = 0 To 29
				_miArco.Variable(K) = aVar(K)
			Next
			_miArco.sMaterial = _material
			_miArco.sPresion = _presion
			' Written after the bulk copy, so the check box overrides whatever aVar(12) held.
			If _miArco.TipoArco = TipoArcos.Conduccion Then
				_miArco.Variable(12) = If(chkDatos_3.Checked, 0, 1)
			End If

			' aVar(0) = 0 means chkDatos_2 is off: both curves are cleared and the first colour is
			' used. Otherwise the curves come from the combos; an unselected pump combo (-1)
			' stores 0.
			If aVar(0) = 0 Then
				_miArco.Simbolo.ColorSimbolo = Color.FromArgb(244, 0, 0, 255)
				_miArco.CurvaCaracteristica = 0
				_miArco.CurvaRendimiento = 0
			Else
				_miArco.Simbolo.ColorSimbolo = Color.FromArgb(224, 255, 0, 255)
				_miArco.CurvaCaracteristica = cmbDatos_3.SelectedIndex + 1
				_miArco.CurvaRendimiento = cmbDatos_4.SelectedIndex
			End If

			_miArco.bActivo = chkDatos_1.Checked

			' If the related node changes and there was a previous one, the auxiliary arc that
			' buscaArcoAux finds is removed from the graph before the new node is stored.
			nNodoRel = _miGrafo.NodoFinal()
			If _miArco.NodoRelacionado <> nNodoRel Then
				If _miArco.NodoRelacionado > 0 Then
					Dim vEle As clsGrafoEleArco = _miGrafo.buscaArcoAux(_miArco)
					If vEle IsNot Nothing Then _miGrafo.Remove(vEle)
				End If
				_miArco.NodoRelacionado = nNodoRel
			End If

			_miArco.ElementoInicial = nNodoIni
			_miArco.ElementoFinal = nNodoFin
			_miArco.ColumnaAportDeman = nColumna

			' Copies the tariff rows back in row order; VolMax and VolMin must have at least as
			' many entries as the table has rows.
			If miTablaTarifas IsNot Nothing AndAlso miTablaTarifas.Rows.Count > 0 Then
				K = 0
				Dim oFT As DataRow
				For Each oFT In miTablaTarifas.Rows
					_miArco.VolMax(K) = Math.Round(oFT("Potencia").ToString.ToNumber, 6)
					_miArco.VolMin(K) = Math.Round(oFT("Energia").ToString.ToNumber, 6)
					K = K + 1
				Next
			End If

			Dim vLCS As New List(Of laCondicion)
			Dim nCnta As Integer = 0
			Dim nPeri1 As Integer
			' Maps the mode to the last period kept. For example, aVar(5) = 3 keeps periods 0 to
			' 3, and conditions in higher periods are dropped.
			Select Case aVar(5)
				Case 0, 1
					nPeri1 = 0
				Case 2
					nPeri1 = 2
				Case 3, 4
					nPeri1 = 3
				Case 6
					nPeri1 = 6
				Case Else
					nPeri1 = 0
			End Select
			' Within each period, type 1 conditions come before type 2, numbered in sequence. For
			' example, period 0 holding a type 2 condition A and a type 1 condition B, and period
			' 1 holding a type 1 condition C, gives B=1, A=2, C=3.
			For K = 0 To nPeri1
				Dim vFC As laCondicion
				For Each vFC In lasCondiciones
					If vFC.nPeri = K AndAlso vFC.nTipo Mod 10 = 1 Then
						nCnta = nCnta + 1
						vFC.nId = nCnta
						vLCS.Add(vFC.clonaMe)
					End If
				Next
				For Each vFC In lasCondiciones
					If vFC.nPeri = K AndAlso vFC.nTipo Mod 10 = 2 Then
						nCnta = nCnta + 1
						vFC.nId = nCnta
						vLCS.Add(vFC.clonaMe)
					End If
				Next
			Next

			' Each period uses two expression slots, so every slot past the kept periods is
			' blanked. For example, last period 3 clears slot 8 onward, and modes 0 and 1 clear
			' slot 2 onward.
			nPeri1 = (nPeri1 + 1) * 2
			For K = nPeri1 To sExpreBool.GetUpperBound(0)
				sExpreBool(K) = ""
			Next

			_miArco.misCondiciones.Clear()

			Dim oFF_0 As laCondicion

			For Each oFF_0 In vLCS
				' Conditions that are not of the deposit kind get the -9999 "no value" layer.
				If oFF_0.SoyDeposito = False Then oFF_0.nCapa = -9999
				_miArco.misCondiciones.Add(oFF_0)
			Next

			'Expresiones lógicas de las condiciones
			For K = 0 To sExpreBool.GetUpperBound(0)
				_miArco.sExpreBool(K) = sExpreBool(K)
			Next

			Return True

		End If

		Return False

	End Function

	Private Function todoOK() As Boolean

		Return True

	End Function

	''' <summary>
	''' Filters keystrokes typed into grid cells; the editing control's Tag must hold its grid. In
	''' the tariff grid, printable characters in columns after the first are limited to decimal
	''' numbers. In condition grids, column 2 accepts only Backspace, '&gt;' or '&lt;', and column 3
	''' only decimal numbers.
	''' </summary>
	Private Sub validar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		Dim oTecl As DataGridViewTextBoxEditingControl = sender
		Dim oGrid As DataGridView = oTecl.Tag
		Dim iRow As Integer = oGrid.CurrentCell.RowIndex
		Dim iCol As Integer = oGrid.CurrentCell.ColumnIndex
		Dim nChar As Integer = AscW(e.KeyChar)
		If oGrid Is DataGridView_11 Then
			If nChar >= Keys.Space And iCol > 0 Then
				e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
			End If
		Else
			Select Case iCol
				Case 2
					If nChar = Keys.Back Or e.KeyChar = ">" Or e.KeyChar = "<" Then
					Else
						e.Handled = True
					End If
				Case 3
					If nChar >= Keys.Space Then
						e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
					End If
			End Select
		End If
	End Sub

	''' <summary>
	''' Button 11 edits the pump curves and button 21 the efficiency curves. nElem passes the
	''' current 1-based curve, or 0. A 0-based LineaSel from the dialog goes straight to combo 3,
	''' but is shifted by one in combo 4 to skip "Por defecto".
	''' </summary>
	Private Sub btnAcc_11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAcc_11.Click, btnAcc_21.Click

		Dim oCtl As Button = sender
		Dim Index As Integer = getIndex(oCtl.Name)
		Dim nTipo As Byte = If(Index = 11, 11, 12)
		Dim nElem As Integer = 0
		If nTipo = 11 And cmbDatos_3.SelectedIndex >= 0 Then nElem = cmbDatos_3.SelectedIndex + 1
		If nTipo = 12 And cmbDatos_4.SelectedIndex > 0 Then nElem = cmbDatos_4.SelectedIndex
		Dim oFT As New frmCurvasBomba(nTipo, If(nTipo = 11, _miGrafo.CurvasBomba, _miGrafo.CurvasRendimiento), nElem)
		If oFT.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
			If oFT.LineaSel >= 0 Then
				If nTipo = 11 Then
					cmbDatos_3.SelectedIndex = oFT.LineaSel
				Else
					cmbDatos_4.SelectedIndex = oFT.LineaSel + 1
				End If
				bHayCambiosEnEle = True
			End If
		End If
		oFT.Close()
		oFT.Dispose()

	End Sub

	''' <summary>
	''' Makes the ctlBotonPer buttons in Grid0 act like radio buttons and stores the chosen button's
	''' Index as the alignment. Clicking the selected button does nothing.
	''' </summary>
	Private Sub btnAlin_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim oCtl As ctlBotonPer = sender
		If oCtl.Name = "" Then Exit Sub
		If oCtl.Seleccionado = True Then Exit Sub
		Dim oCtrl As Control
		For Each oCtrl In Grid0.Controls
			If TypeOf (oCtrl) Is ctlBotonPer Then
				CType(oCtrl, ctlBotonPer).Seleccionado = False
			End If
		Next
		oCtl.Seleccionado = True
		Dim nCtl As Integer = oCtl.Index
		oAlinea = nCtl
		Label3.Text = "Alineación " & oAlinea.ToString
		bHayCambiosEnEle = True
	End Sub

	''' <summary>
	''' Shows a vertical glow at the hovered button; MouseLeave removes it.
	''' </summary>
	Private Sub btnAlin_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim oCtl As ctlBotonPer = sender
		If oCtl.Name = "" Then Exit Sub
		Dim nCtl As Integer = oCtl.Index
		Grid0.GlowColor = Color.YellowGreen
		Grid0.GlowStartPoint = New Point(oCtl.Location.X, oCtl.Location.Y)
		Grid0.GlowStyle = Grid.GlowStyles.ReflexionLinealCentral_Vertical
	End Sub

	Private Sub btnAlin_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim oCtl As ctlBotonPer = sender
		If oCtl.Name = "" Then Exit Sub
		Dim nCtl As Integer = oCtl.Index
		Grid0.GlowStyle = Grid.GlowStyles.Ninguno
	End Sub

	Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
		' Reuses the toggle, so the close button hides GroupBox7 when it is visible.
		btnVerMas_Click(btnVerMas, e)
	End Sub

	Private Sub btnVerMas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVerMas.Click
		If GroupBox7.Visible Then
			GroupBox7.Visible = False
			btnVerMas.BackgroundImage = My.Resources.Botón_15x15_abajo
		Else
			GroupBox7.Visible = True
			btnVerMas.BackgroundImage = My.Resources.Botón_15x15_arriba
		End If
	End Sub

	''' <summary>
	''' Opens the expression editor only when the matching table has rows; an empty table clears the
	''' expression. Cancelling keeps the current text.
	''' </summary>
	Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit_1.Click, btnEdit_2.Click, btnEdit_3.Click, btnEdit_4.Click
		Dim oCtl As Button = sender
		Dim Index As Integer = getIndex(oCtl.Name)
		Dim sTitu As String = ""
		Dim sBool As String = ""
		Dim nConta As Integer = 0
		Select Case Index
			Case 1
				nConta = miTabla_1.Rows.Count
				sBool = lblBool_1.Text
				sTitu = "Expresión booleana para las condiciones de arranque"
			Case 2
				nConta = miTabla_2.Rows.Count
				sBool = lblBool_2.Text
				sTitu = "Expresión booleana para las condiciones de parada"
			Case 3
				nConta = miTabla_3.Rows.Count
				sBool = lblBool_3.Text
				sTitu = "Expresión booleana para las condiciones de arranque"
			Case 4
				nConta = miTabla_4.Rows.Count
				sBool = lblBool_4.Text
				sTitu = "Expresión booleana para las condiciones de parada"
		End Select
		If nConta > 0 Then
			Dim oFrm As New frmExpreBool(sTitu, sBool, nConta)
			If oFrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
				sBool = oFrm.txtCadena.Text.Trim
			End If
			oFrm.Close()
			oFrm.Dispose()
		Else
			sBool = ""
		End If
		Select Case Index
			Case 1
				lblBool_1.Text = sBool
				sExpreBool(0) = sBool
			Case 2
				lblBool_2.Text = sBool
				sExpreBool(1) = sBool
			Case 3
				lblBool_3.Text = sBool
				' Tables 3 and 4 belong to the current period: for example, nPeriodo 2 writes to
				' slot 4 (start) or slot 5 (stop).
				Index = nPeriodo * 2
				sExpreBool(Index) = sBool
			Case 4
				lblBool_4.Text = sBool
				Index = nPeriodo * 2 + 1
				sExpreBool(Index) = sBool
		End Select
	End Sub

	Private Sub chkDatos_0_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDatos_0.CheckedChanged
		bVerTexto = chkDatos_0.Checked
		bHayCambiosEnEle = True
	End Sub

	Private Sub chkDatos_2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDatos_2.CheckedChanged
		aVar(0) = If(chkDatos_2.Checked, 1, 0)
		If aVar(0) = 0 Then optCalcuEle_0.Checked = True
		panCurvas.Enabled = aVar(0) = 1
		panCalcuEle_1.Enabled = aVar(0) = 1
		' The change flag takes bMeMeto's value instead of True, unlike the other handlers.
		bHayCambiosEnEle = bMeMeto
	End Sub

	''' <summary>
	''' The digit in the combo's name chooses which node field receives the selected item's nIDE.
	''' </summary>
	Private Sub cmbDatos_0_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbDatos_0.SelectedIndexChanged
		Dim oCmb As ComboBox = sender
		Dim oND As vTipoDuplo = CType(oCmb.SelectedItem, vTipoDuplo)
		Dim Jndex As Integer = getIndex(oCmb.Name)
		Select Case Jndex
			Case 0
				nNodoRel = oND.nIDE
			Case 1
				nNodoIni = oND.nIDE
			Case 2
				nNodoFin = oND.nIDE
		End Select
		bHayCambiosEnEle = True
	End Sub

	Private Sub cmdBuscar_0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBuscar_0.Click
		Dim f As New FontDialog()
		f.Font = _miArco.Simbolo.miTexto.Font
		f.Color = _miArco.Simbolo.miTexto.ColorFont
		f.ShowColor = True
		f.AllowSimulations = True
		Dim res As DialogResult = f.ShowDialog()
		If res = DialogResult.OK Then
			miFuente = f.Font
			miColorF = f.Color
			lblFuente.Font = miFuente
			lblFuente.ForeColor = miColorF
			lblFuente.Text = miFuente.Name
			bHayCambiosEnEle = True
		End If

	End Sub

	''' <summary>
	''' Opens the pipe selector, which needs the pipe database connection. On OK it updates the text
	''' boxes, aVar(8), aVar(9), the material and the pressure, and keeps the connection the dialog
	''' returns.
	''' </summary>
	Private Sub cmdCondu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCondu_1.Click
		Dim oTRm As New CaracterTramo
		oTRm.nDiam = Tramo_11.Text.ToNumber
		oTRm.nEspe = Tramo_12.Text.ToNumber
		oTRm.sTipo = Tramo_13.Text
		oTRm.sPres = Tramo_14.Text
		If conectaBD_Tubos() = False Then Exit Sub
		Dim oFrm As New frmConduc(miConexionBD_Tubos, oTRm)
		If oFrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
			Tramo_11.Text = oFrm.Diametro
			aVar(8) = Tramo_11.Text.ToNumber
			Tramo_12.Text = oFrm.Espesor
			aVar(9) = Tramo_12.Text.ToNumber
			Tramo_13.Text = oFrm.Material
			_material = Tramo_13.Text
			Tramo_14.Text = oFrm.Presion
			_presion = Tramo_14.Text
			miConexionBD_Tubos = oFrm.ConexionBD
		End If
		oFrm.Close()
		oFrm.Dispose()
	End Sub

	Private Sub cmdOpe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpe_11.Click, cmdOpe_12.Click, cmdOpe_13.Click, cmdOpe_14.Click,
				cmdOpe_21.Click, cmdOpe_22.Click, cmdOpe_23.Click, cmdOpe_24.Click,
				cmdOpe_31.Click, cmdOpe_32.Click, cmdOpe_33.Click, cmdOpe_34.Click,
				cmdOpe_41.Click, cmdOpe_42.Click, cmdOpe_43.Click, cmdOpe_44.Click
		' The tens digit of the button number is the table (1-4); the units digit is the action: 1
		' add, 2 edit, 3 delete row, 4 clear table. For example, cmdOpe_32 edits the selected row
		' of table 3.
		Dim oCtl As Button = sender
		Dim Jndex As Integer = getIndex(oCtl.Name)
		Dim bCambio As Boolean = False
		Dim oConf As laCondicion
		Dim nPosi As Integer
		Dim oTabla As DataTable
		Dim oGrid As DataGridView
		If Jndex > 40 Then
			oTabla = miTabla_4
			oGrid = DataGridView_4
		ElseIf Jndex > 30 Then
			oTabla = miTabla_3
			oGrid = DataGridView_3
		ElseIf Jndex > 20 Then
			oTabla = miTabla_2
			oGrid = DataGridView_2
		Else
			oTabla = miTabla_1
			oGrid = DataGridView_1
		End If
		' Without a current cell, edit and delete would do nothing, so row 0 is selected by
		' default.
		If oTabla.Rows.Count > 0 AndAlso oGrid.CurrentCell Is Nothing Then
			oGrid.CurrentCell = oGrid(2, 0)
		End If
		Select Case Jndex
			Case 11, 21, 31, 41
				' Each table holds at most five conditions.
				If oTabla.Rows.Count >= 5 Then
					MessageBox.Show("Solo se pueden incluir hasta 5 condiciones.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Exit Sub
				End If
				' Tables 1 and 3 give type 1 and tables 2 and 4 give type 2; for example, 41 \ 10
				' = 4 is even, so the type is 2. Tables 1 and 2 use period 0, while 3 and 4 use
				' nPeriodo.
				Dim nTipo As Byte = If((Jndex \ 10) Mod 2 = 0, 2, 1)
				Dim oFT As New frmCondiciones(True, _miGrafo, _miArco, New laCondicion With {
											  .nPeri = If(Jndex < 30, 0, nPeriodo),
											  .nTipo = nTipo,
											  .nCondi = 0})
				If oFT.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
					oConf = oFT.Condicion
					' The new ID is the last ID plus one, which keeps the rule ID = position + 1.
					If lasCondiciones.Count = 0 Then
						oConf.nId = 1
					Else
						Dim oPos As laCondicion = lasCondiciones.Item(lasCondiciones.Count - 1)
						oConf.nId = oPos.nId + 1
					End If
					lasCondiciones.Add(oConf)
					cargaTablaCondicion(Jndex \ 10)
					bCambio = True
					bHayCambiosEnEle = True
				End If
				oFT.Close()
				oFT.Dispose()
			Case 12, 22, 32, 42
				If oTabla.Rows.Count > 0 AndAlso oGrid.CurrentCell IsNot Nothing Then
					Dim nPos As Integer = oGrid.CurrentCell.RowIndex
					Dim oRow As DataRow = oTabla.Rows(nPos)
					' The row's ID column gives the list position: ID 3 is lasCondiciones(2).
					nPos = oRow("ID")
					oConf = lasCondiciones.Item(nPos - 1)
					Dim oFT As New frmCondiciones(False, _miGrafo, _miArco, oConf)
					If oFT.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
						oConf = oFT.Condicion
						lasCondiciones.Item(nPos - 1) = oConf
						cargaTablaCondicion(Jndex \ 10)
						bHayCambiosEnEle = True
					End If
					oFT.Close()
					oFT.Dispose()
				End If
			Case 13, 23, 33, 43
				If oTabla.Rows.Count > 0 AndAlso oGrid.CurrentCell IsNot Nothing Then
					Dim oRes As DialogResult = MessageBox.Show("Se va a borrar la fila actual de la tabla.", APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
					If oRes = DialogResult.OK Then
						nPosi = oGrid.CurrentCell.RowIndex
						Dim oRow As DataRow = oTabla.Rows(nPosi)
						nPosi = oRow("ID")
						' Removal shifts the later positions, so every condition is renumbered
						' 1..n and all four tables are reloaded, since all of them show IDs.
						lasCondiciones.RemoveAt(nPosi - 1)
						For nPosi = 0 To lasCondiciones.Count - 1
							oConf = lasCondiciones.Item(nPosi)
							oConf.nId = nPosi + 1
							lasCondiciones.Item(nPosi) = oConf
						Next
						For nPosi = 1 To 4
							cargaTablaCondicion(nPosi)
						Next
						bCambio = True
						bHayCambiosEnEle = True
					End If
				End If
			Case 14, 24, 34, 44
				If oTabla.Rows.Count > 0 Then
					Dim oRes As DialogResult = MessageBox.Show("Se va a borrar el contenido de la tabla.", APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
					If oRes = DialogResult.OK Then
						' Rows are removed from the last to the first, so each lower ID still
						' points to an unshifted position; this relies on the rows being in
						' ascending ID order.
						For nPosi = oTabla.Rows.Count - 1 To 0 Step -1
							Dim oRow As DataRow = oTabla.Rows(nPosi)
							Dim Jndex_0 As Integer = oRow("ID")
							lasCondiciones.RemoveAt(Jndex_0 - 1)
						Next
						For nPosi = 0 To lasCondiciones.Count - 1
							oConf = lasCondiciones.Item(nPosi)
							oConf.nId = nPosi + 1
							lasCondiciones.Item(nPosi) = oConf
						Next
						For nPosi = 1 To 4
							cargaTablaCondicion(nPosi)
						Next
						bCambio = True
						bHayCambiosEnEle = True
					End If
				End If
		End Select
		' After an add, a delete or a clear, the table's expression is reset to its conditions
		' numbered 1..n. Tables 1 and 3 join them with " y " and tables 2 and 4 with " o "; for
		' example, three rows in table 2 give "1 o 2 o 3". Edits leave bCambio False, so they keep
		' the expression.
		If bCambio Then
			Jndex = Jndex \ 10
			Dim nConta As Integer = oTabla.Rows.Count
			Dim sBool As String
			Dim nLeng As Integer
			If nConta > 0 Then
				sBool = "1"
				For nPosi = 2 To nConta
					If Jndex = 1 Or Jndex = 3 Then
						sBool = sBool & " y "
					Else
						sBool = sBool & " o "
					End If
					sBool = sBool & nPosi.ToString
				Next
			Else
				sBool = ""
			End If
			If Jndex = 1 Then
				lblBool_1.Text = sBool
				sExpreBool(0) = sBool
			End If
			If Jndex = 2 Then
				lblBool_2.Text = sBool
				sExpreBool(1) = sBool
			End If
			If Jndex = 3 Then
				lblBool_3.Text = sBool
				nLeng = nPeriodo * 2
				sExpreBool(nLeng) = sBool
			End If
			If Jndex = 4 Then
				lblBool_4.Text = sBool
				nLeng = nPeriodo * 2 + 1
				sExpreBool(nLeng) = sBool
			End If
			cambiaVisualControles()
		End If
	End Sub

	''' <summary>
	''' Keeps the cell's value before editing in sTexto when bMeMeto is set.
	''' </summary>
	Private Sub DataGridView_11_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles DataGridView_11.CellBeginEdit
		If bMeMeto Then
			sTexto = miTablaTarifas.Rows(e.RowIndex).Item(e.ColumnIndex).ToString
		End If
	End Sub

	Private Sub DataGridView_11_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView_11.CellContentClick
	End Sub

End Class
