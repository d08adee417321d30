' Event handlers that turn user actions on the lock boxes, toolbar, menus, splitter and floating
' panels into changes on esaInterpreta and miGrafico, then redraw through refrescar or dibujar.
' Load must run first: it builds the panels and text-box arrays, calls cambiaInterpreta, and only
' then sets bMeMeto and bSiDibujo to True. Until then, Resize, Activated and chkCapasClick return
' at once. Drags share bMuevePanta, nRatonX and nRatonY, and the splitter uses moviendo. Changes
' are reported outward through the CambioEnInterpreta, CambioEnGrafico, MeCierro and
' MuestraNotasInterpretacion events.
Imports funTrasero
Imports funTrasero.funDeclara
Imports funTrasero.clsSerieDatos
Imports funTrasero.frmProRepreSerie
Imports funHidro.funDacu
Imports funGene.funCadenas
Imports funGene.funMates
Imports funGene.funConstMatem
Imports funGene.funDeclara
Imports funGene.clsDatoControlPlus
Imports funGene.funMisce
Imports funGene.clsGeoPunto
Imports funGene.clsSetupImpresion
Imports braraZo
Imports funGDI.funRelleno
Imports funTrasero.funGraficos
Imports funGDI.clsGraficoBase
Imports funGDI.funGDI
Imports funGDI.funDeclara
Imports funGene.funDateTime
Imports funSuiteCH.funCroqGeneral
Imports funSuiteCH.funDeclara
Partial Public Class frmGraficoPibe
	Inherits System.Windows.Forms.Form
	Implements funGene.funDeclara.IConNombre
	Implements funTrasero.funDeclara.IConGrafico
	
	''' <summary>
	''' Shared by the nine lock boxes. getIndex takes the index from the control name, the lock
	''' state is stored in esaInterpreta.bFijo at that index, and CambioEnInterpreta is raised
	''' before focus moves to the matching data box.
	''' </summary>
	Private Sub chkCandado_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCandado_9.CheckedChanged, chkCandado_8.CheckedChanged, chkCandado_2.CheckedChanged, chkCandado_1.CheckedChanged, chkCandado_5.CheckedChanged, chkCandado_4.CheckedChanged, chkCandado_3.CheckedChanged, chkCandado_7.CheckedChanged, chkCandado_6.CheckedChanged

		Dim Chk As CheckBox = sender
		Dim Indice As Integer = getIndex(Chk.Name)
		
		If Chk.Checked Then
			Chk.BackgroundImage = My.Resources.lock
		Else
			Chk.BackgroundImage = My.Resources.lock_open
		End If
		
		esaInterpreta.bFijo(Indice) = Chk.Checked
		
		RaiseEvent CambioEnInterpreta(esaInterpreta)
			
		Dim cDato As TextBox = Nothing
		
		' The mapping is not in order: 1 and 2 go to txtDatos_0 and txtDatos_1, 8 and 9 to
		' txtDatos_2 and txtDatos_3, and 3 to 7 to txtDatos_4 to txtDatos_8. For example,
		' chkCandado_8 focuses txtDatos_2. Any other index leaves cDato as Nothing, so no box gets
		' focus.
		Select Case Indice
			Case 1 : cDato = txtDatos_0
			Case 2 : cDato = txtDatos_1
			Case 8 : cDato = txtDatos_2
			Case 9 : cDato = txtDatos_3
			Case 3 : cDato = txtDatos_4
			Case 4 : cDato = txtDatos_5
			Case 5 : cDato = txtDatos_6
			Case 6 : cDato = txtDatos_7
			Case 7 : cDato = txtDatos_8
		End Select
		
		If Not cDato Is Nothing Then
			cDato.Focus()
		End If
		
		
	End Sub
	
	''' <summary>
	''' This method has no Handles clause, so it runs only for check boxes it is attached to with
	''' AddHandler.
	''' </summary>
	Private Sub chkCapasClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
		Dim Chk As CheckBox = sender
		
		' Clicks are ignored until Load has set bMeMeto, and while code fills controls with
		' bMeMeto cleared.
		If Not bMeMeto Then Exit Sub
		
		Dim i As Integer = Chk.Tag
		
		' Tag holds the 1-based layer number i. colCheks is read in reverse order (Count - i)
		' while miGrafico.Item uses i - 1. With 4 series and Tag 1, this reads colCheks(3) and
		' miGrafico.Item(0).
		Dim oControl As vControlPlus = colCheks(miGrafico.Count - i)
		
		oControl.oCheque = Chk
		
		miGrafico.Item(i - 1).Visible = oControl.ToyChequeao

		refrescar(True, True)
		
		' The graph is marked modified only after the redraw.
		miGrafico.HayCambios = True

	End Sub
	
	Private Sub cmbDatos_10_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_10.SelectedIndexChanged
		
		' bMeMeto is saved and restored rather than set to True, so a call made while it was
		' already False leaves it False.
		Dim bMeMetoOld As Boolean 
		
		Dim i As Integer = cmbDatos_10.SelectedIndex
		bMeMetoOld = bMeMeto
		Dim Acui As clsAcuiEstra

		' If the selected index is not below the stratum count, the two boxes keep their previous
		' text.
		If esaInterpreta.MiEnsayo.misEstratos.Count > i Then
			' bMeMeto is cleared while the two boxes are filled, so handlers gated on it ignore
			' these edits made by code.
			bMeMeto = False
			Acui = esaInterpreta.MiEnsayo.misEstratos(i)
			txtDatos_10.Text = fFormatoLimitado(Acui.Transmisividad, 5, True)
			txtDatos_11.Text = fFormatoLimitado(Acui.CoefAlmacena, 5, True)
			bMeMeto = bMeMetoOld
		End If

				
	End Sub
	
	''' <summary>
	''' Toolbar buttons are routed by their name index to the matching menu handlers, so both entry
	''' points run the same code.
	''' </summary>
	Public Sub cmdBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBoton_0.Click, cmdBoton_1.Click, cmdBoton_11.Click, cmdBoton_12.Click, cmdBoton_13.Click, cmdBoton_6.Click, cmdBoton_5.Click, cmdBoton_2.Click, cmdBoton_3.Click, cmdBoton_4.Click, cmdBoton_7.Click
		
		Dim btn As ToolStripButton = sender
		Dim Indice As Integer = getIndex(btn.Name)

		Select Case Indice
			Case 0 : mnuArcFin_Click(sender, e)
			Case 1 : mnuArcExp_Click(sender, e)
			Case 2 : refrescar(True, True)
			Case 3 : mnuHerOptimiza_Click(sender, e)
			Case 4 : mnuGraPropis_Click(sender, e)
			Case 5 : mnuAyuAce_Click(sender, e)
			Case 6 : mnuAyuMan_Click(sender, e)
			Case 7 : mnuHerExc_0_Click(sender, e)
			Case 11 'AutoZoom
				' Zoom limits are enabled only on axes whose scale is not fixed, and the redraw
				' happens only if at least one axis can zoom.
				miGrafico.EjeX.TopeZoom = Not miGrafico.EjeX.EscalaFija
				miGrafico.EjeY.TopeZoom = Not miGrafico.EjeY.EscalaFija
				If miGrafico.EjeX.TopeZoom Or miGrafico.EjeY.TopeZoom Then
					refrescar(True, True)
				End If
			Case 12 ' <-
				' When the position is at the top of aMapex, the current view is stored first with
				' Vista2Mapex(True), and then the view steps back one entry.
				If numExt = UBound(aMapex) Then
					Vista2Mapex(True)
				End If
				Mapex2Vista(-1)
				refrescar(True, True)
				
			Case 13 ' ->
				Mapex2Vista(+1)
				refrescar(True, True)
		End Select
		
	End Sub

	''' <summary>
	''' Both buttons hide picPuntos and redraw. Only index 1 writes the used or not-used flag to the
	''' selected points, and only if the series is found.
	''' </summary>
	Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK_0.Click, cmdOK_1.Click
	
		Dim bFlag As Boolean
	
		If aCampoR.Length > 1 Then 'Para que al menos se haya seleccionado un punto empírco
	
			Dim sP As clsRepresentaSerie
			
			sP = buscaSeriePorTag(ElGrafico, sSerieDescensoReal)
			' Thiem mode looks up the series tagged sSerie1, and every other mode uses
			' sSerieDescensoReal.
			If esaInterpreta.MODO = funDeclara.metodo_interpreta.Thiem Then
				sP = buscaSeriePorTag(ElGrafico, sSerie1)			
			Else
				sP = buscaSeriePorTag(ElGrafico, sSerieDescensoReal)
			End If
			
			' Exiting here skips hiding picPuntos, so the panel stays open when the series is
			' missing.
			If sP Is Nothing Then Exit Sub
		
			Dim btn As Button = sender
			Dim Indice As Integer = getIndex(btn.Name)
	
			If Indice = 1 Then 'Cambia algo en el gráfico... pero... NO vamos a borrar nada, puesto que...
				
				If esaInterpreta.MODO = funDeclara.metodo_interpreta.Thiem Then 'ahora la cota dinámica sigue siendo prehistórica y no hay problemas
					' In Thiem mode the points are updated only when the series has more than 2
					' colour entries.
					If sP.aColorPunto.Count > 2 Then
						' Entries of aCampoR from index 1 on are point numbers. Index 0 is never
						' used as a point, so Length > 1 means at least one point is selected.
						For i As Integer = 1 To aCampoR.Length - 1
							bFlag = chkPuntos.Checked
							Dim k As Integer = aCampoR(i)
							' aColorPunto is indexed by the point number k, while the measurement
							' arrays use k - 1, so the two are one apart. A checked chkPuntos
							' marks the points as used (colour 0); unchecked leaves them out
							' (colour 1, not used).
							sP.aColorPunto(k) = If(bFlag, 0, 1)
							' With bQct set, the flag goes to the test's point list. Otherwise it
							' goes to the observation point's aCauDes entry, which is written back
							' only when its value differs.
							If esaInterpreta.bQct Then
								esaInterpreta.MiEnsayo.misPuntos(k - 1).bUtilizado = bFlag
							Else
								If esaInterpreta.PuntoObserva.aCauDes(k - 1).bUtil <> bFlag Then
									' The element is read, changed and assigned back to the array.
									Dim CDescenso As funGene.funDeclara.vDatos = esaInterpreta.PuntoObserva.aCauDes(k - 1)
									CDescenso.bUtil = bFlag
									esaInterpreta.PuntoObserva.aCauDes(k - 1) = CDescenso
								End If
							End If

						Next
					End If
					
				Else
					' The measurements come from the observation point, or from elManantial when
					' bAFECC is set. Nothing changes if that point is Nothing or has no
					' measurements.
					Dim Puntillo As clsPuntoObserva = esaInterpreta.PuntoObserva
					If esaInterpreta.bAFECC Then
						Puntillo = esaInterpreta.MiEnsayo.elManantial
					End If
					If Not (Puntillo Is Nothing) Then
						If Puntillo.HayMedidas Then
							For i As Integer = 1 To aCampoR.Length - 1
								Dim k As Integer = aCampoR(i)
								bFlag = chkPuntos.Checked
								sP.aColorPunto(k) = If(bFlag, 0, 1)
								' Each oMedida is read, its Util flag is set, and it is put back
								' with SustituyeMedida at the same index k - 1.
								Dim oPunto As oMedida = Puntillo.LasMedidas(k - 1)
								oPunto.Util = bFlag
								Puntillo.SustituyeMedida(k - 1, oPunto)
							Next
						End If
					End If
						
				End If
				
				' CambioEnGrafico is raised whenever index 1 found a series, even if no point was
				' updated.
				RaiseEvent CambioEnGrafico(miGrafico)
	
			End If

			
		End If
	
		picPuntos.Visible = False
		refrescar(True, True)
		
		
	End Sub
	
	Private Sub fNotas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles fNotas.FormClosing
		' The notes window rectangle is stored with Visible False, so the next Load does not
		' reopen it.
		mnuVerNotas.Checked = False
		Dim MiVentanaNotas As funGDI.funDeclara.Ventana
		With MiVentanaNotas
			.R = fNotas.Ventana
			.Visible = False
		End With
		miGrafico.SituacionNotas = MiVentanaNotas
	End Sub
	
	Private Sub frmGraficoPibe_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
		
		Dim sNomElemA As String = ""
		
		If Me.DesignMode Or Not bMeMeto Then Exit Sub

		' NumeroSerieActiva is 1-based; 0 means no active series, so the panel shows an empty
		' name. The active series data is cast to clsGeoPunto to get its name.
		If miGrafico.NumeroSerieActiva > 0 Then
			sNomElemA = CType(miGrafico.serieActiva.SerieDatos, funGene.clsGeoPunto).Nombre
		End If

		RefrescaPanel(0, "Elemento Activo: " & sNomElemA, "")
		
	
	End Sub
		
	Private Sub frmGraficoPibe_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Clearing the notes hides mnuVerNotas the next time the Ver menu opens.
		sNotasInterpreta = ""
	End Sub
	
	Private Sub frmGraficoPibe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		
		If Me.DesignMode Then Exit Sub
		
		' Drawing stays off until the panels, arrays and interpretation are ready; it is turned
		' back on after cambiaInterpreta.
		bSiDibujo = False
	
		Me.MinimumSize = New Size(500, 400)

		'PROHIBICIONES
		mnuArcConfigPag.Enabled = False
		mnuVerNotas.Visible = False
		mnuSer.Visible = False
		optBoton_4.Visible = False
			
		
	
		' The menu items for adding and deleting series are enabled only for Temporal series.
		If miGrafico.TipoDeSeries = Tipo_Serie.Temporal Then
			mnuSerNue.Enabled = True
			mnuSerEli.Enabled = True
		Else
			mnuSerNue.Enabled = False
			mnuSerEli.Enabled = False
		End If
		
		
		cmdBoton_12.Enabled = False
		cmdBoton_13.Enabled = False
		
		Establecer_Idioma()
	
		' cargaVariables runs only when the form has not been started yet, and it runs after the
		' language is set.
		If Not EstoyIniciada Then
			'Estoy PARAO. tengo que cargar mis variables
			cargaVariables()
		End If
		
		' The Excel export button and menu are enabled only when the named automation class is
		' available and bVaPaLargo is False.
		bHayExcel = funGene.funMisce.ComprobarAplicacion("Excel.Application")
	
		cmdBoton_7.Enabled = bHayExcel And Not bVaPaLargo
		mnuHerExc_0.Enabled = bHayExcel And Not bVaPaLargo
		
		
		imgSplitter.Left = 290
	
		Me.Text = miGrafico.Nombre
		
		If miGrafico.TipoDeSeries = Tipo_Serie.Temporal Then
			' Choose is 1-based, so TratamientoTemporal + 1 picks the unit: 0 gives an empty
			' string, 1 days, 2 months, and 3 or 4 years. With treatment 2 and Intervalo 3, the
			' title ends in "(x 3 " plus the months unit and " )".
			Me.Text = Me.Text + " - " & APLI_TRASERO_ITEM_TRATAMIENTO & " : " & EnumToString(miGrafico.TratamientoTemporal) & _
				" (x " & miGrafico.Intervalo.ToString & " " & Choose(miGrafico.TratamientoTemporal + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString & " )"
		End If
		
	
		esaListaSeries.Clear()
	
		apicPanel(0) = New PanelEx(picPanel_0, "", "CC", True, True)
		apicPanel(1) = New PanelEx(picPanel_1, "", "CC", True, True)
		apicPanel(2) = New PanelEx(picPanel_2, "", "CC", True, True)
		apicPanel(3) = New PanelEx(picPanel_3, "", "CC", True, True)
		
		With picPanel_4
			.BackColor = ColorTranslator.FromOle(wMeColB)
			.ForeColor = ColorTranslator.FromOle(wMeColF)
			' If family 0 of MisFuentes cannot be used, the exception is ignored and the panel
			' keeps its current font.
			Try
				.Font = New Font(MisFuentes.Families(0), 25, FontStyle.Bold)
			Catch exc As Exception
			
			End Try
		End With
		
		' Panel 4 shows the single character Chr(wMecena) in that font.
		apicPanel(4) = New PanelEx(picPanel_4, Chr(wMecena), "4L", True, True)
	
		' The sixteen increment boxes accept at most 3 characters each and start from aIncr(0) to
		' aIncr(15).
		txtInc_0.MaxLength = 3
		txtInc_1.MaxLength = 3
		txtInc_2.MaxLength = 3
		txtInc_3.MaxLength = 3
		
		txtInc_4.MaxLength = 3
		txtInc_5.MaxLength = 3
		txtInc_6.MaxLength = 3
		txtInc_7.MaxLength = 3

		txtInc_8.MaxLength = 3
		txtInc_9.MaxLength = 3
		txtInc_10.MaxLength = 3
		txtInc_11.MaxLength = 3

		txtInc_12.MaxLength = 3
		txtInc_13.MaxLength = 3
		txtInc_14.MaxLength = 3
		txtInc_15.MaxLength = 3

		
		txtInc_0.Text = aIncr(0).ToString
		txtInc_1.Text = aIncr(1).ToString
		txtInc_2.Text = aIncr(2).ToString
		txtInc_3.Text = aIncr(3).ToString
		txtInc_4.Text = aIncr(4).ToString
		txtInc_5.Text = aIncr(5).ToString
		txtInc_6.Text = aIncr(6).ToString
		txtInc_7.Text = aIncr(7).ToString
		
		txtInc_8.Text = aIncr(8).ToString
		txtInc_9.Text = aIncr(9).ToString
		txtInc_10.Text = aIncr(10).ToString
		txtInc_11.Text = aIncr(11).ToString
		
		txtInc_12.Text = aIncr(12).ToString
		txtInc_13.Text = aIncr(13).ToString
		txtInc_14.Text = aIncr(14).ToString
		txtInc_15.Text = aIncr(15).ToString
		
		' In oControlTexto, index n maps straight to txtDatos_n, unlike the lock-index mapping in
		' chkCandado_CheckedChanged.
		oControlTexto(0) = txtDatos_0
		oControlTexto(1) = txtDatos_1
		oControlTexto(2) = txtDatos_2
		oControlTexto(3) = txtDatos_3
		oControlTexto(4) = txtDatos_4
		oControlTexto(5) = txtDatos_5
		oControlTexto(6) = txtDatos_6
		oControlTexto(7) = txtDatos_7
		
		oControlTexto(8) = txtDatos_8
		oControlTexto(9) = txtDatos_9
		oControlTexto(10) = txtDatos_10
		oControlTexto(11) = txtDatos_11
		
		oControlTexto(12) = txtDatos_12
		oControlTexto(13) = txtDatos_13
		oControlTexto(14) = txtDatos_14
		oControlTexto(15) = txtDatos_15
		
		numControl = 0
		
		Timer1.Interval = 300 ' La pulsación del icono
		Timer1.Enabled = False
	
		
		
		mnuVerLey.Checked = True
		picLeyendaMapa.Visible = False
		' The map legend background is white with alpha 192, so it is partly transparent.
		picLeyendaMapa.BackColor = Color.FromArgb(192, 255, 255, 255)
		picLeyendaMapa.BackgroundImageLayout = ImageLayout.None
		picLeyenda.Height = nAltoLeyendaMapa
	
		picResalte.BackColor = Color.Transparent
		picResalte.ForeColor = Color.LightYellow
		picResalte.Visible = False

		objIzq = picFondo_0
		objDer = picMapa
		
		picPuntos.Visible = False
		
		' With no series, the active series number is reset to 0.
		If miGrafico.Count <= 0 Then
			miGrafico.NumeroSerieActiva = 0
		End If
	
		cambiaInterpreta()
	
		' This is where the form starts to respond; handlers gated on bMeMeto have been returning
		' early until now.
		bMeMeto = True
		
		bSiDibujo = True

		Me.Size = New Size(910, 600)
		' BoundsSpecified.Location applies only the x and y, so the zero width and height are
		' ignored. The 910 by 600 form is centred on the primary screen.
		Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

		picEstado.Height = 30
		
		
		cmdBoton_12.Enabled = False
		' The back and forward buttons start disabled, with the view position numExt set to 1.
		numExt = 1
		
		actualizaMenu()
		
		' The notes are reopened only if they were visible when the graph was last stored.
		If miGrafico.SituacionNotas.Visible Then
			muestraNotas()
		End If

		RefresBarEstado()
		
	End Sub

	Private Sub frmGraficoPibe_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
		llamaRecuadroEleLeye()
	End Sub
	
	Private Sub frmGraficoPibe_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
		' Move and Paint both reposition the legend frame, and Paint also redraws the graphic
		' elements.
		llamaRecuadroEleLeye()
		refresEleGraf(2, True)
	End Sub
	
	Private Sub frmGraficoPibe_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		
		' Ignored before Load finishes and while the form is minimized.
		If Not bMeMeto Then Exit Sub
		
		If Me.WindowState = FormWindowState.Minimized Then Exit Sub
		
		picFondo_0.Height = Me.ClientSize.Height
		' The layout is rebuilt around the current splitter position.
		SizeControls(imgSplitter.Left)
		
		' The parameter panel is shown only with a simulated curve and while more than 100 px of form
		' height remain beside it and the legend.
		panPar.Visible = esaInterpreta.hayCurva AndAlso Me.Height - panPar.Height - picLeyenda.Height > 100
		
		
	End Sub
	
	Private Sub lblTitulo_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitulo_1.Click
		
	End Sub
	
	Private Sub lblTitulo_1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_1.MouseDown
	
		If e.Button = MouseButtons.Left Then ' Muevo yo
			' While being dragged, the legend collapses to its title bar plus 2 px and hides its
			' buttons and resize grip. The press position is kept as the drag offset.
			picLeyendaMapa.Height = picTitulo_1.Height + 2
			btnTitulo_1.Visible = False
			btnTitulo_2.Visible = False
			picResize_1.Visible = False
	
			bMuevePanta = True
			nRatonX = e.X
			nRatonY = e.Y
		End If
		
	End Sub
	
	Private Sub lblTitulo_1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_1.MouseMove
	
		If bMuevePanta Then
			' New position = current position + (mouse X - press X). For example, Left 300,
			' pressed at X 10 and now at X 25 gives 315. The result is then clamped between the
			' map's left/top edge and the form edge minus the legend size; fMax is applied last,
			' so the lower bound wins if the two bounds cross.
			nFormuX = fMax(picMapa.Left, fMin(picLeyendaMapa.Left - nRatonX + e.X, Me.Width - picLeyendaMapa.Width))
			nFormuY = fMax(picMapa.Top, fMin(picLeyendaMapa.Top - nRatonY + e.Y, Me.Height - (nAltoLeyendaMapa + picEstado.Height)))
			picLeyendaMapa.Location = New Point(nFormuX, nFormuY)
		End If
		
	End Sub
	
	Private Sub lblTitulo_1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_1.MouseUp
	
		' Restores the full legend height and shows btnTitulo_1 and the grip; btnTitulo_2 stays
		' hidden.
		picLeyendaMapa.Height = nAltoLeyendaMapa
		btnTitulo_1.Visible = True
		btnTitulo_2.Visible = False
		picResize_1.Visible = True
		
		bMuevePanta = False
		
		pintaLeyendaMapa()
		
	End Sub
	
	Private Sub imgSplitter_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgSplitter.MouseDown, imgSp_D.MouseDown, imgSp_I.MouseDown
		
		With imgSplitter
			' A 2 px picSplitter only previews the new position. The real layout change happens on
			' mouse up through SizeControls.
			picSplitter.SetBounds(.Left + 1, .Top, 2, .Height)
		End With
		
		picSplitter.Visible = True
		picSplitter.BringToFront()
		
		moviendo = True
		
	End Sub
	
	Private Sub imgSplitter_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgSplitter.MouseMove, imgSp_D.MouseMove, imgSp_I.MouseMove

		If moviendo Then
			' e.X is relative to the control, so adding imgSplitter.Left gives a form coordinate.
			' With tMinWidth 100 and a form 910 wide, positions are clamped to 100 to 810.
			Dim nNewPos As Integer = e.X + imgSplitter.Left
	
			If nNewPos < tMinWidth Then
				picSplitter.Left = tMinWidth
	
			ElseIf nNewPos > Me.Width - tMinWidth Then
				picSplitter.Left = (Me.Width - tMinWidth)
			Else
				picSplitter.Left = nNewPos
			End If
		End If
		
	End Sub
	
	Private Sub imgSplitter_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgSplitter.MouseUp, imgSp_D.MouseUp, imgSp_I.MouseUp

		SizeControls(picSplitter.Left)
		picSplitter.Visible = False

		moviendo = False
		
	End Sub
	
	Private Sub imgSplitter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgSplitter.Resize
		
		' The splitter gradient is repainted on every resize, and the brush and graphics object
		' are disposed right after use.
		Dim g As Graphics = getGraphicsObject(imgSplitter)
		
		g.Clear(imgSplitter.BackColor)
		Dim Brocha As Brush = devuelveBrocha(imgSplitter.ClientRectangle, 0, Color.FromArgb(192, 192, 192), Color.FromArgb(64, 64, 64), False, 20)
		g.FillRectangle(Brocha, imgSplitter.ClientRectangle)
		Brocha.Dispose()
		g.Dispose()
	
	End Sub
	
	Private Sub imgPuntos_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgPuntos.MouseDown
		
		' Same drag scheme as the legend title, but picPuntos keeps its size while moving.
		If e.Button = MouseButtons.Left Then ' Muevo yo
			bMuevePanta = True
			nRatonX = e.X
			nRatonY = e.Y
		End If
		
	End Sub
	
	Private Sub imgPuntos_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgPuntos.MouseMove
		
		If bMuevePanta Then
			' Clamped like the legend, using picPuntos' full height plus the status bar for the
			' bottom limit.
			nFormuX = fMax(picMapa.Left, fMin(picPuntos.Left - nRatonX + e.X, Me.Width - picPuntos.Width))
			nFormuY = fMax(picMapa.Top, fMin(picPuntos.Top - nRatonY + e.Y, Me.Height - (picPuntos.Height + picEstado.Height)))
			picPuntos.Location = New Point(nFormuX, nFormuY)
		End If
		
			
	End Sub
	
	Private Sub imgPuntos_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgPuntos.MouseUp
		
		bMuevePanta = False
		
	End Sub
	
	Private Sub imgPuntos_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles imgPuntos.Paint

	End Sub
	
	''' <summary>
	''' Manejador del evento DibujaLienzo del objeto Gráfico
	''' </summary>
	''' <param name="bRedibujaVista">TRUE si se quiere que vuelva a dibujar también el gráfico base. Suele ser necesario si hay cambios en los ejes.</param>
	''' <param name="bRedibujaEleGr">TRUE si quieres que redibuje las bases (horizontal vertical) de la ventana gráfica. FALSE para no tocar nada q tenga que ver con elementos gráficos que NO tengan que ver con Tipo_Serie.Temporal</param>
	''' <remarks></remarks>
	Private Sub miGrafico_DibujaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miGrafico.dibujaLienzo
		' Forwards to dibujar with bVerResto and the fixed flags False and True, not with
		' bRedibujaEleGr.
		dibujar(bRedibujaVista, bVerResto, False, True)
	End Sub
	
	''' <summary>
	''' Manejador del evento RefrescaLienzo del objeto Gráfico
	''' </summary>
	''' <param name="bRedibujaVista">TRUE si se quiere que vuelva a dibujar también el gráfico base. Suele ser necesario si hay cambios en los ejes.</param>
	''' <param name="bRedibujaEleGr">TRUE si quieres que redibuje las bases (horizontal vertical) de la ventana gráfica. FALSE para no tocar nada q tenga que ver con elementos gráficos que NO tengan que ver con Tipo_Serie.Temporal</param>
	''' <remarks></remarks>
	Private Sub miGrafico_refrescaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miGrafico.refrescaLienzo
		refrescar(bRedibujaVista, bRedibujaEleGr)
	End Sub
	
	Private Sub mnuArc_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArc.DropDownOpening
		
	End Sub
	
	Private Sub mnuArcConfigPag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcConfigPag.Click

	End Sub
	
	Private Sub mnuArcConfigImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcConfigImp.Click
		
		Dim PS As System.Drawing.Printing.PrinterSettings = Nothing

		PrinterSetup(PS)
	
	End Sub
	
	Private Sub mnuArcPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcPrint.Click
		
		Dim PD As New System.Drawing.Printing.PrintDocument
		Dim rst As DialogResult
		
		PD.DocumentName = "Gráfico Trasero"
		' PrintPage is routed to Print_PrintPage. The page settings are kept only if the preview
		' closes with OK, and both objects are disposed either way.
		PD.PrinterSettings = PrinterSettings
		
		AddHandler PD.PrintPage, AddressOf Print_PrintPage
	
		Dim MiPreview As New ctlVistaPrevia(PageSettingsImagen, False)

		MiPreview.Document = PD
		
		rst = MiPreview.ShowDialog(Me)
			
		If rst = Windows.Forms.DialogResult.OK Then
			PageSettingsImagen = MiPreview.miPageSettings
		End If
		
		MiPreview.Dispose()
		PD.Dispose()
		
	End Sub
	
	Private Sub mnuArcExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcExp.Click
		miGrafico.graficoExportar()
	End Sub
	
	Public Overridable Sub mnuArcFin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcFin.Click
		' MeCierro is raised before Close, so listeners run while the form is still open.
		RaiseEvent MeCierro()
		Me.Close()
	End Sub
	
	Private Sub mnuVer_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVer.DropDownOpening
		
		' The notes item appears only when there are notes, and the graphic legend item is enabled
		' only when there are series.
		mnuVerNotas.Visible = sNotasInterpreta <> ""
		
		mnuVerGra.Enabled = miGrafico.Count > 0
		
	End Sub
	
	Private Sub mnuVerNotas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVerNotas.Click
		RaiseEvent MuestraNotasInterpretacion(sNotasInterpreta)
	End Sub
	
	Private Sub mnuVerLey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVerLey.Click
		
		mnuVerLey.Checked = Not mnuVerLey.Checked
		bVerLeyenda = mnuVerLey.Checked
		' bMeMeto is forced True so the relayout through SizeControls and Resize is not skipped.
		bMeMeto = True
		SizeControls(imgSplitter.Left)
		
	End Sub
	
	Private Sub mnuVerGra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVerGra.Click
		
		mnuVerGra.Checked = Not mnuVerGra.Checked
		picLeyendaMapa.Visible = mnuVerGra.Checked
		pintaLeyendaMapa()
		
	End Sub
	
	Private Sub mnuSer_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSer.DropDownOpening
		
	End Sub
	
	Private Sub mnuSerNue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSerNue.Click
	
		Dim oFrm As New frmListaSeries(APLI_TRASERO_AVISO111, esaListaSeries)
		Dim MiSerieFormulada As clsRepresentaSerie ' Variable de la serie que voy asignando... Así me evito andar con tonterías
		Dim miSerie As clsSerieDatos
		Dim frmA As frmProRepreSerie
				
		If oFrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
	
			' Each chosen series gets its own property dialog and is added only on OK. The map is
			' refreshed once after the loop, even if nothing was added.
			For Each miSerie In oFrm.LaLista
				MiSerieFormulada = New clsRepresentaSerie(miSerie)
				frmA = New frmProRepreSerie(miGrafico, MiSerieFormulada)
				If frmA.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
					MiSerieFormulada = frmA.MiSerie
					miGrafico.AddSerie(MiSerieFormulada)
				End If
				frmA.Close()
				frmA.Dispose()
				MiSerieFormulada = Nothing
			Next
			
			actualizaMapa()
			
		End If
		
		oFrm.Close()
		oFrm.Dispose()
	
	End Sub
	
	Private Sub mnuSerEli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSerEli.Click
	
		Dim MiSerieFormulada As clsRepresentaSerie = miGrafico.serieActiva
		Dim bChaoNumero As Integer = miGrafico.NumeroSerieActiva
		
		miGrafico.Remove(MiSerieFormulada)

		' The active number is clamped to 0..Count after removal. Removing the third of 3 series
		' gives 2; removing the only series gives 0.
		bChaoNumero = fMax(0, fMin(bChaoNumero, miGrafico.Count))
		
		miGrafico.NumeroSerieActiva = bChaoNumero
		
		actualizaMapa()
		
	End Sub
	
	Private Sub mnuSerPropis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSerPropis.Click
	
		Dim MiSerieFormulada As clsRepresentaSerie = miGrafico.serieActiva
	
		Dim frmA As New frmProRepreSerie(miGrafico, MiSerieFormulada)
				
		If frmA.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
			MiSerieFormulada = frmA.MiSerie
			' Enumera is 0-based while NumeroSerieActiva is 1-based, hence the - 1.
			miGrafico.Enumera(miGrafico.NumeroSerieActiva - 1) = MiSerieFormulada
			actualizaMapa()
		End If
		
		frmA.Close()
		frmA.Dispose()
		
		
	End Sub
	
	Private Sub mnuSerMov_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSerMov_1.Click, mnuSerMov_2.Click, mnuSerMov_3.Click, mnuSerMov_4.Click
				
		Dim miItem As ToolStripMenuItem = sender
		
		If miItem.Name = "" Then Exit Sub
		
		' Indice de la opcion del menu.
		Dim i As Integer = getIndex(miItem.Name)
	
		' Indica hacia a donde quiero ir: Menos es pa arriba y Más pa abajo
		Dim jModificador As Integer
		
		' An index outside 1 to 4 leaves jModificador at 0, which is still passed to mueveCapa.
		Select Case i
			Case 1 : jModificador = +999 ' "Mostrar delante"
			Case 2 : jModificador = +1 ' "Sube UNA capa"
			Case 3 : jModificador = -1 ' "Baja UNA capa"
			Case 4 : jModificador = -999 ' "Ocultar detras"
		End Select
		
		mueveCapa(jModificador, True)

	End Sub
	
	Private Sub mnuDat_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDat.DropDownOpening

		
		' Each data item is enabled only when its series has more than 5 good data points.
		mnuDat_1.Enabled = esaInterpreta.SerieCurvaSimulada.NumeroDatosBuenos > 5
		mnuDat_2.Enabled = esaInterpreta.SerieTeorica.NumeroDatosBuenos > 5
		mnuDat_3.Enabled = esaInterpreta.SerieMedida.NumeroDatosBuenos > 5
	
	End Sub
	
End Class
