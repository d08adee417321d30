' Event handlers for the main form frmSlug, which keep its docked child panels (project, well,
' test, readings, interpretation), the graph window fGrafi and the side buttons and tree in step.
' Child panels raise events such as item removal, duration or H0 changes, edited readings and new
' calculation data. The handlers write the new values onto the test and interpretation held by
' fDatEnsayo and fDatInter, rerun calculaSimulacion or calculaInterpretacion, redraw the graph
' when its window is open, and end with actualizaBarHer. Load builds the child panels in a fixed
' order and registers them in misFormus, which FormClosing walks backwards. Load also sets
' bMeMeto, and Activated and Resize do nothing until it is set.
Imports SLUG.funDeclara
Imports funGene
Imports funGene.funGene
Imports funGene.funDeclara
Imports funGene.funMisce
Imports funGDI.funGDI
Imports funGDI.funRelleno
Imports braraZo
Imports funSLUG
Imports funSLUG.funDeclara
Imports funSLUG.funSalidas
Imports funSLUG.funSlug
Imports funTrasero


Partial Public Class frmSlug
    Inherits System.Windows.Forms.Form

''' <summary>
''' After an interpretation is removed, the tree and the button strip are rebuilt. When the legend
''' is on, the tree is visible only in mnuVerLey_2 mode, and tab 0 is selected again.
''' </summary>
Private Sub fDatEnsayo_QuitarItem(ByVal eseItem As funSLUG.clsInterpretaSlug) Handles fDatEnsayo.QuitarItem

    creaTreeView()
    creaBotonesGlass(3)

    If bVerLeyenda Then
        treeV_1.Visible = mnuVerLey_2.Checked
        actualizaPestas(0, mnuVerLey_2.Checked)
    End If
End Sub

''' <summary>
''' With every item gone, the buttons are removed instead of rebuilt, and the tree is then rebuilt
''' from what remains.
''' </summary>
Private Sub fDatEnsayo_QuitarTodos() Handles fDatEnsayo.QuitarTodos

    quitarBotonesGlass()
    creaTreeView()

End Sub

Private Sub fDatEnsayo_VerItem(ByVal eseItem As funSLUG.clsInterpretaSlug) Handles fDatEnsayo.VerItem

    ' The item becomes the interpretation panel's current one before tab 5 is selected, so the tab
    ' opens on that item.
    fDatInter.Interpretacion = eseItem
    actualizaPestas(5, mnuVerLey_2.Checked)

End Sub

Private Sub fDatEnsayo_VerMedidas(ByVal eseEnsayo As funSLUG.clsEnsayoSlug) Handles fDatEnsayo.VerMedidas

    ' The test argument is not used. Only tab 4 is selected, which shows whatever test the panels
    ' already hold.
    actualizaPestas(4, mnuVerLey_2.Checked)

End Sub

Private Sub fDatMedida_CambiaDuracion(ByVal eseEnsayo As funSLUG.clsEnsayoSlug, ByVal nDura As Single) Handles fDatMedida.CambiaDuracion

    ' The new duration is stored on the test given before cambiaDuracion runs, with the interval
    ' given in seconds; the test panel is refreshed only when it shows that test.
    eseEnsayo.nDuracion = nDura
    If fDatEnsayo.Ensayo Is eseEnsayo Then fDatEnsayo.cambiaDuracion(DateInterval.Second)

End Sub

Private Sub fDatMedida_CambiaH0(ByVal elEnsayo As funSLUG.clsEnsayoSlug, ByVal H0 As Single) Handles fDatMedida.CambiaH0

    ' H0 is stored on the test given; the test panel is refreshed only when it shows that test.
    elEnsayo.H0 = H0
    If fDatEnsayo.Ensayo Is elEnsayo Then fDatEnsayo.cambiaH0()

End Sub

Private Sub fDatMedida_CambiaPesta(ByVal nIndex As Integer) Handles fDatMedida.CambiaPesta

    ' A tab change requested from the readings panel goes through the same actualizaPestas call as
    ' the labels, using the current legend mode.
    actualizaPestas(nIndex, mnuVerLey_2.Checked)

End Sub

Private Sub fDatMedida_HeCambiado(ByVal miFormu As funGene.funDeclara.IFormuChild) Handles fDatMedida.HeCambiado


    ' The grid values must be pulled into fDatMedida's test before its reading list is handed to
    ' the test panel's test. In the other order the old readings would be passed on.
    fDatMedida.sacaDatos()
    fDatEnsayo.Ensayo.LasMedidas = fDatMedida.Ensayo.LasMedidas

    ' recuperados desde aQUÍ 02/10/13
    ' Only an interpretation with a curve is simulated again: before its first fit there is none.
    If fDatInter.Interpretacion.hayCurva Then calculaSimulacion(fDatEnsayo.Ensayo, fDatInter.Interpretacion)

    ' The graph is touched only when its window exists and is not disposed. An interpretation that
    ' already has a curve is refreshed in place. One without a curve gets a full muestraGrafico.
    If Not (fGrafi Is Nothing OrElse fGrafi.IsDisposed) Then

        If fDatInter.Interpretacion.hayCurva Then
            refrescaGrafico(fDatInter.Interpretacion)
        Else
            muestraGrafico(fDatInter.Interpretacion)
        End If

    End If

    ' The toolbar is refreshed last so it reflects the recalculated state.
    actualizaBarHer()

End Sub

Private Sub fDatMedida_NoEstoyActivo() Handles fDatMedida.NoEstoyActivo

    ' When the readings panel stops being active, its cerrarExcel is called.
    fDatMedida.cerrarExcel()

End Sub

Private Sub fDatInter_CambiaDatosCalculo() Handles fDatInter.CambiaDatosCalculo

    ' Unlike HeCambiado, the simulation runs whether or not a curve exists, and its Boolean result
    ' is ignored. The list item is updated afterwards so it shows the new results.
    calculaSimulacion(fDatEnsayo.Ensayo, fDatInter.Interpretacion)
    ' estas dos líneas recuperados 02/10/13 desde aqui
    fDatEnsayo.cambiaItemLista(fDatInter.Interpretacion)

    If Not (fGrafi Is Nothing OrElse fGrafi.IsDisposed) Then

        If fDatInter.Interpretacion.hayCurva Then
            refrescaGrafico(fDatInter.Interpretacion)
        Else
            muestraGrafico(fDatInter.Interpretacion)
        End If

    End If

    actualizaBarHer()

End Sub

Private Sub fDatInter_CambiaNombre() Handles fDatInter.CambiaNombre

    ' Index 5 is the same one used for the interpretation tab in the actualizaPestas calls. The
    ' button caption and the list entry are both renamed from the same interpretation.
    cambiaNombreBoton(5, fDatInter.Interpretacion)
    fDatEnsayo.cambiaItemLista(fDatInter.Interpretacion)

End Sub

Private Sub fDatInter_CambiaPesta(ByVal nIndex As Integer) Handles fDatInter.CambiaPesta

    actualizaPestas(nIndex, mnuVerLey_2.Checked)

End Sub

Private Sub fDatInter_HeCambiado() Handles fDatInter.HeCambiado

    ' Only the panel's fields are read back and the toolbar refreshed. No recalculation happens
    ' here, since that is driven by CambiaDatosCalculo.
    fDatInter.sacaDatos()
    actualizaBarHer()

End Sub

Private Sub fGrafi_CambioEnGrafico(ByVal elGrafico As funTrasero.clsGrafico, ByVal laInterpreta As funSLUG.clsInterpretaSlug) Handles fGrafi.CambioEnGrafico

    ' The graph marks the readings of its interpretation's own test; the readings panel takes the
    ' marks only when it holds that test.
    If fDatMedida.Ensayo Is laInterpreta.MiEnsayo Then fDatMedida.cambiaUtil(laInterpreta.MiEnsayo.LasMedidas)

End Sub

Private Sub fGrafi_CambioEnInterpreta(ByVal laInterpretacion As funSLUG.clsInterpretaSlug) Handles fGrafi.CambioEnInterpreta

    ' The graph's interpretation is simulated on its own test; the panels are refreshed only when
    ' they show it. The graph is refreshed only when the simulation reports success.
    If fDatInter.Interpretacion Is laInterpretacion Then fDatInter.meteVariablesOptimizacion(laInterpretacion)
    If fDatEnsayo.Ensayo Is laInterpretacion.MiEnsayo Then fDatEnsayo.cambiaItemLista(laInterpretacion)

    ' If the simulation returns False, the graph is left as it was.
    If calculaSimulacion(laInterpretacion.MiEnsayo, laInterpretacion) Then
        refrescaGrafico(fGrafi.Interpretacion)
    End If

End Sub

Private Sub fGrafi_EjecutarInterpretacion() Handles fGrafi.EjecutarInterpretacion
    ' The menu's fit, run on the graph's own interpretation and its test, which need not be the
    ' ones on screen.
    Dim laInt As funSLUG.clsInterpretaSlug = fGrafi.Interpretacion, nHab As Boolean = laInt.hayCurva
    ' nHab is read before the fit runs. A graph that had no curve then gets a full muestraGrafico,
    ' while one that had a curve is refreshed. Nothing is redrawn if the fit returns False.
    If calculaInterpretacion(laInt.MiEnsayo, laInt) Then
        If nHab Then refrescaGrafico(laInt) Else muestraGrafico(laInt)
    End If
End Sub

Private Sub fGrafi_MeCierro() Handles fGrafi.MeCierro

    ' Reactivating the main form raises Activated, which refreshes the toolbar once bMeMeto is
    ' set.
    Me.Activate()

End Sub

Private Sub fGrafi_MuestraAyuda(ByVal nLoQue As Integer) Handles fGrafi.MuestraAyuda

    ' A value of 1 opens the manual item. Any other value opens the mnuAyuAce item. Both are
    ' reached by calling their click handlers directly with fresh EventArgs.
    If nLoQue = 1 Then
        mnuAyuMan_Click(mnuAyuMan, New EventArgs())
    Else
        mnuAyuAce_Click(mnuAyuAce, New EventArgs())
    End If

End Sub

Private Sub fGrafi_MuestraNotasInterpretacion(ByVal elTexto As String) Handles fGrafi.MuestraNotasInterpretacion

    ' The graph's interpretation notes are passed unchanged to muestraNotas.
    muestraNotas(elTexto)

End Sub

Private Sub frmSlug_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    ' Activation can occur while Load is still running, so the toolbar is not touched until
    ' bMeMeto is set.
    If Not bMeMeto Then Exit Sub

    actualizaBarHer()

End Sub

Private Sub frmSlug_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    Dim nCont As Integer
    Dim miFormu As funGene.funDeclara.IFormuChild

    ' While bCerrarForm is False, a close request is redirected to cerrarAplicacion and this close
    ' is cancelled. The cleanup below runs only when the close goes through.
    If Not bCerrarForm Then
        cerrarAplicacion()
        e.Cancel = True
    End If

    If Not e.Cancel Then
        ' The graph window is closed and released first, and only if it is still alive.
        If Not (fGrafi Is Nothing OrElse fGrafi.IsDisposed) Then
            fGrafi.Close()
            fGrafi = Nothing
        End If

        ' The count runs down from the last child to the first, so the indices stay valid even if
        ' cerrarMe removes its form from misFormus. Children close in the reverse of their
        ' creation order in Load.
        For nCont = misFormus.Count - 1 To 0 Step -1
            miFormu = CType(misFormus(nCont), funGene.funDeclara.IFormuChild)
            miFormu.cerrarMe()
            miFormu = Nothing
        Next
    End If

End Sub


Private Sub frmSlug_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
End Sub

Private Sub frmSlug_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Dim nFilas As Integer = 0

    ' The minimum of 590 x 585 sits just under the initial 600 x 585 set further down.
    Me.MinimumSize = New Size(590, 585)


    ' Menu entries, separators and buttons that this form does not offer are hidden before the
    ' language texts are applied.
    mnuImp.Visible = False
    mnuExp.Visible = False
    ToolStripSeparator12.Visible = False


    mnuProPropis_2.Visible = False
    ToolStripSeparator13.Visible = False

    mnuProConfig.Visible = False
    mnuProPrint.Visible = False

    mnuHerModo.Visible = False
    mnuHerCurva.Visible = False
    ToolStripSeparator10.Visible = False

    mnuVenInd.Visible = False
    ToolStripSeparator26.Visible = False
    mnuVenHijo_1.Visible = False
    mnuVenHijo_2.Visible = False
    mnuVenHijo_3.Visible = False
    mnuVenHijo_4.Visible = False
    ToolStripSeparator1.Visible = False
    mnuVenHijo_5.Visible = False

    mnuVenHijo_6.Visible = False
    ToolStripSeparator2.Visible = False

    cmdBoton_1.Visible = False
    cmdBoton_14.Visible = False

    Establecer_Idioma()

    actualizaMenuLista()

    With picPanel_0
        .BackColor = Color.FromArgb(255, 221, 236, 254)
        .ForeColor = Color.Maroon
        .Font = New Font("Arial", 8, FontStyle.Bold)
        .BackgroundImageLayout = ImageLayout.None
    End With
    ' Each picture panel is wrapped in a PanelEx kept in apicPanel. Panels 0 and 4 get click, down
    ' and up handlers. Panel 1 gets only double-click. Panels 2 and 3 get no handlers.
    apicPanel(0) = New PanelEx(picPanel_0, "", "CL", True, True)
    AddHandler picPanel_0.DoubleClick, AddressOf picPanel_DoubleClick
    AddHandler picPanel_0.MouseClick, AddressOf picPanel_MouseClick
    AddHandler picPanel_0.MouseDown, AddressOf picPanel_MouseDown
    AddHandler picPanel_0.MouseUp, AddressOf picPanel_MouseUp

    With picPanel_1
        .BackColor = Color.FromArgb(255, 221, 236, 254)
    End With
    apicPanel(1) = New PanelEx(picPanel_1, "", "CL", True, True)
    AddHandler picPanel_1.DoubleClick, AddressOf picPanel_DoubleClick

    With picPanel_2
        .BackColor = Color.FromArgb(255, 221, 236, 254)
    End With
    apicPanel(2) = New PanelEx(picPanel_2, "", "CL", True, True)

    With picPanel_3
        .BackColor = Color.FromArgb(255, 221, 236, 254)
    End With
    apicPanel(3) = New PanelEx(picPanel_3, "", "CC", True, True)

    With picPanel_4
        .BackColor = Color.DarkBlue
        .ForeColor = Color.LightSteelBlue
        .Font = New Font("Arial", 9, FontStyle.Bold)
    End With
    apicPanel(4) = New PanelEx(picPanel_4, "DALRONIA", "CC", True, True)
    AddHandler picPanel_4.MouseClick, AddressOf picPanel_MouseClick
    AddHandler picPanel_4.MouseDown, AddressOf picPanel_MouseDown
    AddHandler picPanel_4.MouseUp, AddressOf picPanel_MouseUp

    ' The tree is docked over the tabs inside panPestas and starts hidden. The legend handlers
    ' show it only in mnuVerLey_2 mode.
    treeV_1.Font = New Font("Arial", 7)
    treeV_1.ForeColor = Color.DarkBlue
    panPestas.Controls.Add(treeV_1)
    treeV_1.Dock = DockStyle.Fill
    treeV_1.BringToFront()
    treeV_1.Visible = False

    ' mnuVerLey_1 and mnuVerLey_2 start as an exclusive pair, with _1 on and _2 off.
    ' mnuVerLey_1_Click keeps them that way.
    mnuVerLey.Checked = True
    mnuVerLey_1.Checked = True
    mnuVerLey_2.Checked = False

    objIzq = panPestas

    elToolTip.SetToolTip(panDALRONIA, "Agencia Técnica de Ejemplo")

    ' bMeMeto is set before the size is changed. That way the Resize raised by the next lines
    ' already lays out the controls.
    bMeMeto = True
    imgSplitter.Left = tMinWidth
    Me.Size = New System.Drawing.Size(600, 585)
    ' Integer division centres the window on the primary screen. For example, a 1920 x 1080 screen
    ' puts the 600 x 585 window at left 660 and top 247. BoundsSpecified.Location makes the zero
    ' width and height be ignored.
    Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

    ' misFormus must exist before the children are added. Each child gets the next row number,
    ' from 1 to 5, and is shown, registered and docked to fill. Every child except the project
    ' panel is then sent back and hidden, so the project panel is the one on view at start.
    misFormus = New ArrayList

    nFilas = nFilas + 1
    fDatProyec = New frmDatosProyecto(Me, nFilas, New Point(0, 0))
    fDatProyec.DataGridView_1.ContextMenuStrip = mnuPop
    fDatProyec.Show()
    misFormus.Add(fDatProyec)
    fDatProyec.Dock = DockStyle.Fill

    nFilas = nFilas + 1
    fDatPozo = New frmDatosPozo(Me, nFilas, New Point(0, 0))
    fDatPozo.DataGridView_1.ContextMenuStrip = mnuPop
    fDatPozo.Show()
    misFormus.Add(fDatPozo)
    fDatPozo.Dock = DockStyle.Fill
    fDatPozo.SendToBack()
    fDatPozo.Visible = False

    nFilas = nFilas + 1
    fDatEnsayo = New frmDatosEnsayo(Me, nFilas, New Point(0, 0))
    fDatEnsayo.DataGridView_1.ContextMenuStrip = mnuPop
    fDatEnsayo.Show()
    misFormus.Add(fDatEnsayo)
    fDatEnsayo.Dock = DockStyle.Fill
    fDatEnsayo.SendToBack()
    fDatEnsayo.Visible = False

    nFilas = nFilas + 1
    fDatMedida = New frmDatosMedidas(Me, nFilas, New Point(0, 0))
    fDatMedida.Show()
    misFormus.Add(fDatMedida)
    fDatMedida.Dock = DockStyle.Fill
    fDatMedida.SendToBack()
    fDatMedida.Visible = False

    nFilas = nFilas + 1
    fDatInter = New frmDatosInterpreta(Me, nFilas, New Point(0, 0))
    fDatInter.Show()
    misFormus.Add(fDatInter)
    fDatInter.Dock = DockStyle.Fill
    fDatInter.SendToBack()
    fDatInter.Visible = False

    ' Simulation is switched off before the project is opened below.
    bSimula = False

    fIniProyecto(oArchivoEx, False)

    ' When the about box is in use, the splash form is made owned by this form and hidden once
    ' loading ends.
    If bVerAcercaDe Then
        fSplash.Owner = Me
        fSplash.Hide()
    End If

End Sub

Private Sub frmSlug_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate

    Try

        Dim MiFormu As Form = CType(sender, Form)
        Dim nInd As Integer
        ' ActiveMdiChild is cast straight to IFormuChild.
        Dim wChild As funGene.funDeclara.IFormuChild = CType(MiFormu.ActiveMdiChild, funGene.funDeclara.IFormuChild)

        ' Returns when no child is active. A child that is not an funGene.funDeclara.IFormuChild throws on the
        ' cast and is absorbed by the Catch.
        If wChild Is Nothing Then Return

        ' Only the window-list entries named mnuVenHijo_ are touched. An entry is checked exactly
        ' when the index getIndex returns for its name equals the active child's Orden, so with
        ' Orden 3 only the entry whose index is 3 stays checked.
        For Each mnuhija As ToolStripItem In mnuVen.DropDownItems
            If TypeOf mnuhija Is ToolStripMenuItem Then
                If InStr(mnuhija.Name, "mnuVenHijo_") > 0 Then
                    With CType(mnuhija, ToolStripMenuItem)
                        nInd = getIndex(.Name)
                        .Checked = (nInd = wChild.Orden)
                    End With
                End If
            End If
        Next

        MiFormu.ActiveMdiChild.BringToFront()

    Catch ex As Exception
    End Try

End Sub

Private Sub frmSlug_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    If Not bMeMeto Then Exit Sub
    ' A minimised window gets no layout, and sizeControls runs again when the window is restored.
    If Me.WindowState = FormWindowState.Minimized Then Exit Sub
    sizeControls(imgSplitter.Left)

End Sub

''' <summary>
''' This handler has no Handles clause, so it is attached to each button when the buttons are
''' created. The type of the button's Tag decides the level. A well selects its first test and that
''' test's first interpretation (tab 2). A test selects its first interpretation (tab 3). An
''' interpretation selects itself (tab 5).
''' </summary>
Private Sub glBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim elBoton As GlassButton = CType(sender, GlassButton)
    Dim elPoz As clsPozoEnsayo
    Dim elEns As clsEnsayoSlug
    Dim laInt As clsInterpretaSlug

    ' Buttons with an empty Name are ignored.
    If elBoton.Name = "" Then Exit Sub

    If TypeOf elBoton.Tag Is clsPozoEnsayo Then
        elPoz = CType(elBoton.Tag, clsPozoEnsayo)
        fDatPozo.Pozo = elPoz
        ' Item 0 is read without a check, so a selected well must hold at least one test. In the
        ' same way, each test must hold at least one interpretation.
        fDatEnsayo.Ensayo = fDatPozo.Pozo.LosEnsayos(0)
        fDatInter.Interpretacion = fDatEnsayo.Ensayo.LasInterpretaciones(0)
        actualizaPestas(2, mnuVerLey_2.Checked)
    ElseIf TypeOf elBoton.Tag Is clsEnsayoSlug Then
        elEns = CType(elBoton.Tag, clsEnsayoSlug)
        fDatEnsayo.Ensayo = elEns
        fDatInter.Interpretacion = fDatEnsayo.Ensayo.LasInterpretaciones(0)
        actualizaPestas(3, mnuVerLey_2.Checked)
    ElseIf TypeOf elBoton.Tag Is clsInterpretaSlug Then
        laInt = CType(elBoton.Tag, clsInterpretaSlug)
        fDatInter.Interpretacion = laInt
        actualizaPestas(5, mnuVerLey_2.Checked)
    End If

End Sub

Private Sub lbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_1.Click, lbl_2.Click, lbl_3.Click

End Sub


Private Sub lbl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_1.MouseClick, lbl_2.MouseClick, lbl_3.MouseClick

    Dim laLbl As Label = CType(sender, Label)
    ' The tab selected is the index getIndex derives from the label's name. Only the left button
    ' switches tabs.
    Dim Nind As Integer = getIndex(laLbl.Name)

    If e.Button = Windows.Forms.MouseButtons.Left Then
        actualizaPestas(Nind, mnuVerLey_2.Checked)
    End If

End Sub

Private Sub lbl_1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_1.MouseDoubleClick

End Sub

Private Sub lbl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_1.MouseDown, lbl_2.MouseDown, lbl_3.MouseDown

    Dim laLbl As Label = CType(sender, Label)
    Dim Nind As Integer = getIndex(laLbl.Name)

    If e.Button = Windows.Forms.MouseButtons.Left Then
        ' Indexes 1 to 3 map to prPan_1 to prPan_3. Any other index leaves the panels as they are.
        Select Case Nind
            Case 1
                Me.prPan_1.Gradiente = tipoGradiente.Vertical
            Case 2
                Me.prPan_2.Gradiente = tipoGradiente.Vertical
            Case 3
                Me.prPan_3.Gradiente = tipoGradiente.Vertical
        End Select
    End If

End Sub

Private Sub lbl_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_1.MouseEnter, lbl_2.MouseEnter, lbl_3.MouseEnter

    Dim laLbl As Label = CType(sender, Label)

    ' The hover colour is YellowGreen, and MouseLeave restores White.
    laLbl.ForeColor = Color.YellowGreen

End Sub

Private Sub lbl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_1.MouseLeave, lbl_2.MouseLeave, lbl_3.MouseLeave

    Dim laLbl As Label = CType(sender, Label)

    laLbl.ForeColor = Color.White

End Sub

Private Sub lbl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_1.MouseUp, lbl_2.MouseUp, lbl_3.MouseUp

    Dim laLbl As Label = CType(sender, Label)
    Dim Nind As Integer = getIndex(laLbl.Name)

    If e.Button = Windows.Forms.MouseButtons.Left Then
        Select Case Nind
            Case 1
                Me.prPan_1.Gradiente = tipoGradiente.Vertical
            Case 2
                Me.prPan_2.Gradiente = tipoGradiente.Vertical
            Case 3
                Me.prPan_3.Gradiente = tipoGradiente.Vertical
        End Select

    End If

End Sub


''' <summary>
''' Dragging starts here from the splitter or either of its two end images. A 2-pixel guide,
''' picSplitter, is placed one pixel inside the splitter. Only the guide moves while the mouse is
''' held.
''' </summary>
Private Sub imgSplitter_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
    imgSplitter.MouseDown, imgSp_D.MouseDown, imgSp_I.MouseDown

    With imgSplitter
        picSplitter.SetBounds(.Left + 1, .Top, 2, .Height)
    End With

    picSplitter.Visible = True
    picSplitter.BringToFront()
    moviendo = True

End Sub

Private Sub imgSplitter_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
    imgSplitter.MouseMove, imgSp_D.MouseMove, imgSp_I.MouseMove

    Dim nWidth As Integer

    If moviendo Then

        ' e.X is relative to the control, so imgSplitter.Left is added to it. The result is
        ' clamped between tMinWidth and the form width minus tMinWidth. For example, if tMinWidth
        ' were 200 on a 600-wide form, a drag to 50 would stop at 200 and a drag to 500 would stop
        ' at 400.
        nWidth = e.X + imgSplitter.Left

        If nWidth < tMinWidth Then
            picSplitter.Left = tMinWidth
        ElseIf nWidth > Me.Width - tMinWidth Then
            picSplitter.Left = Me.Width - tMinWidth
        Else
            picSplitter.Left = nWidth
        End If

    End If

End Sub

Private Sub imgSplitter_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
    imgSplitter.MouseUp, imgSp_D.MouseUp, imgSp_I.MouseUp

    ' The panels are laid out only on release, at the guide's last clamped position. The guide is
    ' then hidden and the drag ended.
    sizeControls(picSplitter.Left)
    picSplitter.Visible = False
    moviendo = False

End Sub

Private Sub imgSplitter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgSplitter.Resize

    ' The splitter is repainted on every resize with a vertical gradient from light grey to dark
    ' grey. The brush and graphics are created here, so they are disposed here.
    Dim g As Graphics = getGraphicsObject(imgSplitter)

    g.Clear(imgSplitter.BackColor)

    Dim miPincel As Brush = devuelveBrocha(imgSplitter.ClientRectangle, tipoGradiente.Vertical, Color.FromArgb(192, 192, 192), Color.FromArgb(64, 64, 64), False, 20)

    g.FillRectangle(miPincel, imgSplitter.ClientRectangle)
    miPincel.Dispose()
    g.Dispose()

End Sub

Private Sub mnuPro_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPro.DropDownOpening

    ' Save, save-as, close, print and properties are enabled only while a project is open.
    mnuProGuardar.Enabled = bHayProyecto
    mnuProComo.Enabled = bHayProyecto
    mnuProCerrar.Enabled = bHayProyecto
    mnuProPrint.Enabled = bHayProyecto
    mnuProPropis_2.Enabled = bHayProyecto

End Sub

Private Sub mnuProOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProOpen_1.Click, mnuProOpen_0.Click

    Dim bAbrir As Boolean
    Dim nRes As Boolean
    Dim susFicos As ArrayList
    Dim mnuIt As ToolStripMenuItem
    ' mnuProOpen_1 asks for a project file. mnuProOpen_0 starts with an empty file name, which
    ' fIniProyecto receives as its input.
    Dim cTitulo As String = APLI_GENE_ITEM_ABRIR & " " & APLI_SLUG_PROYECTO & "..."
    Dim elDir As String
    Dim elArch As clsArchivo = New clsArchivo(), elFiltro As String

    mnuIt = CType(sender, ToolStripMenuItem)
    nRes = (sender Is mnuProOpen_1)

    susFicos = New ArrayList()

    ' The dialog starts in dirEjemplos when there is no project or the current one has no file
    ' name. Otherwise it starts in the current project's folder.
    If ProyectoActual Is Nothing OrElse ProyectoActual.Archivo.NombreCompleto = "" Then
        elDir = dirEjemplos
    Else
        elDir = ProyectoActual.Archivo.PathArchivo
    End If

    ' Nothing happens unless mePuedoCerrar agrees. A project that is already open must also close
    ' through fFinProyecto(False) before the new one is opened.
    If mePuedoCerrar() Then
        If nRes Then
            elFiltro = APLI_SLUG_FILTROPROYECTO
            susFicos = buscaArchivo(True, cTitulo, elDir, "", EXTENSION_PROYECTO, elFiltro, 0, False)
            ' The first entry from buscaArchivo is taken. An empty full name means the dialog was
            ' cancelled.
            elArch = CType(susFicos(0), clsArchivo)
            bAbrir = (elArch.NombreCompleto <> "")
        Else
            elArch.NombreCompleto = "" ' neutro
            bAbrir = True
        End If
        If bAbrir AndAlso (ProyectoActual Is Nothing OrElse fFinProyecto(False)) Then
            ' si bABRIR = FALSO ES QUE SE CANCELO al preguntar el nombre de proyecto
            fIniProyecto(elArch, True)
        End If

    End If

End Sub

Private Sub mnuProGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProGuardar.Click

    ' Panel edits are pulled in before saving. The title and the access record are updated only
    ' when the save reports success.
    sacaDatos()

    If guardaProyecto(ProyectoActual) Then
        TituloForm()
        registraAcceso()
    End If

End Sub

Private Sub mnuProComo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProComo.Click

    ' Same sequence as Save, but through guardaProyectoComo.
    sacaDatos()
    If guardaProyectoComo(ProyectoActual) Then
        TituloForm()
        registraAcceso()
    End If

End Sub

Private Sub mnuProCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProCerrar.Click

    ' The toolbar is refreshed only if the project actually closed.
    If fFinProyecto(True) Then
        actualizaBarHer()
    End If

End Sub

Private Sub mnuProPropis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProPropis.Click

    Dim Entorno As frmEntorno = New frmEntorno()

    ' The dialog's result is not used. The form is closed and disposed in either case.
    If Entorno.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

    End If

    Entorno.Close()
    Entorno.Dispose()

End Sub

Private Sub mnuProPropis_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProPropis_2.Click

End Sub

Private Sub mnuProWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProWord.Click
Dim laImagenA As Image = Nothing
Dim laImagenB As Image
Dim supGraf As clsGrafico
Dim laPB As PictureBox

    ' Panel edits are pulled in first so the printed sheet matches the screen.
    sacaDatos()

    ' A graph image is rendered only for tests with a type, on an off-screen 800 x 500 box. Otherwise
    ' laImagenA stays Nothing.
    If fDatInter.Interpretacion.MiEnsayo.TipoEnsayo <> funSLUG.funDeclara.tipo_ensayo.None Then
        supGraf = creaGrafico(fDatInter.Interpretacion, False)
        ' A graph that is Nothing or has no items leaves laImagenA as Nothing.
        If Not (supGraf Is Nothing) AndAlso supGraf.Count > 0 Then
            laPB = New PictureBox
            With laPB
                .BackColor = Color.White
                .Width = 800
                .Height = 500
            End With
            supGraf.Lienzo = laPB
            supGraf.dibuja(True, False)
            laImagenA = supGraf.Lienzo.Image
        End If
    End If
    laImagenB = Nothing
    ' The sheet is printed for the interpretation on screen, with the graph image or Nothing as
    ' the first image and always Nothing as the second.
    imprimeFicha(0, oManual, oArchiBD.NombreCompleto, fDatInter.Interpretacion, laImagenA, laImagenB)

End Sub

''' <summary>
''' This handler has no Handles clause and is attached to the recent-file entries. Each entry's Tag
''' holds the file path.
''' </summary>
Private Sub mnuProHis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
Dim indice As Integer
Dim cNombreArchi As String
Dim mnuIt As ToolStripMenuItem

    mnuIt = CType(sender, ToolStripMenuItem)
    If mnuIt.Name = "" Then Exit Sub
    indice = getIndex(mnuIt.Name)
    cNombreArchi = CStr(mnuIt.Tag)
    ' A missing file only shows a warning, and the open project is kept. An existing file first
    ' closes the current project through fFinProyecto(True) and opens only if that succeeds.
    If buscaDir(cNombreArchi, FileAttribute.Normal) <> "" Then
        If fFinProyecto(True) Then
            fIniProyecto(New clsArchivo(cNombreArchi, "", "", ""), False)
        End If
    Else
        MsgBox(APLI_GENE_AVISO106, MsgBoxStyle.Exclamation, APLI_GENE_AVISO10)
    End If
End Sub

Private Sub mnuProFin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProFin.Click
    ' Exit goes through cerrarAplicacion, the same path FormClosing uses while bCerrarForm is
    ' False.
    cerrarAplicacion()
End Sub

Private Sub mnuProConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProConfig.Click

End Sub

Private Sub mnuProConfigPag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProConfigPag.Click

End Sub

Private Sub mnuProConfigImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProConfigImp.Click

    Dim elImpre As Printing.PrinterSettings = Nothing

    clsSetupImpresion.PrinterSetup(elImpre)

End Sub

Private Sub mnuProPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProPrint.Click

End Sub

Private Sub mnuVerLey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVerLey.Click

    ' bVerLeyenda follows the menu check and the layout is redone at the current splitter
    ' position. When the legend is turned on, the tree or tab view is chosen by mnuVerLey_2.
    mnuVerLey.Checked = Not mnuVerLey.Checked
    bVerLeyenda = mnuVerLey.Checked
    sizeControls(imgSplitter.Left)

    If bVerLeyenda Then
        treeV_1.Visible = mnuVerLey_2.Checked
        actualizaPestas(0, mnuVerLey_2.Checked)
    End If

End Sub

Private Sub mnuVerLey_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVerLey_2.Click, mnuVerLey_1.Click

    ' Both entries share this handler, and _2 is always set opposite to _1, so exactly one is
    ' checked whichever was clicked. For example, starting with _1 checked, a click leaves _1
    ' unchecked and _2 checked, which shows the tree while the legend is on.
    mnuVerLey_1.Checked = Not mnuVerLey_1.Checked
    mnuVerLey_2.Checked = Not mnuVerLey_1.Checked

    If bVerLeyenda Then
        treeV_1.Visible = mnuVerLey_2.Checked
        actualizaPestas(0, mnuVerLey_2.Checked)
    End If

End Sub

Private Sub mnuHer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHer.Click

End Sub

Private Sub mnuHer_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHer.DropDownOpening

End Sub

Private Sub mnuHerCurva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHerCurva.Click

End Sub

Private Sub mnuHerModo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHerModo.Click

End Sub

Private Sub mnuHerModo_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHerModo.DropDownOpening

End Sub

Private Sub mnuHerModo_1a3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHerModo_1.Click, mnuHerModo_3.Click, mnuHerModo_2.Click

End Sub


Private Sub mnuHerOpti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHerOpti.Click
Dim nHab As Boolean

    ' Same flow as the graph's EjecutarInterpretacion, but it uses the test and interpretation on
    ' screen rather than the graph's own. nHab is read before the fit for the same reason.
    nHab = fDatInter.Interpretacion.hayCurva
    If calculaInterpretacion(fDatEnsayo.Ensayo, fDatInter.Interpretacion) Then
        If nHab Then
            refrescaGrafico(fDatInter.Interpretacion)
        Else
            muestraGrafico(fDatInter.Interpretacion)
        End If
    End If

End Sub

Private Sub mnuHerFijar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHerFijar.Click

    ' The dialog opens on the current interpretation. TMAX, NCAM and FF are copied back only on
    ' OK, and bIniciarParam is cleared along with them.
    Dim fFijarPar As frmFijarPar = New frmFijarPar(fDatInter.Interpretacion)

    If fFijarPar.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
        With fDatInter.Interpretacion
            .TMAX = fFijarPar.TMAX
            .NCAM = fFijarPar.NCAM
            .FF = fFijarPar.FF
            .bIniciarParam = False
        End With
    End If

    ' The dialog is closed and disposed whether or not it was accepted.
    fFijarPar.Close()
    fFijarPar.Dispose()

End Sub

End Class
