' Keeps the main window in step with the open project. It enables toolbar buttons, and the menu
' items that mirror them, according to which child window is active and what the current test
' holds. It rebuilds the map's well-point layer from the project's wells, and it rebuilds the
' recent-files entries of the project menu. The child-window fields below are the references these
' routines compare with ActiveMdiChild.
Imports funSLUG.funDeclara
Imports funGene.funDeclara
Imports funGene.funMisce
Imports funGene.funString
Imports brimeTec.proDeclara
Imports brimeTec.proMisce
Imports funGDI.gdiDeclara

Partial Public Class frmSlug
    Inherits System.Windows.Forms.Form

    Public WithEvents imgSplitter As System.Windows.Forms.Panel

#Region "Declaraciones Eventos"
    '-- EVENTOS
#Region "Declaraciones Eventos Interpretación"
    Private WithEvents fGrafi As funSLUG.frmGraficoSlug
#End Region
#Region "Declaraciones Eventos Ensayos"
    ''' <summary>
    ''' The enabling rules in actualizaBarHer compare the active MDI child with these references, so
    ''' a window opened through another variable never enables those commands.
    ''' </summary>
    Private WithEvents fDatProyec As frmDatosProyecto
    Private WithEvents fDatPozo As frmDatosPozo
    Private WithEvents fDatEnsayo As frmDatosEnsayo
    Private WithEvents fDatMedida As frmDatosMedidas
    Private WithEvents fDatInter As frmDatosInterpreta
#End Region
    Private WithEvents fNotas As braraZo.frmNotas
#End Region
    ''' <summary>
    ''' Each menu item is set right after its button and takes the button's state, so the two cannot
    ''' differ.
    ''' </summary>
    Private Sub actualizaBarHer()

        With cmdBoton_2 'interpreta
            ' The report also requires Word; both need the interpretation window active with
            ' measurements or a constant-head test.
            .Enabled = bHayWord And Not ActiveMdiChild Is Nothing AndAlso ActiveMdiChild Is fDatInter _
                AndAlso Not fDatInter.Interpretacion Is Nothing AndAlso _
                (fDatInter.Interpretacion.MiEnsayo.HayMedidas Or fDatEnsayo.Ensayo.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.NivelCte)
        End With
        mnuProWord.Enabled = cmdBoton_2.Enabled

        ' Uses the same rule as the report button but without the Word check, so optimisation
        ' stays available without Word.
        With cmdBoton_22
            .Enabled = Not ActiveMdiChild Is Nothing AndAlso ActiveMdiChild Is fDatInter _
                AndAlso Not fDatInter.Interpretacion Is Nothing AndAlso _
                (fDatInter.Interpretacion.MiEnsayo.HayMedidas Or fDatEnsayo.Ensayo.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.NivelCte)
        End With
        mnuHerOpti.Enabled = cmdBoton_22.Enabled

        ' Only tests with a type can be fixed.
        mnuHerFijar.Enabled = Not ActiveMdiChild Is Nothing AndAlso ActiveMdiChild Is fDatInter _
                    AndAlso Not fDatInter.Interpretacion Is Nothing AndAlso _
                    (Not fDatEnsayo.Ensayo Is Nothing) AndAlso _
                    fDatEnsayo.Ensayo.TipoEnsayo <> funSLUG.funDeclara.tipo_ensayo.None

        ' Enabled from the test, measurement or interpretation window, but only while the test has
        ' a type other than None.
        With cmdBoton_23
            .Enabled = Not ActiveMdiChild Is Nothing AndAlso _
                    (ActiveMdiChild Is fDatEnsayo Or ActiveMdiChild Is fDatMedida Or ActiveMdiChild Is fDatInter) _
                    AndAlso Not fDatEnsayo.Ensayo Is Nothing AndAlso _
                    fDatEnsayo.Ensayo.TipoEnsayo <> funSLUG.funDeclara.tipo_ensayo.None
        End With
        mnuVenHijo_10.Enabled = cmdBoton_23.Enabled

        ' Needs the project or well window active and a project that already has wells.
        With cmdBoton_24
            .Enabled = (ActiveMdiChild Is fDatProyec Or ActiveMdiChild Is fDatPozo) _
                    AndAlso Not ProyectoActual Is Nothing AndAlso ProyectoActual.HayPozos
        End With
        mnuVenHijo_11.Enabled = cmdBoton_24.Enabled
    End Sub
    ''' <summary>
    ''' Returns False only when the point layer is still missing after meteCapasPIBE has tried to
    ''' create it. Otherwise the layer is emptied and filled again from the project's wells.
    ''' </summary>
    Private Function actualizaCapasPibe() As Boolean

        Dim fCapa As brimeTec.clsCapa = ProyectoActual.Vista.buscaPorInfoEle("_capaSlug_puntos_")
        ' Kept so that refilling the layer does not leave the view marked as changed; it is put
        ' back at the end.
        Dim bHuboCambios As Boolean = ProyectoActual.Vista.HayCambios

        If fCapa Is Nothing Then
            meteCapasPIBE()
            ' The layer made again after a save (which drops it) becomes the active one, as on a
            ' view just opened, in place of the dropped layer the view still has as active.
            fCapa = ProyectoActual.Vista.buscaPorInfoEle("_capaSlug_puntos_")
            ProyectoActual.Vista.capaActiva = fCapa
        End If

        If Not fCapa Is Nothing Then
            ProyectoActual.Vista.Nombre = sTituloVista

            With CType(fCapa, brimeTec.clsCapaShape)
                .ModoEdicion = True
                .RemoveAll()


                For Each fPozoEnsayo As funSLUG.clsPozoEnsayo In ProyectoActual.LosPozos

                    ' Wells with a zero or negative coordinate are left off the map.
                    If fPozoEnsayo.X_UTM > 0 And fPozoEnsayo.Y_UTM > 0 Then
                        Dim fPunto As New brimeTec.clsShapePunto(CSng(fPozoEnsayo.X_UTM), CSng(fPozoEnsayo.Y_UTM))
                        ' The first field numbers points by their position: with three wells where
                        ' the second has X_UTM = 0, the two points added get 1 and 2.
                        .Add(fPunto, New Object() {.Count + 1, "P1", fPozoEnsayo.ToString, fPozoEnsayo.Cota.ToString})
                        fPunto = Nothing
                    End If
                Next

                .ModoEdicion = False
                ' The flag is read before the layer file is written and then set back to that
                ' value.
                Dim bParaBorrarCapa As Boolean = .bParaBorrar
                .ficheroCapaEscribe()

                fCapa.bParaBorrar = bParaBorrarCapa
                CType(.TablaCapa, brimeTec.clsTablaDBF).recargaCabecera()
                .cargaLeyenda()

                ' The refilled layer counts as saved, so it is not reported as having unsaved
                ' changes.
                fCapa.HayCambios = False

                ' The view opens on the layer's bounds widened by 1000 (ExtentPlus returns a new rectangle).
                ProyectoActual.Vista.RecuadroActual = .BND.ExtentPlus(1000)
                ' The view's whole extent ("Ver todo") is worked out again from the refilled layer.
                ProyectoActual.Vista.ReBound(False)
                ProyectoActual.Vista.EscalaVista = 2 * ProyectoActual.Vista.EscalaVista 'esto forzar a que sepa que ha cambiado el rectangulo
                ProyectoActual.Vista.HayCambios = bHuboCambios


            End With
            Return True
        Else
            Return False
        End If

    End Function
    Private Sub actualizaMenuLista()
        Dim mnuNuevo As System.Windows.Forms.ToolStripMenuItem
        Dim hMenuHijo As System.Windows.Forms.ToolStripItem
        Dim ultimos As ArrayList
        Dim indMenus As Integer
        Dim i As Integer

        ' Goes from the end so that removing an item does not shift the ones still to be checked.
        ' Any item with "mnuProHis_" in its name is treated as a recent-file entry.
        For i = mnuPro.DropDownItems.Count - 1 To 0 Step -1
            hMenuHijo = mnuPro.DropDownItems.Item(i)
            If TypeOf hMenuHijo Is ToolStripMenuItem Then
                indMenus = InStrRev(hMenuHijo.Name, "mnuProHis_")
                If indMenus > 0 Then
                    mnuPro.DropDownItems.Remove(hMenuHijo)
                End If
            End If
        Next
        ' New entries are added after the existing items, in the order the list gives, and are
        ' named mnuProHis_1, mnuProHis_2 and so on.
        ultimos = funGene.funMisce.DevuelveListaUltimosAccesos(Application.ProductName)
        indMenus = 0
        For Each cadena As String In ultimos
            indMenus = indMenus + 1
            mnuNuevo = New System.Windows.Forms.ToolStripMenuItem(cadena)
            mnuNuevo.Name = "mnuProHis_" & indMenus.ToString
            ' The click handler can read the entry's text back from Tag.
            mnuNuevo.Tag = cadena
            AddHandler mnuNuevo.Click, AddressOf mnuProHis_Click
            mnuPro.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {mnuNuevo})
            mnuNuevo = Nothing
        Next
        ' When the list is empty, no entries are added and the separator is hidden.
        ToolStripSeparator15.Visible = ultimos.Count > 0
    End Sub
End Class
