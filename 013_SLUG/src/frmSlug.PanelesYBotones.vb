' Drives the main window's navigation through a project's hierarchy of wells, tests, measurements
' and interpretations. A tree view and a column of glass buttons mirror the data model, and a
' status panel shows the path to the current item. actualizaPestas is the central switch: given a
' level from 1 to 5, it updates labels and tabs, rebuilds the buttons through creaBotonesGlass,
' selects the matching tree node, and then calls actualizaPanel and actualizaBarHer. The tree
' built by creaTreeView and the index arithmetic in actualizaPanel and actualizaPestas must agree,
' because nodes are found by position derived from IDE values rather than by name. The calculation
' helpers run funCalculos.LlamaCalculos and push the results to the interpretation form, the test
' list and the graph window, while cargaDatos, calculaInterpretacion and descartaCambios walk
' every child form in misFormus through the IFormuChild interface.
Imports funTrasero
Imports funGene
Imports funHidro
Imports funSLUG
Imports funPibe
Imports Ini

Partial Public Class frmSlug
    Inherits System.Windows.Forms.Form

#Region " Declaraciones diversas "

    ''' <summary>
    ''' Height in pixels of each glass button; creaBotonGlass also uses it to place each button
    ''' vertically.
    ''' </summary>
    Private Const AltoBoton As Integer = 35

#End Region

#Region " Pestañas "
    ' *****************************************************
    ' actualizaPanel
    '
    ' Actualiza el panel de información con la ruta
    ' del proyecto según su estado.
    ' *****************************************************
    Private Sub actualizaPanel()
        ' Stays at the project level when the active MDI child is none of the five data forms,
        ' including when no child is active.
        Dim nItem As Integer = 1

        ' The comparisons are by reference, so only these exact form instances select a level.
        If Me.ActiveMdiChild Is fDatProyec Then
            nItem = 1
        ElseIf Me.ActiveMdiChild Is fDatPozo Then
            nItem = 2
        ElseIf Me.ActiveMdiChild Is fDatEnsayo Then
            nItem = 3
        ElseIf Me.ActiveMdiChild Is fDatMedida Then
            nItem = 4
        ElseIf Me.ActiveMdiChild Is fDatInter Then
            nItem = 5
        End If
        Me.actualizaPanel(nItem)
    End Sub

    ' *****************************************************
    ' actualizaPanel
    ' *****************************************************
    Private Sub actualizaPanel(ByVal eseItem As Integer)
        ' Stays empty for any level outside 1 to 5, and that empty text is what RefrescaPanel then
        ' receives.
        Dim sTextoInf As String = ""
        ' Each level repeats the bracketed segments of the levels above it, joined by " > ", so
        ' the text reads as a path from the project down to the current item.
        Select Case eseItem
            Case 1
                sTextoInf = "[" & funGene.funDeclara.APLI_GENE_ITEM_PROYECTO.ToUpper & ": " & Me.ProyectoActual.Nombre & "]"
            Case 2
                sTextoInf = "[" & funGene.funDeclara.APLI_GENE_ITEM_PROYECTO.ToUpper & ": " & Me.ProyectoActual.Nombre & "]" & _
                            " > " & _
                            "[" & funHidro.funDeclara.APLI_HIDRO_ITEM_POZO.ToUpper & ": " & Me.fDatPozo.Pozo.Nombre & "]"
                ' Well IDEs are taken as 1-based and in tree order, so the well with IDE 3 is root
                ' node 2; the node text is rewritten so that a renamed well shows its new name.
                Me.treeV_1.Nodes(Me.fDatPozo.Pozo.IDE - 1).Text = funHidro.funDeclara.APLI_HIDRO_ITEM_POZO.ToUpper & ": " & Me.fDatPozo.Pozo.Nombre
            Case 3
                sTextoInf = "[" & funGene.funDeclara.APLI_GENE_ITEM_PROYECTO.ToUpper & ": " & Me.ProyectoActual.Nombre & "]" & _
                            " > " & _
                            "[" & funHidro.funDeclara.APLI_HIDRO_ITEM_POZO.ToUpper & ": " & Me.fDatPozo.Pozo.Nombre & "]" & _
                            " > " & _
                            "[" & funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO.ToUpper & ": " & Me.fDatEnsayo.Ensayo.Nombre & "]"
                ' Same positional rule one level down: the test with IDE 2 under that well is
                ' child node 1.
                Me.treeV_1.Nodes(Me.fDatPozo.Pozo.IDE - 1).Nodes(Me.fDatEnsayo.Ensayo.IDE - 1).Text = funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO.ToUpper & ": " & Me.fDatEnsayo.Ensayo.Nombre
            Case 4
                sTextoInf = "[" & funGene.funDeclara.APLI_GENE_ITEM_PROYECTO.ToUpper & ": " & Me.ProyectoActual.Nombre & "]" & _
                            " > " & _
                            "[" & funHidro.funDeclara.APLI_HIDRO_ITEM_POZO.ToUpper & ": " & Me.fDatPozo.Pozo.Nombre & "]" & _
                            " > " & _
                            "[" & funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO.ToUpper & ": " & Me.fDatEnsayo.Ensayo.Nombre & "]" & _
                            " > " & _
                            "[" & funDeclara.sRotu4 & "]"
            Case 5
                ' Variable-head tests get a measurements node at index 0 ahead of their interpretations,
                ' so interpretation IDE n sits at index n there and at n - 1 otherwise. For
                ' example, IDE 2 is Nodes(2) in a variable-head test and Nodes(1) in a constant-head test.
                Dim nIdx As Integer = Me.fDatInter.Interpretacion.IDE - If(fDatEnsayo.Ensayo.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.NivelVar, 0, 1)
                sTextoInf = "[" & funGene.funDeclara.APLI_GENE_ITEM_PROYECTO.ToUpper & ": " & Me.ProyectoActual.Nombre & "]" & _
                            " > " & _
                            "[" & funHidro.funDeclara.APLI_HIDRO_ITEM_POZO.ToUpper & ": " & Me.fDatPozo.Pozo.Nombre & "]" & _
                            " > " & _
                            "[" & funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO.ToUpper & ": " & Me.fDatEnsayo.Ensayo.Nombre & "]" & _
                            " > " & _
                            "[" & funSLUG.funDeclara.APLI_SLUG_ITEM_INTERPRETA.ToUpper & ": " & Me.fDatInter.Interpretacion.Nombre & "]"
                ' Three positional lookups in a row; if the IDEs and the tree order disagree, the
                ' indexer throws here.
                Me.treeV_1.Nodes(Me.fDatPozo.Pozo.IDE - 1).Nodes(Me.fDatEnsayo.Ensayo.IDE - 1).Nodes(nIdx).Text = funSLUG.funDeclara.APLI_SLUG_ITEM_INTERPRETA.ToUpper & ": " & Me.fDatInter.Interpretacion.Nombre
        End Select
        RefrescaPanel(0, sTextoInf, "CL", sTextoInf)
    End Sub

    ' *****************************************************
    ' actualizaPestas
    ' *****************************************************
    Private Sub actualizaPestas(ByVal eseItem As Integer, ByVal bMarcaTree As Boolean)
        Dim nIdx As Integer
        ' Static, so the last level shown survives between calls; a caller passes 0 to redraw that
        ' level and -1 to reset to the project level.
        Static nItemActual As Integer = 0

        ' -1 resets both the remembered level and this call to level 1.
        If eseItem = -1 Then
            nItemActual = 1
            eseItem = 1
        End If

        If eseItem = 0 Then
            eseItem = nItemActual
        End If

        ' When the tree is to mark the current item, all three levels are first reset to the
        ' default colour, so at most the node selected below stays highlighted.
        If bMarcaTree Then
            For Each oNode As TreeNode In Me.treeV_1.Nodes
                oNode.BackColor = Color.Lavender
                For Each oNodeE As TreeNode In oNode.Nodes
                    oNodeE.BackColor = Color.Lavender
                    For Each oNodeI As TreeNode In oNodeE.Nodes
                        oNodeI.BackColor = Color.Lavender
                    Next
                Next
            Next
        End If

        Select Case eseItem
            ' The project level hides the well and test tabs and shows one button per well of the
            ' project.
            Case 1
                funDeclara.elToolTip.SetToolTip(Me.lbl_1, Me.ProyectoActual.Nombre)

                Me.lblSepa.Text = funDeclara.sRotu1
                Me.prPanSepa.BackColor = Me.prPan_1.BackColor2
                Me.panLin_1.BackColor = Color.DarkGray
                Me.prPan_2.Visible = False
                Me.prPan_3.Visible = False

                Me.creaBotonesGlass(eseItem)

                Me.fDatProyec.BringToFront()
                Me.soloVisible(Me.fDatProyec)
                Me.fDatProyec.Activate()
            Case 2
                funDeclara.elToolTip.SetToolTip(Me.lbl_2, Me.fDatPozo.Pozo.Nombre)

                Me.lblSepa.Text = funDeclara.sRotu2
                Me.prPanSepa.BackColor = Me.prPan_2.BackColor2
                Me.panLin_1.BackColor = Color.DarkGray
                Me.prPan_2.Visible = 1 And Not Me.treeV_1.Visible
                Me.prPan_3.Visible = False

                Me.lbl_2.Text = funHidro.funDeclara.APLI_HIDRO_ITEM_POZO.ToUpper & ": " & Me.fDatPozo.Pozo.Nombre
                Me.creaBotonesGlass(eseItem)
                ' Selecting the node keeps the tree in step with navigation made through the
                ' buttons; the index uses the same IDE - 1 rule as actualizaPanel.
                Me.treeV_1.SelectedNode = Me.treeV_1.Nodes(Me.fDatPozo.Pozo.IDE - 1)
                If bMarcaTree Then
                    Me.treeV_1.SelectedNode.BackColor = Color.PowderBlue
                    Me.treeV_1.SelectedNode.Expand()
                End If
                Me.verPozo(Me.fDatPozo.Pozo)
            Case 3
                funDeclara.elToolTip.SetToolTip(Me.lbl_3, Me.fDatEnsayo.Ensayo.Nombre)

                Me.lblSepa.Text = funDeclara.sRotu3
                Me.prPanSepa.BackColor = Me.prPan_3.BackColor2
                Me.panLin_1.BackColor = Color.DarkGray
                Me.prPan_2.Visible = 1 And Not Me.treeV_1.Visible
                Me.prPan_3.Visible = 1 And Not Me.treeV_1.Visible

                Me.lbl_2.Text = funHidro.funDeclara.APLI_HIDRO_ITEM_POZO.ToUpper & ": " & Me.fDatPozo.Pozo.Nombre
                Me.lbl_3.Text = funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO.ToUpper & ": " & Me.fDatEnsayo.Ensayo.Nombre
                Me.creaBotonesGlass(eseItem)
                ' The test node is found under its well by position, so both IDEs must match tree
                ' order.
                Me.treeV_1.SelectedNode = Me.treeV_1.Nodes(Me.fDatPozo.Pozo.IDE - 1).Nodes(Me.fDatEnsayo.Ensayo.IDE - 1)
                If bMarcaTree Then
                    Me.treeV_1.SelectedNode.BackColor = Color.PowderBlue
                    Me.treeV_1.SelectedNode.Expand()
                End If
                Me.verEnsayo(Me.fDatEnsayo.Ensayo)
            ' The measurements and interpretation levels neither rebuild the buttons nor change
            ' the separator label, so those keep what the previous level set.
            Case 4
                Me.prPan_2.Visible = 1 And Not Me.treeV_1.Visible
                Me.prPan_3.Visible = 1 And Not Me.treeV_1.Visible

                Me.lbl_2.Text = funHidro.funDeclara.APLI_HIDRO_ITEM_POZO.ToUpper & ": " & Me.fDatPozo.Pozo.Nombre
                Me.lbl_3.Text = funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO.ToUpper & ": " & Me.fDatEnsayo.Ensayo.Nombre
                ' Index 0 is the measurements node, which creaTreeView adds only for variable-head
                ' tests.
                Me.treeV_1.SelectedNode = Me.treeV_1.Nodes(Me.fDatPozo.Pozo.IDE - 1).Nodes(Me.fDatEnsayo.Ensayo.IDE - 1).Nodes(0)
                If bMarcaTree Then
                    Me.treeV_1.SelectedNode.BackColor = Color.PowderBlue
                    Me.treeV_1.SelectedNode.Expand()
                End If
                Me.verMedidas(Me.fDatEnsayo.Ensayo)
            Case 5
                Me.prPan_2.Visible = 1 And Not Me.treeV_1.Visible
                Me.prPan_3.Visible = 1 And Not Me.treeV_1.Visible

                Me.lbl_2.Text = funHidro.funDeclara.APLI_HIDRO_ITEM_POZO.ToUpper & ": " & Me.fDatPozo.Pozo.Nombre
                Me.lbl_3.Text = funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO.ToUpper & ": " & Me.fDatEnsayo.Ensayo.Nombre
                ' Same index shift as in actualizaPanel: the measurements node moves variable-head-test
                ' interpretations down by one place.
                nIdx = Me.fDatInter.Interpretacion.IDE - If(fDatEnsayo.Ensayo.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.NivelVar, 0, 1)
                Me.treeV_1.SelectedNode = Me.treeV_1.Nodes(Me.fDatPozo.Pozo.IDE - 1).Nodes(Me.fDatEnsayo.Ensayo.IDE - 1).Nodes(nIdx)
                If bMarcaTree Then
                    Me.treeV_1.SelectedNode.BackColor = Color.PowderBlue
                    Me.treeV_1.SelectedNode.Expand()
                End If
                Me.verInterpreta(Me.fDatInter.Interpretacion)

        End Select
        ' Runs for every level after the case block, so the status path and toolbar reflect the
        ' item just selected; nItemActual is stored last so that a later call with 0 repeats this
        ' level.
        Me.actualizaPanel(eseItem)
        Me.actualizaBarHer()
        nItemActual = eseItem
    End Sub
#End Region

#Region " Otras funciones "
    ' *****************************************************
    ' DaButi
    ' *****************************************************
    Private Function DaButi() As Boolean
        Return True
    End Function

    ' *****************************************************
    ' calculaInterpretacion
    ' *****************************************************
    Private Function calculaInterpretacion(ByVal eseEnsayo As funSLUG.clsEnsayoSlug, ByVal esaInterpretacion As funSLUG.clsInterpretaSlug) As Boolean
        ' Every child form must pass its own check first; a single failure returns False before
        ' any calculation runs or anything changes.
        For Each oFormChild In Me.misFormus
            If Not DirectCast(oFormChild, funGene.funDeclara.IFormuChild).comprobar() Then Return False
        Next

        ' The fourth argument comes from a checkbox on the interpretation form and the next two
        ' are False and True, whereas calculaSimulacion passes True, True and the interpretation's
        ' own flag.
        Dim sNotas As String = funSLUG.funCalculos.LlamaCalculos(eseEnsayo, esaInterpretacion,
                                                                 Me.fDatInter.chkDatos_4.Checked, False, True,
                                                                 funDeclara.ITEMAX, funDeclara.ERMIN, funDeclara.DIFER, 0.5)
        ' An empty result text counts as a failed calculation: nothing is updated and False is
        ' returned.
        If sNotas <> "" Then
            If funDeclara.bVerNotas Then
                Me.muestraNotas(sNotas)
            End If
            ' The forms are updated only when they currently show these same objects, compared by
            ' reference, so calculating an item that is not on screen leaves them untouched.
            If Me.fDatInter.Interpretacion Is esaInterpretacion Then Me.fDatInter.meteVariablesOptimizacion(esaInterpretacion)       ' Meto variables
            If Me.fDatEnsayo.Ensayo Is eseEnsayo Then Me.fDatEnsayo.cambiaItemLista(esaInterpretacion)                ' Cambio el item en la lista
            Me.fDatInter.HayCambios = True
            ' The graph window may never have been opened or may already be closed; a disposed
            ' instance is skipped.
            If Not Me.fGrafi Is Nothing AndAlso Not Me.fGrafi.IsDisposed Then
                Me.fGrafi.Interpretacion = esaInterpretacion                            ' Actualizo la gráfica
                Me.fGrafi.NotasInterpreta = sNotas
            End If
            ' Both items are flagged as changed before actualizaBarHer runs, so the toolbar sees
            ' the pending edits.
            eseEnsayo.HayCambios = True
            esaInterpretacion.HayCambios = True
            Me.actualizaBarHer()
            Return True
        Else
            Return False
        End If

    End Function

    ' *****************************************************
    ' calculaSimulacion
    ' *****************************************************
    Private Function calculaSimulacion(ByVal eseEnsayo As funSLUG.clsEnsayoSlug, ByVal esaInterpretacion As funSLUG.clsInterpretaSlug) As Boolean
        ' Read before the call because it selects the third argument; this path skips the
        ' child-form checks that calculaInterpretacion makes.
        Dim bIniciarParametros As Boolean = esaInterpretacion.bIniciarParam

        Dim sNotas As String = funSLUG.funCalculos.LlamaCalculos(eseEnsayo, esaInterpretacion,
                                                                 True, True, bIniciarParametros,
                                                                 funDeclara.ITEMAX, funDeclara.ERMIN, funDeclara.DIFER, 0.5)

        If Not Me.fGrafi Is Nothing AndAlso Not Me.fGrafi.IsDisposed Then
            Me.fGrafi.Interpretacion = esaInterpretacion
        End If
        ' The result text is not examined, and True is returned in every case.
        Return True
    End Function

    ' *****************************************************
    ' cambiaNombreBoton
    ' *****************************************************
    Private Sub cambiaNombreBoton(ByVal nTipo As Integer, ByVal eseItem As funGene.funDeclara.IConNombre)
        ' Buttons are matched by the IDE of the IConNombre item in their Tag, not by text or name,
        ' so buttons with any other Tag are ignored.
        For Each oControl As Control In Me.panBotones.Controls
            If TypeOf oControl Is braraZo.GlassButton AndAlso TypeOf oControl.Tag Is funGene.funDeclara.IConNombre Then
                If DirectCast(oControl.Tag, funGene.funDeclara.IConNombre).IDE = eseItem.IDE Then
                    ' For each match, the status path is rebuilt before the button text changes;
                    ' nTipo is the level number that actualizaPanel expects.
                    Me.actualizaPanel(nTipo)
                    oControl.Text = eseItem.Nombre
                End If
            End If
        Next
    End Sub

    ' *****************************************************
    ' cambiaProyecto
    ' *****************************************************
    Private Sub cambiaProyecto()
        ' cargaDatos runs before actualizaPestas, so the project form already holds the new
        ' project when level 1 brings it to the front; the tree marking follows the menu check
        ' state.
        Me.TituloForm()
        Me.cargaDatos()
        Me.actualizaBarHer()
        Me.actualizaPestas(1, mnuVerLey_2.Checked)
    End Sub

    ' *****************************************************
    ' cargaDatos
    ' *****************************************************
    Private Sub cargaDatos()
        For Each oFormChild In Me.misFormus
            With DirectCast(oFormChild, funGene.funDeclara.IFormuChild)

                ' MeMeto is cleared while the project is loaded into each form and set again
                ' afterwards, one form at a time.
                .MeMeto = False
                .meteDatos(Me.ProyectoActual)
                .MeMeto = True
            End With
        Next
    End Sub

    ' *****************************************************
    ' cerrarAplicacion
    ' *****************************************************
    Private Sub cerrarAplicacion()
        ' Nothing happens when mePuedoCerrar refuses; the flag is set before funMain.Finalizar is
        ' called.
        If Me.mePuedoCerrar() Then
            Me.bCerrarForm = True
            funMain.Finalizar(True)
        End If
    End Sub

    ' *****************************************************
    ' creaBotonesGlass
    ' *****************************************************
    Private Sub creaBotonesGlass(ByVal eseItem As Integer)
        Dim Boton As braraZo.GlassButton
        Dim nAlto As Integer = AltoBoton
        Dim nIndex As Integer

        ' Existing buttons are removed first, so each call replaces the whole column.
        quitarBotonesGlass()

        nIndex = 0
        ' Level 1 lists the project's wells, level 2 the current well's tests and level 3 the
        ' current test's interpretations; any other level leaves the panel without buttons.
        Select Case eseItem
            Case 1

                For Each oPozo As clsPozoEnsayo In Me.ProyectoActual.LosPozos
                    nIndex += 1
                    Boton = creaBotonGlass(nIndex, oPozo.Nombre, nAlto)
                    Boton.Tag = oPozo
                    funDeclara.elToolTip.SetToolTip(Boton, oPozo.ToString)
                    Me.panBotones.Controls.Add(Boton)
                    ' Each button carries its item in Tag, which cambiaNombreBoton later matches
                    ' by IDE, and every button shares the glBoton_Click handler.
                    AddHandler Boton.Click, AddressOf Me.glBoton_Click
                Next
            Case 2
                For Each oEnsayo As clsEnsayoSlug In Me.fDatPozo.Pozo.LosEnsayos
                    nIndex += 1
                    Boton = creaBotonGlass(nIndex, oEnsayo.Nombre, nAlto)
                    Boton.Tag = oEnsayo
                    funDeclara.elToolTip.SetToolTip(Boton, oEnsayo.ToString)
                    Me.panBotones.Controls.Add(Boton)
                    AddHandler Boton.Click, AddressOf Me.glBoton_Click
                Next
            Case 3
                For Each oItem As clsInterpretaSlug In Me.fDatEnsayo.Ensayo.LasInterpretaciones
                    nIndex += 1
                    Boton = creaBotonGlass(nIndex, oItem.Nombre, nAlto)
                    Boton.Tag = oItem
                    funDeclara.elToolTip.SetToolTip(Boton, oItem.ToString)
                    Me.panBotones.Controls.Add(Boton)
                    AddHandler Boton.Click, AddressOf Me.glBoton_Click
                Next

        End Select

    End Sub

    ' *****************************************************
    ' creaBotonGlass
    ' *****************************************************
    Private Function creaBotonGlass(ByVal nIndex As Integer, ByVal sTextoBoton As String, ByVal nAlto As Integer) As braraZo.GlassButton
        Dim Boton As braraZo.GlassButton

        Boton = New braraZo.GlassButton

        Boton.Name = "glBoton_" & nIndex.ToString
        Boton.Text = sTextoBoton
        ' Buttons sit panIzda.Width - 1 pixels apart below the separator label. For example, with
        ' lblSepa.Height 20, panIzda.Width 5 and a height of 35, button 1 starts at y = 20 + 0 + 4
        ' = 24 and button 2 at 20 + 35 + 8 = 63.
        Boton.SetBounds(Me.panIzda.Width,
                        Me.lblSepa.Height + (nIndex - 1) * nAlto + (panIzda.Width - 1) * nIndex,
                        Me.panPestas.Width - (4 + Me.panIzda.Width + Me.panDcha.Width),
                        nAlto)
        Boton.BackColor = Color.LightSteelBlue
        Boton.ForeColor = Color.RoyalBlue
        Boton.InnerBorderColor = Color.LavenderBlush
        Boton.Visible = True

        Return Boton
    End Function

    ' *****************************************************
    ' creaBotonGlassParaNombre
    ' *****************************************************
    Private Function creaBotonGlassParaNombre(ByVal nIndex As Integer, ByVal eseItem As funGene.funDeclara.IConNombre) As braraZo.GlassButton
        Dim Boton As braraZo.GlassButton
        Dim nAlto As Integer = AltoBoton

        ' Same setup as the loops in creaBotonesGlass, but for a single item; the caller's nIndex
        ' decides which vertical slot it takes.
        Boton = creaBotonGlass(nIndex, eseItem.Nombre, nAlto)
        Boton.Tag = eseItem

        funDeclara.elToolTip.SetToolTip(Boton, eseItem.ToString)
        Me.panBotones.Controls.Add(Boton)

        AddHandler Boton.Click, AddressOf Me.glBoton_Click

        Return Boton
    End Function

    ' *****************************************************
    ' creaGrafico
    ' *****************************************************
    Private Function creaGrafico(ByVal esaInterpretacion As funSLUG.clsInterpretaSlug, ByVal bTodasVisibles As Boolean) As clsGrafico
        Dim eGrafi As clsGrafico = Nothing

        ' The curve is computed only when the interpretation has neither data nor a curve, and the
        ' result text of LlamaCalculos is discarded.
        If Not esaInterpretacion.hayDatos Then
            If Not esaInterpretacion.hayCurva Then
                funSLUG.funCalculos.LlamaCalculos(esaInterpretacion.MiEnsayo, esaInterpretacion,
                                                  True, True, True,
                                                  funDeclara.ITEMAX, funDeclara.ERMIN, funDeclara.DIFER, 0.5)
            End If
        End If

        ' The test comes from esaInterpretacion.MiEnsayo, so the interpretation must already be
        ' linked to one.
        eGrafi = funSLUG.funSlug.creaGrafico(esaInterpretacion.MiEnsayo, esaInterpretacion, bTodasVisibles)

        Return eGrafi
    End Function

    ' *****************************************************
    ' creaTreeView
    ' *****************************************************
    Private Sub creaTreeView()
        ' Nodes are added in collection order, and the IDE-based index lookups elsewhere hold only
        ' while IDEs follow that order.
        Me.treeV_1.Nodes.Clear()
        Me.treeV_1.BeginUpdate()
        For Each oPozo As clsPozoEnsayo In Me.ProyectoActual.LosPozos
            Dim oNodePozo As TreeNode
            oNodePozo = Me.treeV_1.Nodes.Add(funHidro.funDeclara.APLI_HIDRO_ITEM_POZO.ToUpper & ": " & oPozo.Nombre)
            ' Node names carry the IDE, but the lookups in this file go by position, not by these
            ' names.
            oNodePozo.Name = "pozo_" & oPozo.IDE.ToString
            oNodePozo.Tag = oPozo
            For Each oEnsayoSlug As clsEnsayoSlug In oPozo.LosEnsayos
                Dim oNodeEnsayo As TreeNode
                oNodeEnsayo = oNodePozo.Nodes.Add(funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO.ToUpper & ": " & oEnsayoSlug.Nombre)
                oNodeEnsayo.Name = "ensayo_" & oEnsayoSlug.IDE.ToString
                oNodeEnsayo.Tag = oEnsayoSlug
                ' Only variable-head tests get this node, and it is added before the interpretations.
                ' Every index lookup on the third level relies on this order.
                If oEnsayoSlug.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.NivelVar Then
                    Dim oNodeMedida As TreeNode
                    oNodeMedida = oNodeEnsayo.Nodes.Add(funDeclara.sRotu4)
                    oNodeMedida.Name = "medidas"
                    ' Tagged with the test itself, so its Tag alone does not tell it apart from
                    ' the test node; its Name does.
                    oNodeMedida.Tag = oEnsayoSlug
                End If
                For Each oItemInter As clsInterpretaSlug In oEnsayoSlug.LasInterpretaciones
                    Dim oNodeInter As TreeNode
                    oNodeInter = oNodeEnsayo.Nodes.Add(funSLUG.funDeclara.APLI_SLUG_ITEM_INTERPRETA.ToUpper & ": " & oItemInter.Nombre)
                    oNodeInter.Name = "interpreta_" & oItemInter.IDE.ToString
                    oNodeInter.Tag = oItemInter
                Next
            Next
        Next
        Me.treeV_1.EndUpdate()
    End Sub

    ' *****************************************************
    ' descartaCambios
    ' *****************************************************
    Private Sub descartaCambios()
        ' Clears the change flag on every child form and then on the project; no data is reloaded,
        ' so the forms keep the values they show.
        For Each oFormChild In Me.misFormus
            With DirectCast(oFormChild, funGene.funDeclara.IFormuChild)
                .HayCambios = False
            End With
        Next
        Me.ProyectoActual.desmarcaCambios()
    End Sub

#End Region

End Class
