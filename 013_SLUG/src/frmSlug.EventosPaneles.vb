' Event handlers for the main form: the language menu, the window-arrangement and child-window
' menus, help, the popup menu, the left button panel, the status-bar panels and the project tree.
' They share state declared outside these handlers: ProyectoActual, the misFormus list of child
' forms, the fDatPozo, fDatEnsayo and fDatInter data forms, and the apicPanel array of status
' panels. The resize handlers do nothing while bMeMeto is False. Tree double clicks push the
' project, well, test and interpretation into the data forms from the top down, and
' actualizaPestas then selects the matching tab.
Imports System.Windows.Forms
Imports funGene.funMates
Imports funGene.funDeclara
Imports funGene.funGene
Imports braraZo
Imports braraZo.funConPropas
Imports funGDI.funGDI
Imports funSLUG.clsSerieSlug
Imports funSLUG.funSLUG
Imports brimeTec.funCapas
Imports funSeries
Imports funSLUG
Imports funHidro.funHidro
Imports funGene.clsArchivo
Imports funGene.clsProyecto
Imports funGene
Imports funSuiteCH
Imports brimeTec
Imports SLUG.My
Imports funListView.funListView

Partial Public Class frmSlug
    Inherits System.Windows.Forms.Form

    '******************************
    '*   MENU HERRAMIENTAS IDIOMA *
    '******************************
    Private Sub mnuHerIdioma_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHerIdioma.DropDownOpening
        ' Ticks the item that matches the current language code, so item 1 is Spanish and item 2
        ' is English; any other code leaves both unticked.
        Select Case funDeclara.idiomaAplicacion
            Case "es-ES"
                mnuHerIdioma_1.Checked = True : mnuHerIdioma_2.Checked = False
            Case "en-US"
                mnuHerIdioma_1.Checked = False : mnuHerIdioma_2.Checked = True
            Case Else
                mnuHerIdioma_1.Checked = False : mnuHerIdioma_2.Checked = False
        End Select
    End Sub

    Private Sub mnuHerIdiomas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHerIdioma_1.Click, mnuHerIdioma_2.Click
        Dim miMenu As ToolStripMenuItem = sender
        Dim vIndice As Integer, bHay As Boolean, oArchivo As New funGene.clsArchivo
        Dim sIdio As String, sMannual As String
        Dim fSlug As funGene.funDeclara.IFormuChild
        ' An unnamed sender returns before getIndex is asked to parse an empty name.
        If miMenu.Name = "" Then Return

        vIndice = getIndex(miMenu.Name)

        ' The pending-changes state is read before anything is rebuilt, because the rebuild below
        ' may itself flag changes.
        bHay = ProyectoActual.compruebaCambios()

        sIdio = "es-ES"
        Select Case vIndice
            Case 1
                sIdio = "es-ES"
                sMannual = sNombreManual & ".pdf"
            Case 2
                sIdio = "en-US"
                sMannual = sNombreManual & "_eng.pdf"
            Case Else
                sIdio = "es-ES"
                sMannual = sNombreManual & ".pdf"
        End Select

        ' The manual name gets a language suffix; for item 2 it becomes "Manual_SlugIn_eng.pdf" in
        ' the current manual's folder, and item 1 or any other index keeps the plain ".pdf" name.
        oArchivo.NombreCompleto = oManual.PathBarra & sMannual
        ' oManual is replaced only when buscaDir finds the file; if the translated manual is
        ' missing, the previous manual stays in use.
        If buscaDir(oArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then
            oManual.NombreCompleto = oArchivo.NombreCompleto
        End If
        ' The language code is stored before Establecer_Idioma and each child's cambiaIdioma run,
        ' because those read it to choose their texts; the library language is set to the same
        ' code.
        funDeclara.idiomaAplicacion = sIdio 'frases de código
        funSLUG.funDeclara.IdiomaDeLaLibreria = funDeclara.idiomaAplicacion

        Establecer_Idioma()                 'textos formularios
        ' Every entry of misFormus is expected to implement funGene.funDeclara.IFormuChild.
        For Each fSlug In misFormus
            fSlug.cambiaIdioma()
        Next
        creaTreeView()                      'Menú Proyecto
        actualizaPestas(0, mnuVerLey_2.Checked)
        TituloForm()
        ' descartaCambios runs only when there were no pending changes before the switch, so
        ' changing the language alone does not leave the project marked as modified.
        If bHay = False Then
            descartaCambios()
        End If
    End Sub

    Private Sub mnuVen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVen.Click
    End Sub

    Private Sub mnuVen_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVen.DropDownOpening
    End Sub

    Private Sub mnuVenInd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVenInd_0.Click, mnuVenInd_1.Click, mnuVenInd_2.Click
        Dim miMenu As ToolStripMenuItem = sender
        Dim fSlug As funGene.funDeclara.IFormuChild
        Dim miForm As Form
        Select Case getIndex(miMenu.Name)
            ' Only visible forms are cascaded, each set to Normal state and offset by 20 pixels
            ' from the one before, so the third visible form lands at (40, 40).
            Case 0          'Cascada
                Dim unLeft As Integer = 0, unTop As Integer = 0
                For Each fSlug In misFormus
                    miForm = fSlug
                    If miForm.Visible Then
                        miForm.WindowState = FormWindowState.Normal
                        miForm.Left = unLeft
                        miForm.Top = unTop
                        miForm.BringToFront()
                        unTop += 20 : unLeft += 20
                    End If
                Next
            ' Every form in misFormus, hidden or not, is restored and moved back to its own
            ' LocaPorDefecto before the handler below is called as if its first item had been
            ' clicked.
            Case 1          'Mosaico Horizontal
                For Each fSlug In misFormus
                    miForm = fSlug
                    miForm.WindowState = FormWindowState.Normal
                    miForm.Location = fSlug.LocaPorDefecto
                Next
                mnuVenHijo_Click(mnuVenHijo_1, New System.EventArgs)
            ' Minimizes every form in misFormus, including hidden ones.
            Case 2          'Minimizar todas
                For Each fSlug In misFormus
                    miForm = fSlug
                    miForm.WindowState = FormWindowState.Minimized
                Next
        End Select
    End Sub

    Private Sub mnuVenHijo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVenHijo_1.Click, mnuVenHijo_2.Click, mnuVenHijo_3.Click, mnuVenHijo_4.Click, mnuVenHijo_5.Click, mnuVenHijo_6.Click, mnuVenHijo_10.Click, mnuVenHijo_11.Click
        Dim miMenu As ToolStripMenuItem = sender
        Dim vIndice As Integer
        vIndice = getIndex(miMenu.Name)
        Try
            Select Case vIndice
                ' Item 10 draws the interpretation currently loaded in fDatInter.
                Case 10
                    muestraGrafico(fDatInter.Interpretacion)
                Case 11
                    ' The layers are refreshed before the view dialog is built from the project's
                    ' view.
                    actualizaCapasPibe()
                    Dim fVista As New frmVistaSimple(ProyectoActual.Vista)
                    Try
                    If fVista.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        ProyectoActual.Vista = fVista.Vista
                        ' On OK the dialog's view replaces the project's, and the change flag is
                        ' ORed, so a project already marked as changed stays marked.
                        ProyectoActual.HayCambios = ProyectoActual.HayCambios Or fVista.Vista.HayCambios
                        If ProyectoActual.Vista.HayCambios Then
                            Dim unaCapaPozos As brimeTec.clsCapa
                            ' The points layer is found by its fixed info key and may be Nothing;
                            ' the user is asked to save it only when it exists and has its own
                            ' changes.
                            unaCapaPozos = ProyectoActual.Vista.buscaPorInfoEle("_capaSlug_puntos_")
                            If unaCapaPozos IsNot Nothing AndAlso unaCapaPozos.HayCambios Then
                                Dim dr As DialogResult
                                dr = MessageBox.Show(APLI_SLUG_AVISO080 & "." & vbCrLf _
                                     & APLI_GENE_AVISO80_1, APLI_GENE_ITEM_GUARDAR,
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation,
                                     MessageBoxDefaultButton.Button1)
                                If dr = DialogResult.Yes Then
                                    grabaCapa(unaCapaPozos)
                                End If
                            End If

                        End If
                    End If
                    Finally
                    ' The dialog is closed and disposed in Finally, whether it was cancelled,
                    ' accepted or an exception was thrown while handling it.
                    fVista.Close()
                    fVista.Dispose()
                    End Try
            End Select
        Catch ex As Exception
            ' Any exception from either menu item is shown to the user instead of escaping the
            ' event.
            MessageBox.Show(Me, ex.Message, APLI_GENE_AVISO1, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuAyuMan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAyuMan.Click
        muestraAyuda()
    End Sub

    Private Sub mnuAyuAce_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAyuAce.Click
        muestraAcercaDe(False)
    End Sub

    Private Sub mnuPop_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuPop.Opening
    End Sub
    Private Sub mnuPop_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPop_1.Click, mnuPop_2.Click, mnuPop_3.Click
        Dim miMenu As ToolStripMenuItem = sender
        Dim vIndice As Integer, fForma As funGene.funDeclara.IFormuPop
        vIndice = getIndex(miMenu.Name)

        ' Popup items are forwarded only when the active MDI child is one of the three data forms;
        ' that child is used through IFormuPop.
        If ActiveMdiChild Is fDatProyec Or ActiveMdiChild Is fDatPozo Or ActiveMdiChild Is fDatEnsayo Then
            fForma = ActiveMdiChild
            Select Case vIndice
                ' Popup items 1, 2 and 3 map to codes 11, 13 and 14 of the child's mnuPop.
                Case 1 : fForma.mnuPop(11)
                Case 2 : fForma.mnuPop(13)
                Case 3 : fForma.mnuPop(14)
            End Select
        End If

    End Sub

    Private Sub panDALRONIA_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panDALRONIA.MouseDoubleClick
        ' A double click hands a fixed web address to Process.Start, which opens it with the
        ' system's default handler; the returned process is not used.
        Dim p = Process.Start("http://www.organismo.example/")
    End Sub

    Private Sub panDALRONIA_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panDALRONIA.Paint
    End Sub


    Private Sub panPestas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles panPestas.Resize
        Dim miColumna As Integer
        Dim miAltoBoton As Integer = AltoBoton
        Dim unBoton As GlassButton

        ' While bMeMeto is False the buttons are not laid out.
        If bMeMeto = False Then Return

        For Each oControl As Control In panBotones.Controls
            If TypeOf oControl Is GlassButton Then
                miColumna = getIndex(oControl.Name)
                unBoton = oControl
                ' A button's row comes from the index in its name. For example, with panIzda 3
                ' wide, lblSepa 20 high and AltoBoton 30, button 2 gets top 20 + 1*30 + 2*2 = 54,
                ' and with panPestas 200 and panDcha 3 it is 200 - 10 = 190 wide.
                unBoton.SetBounds(panIzda.Width, lblSepa.Height + (miColumna - 1) * miAltoBoton + (panIzda.Width - 1) * miColumna, panPestas.Width - (4 + panIzda.Width + panDcha.Width), miAltoBoton)
            End If
        Next
    End Sub

    Private Sub picEstado_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picEstado.Resize
        Dim i As Integer, h As Single, w As Single, vRestoAnchos(4) As Integer
        Dim Ese As Integer, miMax As Integer
        If bMeMeto = False Then Return
        Const SEPARA As Integer = 5
        ' One pixel is taken off each side of the client area as a border, which is also why the
        ' first panel starts at x = 1.
        h = picEstado.ClientRectangle.Height - 2

        w = picEstado.ClientRectangle.Width - 2
        vRestoAnchos(1) = 0
        vRestoAnchos(2) = 0
        vRestoAnchos(3) = 0
        ' Panel 4 has a fixed width of 55, panels 1 to 3 get none, and panel 0 takes what is left,
        ' bounded below by 0 through fMax.
        vRestoAnchos(4) = 55
        ' Example: a client width of 302 gives w = 300, so panel 0 is 245 wide at x = 1 and panel
        ' 4 starts at x = 246.
        miMax = fMax(0, CInt(w - (vRestoAnchos(1) + vRestoAnchos(2) + vRestoAnchos(3) + vRestoAnchos(4))))
        vRestoAnchos(0) = miMax
        Ese = 1
        For i = 0 To UBound(vRestoAnchos)

            apicPanel(i).miPanel.Width = vRestoAnchos(i)
            apicPanel(i).miPanel.SetBounds(Ese, 1, vRestoAnchos(i), CInt(h))
            Ese += vRestoAnchos(i)
        Next
        ' The panels are redrawn only after all of them have their new bounds.
        RefresBarEstado()
    End Sub

    Private Sub picPanel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' This handler and the other picPanel and treeV_1_DrawMode handlers have no Handles clause, so
    ''' they run only where AddHandler attaches them. The panel index is parsed from the sender's
    ''' name.
    ''' </summary>
    Private Sub picPanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim sPanelName As String = CType(sender, Panel).Name
        Dim i As Integer
        i = getIndex(sPanelName)

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Return
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right click on panel 4 shows a balloon tip anchored to that panel's window handle.
            If i = 4 Then
                With miGlobo
                    .WindowType = globoTooltip.ttWindowType.TT_SOMBRA_DERECHA_ABAJO
                    .Style = globoTooltip.ttStyleEnum.TT_BALLOON
                    .Icon = globoTooltip.ttIconType.TTI_INFO_LARGE
                    .TipFont = New Drawing.Font("Comic Sans MS", 9)
                    .ForeColor = color2RGB(Drawing.Color.DarkBlue)
                    .BackColor = RGB(255, 255, 224)
                    .VisibleTime = 2000
                    .DelayTime = 1000
                    .PopupOnDemand = False
                    .Title = "Consultora Ejemplo"
                    .TipText = "¡¡Somos los mejores!!"
                    .CreateToolTip(CType(sender, Panel).Handle.ToInt32)
                    .Show(0, 0, CType(sender, Panel).Handle.ToInt32)
                End With
            End If
        End If
    End Sub

    Private Sub picPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim sPanelName As String = CType(sender, Panel).Name
        Dim i As Integer
        i = getIndex(sPanelName)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Select Case i
                Case 0
                    ' A left press within 10 pixels of panel 0's right edge switches its alignment
                    ' to "CR"; with a width of 245, X = 240 qualifies. MouseUp switches it back.
                    If e.X > apicPanel(i).miPanel.Width - 10 Then
                        apicPanel(i).miAlineacion = "CR" : apicPanel(i).dibujaMe()
                    End If
                Case 4
                    ' Panel 4 shows a pressed look by drawing in 11-point bold while the button is
                    ' held; MouseUp restores 9 point.
                    apicPanel(i).miPanel.Font = New Drawing.Font("Arial", 11, Drawing.FontStyle.Bold)
                    apicPanel(i).dibujaMe()
            End Select
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            If i = 4 Then
                With miGlobo
                    .WindowType = globoTooltip.ttWindowType.TT_SOMBRA_DERECHA_ABAJO
                    .Style = globoTooltip.ttStyleEnum.TT_BALLOON
                    .Icon = globoTooltip.ttIconType.TTI_INFO_LARGE
                    .TipFont = New Drawing.Font("Comic Sans MS", 9)
                    .ForeColor = color2RGB(Drawing.Color.DarkBlue)
                    .BackColor = RGB(255, 255, 224)
                    .VisibleTime = 2000
                    .DelayTime = 1000
                    .PopupOnDemand = False
                    .Title = "Consultora Ejemplo"
                    .TipText = "¡¡Somos los mejores!!"
                    .CreateToolTip(CType(sender, Panel).Handle.ToInt32)
                    .Show(0, 0, CType(sender, Panel).Handle.ToInt32)
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Undoes the press effects set in MouseDown, and on a right release removes the balloon tip.
    ''' </summary>
    Private Sub picPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim sPanelName As String = CType(sender, Panel).Name
        Dim i As Integer
        i = getIndex(sPanelName)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Select Case i
                Case 0
                    If apicPanel(i).miAlineacion = "CR" Then apicPanel(i).miAlineacion = "CL" : apicPanel(i).dibujaMe()

                Case 4
                    apicPanel(i).miPanel.Font = New Drawing.Font("Arial", 9, Drawing.FontStyle.Bold)
                    apicPanel(i).dibujaMe()
            End Select
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            If i = 4 Then
                ' The balloon is destroyed and panel 4 is redrawn so that no part of the tip stays
                ' painted over it.
                miGlobo.Destroy()
                apicPanel(4).dibujaMe()
            End If
        End If
    End Sub

    Private Sub treeV_1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treeV_1.NodeMouseClick
    End Sub

    Private Sub treeV_1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treeV_1.NodeMouseDoubleClick
        Dim Seleccionado_TreeView As TreeNode
        ' The selected node is read rather than e.Node; nodes with an empty name or empty text are
        ' ignored.
        Seleccionado_TreeView = treeV_1.SelectedNode
        If Seleccionado_TreeView.Name = "" Or Seleccionado_TreeView.Text = "" Then Return

        ' The node's Tag type chooses the level. Each collection read with (0) must hold at least
        ' one item, because the first well, test or interpretation fills the levels below the one
        ' clicked.
        If TypeOf (Seleccionado_TreeView.Tag) Is clsProyectoSlugTest Then
            fDatPozo.Pozo = ProyectoActual.LosPozos(0)
            fDatEnsayo.Ensayo = fDatPozo.Pozo.LosEnsayos(0)
            fDatInter.Interpretacion = fDatEnsayo.Ensayo.LasInterpretaciones(0)
            actualizaPestas(1, True)
        ElseIf TypeOf (Seleccionado_TreeView.Tag) Is clsPozoEnsayo Then
            Dim unPozo As clsPozoEnsayo = Seleccionado_TreeView.Tag
            fDatPozo.Pozo = unPozo
            fDatEnsayo.Ensayo = fDatPozo.Pozo.LosEnsayos(0)
            fDatInter.Interpretacion = fDatEnsayo.Ensayo.LasInterpretaciones(0)
            actualizaPestas(2, True)
        ElseIf TypeOf (Seleccionado_TreeView.Tag) Is clsEnsayoSlug Then
            Dim unEnsayo As clsEnsayoSlug = Seleccionado_TreeView.Tag
            fDatPozo.Pozo = unEnsayo.PozoEnsayo
            actualizaPestas(2, False)
            fDatEnsayo.Ensayo = unEnsayo
            fDatInter.Interpretacion = fDatEnsayo.Ensayo.LasInterpretaciones(0)
            If Seleccionado_TreeView.Name = "medidas" Then
                actualizaPestas(4, True)
            Else
                actualizaPestas(3, True)
            End If
        ElseIf TypeOf (Seleccionado_TreeView.Tag) Is clsInterpretaSlug Then
            Dim unaInterpreta As clsInterpretaSlug = Seleccionado_TreeView.Tag
            fDatPozo.Pozo = unaInterpreta.MiEnsayo.PozoEnsayo
            actualizaPestas(2, False)
            fDatEnsayo.Ensayo = unaInterpreta.MiEnsayo
            actualizaPestas(3, False)
            fDatInter.Interpretacion = unaInterpreta
            actualizaPestas(5, True)
        End If
    End Sub
    ''' <summary>
    ''' Owner-draw handler that paints the node text at its bounds, red when the node is selected
    ''' and dark blue otherwise.
    ''' </summary>
    Private Sub treeV_1_DrawMode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs)
        If (e.State And TreeNodeStates.Selected) = TreeNodeStates.Selected Then
            e.Graphics.DrawString(e.Node.Text, treeV_1.Font, Brushes.Red, e.Bounds.Left, e.Bounds.Top)
        Else
            e.Graphics.DrawString(e.Node.Text, treeV_1.Font, Brushes.DarkBlue, e.Bounds.Left, e.Bounds.Top)
        End If
    End Sub

End Class
