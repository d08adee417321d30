Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports funSLUG
Imports funSLUG.funDeclara

' WinForms under Mono is not safe across threads, and the report tests read the newest report of
' the documents folder: test classes run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The data panels of the main window, opened as frmSlug opens them (an MDI child of the main
''' window, shown, then loaded with the project), and used through their grids and menus.
''' </summary>
Public Class PanelesTests

    ' A new project as frmSlug builds it; its first test holds readings at 0, 1, ... 5 minutes.
    Private Shared Function Proyecto() As clsProyectoSlugTest
        Dim elProyecto As New clsProyectoSlugTest(GetType(SLUG.frmSlug).Assembly)
        Dim ensayo As clsEnsayoSlug = CType(elProyecto.LosPozos(0), clsPozoEnsayo).LosEnsayos(0)
        ensayo.TipoEnsayo = tipo_ensayo.NivelVar
        ensayo.NivelIni = 10
        ensayo.LasMedidas.Clear()
        For t = 0 To 5
            ensayo.AddMedida(New funPibe.funDeclara.oMedida With {.Minu = t, .Nivel = CSng(9 + t / 10), .Util = True, .Observa = ""})
        Next
        Return elProyecto
    End Function

    Private Shared Function Panel(nombre As String, elProyecto As clsProyectoSlugTest, ByRef grid As DataGridView) As Form
        ' The date range and the data file that Main sets before any panel opens.
        Dim declara = GetType(SLUG.frmSlug).Assembly.GetType("SLUG.funDeclara")
        declara.GetField("fIni").SetValue(Nothing, #1/1/1950#)
        declara.GetField("fFin").SetValue(Nothing, Today.AddYears(1))
        declara.GetField("oArchiBD").SetValue(Nothing, New funGene.clsArchivo())
        Dim papa As New Form With {.IsMdiContainer = True}
        papa.Show()
        Dim tipo = GetType(SLUG.frmSlug).Assembly.GetType("SLUG." & nombre)
        Dim f = CType(Activator.CreateInstance(tipo, papa, 4, New Point(0, 0)), Form)
        f.Show()
        CType(f, funGene.funDeclara.IFormuChild).meteDatos(elProyecto)
        grid = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
        Return f
    End Function

    Private Shared Function Menu(f As Form, nombre As String) As ToolStripMenuItem
        Dim campo = f.GetType().GetField("_" & nombre, BindingFlags.NonPublic Or BindingFlags.Instance)
        Assert.True(campo IsNot Nothing, nombre)
        Return CType(campo.GetValue(f), ToolStripMenuItem)
    End Function

    ' A key as the grid gets it from its editing box or from itself.
    Private Shared Sub Tecla(grid As DataGridView, metodo As String, tecla As Keys)
        Dim args As Object = If(metodo = "OnKeyDown", New KeyEventArgs(tecla), CObj(tecla))
        Dim m = GetType(DataGridView).GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance,
                                        Nothing, {args.GetType()}, Nothing)
        Assert.True(m IsNot Nothing, metodo)
        m.Invoke(grid, {args})
    End Sub

    Private Shared Function Tiempos(grid As DataGridView) As List(Of Single)
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CSng(r.Cells("Tiempo").Value)).ToList()
    End Function

    <Fact>
    Public Sub Medidas_un_tiempo_intermedio_editado_y_Enter_deja_los_tiempos_crecientes()
        Dim grid As DataGridView = Nothing
        Dim f = Panel("frmDatosMedidas", Proyecto(), grid)
        ' 2 -> 4 while the next rows hold 3 and 4: the later times are pushed up.
        grid.CurrentCell = grid.Rows(2).Cells("Tiempo")
        grid.BeginEdit(True)
        grid.EditingControl.Text = "4"
        grid.NotifyCurrentCellDirty(True)
        Tecla(grid, "ProcessDialogKey", Keys.Enter)
        Dim t = Tiempos(grid)
        Assert.Equal(6, t.Count)
        Assert.Equal(4.0F, t(2))
        For i = 1 To t.Count - 1
            Assert.True(t(i) > t(i - 1), String.Join(" ", t))
        Next
        f.MdiParent.Dispose()
    End Sub

    <Fact>
    Public Sub Medidas_cortar_y_pegar_llevan_el_nivel_de_una_fila_a_otra()
        Dim grid As DataGridView = Nothing
        Dim f = Panel("frmDatosMedidas", Proyecto(), grid)
        ' With no current cell (the grid reloaded while hidden), Edición opens with cut and copy off.
        grid.CurrentCell = Nothing
        Menu(f, "mnuEdi").ShowDropDown()
        Assert.False(Menu(f, "mnuEdiDat_1").Enabled)
        Menu(f, "mnuEdi").HideDropDown()
        grid.CurrentCell = grid.Rows(2).Cells("Nivel")
        Menu(f, "mnuEdi").ShowDropDown()
        Menu(f, "mnuEdiDat_1").PerformClick()
        Assert.Equal(DBNull.Value, grid.Rows(2).Cells("Nivel").Value)
        grid.CurrentCell = grid.Rows(4).Cells("Nivel")
        Menu(f, "mnuEdi").ShowDropDown()
        Menu(f, "mnuEdiDat_3").PerformClick()
        Assert.Equal(9.2F, CSng(grid.Rows(4).Cells("Nivel").Value))
        f.MdiParent.Dispose()
    End Sub

    <Fact>
    Public Sub Medidas_la_fila_vacia_final_se_exporta_a_Excel_y_no_se_guarda()
        Dim elProyecto = Proyecto()
        Dim grid As DataGridView = Nothing
        Dim f = Panel("frmDatosMedidas", elProyecto, grid)
        ' Enter on the last reading's observation appends the empty row at 6 minutes.
        grid.CurrentCell = grid.Rows(5).Cells("Observa")
        Tecla(grid, "OnKeyDown", Keys.Enter)
        Assert.Equal(7, grid.Rows.Count)

        ' Export: a workbook is then open, so import and close are offered.
        Menu(f, "mnuHerExc_0").PerformClick()
        Menu(f, "mnuHer").ShowDropDown()
        Assert.True(Menu(f, "mnuHerExc_1").Enabled)
        Menu(f, "mnuHer").HideDropDown()

        CType(f, funGene.funDeclara.IFormuChild).sacaDatos()
        Dim ensayo As clsEnsayoSlug = CType(elProyecto.LosPozos(0), clsPozoEnsayo).LosEnsayos(0)
        Assert.Equal(6, ensayo.LasMedidas.Count)
        f.MdiParent.Dispose()
    End Sub

    <Fact>
    Public Sub Ensayo_nueva_interpretacion_queda_numerada_en_su_fila()
        Dim grid As DataGridView = Nothing
        Dim f = Panel("frmDatosEnsayo", Proyecto(), grid)
        CType(f, funGene.funDeclara.IFormuPop).mnuPop(11)
        Assert.Equal({1, 2}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(0).Value)))
        Assert.Equal(1, grid.CurrentCell.RowIndex)
        f.MdiParent.Dispose()
    End Sub

    ' The main window with what Main sets first (dates, data file) and Spanish dates; the test is
    ' handed the window and its private fields by name. Afterwards runs before the window goes.
    Private Shared Sub ConVentanaPrincipal(ByVal prueba As Action(Of SLUG.frmSlug, Func(Of String, Object)), Optional ByVal despues As Action = Nothing)
        Dim declara = GetType(SLUG.frmSlug).Assembly.GetType("SLUG.funDeclara")
        declara.GetField("fIni").SetValue(Nothing, #1/1/1950#)
        declara.GetField("fFin").SetValue(Nothing, Today.AddYears(1))
        declara.GetField("oArchiBD").SetValue(Nothing, New funGene.clsArchivo())
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Dim fSlug As New SLUG.frmSlug
        Try
            fSlug.Show()
            prueba(fSlug, Function(n) GetType(SLUG.frmSlug).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fSlug))
        Finally
            despues?.Invoke()
            fSlug.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    ' The main window holds a variable-head test's readings (to 180 s) in the measurements panel and
    ' another test, starting with it, on the test panel: a new initial level and Guardar give H0 and
    ' the duration to the readings' test, and the panel shows the other test's end.
    <Fact>
    Public Sub Guardar_da_la_duracion_de_las_medidas_a_su_ensayo()
        ConVentanaPrincipal(Sub(fSlug, campo)
            Dim pozo As clsPozoEnsayo = CType(campo("ProyectoActual"), clsProyectoSlugTest).LosPozos(0)
            Dim variable As clsEnsayoSlug = pozo.LosEnsayos(0)
            Dim otro As New clsEnsayoSlug(pozo) With {.FechaInicio = variable.FechaInicio}
            variable.NivelIni = 10
            pozo.AddEnsayo(otro)
            For t = 60 To 180 Step 60
                variable.AddMedida(New funPibe.funDeclara.oMedida With {.Minu = t, .Nivel = 0, .Util = True, .Observa = ""})
            Next
            Dim medidas As Object = campo("_fDatMedida"), ensayo As Object = campo("_fDatEnsayo")
            medidas.Ensayo = variable
            ensayo.Ensayo = otro
            medidas.cambiaNivelInicial()
            CType(medidas, funGene.funDeclara.IFormuChild).sacaDatos()
            Assert.Equal({180.0F, 0.0F, 10.0F, 0.0F}, {variable.nDuracion, otro.nDuracion, variable.H0, otro.H0})
            Assert.Equal(Format(otro.FechaInicio, "dd/MM/yyyy HH:mm"), CType(ensayo, Form).Controls.Find("lblDatos_12", True)(0).Text)
        End Sub)
    End Sub

    ' Test A's graph stays open while test B (other readings) is on the panels: a point unmarked in
    ' the graph, its Simular and its Ajustar act on A; B keeps its readings and the graph stays A's.
    <Fact>
    Public Sub Grafico_de_un_ensayo_actua_sobre_el_con_otro_en_pantalla()
        Dim grafi As funSLUG.frmGraficoSlug = Nothing
        ConVentanaPrincipal(Sub(fSlug, campo)
            Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
            Dim pozo As clsPozoEnsayo = CType(campo("ProyectoActual"), clsProyectoSlugTest).LosPozos(0)
            Dim a As clsEnsayoSlug = pozo.LosEnsayos(0), b As New clsEnsayoSlug(pozo)
            pozo.AddEnsayo(b)
            For Each e In {a, b}
                e.TipoEnsayo = tipo_ensayo.NivelVar : e.NivelIni = 10 : e.H0 = 0.5 : e.H = 10 : e.LW = 5
                e.RC = 0.05F : e.RW = 0.1F : e.LI = 2 : e.LasMedidas.Clear()
                For t = 1 To If(e Is a, 8, 5)
                    e.AddMedida(New funPibe.funDeclara.oMedida With {.Minu = t, .Nivel = CSng(10 - 0.5 * Math.Exp(-t / If(e Is a, 2, 4))), .Util = True, .Observa = ""})
                Next
                e.LasInterpretaciones(0).MODO = metodo_interpreta.Hvorslev
                funCalculos.LlamaCalculos(e, e.LasInterpretaciones(0), False, False, True, 50, 0.001F, 0.00001F, 0.5)
            Next
            Dim ensayo As Object = campo("_fDatEnsayo"), inter As Object = campo("_fDatInter")
            ensayo.Ensayo = a : inter.Interpretacion = a.LasInterpretaciones(0)
            GetType(SLUG.frmSlug).GetMethod("muestraGrafico", flags).Invoke(fSlug, {a.LasInterpretaciones(0)})
            ensayo.Ensayo = b : inter.Interpretacion = b.LasInterpretaciones(0)
            grafi = CType(campo("_fGrafi"), funSLUG.frmGraficoSlug)
            Dim deGrafi = Function(n As String) GetType(funSLUG.frmGraficoSlug).GetField(n, flags).GetValue(grafi)
            ' Point 2 selected and unmarked, then Aplicar.
            GetType(funSLUG.frmGraficoSlug).GetField("aCampoR", flags).SetValue(grafi, New Integer() {0, 2})
            CType(deGrafi("_chkPuntos"), CheckBox).Checked = False
            GetType(funSLUG.frmGraficoSlug).GetMethod("cmdOK_Click", flags).Invoke(grafi, {deGrafi("_cmdOK_1"), EventArgs.Empty})
            Assert.NotSame(a.LasMedidas, b.LasMedidas)
            ' Simular rebuilds A's measured series from A's own readings.
            a.LasInterpretaciones(0).limpiaSeries(4)
            CType(deGrafi("_mnuHerSimula"), ToolStripMenuItem).PerformClick()
            Assert.Equal(8.0F, a.LasInterpretaciones(0).SerieMedidasCorregidas.X_max)
            CType(deGrafi("_mnuHerOptimiza"), ToolStripMenuItem).PerformClick()
            Assert.Same(a.LasInterpretaciones(0), grafi.Interpretacion)
        End Sub, Sub() grafi?.Dispose())
    End Sub

    ' The left panel's buttons: a test's button leaves that test's first interpretation on the
    ' panels below it, a well's button that well's first test and its first interpretation.
    <Fact>
    Public Sub Botones_del_panel_izquierdo_dejan_debajo_su_ensayo_y_su_interpretacion()
        ConVentanaPrincipal(Sub(fSlug, campo)
            Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
            Dim proyecto As clsProyectoSlugTest = campo("ProyectoActual")
            Dim norte As clsPozoEnsayo = proyecto.LosPozos(0), sur As New clsPozoEnsayo(proyecto), c As New clsEnsayoSlug(norte)
            norte.AddEnsayo(c) : proyecto.AddPozo(sur)
            GetType(SLUG.frmSlug).GetMethod("creaTreeView", flags).Invoke(fSlug, Nothing)
            Dim ensayo As Object = campo("_fDatEnsayo"), inter As Object = campo("_fDatInter")
            Dim pulsa = Sub(nivel As Integer, item As Object)
                GetType(SLUG.frmSlug).GetMethod("actualizaPestas", flags).Invoke(fSlug, {nivel, True})
                CType(campo("_panBotones"), Panel).Controls.OfType(Of braraZo.GlassButton)().First(Function(b) b.Tag Is item).PerformClick()
            End Sub
            pulsa(2, c)
            Assert.Same(c.LasInterpretaciones(0), inter.Interpretacion)
            pulsa(1, sur)
            Assert.Same(sur.LosEnsayos(0), ensayo.Ensayo)
            Assert.Same(CType(sur.LosEnsayos(0), clsEnsayoSlug).LasInterpretaciones(0), inter.Interpretacion)
        End Sub)
    End Sub

    ' A variable-head test's 12 readings, with Hvorslev chosen and no fit yet, ticked one by one
    ' in the readings panel's Sí/No column, each tick left open as a click leaves it: the panel
    ' reloaded (Ensayo, then Medidas...) after the 11th and the project saved after the 12th keep
    ' all 12 ticks.
    <Fact>
    Public Sub Medidas_marcadas_antes_del_ajuste_se_guardan_todas()
        ConVentanaPrincipal(Sub(fSlug, campo)
            Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
            Dim proyecto As clsProyectoSlugTest = campo("ProyectoActual")
            Dim a As clsEnsayoSlug = proyecto.LosPozos(0).LosEnsayos(0)
            a.TipoEnsayo = tipo_ensayo.NivelVar : a.NivelIni = 10 : a.H = 10 : a.LW = 5 : a.RC = 0.05F : a.RW = 0.1F : a.LI = 2
            a.LasMedidas.Clear()
            For t = 0 To 12
                a.AddMedida(New funPibe.funDeclara.oMedida With {.Minu = 30 * t, .Nivel = CSng(10 - 0.5 * Math.Exp(-t / 4)), .Util = False, .Observa = ""})
            Next
            a.LasInterpretaciones(0).MODO = metodo_interpreta.Hvorslev
            GetType(SLUG.frmSlug).GetMethod("creaTreeView", flags).Invoke(fSlug, Nothing)
            GetType(SLUG.frmSlug).GetMethod("actualizaPestas", flags).Invoke(fSlug, {4, True})
            Dim grid = CType(CType(campo("_fDatMedida"), Form).Controls.Find("DataGridView_1", True)(0), DataGridView)
            For fila = 1 To 12
                grid.CurrentCell = grid.Rows(fila).Cells(0)
                grid.BeginEdit(True)
                CType(grid.CurrentCell, DataGridViewCheckBoxCell).EditingCellFormattedValue = True
                grid.NotifyCurrentCellDirty(True)
                If fila = 11 Then
                    GetType(SLUG.frmSlug).GetMethod("actualizaPestas", flags).Invoke(fSlug, {3, True})
                    GetType(SLUG.frmSlug).GetMethod("actualizaPestas", flags).Invoke(fSlug, {4, True})
                End If
            Next
            proyecto.Archivo = New funGene.clsArchivo(IO.Path.Combine(IO.Path.GetTempPath(), "medidas.pst"))
            GetType(SLUG.frmSlug).GetMethod("mnuProGuardar_Click", flags).Invoke(fSlug, {Nothing, EventArgs.Empty})
            Assert.Equal(12, a.LasMedidas.Cast(Of funPibe.funDeclara.oMedida).Count(Function(m) m.Util))
        End Sub)
    End Sub

    ' Two wells with their coordinates, saved with Guardar (which drops the wells layer from the
    ' view): the active layer of the wells map opened next (Pozos), which Información and Tabla
    ' read, holds both wells by name, not the placeholder point.
    <Fact>
    Public Sub Vista_de_pozos_tras_Guardar_muestra_los_pozos()
        ConVentanaPrincipal(Sub(fSlug, campo)
            Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
            Dim proyecto As clsProyectoSlugTest = campo("ProyectoActual")
            proyecto.AddPozo(New clsPozoEnsayo(proyecto))
            For i = 0 To 1
                CType(proyecto.LosPozos(i), clsPozoEnsayo).Nombre = {"Pozo Alto", "Pozo Bajo"}(i)
                CType(proyecto.LosPozos(i), clsPozoEnsayo).X_UTM = 400000 + 500 * i
                CType(proyecto.LosPozos(i), clsPozoEnsayo).Y_UTM = 4500000
            Next
            proyecto.Archivo = New funGene.clsArchivo(IO.Path.Combine(IO.Path.GetTempPath(), "pozos.pst"))
            GetType(SLUG.frmSlug).GetMethod("mnuProGuardar_Click", flags).Invoke(fSlug, {Nothing, EventArgs.Empty})
            GetType(SLUG.frmSlug).GetMethod("actualizaCapasPibe", flags).Invoke(fSlug, Nothing)
            Dim capa = CType(proyecto.Vista.capaActiva, brimeTec.clsCapaShape)
            Assert.Equal(proyecto.LosPozos.Cast(Of clsPozoEnsayo).Select(Function(p) p.ToString), Enumerable.Range(0, capa.Count).Select(Function(i) Trim(capa.devuelveFila(i, Nothing)?("NOMBRE"))))
        End Sub)
    End Sub

    ' "Quitar todas" on a test's interpretations: the tree keeps only the fresh interpretation that
    ' takes their place, so no removed one can be opened from it.
    <Fact>
    Public Sub Quitar_todas_deja_en_el_arbol_solo_lo_que_queda()
        ConVentanaPrincipal(Sub(fSlug, campo)
            Dim ensayo As clsEnsayoSlug = CType(campo("ProyectoActual"), clsProyectoSlugTest).LosPozos(0).LosEnsayos(0)
            CType(campo("_fDatEnsayo"), funGene.funDeclara.IFormuPop).mnuPop(21)
            Dim nodos = CType(campo("_treeV_1"), TreeView).Nodes(0).Nodes(0).Nodes.Cast(Of TreeNode).Where(Function(n) TypeOf n.Tag Is clsInterpretaSlug)
            Assert.Equal(ensayo.LasInterpretaciones.Cast(Of Object), nodos.Select(Function(n) n.Tag))
        End Sub)
    End Sub

    ' The graph as the program opens it: Gráfico, Segundo eje vertical lists one item per series;
    ' ticking the first puts its series on the second vertical axis, unticking puts it back.
    <Fact>
    Public Sub Segundo_eje_vertical_lleva_la_serie_marcada_al_segundo_eje()
        Dim grafi As funSLUG.frmGraficoSlug = Nothing
        ConVentanaPrincipal(Sub(fSlug, campo)
            Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
            Dim e As clsEnsayoSlug = CType(campo("ProyectoActual"), clsProyectoSlugTest).LosPozos(0).LosEnsayos(0)
            e.TipoEnsayo = tipo_ensayo.NivelVar : e.NivelIni = 10 : e.H0 = 0.5 : e.H = 10 : e.LW = 5
            e.RC = 0.05F : e.RW = 0.1F : e.LI = 2
            For t = 1 To 8
                e.AddMedida(New funPibe.funDeclara.oMedida With {.Minu = t, .Nivel = CSng(10 - 0.5 * Math.Exp(-t / 2)), .Util = True, .Observa = ""})
            Next
            e.LasInterpretaciones(0).MODO = metodo_interpreta.Hvorslev
            funCalculos.LlamaCalculos(e, e.LasInterpretaciones(0), False, False, True, 50, 0.001F, 0.00001F, 0.5)
            GetType(SLUG.frmSlug).GetMethod("muestraGrafico", flags).Invoke(fSlug, {e.LasInterpretaciones(0)})
            grafi = CType(campo("_fGrafi"), funSLUG.frmGraficoSlug)
            Dim deGrafi = Function(n As String) GetType(funSLUG.frmGraficoSlug).GetField(n, flags).GetValue(grafi)
            CType(deGrafi("_mnuGra"), ToolStripMenuItem).ShowDropDown()
            Dim items = CType(deGrafi("_mnuGraEje2"), ToolStripMenuItem).DropDownItems
            Assert.Equal(grafi.ElGrafico.Count, items.Count)
            Dim serie As funTrasero.clsRepresentaSerie = grafi.ElGrafico.Enumera(0)
            items(0).PerformClick()
            Assert.Equal(2, CInt(serie.EjeVertical))
            items(0).PerformClick()
            Assert.Equal(1, CInt(serie.EjeVertical))
        End Sub, Sub() grafi?.Dispose())
    End Sub

    ' The interpretation panel's decimal fields, typed into as the user types.
    <Fact>
    Public Sub Interpretacion_B_y_Le_admiten_decimales()
        Dim declara = GetType(SLUG.frmSlug).Assembly.GetType("SLUG.funDeclara")
        declara.GetField("fIni").SetValue(Nothing, #1/1/1950#)
        declara.GetField("fFin").SetValue(Nothing, Today.AddYears(1))
        Dim papa As New Form With {.IsMdiContainer = True}
        papa.Show()
        Dim tipo = GetType(SLUG.frmSlug).Assembly.GetType("SLUG.frmDatosInterpreta")
        Dim f = CType(Activator.CreateInstance(tipo, papa, 5, New Point(0, 0)), Form)
        f.Show()
        CType(f, funGene.funDeclara.IFormuChild).meteDatos(New clsProyectoSlugTest(GetType(SLUG.frmSlug).Assembly))
        Dim teclea = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim coma = ChrW(funGene.funValidaTeclas.SeparadorDecimal())
        For Each nombre In {"txtDatos_6", "txtDatos_7"}
            ' 0,1 typed key by key into the empty field: each key the filter lets pass is written.
            Dim txt = CType(f.Controls.Find(nombre, True)(0), TextBox)
            txt.Text = ""
            For Each c In "0,1"
                Dim e As New KeyPressEventArgs(c)
                txt.SelectionStart = txt.Text.Length
                teclea.Invoke(txt, {e})
                If Not e.Handled Then txt.Text &= e.KeyChar
            Next
            Assert.Equal("0" & coma & "1", txt.Text)
        Next
        papa.Dispose()
    End Sub

    ' Quitar on the only row of the project, well and test panels, answered No: the row stays
    ' alone and the panel has nothing to save.
    <Fact>
    Public Sub Quitar_respondido_No_no_cambia_nada()
        Using responde As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler responde.Tick, Sub()
                                          For Each d In Application.OpenForms.Cast(Of Form).Where(Function(m) m.GetType.Name = "MessageBoxForm").ToList()
                                              d.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "No").PerformClick()
                                          Next
                                      End Sub
            For Each nombre In {"frmDatosProyecto", "frmDatosPozo", "frmDatosEnsayo"}
                Dim grid As DataGridView = Nothing
                Dim f = Panel(nombre, Proyecto(), grid)
                CType(f, funGene.funDeclara.IFormuPop).mnuPop(14)
                Assert.Equal(1, grid.Rows.Count)
                Assert.False(CType(f, funGene.funDeclara.IFormuChild).HayCambios, nombre)
                f.MdiParent.Dispose()
            Next
        End Using
    End Sub

    ' A test started on 25 December, shown in the well panel under a month-first culture.
    <Fact>
    Public Sub Pozo_muestra_la_fecha_del_ensayo_con_cultura_de_mes_primero()
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Dim elProyecto = Proyecto()
            CType(elProyecto.LosPozos(0), clsPozoEnsayo).LosEnsayos(0).FechaInicio = #12/25/2024 10:30:00 AM#
            Dim grid As DataGridView = Nothing
            Dim f = Panel("frmDatosPozo", elProyecto, grid)
            Assert.Equal(#12/25/2024#, CDate(grid.Rows(0).Cells("Fecha").Value))
            f.MdiParent.Dispose()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    ' The project's date 31 January, its month typed as 4 (April has no 31st) and the box left:
    ' the date stays and the box shows its month again.
    <Fact>
    Public Sub Proyecto_mes_sin_el_dia_guardado_deja_la_fecha()
        Dim elProyecto = Proyecto()
        elProyecto.Fecha = #1/31/2020#
        Dim grid As DataGridView = Nothing
        Dim f = Panel("frmDatosProyecto", elProyecto, grid)
        CType(f, funGene.funDeclara.IFormuChild).MeMeto = True
        Dim txt = CType(f.Controls.Find("txtDatos_16", True)(0), TextBox)
        Dim foco = Sub(metodo As String) GetType(Control).GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(txt, {EventArgs.Empty})
        foco("OnGotFocus")
        txt.Text = "4"
        foco("OnLostFocus")
        Assert.Equal(#1/31/2020#, elProyecto.Fecha)
        Assert.Equal("1", txt.Text)
        f.MdiParent.Dispose()
    End Sub

    ' A high-conductivity interpretation with Le = 0 does not pass the panel's check, so no fit
    ' divides by it.
    <Fact>
    Public Sub Interpretacion_de_alta_conductividad_con_Le_cero_no_pasa_la_comprobacion()
        Dim elProyecto = Proyecto()
        Dim ensayo As clsEnsayoSlug = CType(elProyecto.LosPozos(0), clsPozoEnsayo).LosEnsayos(0)
        ensayo.LI = 2 : ensayo.RW = 0.1F
        ensayo.LasInterpretaciones(0).MODO = metodo_interpreta.AltaConduc
        ensayo.LasInterpretaciones(0).LE = 0
        Dim papa As New Form With {.IsMdiContainer = True}
        papa.Show()
        Dim f = CType(Activator.CreateInstance(GetType(SLUG.frmSlug).Assembly.GetType("SLUG.frmDatosInterpreta"), papa, 5, New Point(0, 0)), Form)
        f.Show()
        CType(f, funGene.funDeclara.IFormuChild).meteDatos(elProyecto)
        Using responde As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler responde.Tick, Sub()
                                          For Each d In Application.OpenForms.Cast(Of Form).Where(Function(m) m.GetType.Name = "MessageBoxForm").ToList()
                                              d.Controls.OfType(Of Button).First.PerformClick()
                                          Next
                                      End Sub
            Assert.False(CType(f, funGene.funDeclara.IFormuChild).comprobar())
        End Using
        papa.Dispose()
    End Sub
End Class
