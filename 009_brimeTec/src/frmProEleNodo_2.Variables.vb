' Fills the node-properties form from the node being edited (_miNodo) and its graph (_miGrafo).
' iniciaVariables first copies the shared data into form fields and controls: text, label offset,
' alignment, rotation, font, position, level, the boolean expressions and the 30-slot aVar array.
' It then hides every optional row and dispatches on the node type to an Ini_ routine. That
' routine shows, relabels and fills only the rows, combos and tabs its type uses, reading fixed
' aVar slots. After the dispatch, the related-node and series combos get their selection and the
' tables tab is kept or removed.
Imports funGene.funCadenas
Imports funGene.funGeneOpenTK
Imports funGene.vb6
Imports funGene.funApp
Imports funGene.funInterpola
Imports funGene.funDeclara
Imports funGene.clsInterpola

Imports funTrasero
Imports funGDI.funGDI_3D
Imports funGDI.funPensamientos

Imports funGrafoMuni
Imports funGrafos

Imports belroNor
Imports System.Data.SqlClient
Imports funGene.funMates

Partial Public Class frmProEleNodo_2
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The order of steps matters. The optional rows are hidden and aVar is filled before the type
	''' dispatch, and the combo selections come after it. This is because the Ini_ routines re-show
	''' rows, read aVar and load or clear the combos that the later selection code inspects.
	''' </summary>
	Private Sub iniciaVariables()
		Dim graEle As funGene.clsGeoRectangulo
		Dim serie As funTrasero.clsSerieDatosTempo
		Dim laTabEx As funGene.clsTabla
		'Datos generales
		sNombre = _miNodo.Texto
		txtDatos_0.Text = sNombre
		bVerTexto = _miNodo.VerTexto
		chkDatos_0.Checked = bVerTexto
		
		'Text/propiedades
		nTXx = _miNodo.Simbolo.miTexto.X
		txtDatos_1.Text = nTXx
		nTYy = _miNodo.Simbolo.miTexto.Y
		txtDatos_2.Text = nTYy
		'
		oAlinea = _miNodo.Simbolo.miTexto.Alineacion
		btnAlin(oAlinea).Seleccionado = True
		Label3.Text = "Alineación " & oAlinea.ToString
		'
		nRotacion = CInt(_miNodo.Simbolo.miTexto.Rotacion)
		' The rotation is converted with CInt, which rounds, and is then passed through fMin
		' against 359 and fMax against 0 before it reaches the text box.
		nRotacion = fMax(0, fMin(nRotacion, 359))
		txtDatos_21.Text = nRotacion
		'
		miFuente = _miNodo.Simbolo.miTexto.Font
		lblFuente.Font = miFuente
		miColorF = _miNodo.Simbolo.miTexto.ColorFont
		lblFuente.ForeColor = miColorF
		lblFuente.Text = miFuente.Name
		
		'otros datos
		txtDatos_3.Enabled = False
		txtDatos_4.Enabled = False
		txtDatos_5.Enabled = Not _miNodo.PosicionBloqueada
		txtDatos_6.Enabled = Not _miNodo.PosicionBloqueada
		chkCandado_0.Checked = _miNodo.PosicionBloqueada
		txtDatos_3.Text = _miNodo.ToString
		txtDatos_4.Text = _miNodo.Index
		txtDatos_5.Text = _miNodo.xMed
		txtDatos_6.Text = _miNodo.yMed
		'
		nCota = _miNodo.Cota
		txtDatos_15.Text = nCota
		chkDatos_3.Checked = _miNodo.bActivo
		'
		nColumna = _miNodo.ColumnaAportDeman
		'
		ReDim sExpreBool(_miNodo.sExpreBool.GetUpperBound(0))
		For n As Integer = 0 To sExpreBool.GetUpperBound(0)
			sExpreBool(n) = _miNodo.sExpreBool(n)
		Next
		
		agregadatos(_miNodo.Texto, cmbDatos_0, _miGrafo, sTxt_7, _miNodo)
		' The related-node combo is filled with agregadatos and then disabled. It is reloaded by
		' cargaCombo below, and several Ini_ routines clear or hide it again.
		cmbDatos_0.Enabled = False
		'
		chkDatos_1.Visible = False
		lblRotulo_7.Visible = False
		txtDatos_7.Visible = False
		lblUnis_7.Visible = False
		
		lblRotulo_9.Visible = False
		txtDatos_9.Visible = False
		lblUnis_9.Visible = False
		
		lblRotulo_10.Visible = False
		txtDatos_10.Visible = False
		lblUnis_10.Visible = False
		
		lblRotulo_11.Visible = False
		txtDatos_11.Visible = False
		lblUnis_11.Visible = False
		
		lblRotulo_12.Visible = False
		txtDatos_12.Visible = False
		lblUnis_12.Visible = False
		lblRotulo_13.Visible = False
		txtDatos_13.Visible = False
		lblUnis_13.Visible = False
		
		lblCombo_1.Visible = False
		cmbDatos_1.Visible = False
		lblRotulo_14.Visible = False
		txtDatos_14.Visible = False
		lblRotulo_17.Visible = False
		txtDatos_17.Visible = False
		lblUnis_17.Visible = False
		lblRotulo_18.Visible = False
		txtDatos_18.Visible = False
		lblUnis_18.Visible = False
		lblRotulo_20.Visible = False
		txtDatos_20.Visible = False
		lblUnis_20.Visible = False
		panLimiteCal.Visible = False
		
		Call funGrafos.cargaCombo(cmbDatos_0, _miGrafo, _miNodo, 11, True, True, True)
		'
		ReDim aVar(29)
		For n As Integer = 0 To 29
			aVar(n) = _miNodo.Variable(n)
		Next
		
		' Node types not listed here, such as Evaporacion, get no Ini_ call. Their optional rows
		' stay hidden and no tab page is removed for them.
		Select Case _miNodo.TipoNodo
			Case funGrafos.TipoNodos.Nodo_final
				Call Ini_NodoFinal()
			Case funGrafos.TipoNodos.Aportacion
				Call Ini_NodoAporta()
			Case funGrafos.TipoNodos.Nodo
				Call Ini_Nodo()
			Case funGrafos.TipoNodos.Acuifero
				Call Ini_NodoAcuifero()
			Case funGrafos.TipoNodos.Demanda_urbana, funGrafos.TipoNodos.Demanda
				Call Ini_NodoDemanda()
			Case funGrafos.TipoNodos.Deposito, funGrafos.TipoNodos.Presa, funGrafos.TipoNodos.Arqueta
				Call Ini_NodoDeposito()
			Case funGrafos.TipoNodos.Depuradora, funGrafos.TipoNodos.Planta_tratamiento
				Call Ini_NodoDepuradora()
			Case funGrafos.TipoNodos.Sondeo
				Call Ini_NodoSondeo()
			Case funGrafos.TipoNodos.Valvula
				Call Ini_NodoValvula()
		End Select
		
		nNodoRel = _miNodo.NodoRelacionado
		If cmbDatos_0.Items.Count > 0 Then
			' NodoRelacionado counts from 1 while the graph's Item is zero-based, so related node
			' 5 is read as item 4. When no element is found, the combo keeps its current
			' selection.
			graEle = _miGrafo.Item(nNodoRel - 1)
			If Not graEle Is Nothing Then
				cmbDatos_0.SelectedItem = New vTipoDuplo(nNodoRel, CType(graEle, clsGrafoEle).Texto)
			End If
		End If
		' Of the Ini_ routines here, only Ini_NodoAporta loads cmbDatos_1, and it empties the
		' combo again when its grid fails to load, which skips this block. The series list
		' searched depends on the node kind: demand, inflow, evaporation, or otherwise the
		' calibration series. If no series is found, the first entry is selected.
		If cmbDatos_1.Items.Count > 0 Then
			
			If _miNodo.soyDemanda Then
				serie = funGrafos.buscaSeriePorIDE(nColumna, funTrasero.funDeclara.Tipo_Serie_Temporal.Demandas, _miGrafo.SeriesTemporales)
			ElseIf _miNodo.TipoNodo = funGrafos.TipoNodos.Aportacion Then
				serie = funGrafos.buscaSeriePorIDE(nColumna, funTrasero.funDeclara.Tipo_Serie_Temporal.Aportaciones, _miGrafo.SeriesTemporales)
			ElseIf _miNodo.TipoNodo = funGrafos.TipoNodos.Evaporacion Then
				serie = funGrafos.buscaSeriePorIDE(nColumna, funTrasero.funDeclara.Tipo_Serie_Temporal.Evapotranspiración, _miGrafo.SeriesTemporales)
			Else
				serie = funGrafos.buscaSeriePorIDE(nColumna, _miGrafo.SeriesCalibracion)
			End If
			If Not serie Is Nothing Then
				cmbDatos_1.SelectedItem = New vTipoDuploObjeto(serie, serie.Nombre)
			Else
				cmbDatos_1.SelectedIndex = 0
			End If
		End If
		Dim t1 As DateTime
		'Chincheta 20171231
		t1 = Now
		chincheta(t1)
		' The product is zero as soon as any one of the three table indices is zero. For example,
		' indices (3, 0, 5) give 0 and the tab is removed. Only when all three are non-zero are
		' the grids loaded from misTablasGrafo items 3, 0 and 5's counterparts, in that order.
		If funGrafos.misTablasGrafo Is Nothing OrElse (_miNodo.aTablas(0) * _miNodo.aTablas(1) * _miNodo.aTablas(2)) = 0 Then
			TabControl1.TabPages.Remove(TabPage_4)
		Else
			' The IndexOf test keeps the page from being added twice if it is already present.
			' When it is added, it goes at the end of the tab strip.
			If TabControl1.TabPages.IndexOf(TabPage_4) < 0 Then
				TabControl1.TabPages.Add(TabPage_4)
			End If
			laTabEx = funGrafos.misTablasGrafo.Item(_miNodo.aTablas(0))
			CtlDataGrid1.TablaEx = laTabEx
			Call cargaTablaEnDataSet(CtlDataGrid1)
			laTabEx = funGrafos.misTablasGrafo.Item(_miNodo.aTablas(1))
			
			CtlDataGrid2.TablaEx = laTabEx
			Call cargaTablaEnDataSet(CtlDataGrid2)
			laTabEx = funGrafos.misTablasGrafo.Item(_miNodo.aTablas(2))
			CtlDataGrid3.TablaEx = laTabEx
			Call cargaTablaEnDataSet(CtlDataGrid3)
		End If
	End Sub
	''' <summary>
	''' A final node has no receiving node, so its combo is emptied and hidden, and tab pages 2, 3
	''' and 5 are removed.
	''' </summary>
	Private Sub Ini_NodoFinal()
		'
		cmbDatos_0.Items.Clear()
		lblCombo_0.Visible = False
		cmbDatos_0.Visible = False
		'
		TabControl1.TabPages.Remove(TabPage_2)
		TabControl1.TabPages.Remove(TabPage_3)
		TabControl1.TabPages.Remove(TabPage_5)
		
	End Sub
	''' <summary>
	''' Requires NodoRelacionado to name an existing graph element. The receiving node's type
	''' chooses the cargaCombo list code: 21 when the receiver is an aquifer and 22 otherwise.
	''' </summary>
	Private Sub Ini_NodoAporta()
		Dim nodoAcu As clsGrafoEle
		Dim idTipo As Integer
		
		nodoAcu = CType(_miGrafo.Item(_miNodo.NodoRelacionado - 1), clsGrafoEle)
		idTipo = If(nodoAcu.TipoNodo = funGrafos.TipoNodos.Acuifero, 21, 22)
		
		lblCombo_0.Text = "Nodo receptor"
		lblCombo_1.Text = "Columna con los datos de aportaciones"
		lblCombo_1.Visible = True
		Call funGrafos.cargaCombo(cmbDatos_1, _miGrafo, idTipo)
		cmbDatos_1.Visible = True
		' The inflow grid is loaded only when the graph has at least one inflow series. If
		' cargaTablaEnGrid returns False, the series combo is emptied, so iniciaVariables later
		' skips selecting a series.
		If _miGrafo.numeroSeriesPorTipo(funTrasero.funDeclara.Tipo_Serie_Temporal.Aportaciones) > 0 Then
			If Not cargaTablaEnGrid(DataGrid1, funGrafos.sTxt_1) Then
				cmbDatos_1.Items.Clear()
			End If
		End If
		'
		lblRotulo_17.Visible = True
		lblRotulo_17.Text = "Coste de las aportaciones"
		txtDatos_17.Visible = True
		txtDatos_17.Text = aVar(7)
		lblUnis_17.Visible = True
		
		lblRotulo_18.Visible = True
		lblRotulo_18.Text = "Calidad (" & _miGrafo.Solutos(0) & ")"
		txtDatos_18.Visible = True
		txtDatos_18.Text = aVar(8)
		lblUnis_18.Visible = True
		lblRotulo_20.Visible = True
		lblRotulo_20.Text = "Calidad (" & _miGrafo.Solutos(1) & ")"
		txtDatos_20.Visible = True
		txtDatos_20.Text = aVar(14)
		lblUnis_20.Visible = True
		'
		TabControl1.TabPages.Remove(TabPage_2)
		TabControl1.TabPages.Remove(TabPage_5)
		
	End Sub
	''' <summary>
	''' The chkDatos_1 checkbox is offered only while the graph has no final node and this node is a
	''' Nodo or a Valvula.
	''' </summary>
	Private Sub Ini_Nodo()
		'
		If _miGrafo.hayNodoFinal = False And (_miNodo.TipoNodo = funGrafos.TipoNodos.Nodo Or _miNodo.TipoNodo = funGrafos.TipoNodos.Valvula) Then
			chkDatos_1.Visible = True
		End If
		lblCombo_0.Text = "Nodo receptor"
		'
		lblRotulo_7.Visible = True
		txtDatos_7.Visible = True
		lblUnis_7.Visible = True
		nPrior = _miNodo.Prioridad
		txtDatos_7.Text = nPrior
		'
		lblRotulo_18.Visible = True
		lblRotulo_18.Text = "Calidad inicial (" & _miGrafo.Solutos(0) & ")"
		txtDatos_18.Visible = True
		txtDatos_18.Text = aVar(8)
		lblUnis_18.Visible = True
		'
		lblRotulo_20.Visible = True
		lblRotulo_20.Text = "Calidad inicial (" & _miGrafo.Solutos(1) & ")"
		txtDatos_20.Visible = True
		txtDatos_20.Text = aVar(14)
		lblUnis_20.Visible = True
		'
		TabControl1.TabPages.Remove(TabPage_2)
		TabControl1.TabPages.Remove(TabPage_3)
		TabControl1.TabPages.Remove(TabPage_5)
		
	End Sub
	''' <summary>
	''' For an aquifer, slot 5 is the surface in km² and slot 1 the storage coefficient. Slots 2, 4
	''' and 3 are the initial, bottom and maximum levels; slot 4 is shown before slot 3, so row
	''' order does not follow slot order.
	''' </summary>
	Private Sub Ini_NodoAcuifero()
		cmbDatos_0.Items.Clear()
		lblCombo_0.Visible = False
		cmbDatos_0.Visible = False
		'
		lblRotulo_7.Visible = True
		txtDatos_7.Visible = True
		lblUnis_7.Visible = True
		nPrior = _miNodo.Prioridad
		txtDatos_7.Text = nPrior
		'
		lblRotulo_12.Visible = True
		lblRotulo_12.Text = "Superficie"
		txtDatos_12.Visible = True
		txtDatos_12.Text = aVar(5)
		lblUnis_12.Text = "km²"
		lblUnis_12.Visible = True
		'
		lblRotulo_13.Visible = True
		lblRotulo_13.Text = "Coeficiente de almacenamiento"
		txtDatos_13.Visible = True
		txtDatos_13.Text = aVar(1)
		lblUnis_13.Visible = False
		'
		lblRotulo_9.Visible = True
		lblRotulo_9.Text = "Cota inicial"
		txtDatos_9.Visible = True
		txtDatos_9.Text = aVar(2)
		lblUnis_9.Text = "m.s.n.m."
		lblUnis_9.Visible = True
		'
		lblRotulo_10.Visible = True
		lblRotulo_10.Text = "Cota del muro"
		txtDatos_10.Visible = True
		txtDatos_10.Text = aVar(4)
		lblUnis_10.Text = "m.s.n.m."
		lblUnis_10.Visible = True
		'
		lblRotulo_11.Visible = True
		lblRotulo_11.Text = "Cota máxima"
		txtDatos_11.Visible = True
		txtDatos_11.Text = aVar(3)
		lblUnis_11.Text = "m.s.n.m."
		lblUnis_11.Visible = True
		
		lblRotulo_17.Visible = True
		lblRotulo_17.Text = "Coste del agua"
		txtDatos_17.Visible = True
		txtDatos_17.Text = aVar(7)
		lblUnis_17.Visible = True
		
		lblRotulo_18.Visible = True
		lblRotulo_18.Text = "Calidad (" & _miGrafo.Solutos(0) & ")"
		txtDatos_18.Visible = True
		txtDatos_18.Text = aVar(8)
		lblUnis_18.Visible = True
		lblRotulo_20.Visible = True
		lblRotulo_20.Text = "Calidad (" & _miGrafo.Solutos(1) & ")"
		txtDatos_20.Visible = True
		txtDatos_20.Text = aVar(14)
		lblUnis_20.Visible = True
		'
		TabControl1.TabPages.Remove(TabPage_2)
		TabControl1.TabPages.Remove(TabPage_3)
		TabControl1.TabPages.Remove(TabPage_5)
		
	End Sub
	''' <summary>
	''' The demand arrays are read from index 1 (months 1 to 12, hours 1 to 24) into data rows 0 to
	''' 11 and 0 to 23. crearDataSet runs first, so the tables it builds are in place before the
	''' rows are written, and sumaDemanDia runs only after all 24 hourly values are set. Unlike most
	''' types, tab page 2 is kept.
	''' </summary>
	Private Sub Ini_NodoDemanda()
		'
		cmbDatos_0.Items.Clear()
		lblCombo_0.Visible = False
		cmbDatos_0.Visible = False
		'
		marcaTendencia(DataGridView_11)
		marcaTendencia(DataGridView_12)
		Call crearDataSet()
		Dim row As DataRow
		For n As Integer = 1 To 12
			row = miTablaDemandasMes.Rows(n - 1)
			row.BeginEdit()
			row("Demanda") = funGene.funCadenas.CambiaComita2(_miNodo.aDemanMes(n))
			row.EndEdit()
		Next
		For n As Integer = 1 To 24
			row = miTablaDemandasDia.Rows(n - 1)
			row.BeginEdit()
			row("Demanda") = funGene.funCadenas.CambiaComita2(_miNodo.aDemanDia(n))
			row.EndEdit()
		Next
		Call sumaDemanDia()
		'
		' 20121006
		TabControl1.TabPages.Remove(TabPage_3)
		TabControl1.TabPages.Remove(TabPage_5)
	End Sub
	''' <summary>
	''' Deposito, Presa and Arqueta share slot 2 as the initial volume and slot 4 as the maximum
	''' volume in m3. Only Deposito adds slot 3 as the inlet height and reuses panSondeo, moved to
	''' Panel1's place, for the demand-guarantee fields.
	''' </summary>
	Private Sub Ini_NodoDeposito()
		'
		lblCombo_0.Text = "Nodo receptor de reboses"
		lblRotulo_7.Visible = True
		txtDatos_7.Visible = True
		lblUnis_7.Visible = True
		nPrior = _miNodo.Prioridad
		txtDatos_7.Text = nPrior
		'
		lblRotulo_9.Visible = True
		lblRotulo_9.Text = "Volumen inicial"
		txtDatos_9.Visible = True
		txtDatos_9.Text = aVar(2)
		lblUnis_9.Text = "m3"
		lblUnis_9.Visible = True
		'
		lblRotulo_10.Visible = True
		lblRotulo_10.Text = "Volumen máximo"
		txtDatos_10.Visible = True
		txtDatos_10.Text = aVar(4)
		lblUnis_10.Text = "m3"
		lblUnis_10.Visible = True
		If _miNodo.TipoNodo = funGrafos.TipoNodos.Deposito Then
			lblRotulo_11.Visible = True
			lblRotulo_11.Text = "Altura entrada del agua"
			txtDatos_11.Visible = True
			txtDatos_11.Text = aVar(3)
			lblUnis_11.Text = "m"
			lblUnis_11.Visible = True
			'
			panSondeo.Location = Panel1.Location
			panSondeo.Visible = True
			chkDatos_3.Text = "Garantía de la demanda"
			lblRotulo_19.Text = "Horas garantizadas"
			txtDatos_19.Text = aVar(12).ToString
			lblUnis_19.Text = "horas"
			lblRotulo_31.Text = "Demanda garantizada"
			lblRotulo_32.Text = "Conducción garantizada"
			btnAcc_11.Visible = False
			btnAcc_21.Visible = False
			cmbDatos_3.Left = txtDatos_19.Left
			'Fuentes Aliviadero para calcular calidad
			Dim nodos As Generic.IEnumerable(Of Object)
			Call funGrafos.cargaCombo(cmbDatos_3, _miGrafo, _miNodo, 16, False, False, True)
			cmbDatos_3.Enabled = (cmbDatos_3.Items.Count > 0)
			' The combo item whose nIDE appears among the node's associated elements is selected,
			' taking the first match. The second combo requires at least two associated elements
			' before it tries a match.
			If cmbDatos_3.Items.Count > 0 And _miNodo.MisElementosAsociados.Count > 0 Then
				nodos = From nodo In cmbDatos_3.Items.Cast(Of Object)() Where _miNodo.MisElementosAsociados.Contains(DirectCast(nodo, vTipoDuplo).nIDE) Select nodo
				If nodos.Count > 0 Then
					cmbDatos_3.SelectedItem = nodos(0)
				End If
			End If
			'Fuentes Aliviadero para calcular caudal de excedencias
			cmbDatos_4.Left = txtDatos_19.Left
			Call funGrafos.cargaCombo(cmbDatos_4, _miGrafo, _miNodo, 22, False, False, True)
			cmbDatos_4.Enabled = (cmbDatos_4.Items.Count > 0)
			If cmbDatos_4.Items.Count > 0 And _miNodo.MisElementosAsociados.Count > 1 Then
				nodos = From nodo In cmbDatos_4.Items.Cast(Of Object)() Where _miNodo.MisElementosAsociados.Contains(DirectCast(nodo, vTipoDuplo).nIDE) Select nodo
				If nodos.Count > 0 Then
					cmbDatos_4.SelectedItem = nodos(0)
				End If
			End If
		End If
		
		lblRotulo_18.Visible = True
		lblRotulo_18.Text = "Calidad inicial (" & _miGrafo.Solutos(0) & ")"
		txtDatos_18.Visible = True
		txtDatos_18.Text = aVar(8)
		lblUnis_18.Visible = True
		lblRotulo_20.Visible = True
		lblRotulo_20.Text = "Calidad inicial (" & _miGrafo.Solutos(1) & ")"
		txtDatos_20.Visible = True
		txtDatos_20.Text = aVar(14)
		lblUnis_20.Visible = True
		panLimiteCal.Visible = True
		lblRotulo_29.Text = "Límites (" & _miGrafo.Solutos(0) & ")"
		' -9999 marks an unset limit and is shown as an empty box. Any other value is shown as
		' text.
		txtDatos_29.Text = If(aVar(15) = -9999, "", aVar(15).ToString)
		txtDatos_30.Text = If(aVar(16) = -9999, "", aVar(16).ToString)
		lblRotulo_30.Text = "Límites (" & _miGrafo.Solutos(1) & ")"
		txtDatos_31.Text = If(aVar(17) = -9999, "", aVar(17).ToString)
		txtDatos_32.Text = If(aVar(18) = -9999, "", aVar(18).ToString)
		' Slot 19 packs two switches. A units digit of 1 enables the first solute's limits, and a
		' value of 10 or more enables the second's. For example, 11 checks both, 10 only the
		' second, and 1 only the first; each also needs both of its limit boxes filled.
		chkDatos_4.Checked = txtDatos_29.Text <> "" And txtDatos_30.Text <> "" And aVar(19) <> -9999 And CInt(aVar(19)) Mod 10 = 1
		chkDatos_5.Checked = txtDatos_31.Text <> "" And txtDatos_32.Text <> "" And aVar(19) <> -9999 And CInt(aVar(19)) >= 10
		'
		TabControl1.TabPages.Remove(TabPage_2)
		TabControl1.TabPages.Remove(TabPage_3)
		TabControl1.TabPages.Remove(TabPage_5)
		
	End Sub
	''' <summary>
	''' For treatment nodes, slot 5 is the treatment coefficient, labelled as ranging from 0 to 1,
	''' and slot 1 is the coefficient of return to the system.
	''' </summary>
	Private Sub Ini_NodoDepuradora()
		cmbDatos_0.Items.Clear()
		lblCombo_0.Visible = False
		cmbDatos_0.Visible = False
		'
		lblRotulo_7.Visible = True
		txtDatos_7.Visible = True
		lblUnis_7.Visible = True
		nPrior = _miNodo.Prioridad
		txtDatos_7.Text = nPrior
		'
		lblRotulo_12.Visible = True
		lblRotulo_12.Text = "Coeficiente de depuración"
		txtDatos_12.Visible = True
		txtDatos_12.Text = aVar(5)
		'
		lblUnis_12.Text = "[0 a 1]"
		lblUnis_12.Visible = True
		lblRotulo_13.Visible = True
		lblRotulo_13.Text = "Coeficiente de retorno al sistema"
		txtDatos_13.Visible = True
		txtDatos_13.Text = aVar(1)
		lblUnis_13.Visible = True
		'
		lblRotulo_18.Visible = True
		lblRotulo_18.Text = "Calidad inicial (" & _miGrafo.Solutos(0) & ")"
		txtDatos_18.Visible = True
		txtDatos_18.Text = aVar(8)
		lblUnis_18.Visible = True
		lblRotulo_20.Visible = True
		lblRotulo_20.Text = "Calidad inicial (" & _miGrafo.Solutos(1) & ")"
		txtDatos_20.Visible = True
		txtDatos_20.Text = aVar(14)
		lblUnis_20.Visible = True
		'
		TabControl1.TabPages.Remove(TabPage_2)
		TabControl1.TabPages.Remove(TabPage_3)
		TabControl1.TabPages.Remove(TabPage_5)
		
	End Sub
	''' <summary>
	''' The combo holds a single entry, the related aquifer, taken from NodoRelacionado (which
	''' counts from 1). panSondeo takes Panel2's place, and panValvula is placed just under it and
	''' reused for the depth field.
	''' </summary>
	Private Sub Ini_NodoSondeo()
		Dim nodoAcu As clsGrafoEle
		Dim curva As clsCurvaBomba
		
		nodoAcu = CType(_miGrafo.Item(_miNodo.NodoRelacionado - 1), clsGrafoEle)
		cmbDatos_0.Items.Clear()
		cmbDatos_0.Items.Add(New vTipoDuplo(nodoAcu.IDE, nodoAcu.Texto))
		cmbDatos_0.SelectedIndex = 0
		
		lblCombo_0.Text = "Acuífero relacionado"
		'
		Panel2.Visible = False
		panSondeo.Location = Panel2.Location
		panSondeo.Visible = True
		chkDatos_3.Text = "¿Activo?"
		lblRotulo_19.Text = "Caudal de transporte"
		lblUnis_19.Text = "m³/hora"
		lblRotulo_31.Text = "Curva característica"
		lblRotulo_32.Text = "Curva rendimiento"
		btnAcc_11.Visible = True
		btnAcc_21.Visible = True
		'
		panValvula.Visible = True
		panValvula.Top = panSondeo.Top + panSondeo.Height - 20
		Label7.Visible = False
		cmbDatos_2.Visible = False
		Label8.Text = "Profundidad"
		Label9.Text = "m"
		cmbDatos_3.Items.Clear()
		For Each curva In _miGrafo.CurvasBomba.LasCurvas
			cmbDatos_3.Items.Add(curva.Nombre)
		Next
		' CurvaCaracteristica counts pump curves from 1. With 3 curves, a value of 2 selects index
		' 1, while 0 or 4 leaves the combo without a selection.
		If InterCerrado(1, _miNodo.CurvaCaracteristica, cmbDatos_3.Items.Count) Then
			cmbDatos_3.SelectedIndex = _miNodo.CurvaCaracteristica - 1
		End If
		cmbDatos_4.Items.Clear()
		cmbDatos_4.Items.Add("Por defecto")
		For Each curva In _miGrafo.CurvasRendimiento.LasCurvas
			cmbDatos_4.Items.Add(curva.Nombre)
		Next
		' Index 0 is the added default entry, so CurvaRendimiento is used directly as the index.
		' Any value from 0 to the number of curves is valid, and anything else falls back to the
		' default.
		If InterCerrado(0, _miNodo.CurvaRendimiento, cmbDatos_4.Items.Count - 1) Then
			cmbDatos_4.SelectedIndex = _miNodo.CurvaRendimiento
		Else
			cmbDatos_4.SelectedIndex = 0
		End If
		
		Call marcaTendencia(DataGridView_21)
		Call marcaTendencia2(DataGridView_1)
		Call marcaTendencia2(DataGridView_2)
		Call marcaTendencia2(DataGridView_3)
		Call marcaTendencia2(DataGridView_4)
		Call crearDataSet()
		txtDatos_19.Text = If(aVar(12) = -9999, "", aVar(12).ToString)
		' Slot 5 also picks the calculation mode. At 0, only txtDatos_24 is enabled; above 0, the
		' tariff panel, group and grid are enabled instead. The period options match the values 1,
		' 2, 3, 4 and 6, so a value of 5 checks none of them.
		optCalcuEle_0.Checked = aVar(5) = 0
		optCalcuEle_1.Checked = aVar(5) > 0
		txtDatos_24.Enabled = aVar(5) = 0
		Panel9.Enabled = aVar(5) > 0
		GroupBox3.Enabled = aVar(5) > 0
		DataGridView_21.Enabled = aVar(5) > 0
		Dim row As DataRow
		' There are six tariff rows. Entries 0 to 5 of VolMax go to Potencia and of VolMin go to
		' Energia, each rounded to 6 decimals.
		For n As Integer = 1 To 6
			row = miTablaTarifas.Rows(n - 1)
			row.BeginEdit()
			row("Potencia") = Math.Round(_miNodo.VolMax(n - 1), 6)
			row("Energia") = Math.Round(_miNodo.VolMin(n - 1), 6)
			row.EndEdit()
		Next
		optPer_1.Checked = (aVar(5) = 1)
		optPer_2.Checked = (aVar(5) = 2)
		optPer_3.Checked = (aVar(5) = 3)
		optPer_4.Checked = (aVar(5) = 4)
		optPer_6.Checked = (aVar(5) = 6)
		txtDatos_22.Text = aVar(3)
		txtDatos_23.Text = aVar(4)
		txtDatos_24.Text = aVar(10)
		txtDatos_25.Text = aVar(11)
		txtDatos_28.Text = aVar(13)
		Tramo_11.Text = aVar(6)
		Tramo_12.Text = aVar(9)
		_material = _miNodo.sMaterial
		Tramo_13.Text = _material
		_presion = _miNodo.sPresion
		Tramo_14.Text = _presion
		txtDatos_33.Text = If(aVar(20) = -9999, "", aVar(20).ToString)
		txtDatos_34.Text = If(aVar(21) = -9999, "", aVar(21).ToString)
		' Each of the node's conditions is numbered 1, 2, 3 and so on in list order before its
		' clone is added to lasCondiciones, so the tables loaded next see consecutive ids.
		Dim cont As Integer = 0
		lasCondiciones.Clear()
		Dim laCond As laCondicion
		For Each laCond In _miNodo.misCondiciones
			cont += 1
			laCond.nId = cont
			lasCondiciones.Add(laCond.clonaMe)
		Next
		cargaTablaCondicion(1)
		cargaTablaCondicion(2)
		' Condition tables 3 and 4 load only when slot 5 is 2 or more, starting on period 1 with
		' the first tab option checked. cambiaVisualControles runs after all the values and tables
		' are in place.
		If aVar(5) >= 2 Then
			nPeriodo = 1
			cargaTablaCondicion(3)
			cargaTablaCondicion(4)
			optPesta_1.Checked = True
		End If
		Call cambiaVisualControles()
		TabControl1.TabPages.Remove(TabPage_2)
		TabControl1.TabPages.Remove(TabPage_3)
		
	End Sub
End Class
