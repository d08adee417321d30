' Sets up the graph window that shows a pumping-test interpretation: it fits menus, parameter
' panels, text boxes, locks and increment buttons to the flags and method of esaInterpreta, and
' loads the localized texts. cambiaGrafico binds miGrafico to picMapa and sets the window title,
' then prepares the controls, refreshes the drawing and rebuilds the secondary-axis menu.
' cambiaInterpreta and cambiaGrafico hold the shared flag bMeMeto at False while they fill
' controls and set it back to True at the end. Establecer_Idioma stores the sRotu texts that
' cambiaInterpreta later writes into labels, so it must run first. A shared Instance function
' keeps a single open window and creates a new one only after the old one is disposed.
Imports System.Math

Imports funGene
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funCadenas
Imports funGene.funExtensiones

Imports funTrasero
Imports funTrasero.funDeclara
Imports funTrasero.funMates
Imports funTrasero.funCadenas

Imports funHidro.funMatesHidro
Partial Public Class frmGraficoPibe
    Inherits System.Windows.Forms.Form
    Implements IConNombre, IConGrafico

    ''' <summary>
    ''' Adds one item to mnuGraEje2 for each series in miGrafico.Enumera, walking from the last
    ''' index to 0. With three series at indexes 0, 1 and 2, the menu lists them as 2, 1, 0. Every
    ''' item shares the handler mnuGraEje2Todas_Click. The item's caption comes from DirectCast to
    ''' clsGeoPunto, so a series whose data is any other type throws InvalidCastException here.
    ''' Items are appended to what the menu already holds.
    ''' </summary>
    Private Sub actualizaMenu()
        For n As Integer = miGrafico.Enumera.Count - 1 To 0 Step -1
            Dim unMenu As ToolStripMenuItem
            Dim repSerie As clsRepresentaSerie = miGrafico.Enumera.Item(n)
            unMenu = New ToolStripMenuItem(DirectCast(repSerie.SerieDatos, clsGeoPunto).Nombre)
            ' The series IDE goes into both the name and the Tag, so the shared click handler can
            ' tell which series was picked. For example, IDE 7 gives the name "mnuSerEdiTodas_7".
            unMenu.Name = "mnuSerEdiTodas_" & repSerie.IDE
            unMenu.Tag = repSerie.IDE
            ' The check mark shows whether the series is already drawn against the secondary
            ' vertical axis (TipoEje.Eje2).
            unMenu.Checked = (repSerie.EjeVertical = TipoEje.Eje2)
            AddHandler unMenu.Click, AddressOf mnuGraEje2Todas_Click
            Me.mnuGraEje2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {unMenu})
            ' This clears only the local variable. The item itself stays alive in DropDownItems.
            unMenu = Nothing
        Next n
    End Sub

    ''' <summary>
    ''' Brings every parameter control into line with the current interpretation: menu captions,
    ''' which panels are visible, the height of the parameter panel, the values shown, lock states,
    ''' the strata combo and the increment buttons. The result depends on bAFECC, MODO (Thiem,
    ''' Hantush, Neuman or another method), bESTRA, bInclina, nBARRA and whether the observation
    ''' point is the pumping well.
    ''' </summary>
    Private Sub cambiaInterpreta()
        '
        Dim nPanels As Integer = 0
        Dim nCuantos As Integer

        ' Held False until the very end of the method, while many controls change at once.
        bMeMeto = False

        ' A cyclic test (bCICLO) sets bVaPaLargo, which later disables all sixteen up/down
        ' increment rows.
        bVaPaLargo = esaInterpreta.MiEnsayo.bCICLO

        '
        mnuDat_2.Visible = True
        mnuDat_3.Visible = True
        ' Three cases for the data menu. With bAFECC, all three items show flow and storage
        ' captions. Thiem shows a single item with its own caption. Every other method shows a
        ' single item captioned with sRotu61_1, which Establecer_Idioma loads.
        If esaInterpreta.bAFECC Then
            mnuDat_1.Text = APLI_PIBE_ROTU_CAUDALCON
            mnuDat_2.Text = APLI_PIBE_ROTU_CAUDALSIN
            mnuDat_3.Text = APLI_PIBE_ROTU_VOLALMA
        Else
            If esaInterpreta.MODO = metodo_interpreta.Thiem Then
                mnuDat_1.Text = APLI_PIBE_AVISO224
                mnuDat_2.Visible = False
                mnuDat_3.Visible = False
            Else
                mnuDat_1.Text = sRotu61_1
                mnuDat_2.Visible = False
                mnuDat_3.Visible = False
            End If
        End If
        ''-----------------------------------------------------------------------------
        cmdBoton_3.Enabled = ((esaInterpreta.bAFECC) Or
                              (esaInterpreta.MODO = metodo_interpreta.Thiem) Or
                              (esaInterpreta.PuntoObserva.HayMedidas And
                               Not esaInterpreta.MiEnsayo.bCICLO))
        ' VB's Or and And do not short-circuit, so every operand here and in the cmdBoton_3 line
        ' above is evaluated. PuntoObserva and MiEnsayo must therefore be non-null even when
        ' bAFECC is already True. Info mode is offered for Thiem, or when there is no bAFECC and
        ' hayDatos() is True.
        optBoton_3.Enabled = (Not esaInterpreta.bAFECC And esaInterpreta.hayDatos()) Or esaInterpreta.MODO = metodo_interpreta.Thiem
        panPar.Visible = esaInterpreta.hayCurva
        ''-----------------------------------------------------------------------------
        cmdBoton_7.Enabled = bHayExcel
        mnuHerExc_0.Enabled = bHayExcel

        ''-----------------------------------------------------------------------------
        pan_0.Visible = Not esaInterpreta.bESTRA And Not esaInterpreta.bAFECC
        ' In VB, Not binds more loosely than "=", so "Not MODO = Thiem" means "MODO is not Thiem".
        ' Not binds more tightly than And, so each clause here is negated on its own.
        pan_1.Visible = Not esaInterpreta.MODO = metodo_interpreta.Thiem And
                        Not esaInterpreta.bAFECC
        ' The storage panel appears for bAFECC, or at the pumping well when bALMA is set and the
        ' method is not Thiem.
        pan_2.Visible = ((esaInterpreta.bAFECC) Or
                         (esaInterpreta.PuntoObserva.SoyPozoBombeo And
                          esaInterpreta.bALMA And
                          Not esaInterpreta.MODO = metodo_interpreta.Thiem))
        ' The panel opens for the pumping well, for bAFECC and for Thiem. These are the same three
        ' cases that enable cmdBoton_3 without needing measurements.
        pan_3.Visible = ((esaInterpreta.PuntoObserva.SoyPozoBombeo) Or
                         (esaInterpreta.bAFECC) Or
                         (esaInterpreta.MODO = metodo_interpreta.Thiem))
        pan_4.Visible = (esaInterpreta.MODO = metodo_interpreta.Hantush)
        pan_5.Visible = (esaInterpreta.MODO = metodo_interpreta.Neuman)
        ' pan_7 needs nBARRA 1 or 5, while pan_8 needs exactly 5. Outside Thiem, pan_8 is
        ' therefore never visible without pan_7.
        pan_7.Visible = Not esaInterpreta.MODO = metodo_interpreta.Thiem _
        And (esaInterpreta.nBARRA = 1 Or
             esaInterpreta.nBARRA = 5)
        pan_8.Visible = Not esaInterpreta.MODO = metodo_interpreta.Thiem _
        And esaInterpreta.nBARRA = 5
        ''-----------------------------------------------------------------------------
        pan_9.Visible = (esaInterpreta.bDUPUIT And
                         Not esaInterpreta.MODO = metodo_interpreta.Hantush And
                         Not esaInterpreta.bESTRA) Or
                        (esaInterpreta.bParcial And Not esaInterpreta.bESTRA) Or
                        (esaInterpreta.bInclina)
        ''-----------------------------------------------------------------------------
        pan_10.Visible = esaInterpreta.bESTRA And esaInterpreta.MiEnsayo.misEstratos.Count > 0
        ' bInclina alone also makes pan_9 visible, so an inclined case always shows both pan_9 and
        ' pan_12.
        pan_12.Visible = esaInterpreta.bInclina
        ' The panel is hidden for bAFECC, and for Thiem when bQct is set. Otherwise it needs both
        ' the pumping well and bPECA.
        pan_14.Visible = esaInterpreta.PuntoObserva.SoyPozoBombeo And
                            esaInterpreta.bPECA And
                            Not esaInterpreta.bAFECC And
                            Not (esaInterpreta.MODO = metodo_interpreta.Thiem And esaInterpreta.bQct)
        ' y separadores
        nCuantos = 0

        ' Counts rows for the panel height. pan_5, pan_10, pan_12 and pan_14 take two rows each
        ' and the rest take one. For example, pan_3, pan_10 and pan_14 visible give 1 + 2 + 2 = 5
        ' rows.
        If pan_0.Visible Then nCuantos += 1
        If pan_1.Visible Then nCuantos += 1
        If pan_2.Visible Then nCuantos += 1
        If pan_3.Visible Then nCuantos += 1
        If pan_4.Visible Then nCuantos += 1
        If pan_5.Visible Then nCuantos += 2
        '-------------------------------------
        If pan_7.Visible Then nCuantos += 1
        If pan_8.Visible Then nCuantos += 1
        If pan_9.Visible Then nCuantos += 1
        If pan_10.Visible Then nCuantos += 2
        If pan_12.Visible Then nCuantos += 2
        If pan_14.Visible Then nCuantos += 2
        ' 
        panPar.Height = 2 + (30 * nCuantos)
        ' Each counted row is 30 px plus a 2 px margin. For example, pan_0, pan_1 and pan_5
        ' visible give nCuantos = 4 and a height of 122. With a 600 px form and a 150 px legend
        ' that leaves 328, so the panel shows. It stays hidden with no simulated curve, or unless more
        ' than 100 px remain.
        panPar.Visible = esaInterpreta.hayCurva AndAlso (Me.Height - panPar.Height - picLeyenda.Height) > 100
        '
        txtDatos_0.Text = fFormatoLimitado(esaInterpreta.nTT, 5)
        ' fFormatoLimitado formats each value with the limit 5. Field 2 shows nVCAP here, but the
        ' bAFECC branch below writes nDIF over it.
        txtDatos_1.Text = fFormatoLimitado(esaInterpreta.nSS, 5)
        txtDatos_2.Text = fFormatoLimitado(esaInterpreta.nVCAP, 5)
        ' Locks 1 and 2 are hidden for Thiem and bAFECC. Lock 2 is also hidden at the pumping
        ' well.
        chkCandado_1.Visible = Not (esaInterpreta.MODO = metodo_interpreta.Thiem Or
                                    esaInterpreta.bAFECC)
        chkCandado_2.Visible = Not (esaInterpreta.MODO = metodo_interpreta.Thiem Or
                                    esaInterpreta.bAFECC Or
                                    esaInterpreta.PuntoObserva.SoyPozoBombeo)
        ' parámetros textos ............
        lblDatos_2.Text = sRotu2_1
        ' The units label for field 2 is cleared, so only the bAFECC branch shows a unit for it.
        lblUnis_2.Text = ""
        ' Field 3 and its label, units and tooltip change in all three branches. Only the two
        ' non-bAFECC branches set chkCandado_9.Visible, so under bAFECC the lock keeps whatever
        ' visibility it had before.
        If esaInterpreta.bAFECC Then
            ToolTip1.SetToolTip(txtDatos_2, sRotu2_2)
            lblDatos_2.Text = sRotu2_2
            lblUnis_2.Text = "m²/día"
            txtDatos_2.Text = fFormatoLimitado(esaInterpreta.nDIF, 5)
            ToolTip1.SetToolTip(txtDatos_3, sRotu3_2)
            lblDatos_3.Text = sRotu3_2
            lblUnis_3.Text = "1/d"
            txtDatos_3.Text = fFormatoLimitado(esaInterpreta.MiEnsayo.elManantial.Descenso, 5)
        Else
            ' Thiem shows nRINF with lock 9 hidden. The other methods show nREF and hide lock 9
            ' only for stratified aquifers.
            If esaInterpreta.MODO = metodo_interpreta.Thiem Then
                ToolTip1.SetToolTip(txtDatos_3, sRotu3_3)
                lblDatos_3.Text = sRotu3_3
                lblUnis_3.Text = "m"
                txtDatos_3.Text = fFormatoLimitado(esaInterpreta.nRINF, 5)
                chkCandado_9.Visible = False
            Else
                ToolTip1.SetToolTip(txtDatos_3, sRotu3_1)
                lblDatos_3.Text = sRotu3_1
                lblUnis_3.Text = "m"
                txtDatos_3.Text = fFormatoLimitado(esaInterpreta.nREF, 5)
                chkCandado_9.Visible = Not esaInterpreta.bESTRA
            End If
        End If
        '
        txtDatos_4.Text = fFormatoLimitado(esaInterpreta.nBH, 5)
        txtDatos_5.Text = fFormatoLimitado(esaInterpreta.nINSIG, 5)
        txtDatos_6.Text = fFormatoLimitado(esaInterpreta.nBETA, 5)
        txtDatos_7.Text = fFormatoLimitado(esaInterpreta.nR2, 5)
        txtDatos_8.Text = fFormatoLimitado(esaInterpreta.nT2, 5)
        txtDatos_9.Text = fFormatoLimitado(esaInterpreta.nH0, 5)
        '
        txtDatos_12.Text = fFormatoLimitado(esaInterpreta.nDFLU, 5)
        txtDatos_13.Text = fFormatoLimitado(esaInterpreta.nPEND, 5)
        '
        txtDatos_14.Text = fFormatoLimitado(esaInterpreta.nNN, 5)
        txtDatos_15.Text = fFormatoLimitado(esaInterpreta.nBB, 5)
        ' ComPIBEnsayo estratos........... ...............................
        Dim bRecuerdoEstrato As Integer = 0
        ' The selection is kept only when the stratum count equals the number of items in the
        ' combo. Otherwise index 0 is used. For example, 3 strata, 3 items and index 2 selected
        ' keep index 2 after the rebuild, but 4 strata against 3 items reset to 0. fMax with 0
        ' keeps a -1 (nothing selected) from being reused.
        If esaInterpreta.MiEnsayo.misEstratos.Count() = cmbDatos_10.Items.Count Then
            ' he añadido un nuevo estrato y me recuerda el antiguo
            bRecuerdoEstrato = fMax(0, cmbDatos_10.SelectedIndex)
        End If
        cmbDatos_10.Items.Clear()
        If esaInterpreta.MiEnsayo.misEstratos.Count > 0 Then
            nCuantos = 0
            ' The combo lists the stratum positions 1..n, not the strata themselves, so
            ' SelectedIndex k stands for stratum k+1.
            For Each unEstrato As clsAcuiEstra In esaInterpreta.MiEnsayo.misEstratos
                nCuantos += 1
                cmbDatos_10.Items.Add(nCuantos)
            Next unEstrato
            If nCuantos > 0 Then
                cmbDatos_10.SelectedIndex = bRecuerdoEstrato
            End If
        End If
        '------------------------------------------------------
        chkCandado_1.Checked = esaInterpreta.bFijo(1)
        chkCandado_2.Checked = esaInterpreta.bFijo(2)
        chkCandado_8.Checked = esaInterpreta.bFijo(8)
        chkCandado_9.Checked = esaInterpreta.bFijo(9)
        chkCandado_3.Checked = esaInterpreta.bFijo(3)
        chkCandado_4.Checked = esaInterpreta.bFijo(4)
        chkCandado_5.Checked = esaInterpreta.bFijo(5)
        chkCandado_6.Checked = esaInterpreta.bFijo(6)
        chkCandado_7.Checked = esaInterpreta.bFijo(7)
        '------------------------------------------------------
        btnArriba_0.Enabled = Not bVaPaLargo
        btnAbajo_0.Enabled = Not bVaPaLargo
        txtInc_0.Enabled = Not bVaPaLargo
        lblInc_0.Enabled = Not bVaPaLargo
        btnArriba_1.Enabled = Not bVaPaLargo
        btnAbajo_1.Enabled = Not bVaPaLargo
        txtInc_1.Enabled = Not bVaPaLargo
        lblInc_1.Enabled = Not bVaPaLargo
        btnArriba_2.Enabled = Not bVaPaLargo
        btnAbajo_2.Enabled = Not bVaPaLargo
        txtInc_2.Enabled = Not bVaPaLargo
        lblInc_2.Enabled = Not bVaPaLargo
        btnArriba_3.Enabled = Not bVaPaLargo
        btnAbajo_3.Enabled = Not bVaPaLargo
        txtInc_3.Enabled = Not bVaPaLargo
        lblInc_3.Enabled = Not bVaPaLargo
        btnArriba_4.Enabled = Not bVaPaLargo
        btnAbajo_4.Enabled = Not bVaPaLargo
        txtInc_4.Enabled = Not bVaPaLargo
        lblInc_4.Enabled = Not bVaPaLargo
        btnArriba_5.Enabled = Not bVaPaLargo
        btnAbajo_5.Enabled = Not bVaPaLargo
        txtInc_5.Enabled = Not bVaPaLargo
        lblInc_5.Enabled = Not bVaPaLargo
        btnArriba_6.Enabled = Not bVaPaLargo
        btnAbajo_6.Enabled = Not bVaPaLargo
        txtInc_6.Enabled = Not bVaPaLargo
        lblInc_6.Enabled = Not bVaPaLargo
        btnArriba_7.Enabled = Not bVaPaLargo
        btnAbajo_7.Enabled = Not bVaPaLargo
        txtInc_7.Enabled = Not bVaPaLargo
        lblInc_7.Enabled = Not bVaPaLargo
        btnArriba_8.Enabled = Not bVaPaLargo
        btnAbajo_8.Enabled = Not bVaPaLargo
        txtInc_8.Enabled = Not bVaPaLargo
        lblInc_8.Enabled = Not bVaPaLargo
        btnArriba_9.Enabled = Not bVaPaLargo
        btnAbajo_9.Enabled = Not bVaPaLargo
        txtInc_9.Enabled = Not bVaPaLargo
        lblInc_9.Enabled = Not bVaPaLargo
        btnArriba_10.Enabled = Not bVaPaLargo
        btnAbajo_10.Enabled = Not bVaPaLargo
        txtInc_10.Enabled = Not bVaPaLargo
        lblInc_10.Enabled = Not bVaPaLargo
        btnArriba_11.Enabled = Not bVaPaLargo
        btnAbajo_11.Enabled = Not bVaPaLargo
        txtInc_11.Enabled = Not bVaPaLargo
        lblInc_11.Enabled = Not bVaPaLargo
        btnArriba_12.Enabled = Not bVaPaLargo
        btnAbajo_12.Enabled = Not bVaPaLargo
        txtInc_12.Enabled = Not bVaPaLargo
        lblInc_12.Enabled = Not bVaPaLargo
        btnArriba_13.Enabled = Not bVaPaLargo
        btnAbajo_13.Enabled = Not bVaPaLargo
        txtInc_13.Enabled = Not bVaPaLargo
        lblInc_13.Enabled = Not bVaPaLargo
        btnArriba_14.Enabled = Not bVaPaLargo
        btnAbajo_14.Enabled = Not bVaPaLargo
        txtInc_14.Enabled = Not bVaPaLargo
        lblInc_14.Enabled = Not bVaPaLargo
        btnArriba_15.Enabled = Not bVaPaLargo
        btnAbajo_15.Enabled = Not bVaPaLargo
        txtInc_15.Enabled = Not bVaPaLargo
        lblInc_15.Enabled = Not bVaPaLargo
        ' ...............................................
        bMeMeto = True
    End Sub
    ''' <summary>
    ''' Shows or hides the help menu, its separator and the two help toolbar buttons together, so
    ''' they never disagree.
    ''' </summary>
    Public Sub activaMenuAyuda(bMuestroAyuda As Boolean)
        mnuAyu.Visible = bMuestroAyuda
        ToolStripSeparator8.Visible = bMuestroAyuda
        ' apenas hay iconos disponibles.......
        cmdBoton_5.Visible = bMuestroAyuda
        cmdBoton_6.Visible = bMuestroAyuda
    End Sub
    ''' <summary>
    ''' Attaches miGrafico to the picMapa picture box and rebuilds the window around it. It also
    ''' clears esaListaSeries before the controls are prepared again.
    ''' </summary>
    Private Sub cambiaGrafico()
        miGrafico.Lienzo = picMapa
        ' Choose is 1-based, hence the "+ 1". TratamientoTemporal 0 adds no unit, 1 adds days, 2
        ' months, and 3 and 4 both add years, so only values 0 to 4 map to an entry. For example,
        ' value 2 with Intervalo 3 produces "(x 3 <months unit> )" after the treatment name.
        Me.Text = miGrafico.Nombre & " - " & APLI_TRASERO_ITEM_TRATAMIENTO & " : " _
                & EnumToString(miGrafico.TratamientoTemporal) _
                & " (x " & miGrafico.Intervalo.ToString() _
                & " " & (Choose(miGrafico.TratamientoTemporal + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS)).ToString() _
                & " )"
        esaListaSeries.Clear()
        '
        bMeMeto = False
        ' The order is controls first, then the redraw, then the axis menu, all while bMeMeto is
        ' False. It turns True again only after the menu has been rebuilt.
        preparaControles(True)
        refrescar(True, True)
        actualizaMenu()
        bMeMeto = True
    End Sub
    ''' <summary>
    ''' Returns the nID of the first vControlPlus in colCheks whose vertical band, from nArri to
    ''' nArri + nAlto, contains nYY, as tested by InterAbierto. For example, nArri 40 and nAlto 20
    ''' match nYY = 50. With no match it returns 0, so 0 cannot serve as a real control ID.
    ''' </summary>
    Public Function devuelveNumControl(nYY As Integer) As Integer
        For Each vr As vControlPlus In colCheks
            If InterAbierto(vr.nArri, nYY, vr.nArri + vr.nAlto) Then
                Return vr.nID
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' This window draws nothing extra.
    ''' </summary>
    Private Sub dibujarResto(G As Graphics)
    End Sub
    ''' <summary>
    ''' Sets the thread UI culture from IdiomaDeLaLibreria, then loads menu captions, tooltips,
    ''' labels and the sRotu texts that cambiaInterpreta uses later. Any exception, such as an
    ''' unknown culture name, jumps to idiomaError. Texts already assigned before that point stay as
    ''' they are.
    ''' </summary>
    Private Sub Establecer_Idioma()
        '
        Try
            'Creamos el ResourceManager de este formulario
            Dim oResourceManager As New System.Resources.ResourceManager(GetType(frmGraficoPibe))
            'Establecemos idioma de aplicacion
            System.Threading.Thread.CurrentThread.CurrentUICulture = New _
                System.Globalization.CultureInfo(IdiomaDeLaLibreria)
            ' todo lo visible del menu
            mnuArc.Text = oResourceManager.GetString("mnu_1")
            mnuArcConfig.Text = oResourceManager.GetString("mnu_17")
            mnuArcConfigPag.Text = oResourceManager.GetString("mnu_171")
            mnuArcConfigImp.Text = oResourceManager.GetString("mnu_172")
            mnuArcPrint.Text = oResourceManager.GetString("mnu_18")
            mnuArcExp.Text = oResourceManager.GetString("mnu_15")
            mnuArcFin.Text = oResourceManager.GetString("mnu_19")
            '
            mnuSer.Text = oResourceManager.GetString("mnu_2")
            mnuSerNue.Text = oResourceManager.GetString("mnu_21")
            mnuSerEli.Text = oResourceManager.GetString("mnu_23")
            mnuSerPropis.Text = oResourceManager.GetString("mnu_16")
            mnuSerMov_1.Text = oResourceManager.GetString("mnu_25")
            mnuSerMov_2.Text = oResourceManager.GetString("mnu_26")
            mnuSerMov_3.Text = oResourceManager.GetString("mnu_27")
            mnuSerMov_4.Text = oResourceManager.GetString("mnu_28")
            '
            mnuDat.Text = APLI_GENE_ITEM_DATOS.ToUpperFirst()
            ' These are not shown here. They are stored in fields for cambiaInterpreta to use.
            sRotu61_1 = oResourceManager.GetString("mnu_61")
            sRotu61_2 = oResourceManager.GetString("mnu_62")
            '
            mnuGra.Text = oResourceManager.GetString("mnu_3")
            mnuGraPropis.Text = oResourceManager.GetString("mnu_16")
            mnuGraPropisX.Text = APLI_TRASERO_ITEM_EJEX
            mnuGraPropisY.Text = APLI_TRASERO_ITEM_EJEY
            mnuGraEje2.Text = oResourceManager.GetString("mnu_31")
            mnuVer.Text = oResourceManager.GetString("mnu_4")
            mnuVerNotas.Text = oResourceManager.GetString("mnu_41")
            mnuVerLey.Text = oResourceManager.GetString("mnu_42")
            mnuVerGra.Text = oResourceManager.GetString("mnu_43")
            '
            mnuHer.Text = oResourceManager.GetString("mnu_7")
            mnuHerOptimiza.Text = APLI_PIBE_OPTIMIZAR
            mnuHerExc_0.Text = oResourceManager.GetString("mnu_72")
            '
            mnuAyu.Text = oResourceManager.GetString("mnu_5")
            mnuAyuMan.Text = oResourceManager.GetString("mnu_51")
            mnuAyuAce.Text = oResourceManager.GetString("mnu_52")
            ' textos toolTip 
            cmdBoton_0.ToolTipText = APLI_GENE_ITEM_VOLVER
            cmdBoton_1.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP2
            cmdBoton_2.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP3
            cmdBoton_3.ToolTipText = APLI_PIBE_OPTIMIZAR.ToUpperFirst
            cmdBoton_4.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP4
            '
            optBoton_0.ToolTipText = APLI_GENE_ITEM_SELECCIONAR
            optBoton_1.ToolTipText = APLI_GENE_ITEM_ZOOMMAX
            optBoton_2.ToolTipText = APLI_GENE_ITEM_ZOOMMIN
            optBoton_3.ToolTipText = APLI_GENE_ITEM_INFO
            optBoton_4.ToolTipText = APLI_GENE_ITEM_PAN
            '
            cmdBoton_11.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP1
            cmdBoton_12.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP5
            cmdBoton_13.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP6
            '
            cmdBoton_5.ToolTipText = APLI_GENE_ROTU_ACERCA & " PIBE..."
            cmdBoton_6.ToolTipText = APLI_TRASERO_ROTU_MANUAL
            ' This copies the text that mnuHerExc_0 received above, so it must come after that
            ' line.
            cmdBoton_7.ToolTipText = mnuHerExc_0.Text
            '
            lblTitulo_1.Text = APLI_GENE_ITEM_LEYENDA
            chkPuntos.Text = APLI_PIBE_TOOLTIP3
            lblUnis_0.Text = oResourceManager.GetString("lblUnis_0")
            ' textos
            sRotu2_1 = oResourceManager.GetString("label5a")
            sRotu2_2 = oResourceManager.GetString("label5b")
            sRotu3_1 = APLI_PIBE_ITEM_RE
            sRotu3_2 = oResourceManager.GetString("label3b")
            sRotu3_3 = oResourceManager.GetString("label3c")
            lblDatos_4.Text = "B"
            lblUnis_8.Text = oResourceManager.GetString("lblUnis_0")
            lblUnis_10.Text = oResourceManager.GetString("lblUnis_0")
            lblRotu_10.Text = oResourceManager.GetString("rotu_10")
            lblDatos_12.Text = oResourceManager.GetString("lbl_12")
            lblDatos_13.Text = oResourceManager.GetString("lbl_13")
            '.............................
            ToolTip1.SetToolTip(chkCandado_1, APLI_PIBE_TOOLTIP1)
            ToolTip1.SetToolTip(chkCandado_2, APLI_PIBE_TOOLTIP1)
            ToolTip1.SetToolTip(chkCandado_8, APLI_PIBE_TOOLTIP1)
            ToolTip1.SetToolTip(chkCandado_9, APLI_PIBE_TOOLTIP1)
            ToolTip1.SetToolTip(chkCandado_3, APLI_PIBE_TOOLTIP1)
            ToolTip1.SetToolTip(chkCandado_4, APLI_PIBE_TOOLTIP1)
            ToolTip1.SetToolTip(chkCandado_5, APLI_PIBE_TOOLTIP1)
            ToolTip1.SetToolTip(chkCandado_6, APLI_PIBE_TOOLTIP1)
            ToolTip1.SetToolTip(chkCandado_7, APLI_PIBE_TOOLTIP1)
            '
            ToolTip1.SetToolTip(txtDatos_0, APLI_PIBE_ITEM_TRASMISI.ToUpperFirst)
            ToolTip1.SetToolTip(lblDatos_0, APLI_PIBE_ITEM_TRASMISI.ToUpperFirst)
            ToolTip1.SetToolTip(txtDatos_1, APLI_PIBE_ITEM_ALMACENA.ToUpperFirst)
            ToolTip1.SetToolTip(lblDatos_1, APLI_PIBE_ITEM_ALMACENA.ToUpperFirst)
            ToolTip1.SetToolTip(txtDatos_2, APLI_PIBE_ITEM_FC.ToUpperFirst)
            ToolTip1.SetToolTip(lblDatos_2, APLI_PIBE_ITEM_FC.ToUpperFirst)
            '.............................
            ToolTip1.SetToolTip(txtDatos_4, oResourceManager.GetString("label9"))
            ToolTip1.SetToolTip(lblDatos_4, oResourceManager.GetString("label9"))
            ToolTip1.SetToolTip(txtDatos_5, oResourceManager.GetString("label10"))
            ToolTip1.SetToolTip(lblDatos_5, oResourceManager.GetString("label10"))
            ' ** 7/10/2010
            ToolTip1.SetToolTip(txtDatos_6, "Kd r²/b²")
            ToolTip1.SetToolTip(lblDatos_6, "Kd r²/b²")
            '
            ToolTip1.SetToolTip(txtDatos_7, oResourceManager.GetString("tool_7"))
            ToolTip1.SetToolTip(lblDatos_7, oResourceManager.GetString("tool_7"))
            ToolTip1.SetToolTip(txtDatos_8, oResourceManager.GetString("tool_8"))
            ToolTip1.SetToolTip(lblDatos_8, oResourceManager.GetString("tool_8"))
            ToolTip1.SetToolTip(txtDatos_9, oResourceManager.GetString("tool_9"))
            ToolTip1.SetToolTip(lblDatos_9, oResourceManager.GetString("tool_9"))
            ToolTip1.SetToolTip(txtDatos_10, APLI_PIBE_ITEM_TRASMISI.ToUpperFirst)
            ToolTip1.SetToolTip(lblDatos_10, APLI_PIBE_ITEM_TRASMISI.ToUpperFirst)
            ToolTip1.SetToolTip(txtDatos_11, APLI_PIBE_ITEM_ALMACENA.ToUpperFirst)
            ToolTip1.SetToolTip(lblDatos_11, APLI_PIBE_ITEM_ALMACENA.ToUpperFirst)
            '
            ToolTip1.SetToolTip(cmbDatos_10, oResourceManager.GetString("tool_10"))
            ToolTip1.SetToolTip(pan_14, oResourceManager.GetString("tool_14"))
            ToolTip1.SetToolTip(panInfo_14, oResourceManager.GetString("tool_14"))
            '
            ToolTip1.SetToolTip(txtInc_0, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_1, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_2, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_3, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_4, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_5, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_6, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_7, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_8, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_9, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_10, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_11, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_12, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_13, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_14, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_15, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(cmdOK_0, APLI_GENE_ITEM_CANCELAR)
            ToolTip1.SetToolTip(cmdOK_1, APLI_GENE_ITEM_ACEPTAR)
            ToolTip1.SetToolTip(chkPuntos, APLI_PIBE_TOOLTIP3)

        Catch ex As Exception
            idiomaError(IdiomaDeLaLibreria)
        End Try

    End Sub
    '--------- singleton 
    Public Shared Shadows Function Instance(_miGrafi As clsGrafico, Interpretacion As clsInterpreta) As frmGraficoPibe
        ' A new form is built only when none exists or the old one is disposed. Otherwise the
        ' existing window is brought to the front, and the _miGrafi and Interpretacion passed in
        ' are not applied to it.
        If (ChildInstance Is Nothing) OrElse (ChildInstance.IsDisposed) Then
            ChildInstance = New frmGraficoPibe(_miGrafi, True, Interpretacion)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
End Class
