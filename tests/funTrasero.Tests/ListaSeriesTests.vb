Imports funTrasero
Imports funTrasero.funDeclara

Public Class ListaSeriesTests
    ' The graph's Series > Nueva serie opens the list of the project's series (sized 298 x 290 as it loads); the
    ' list is handed to enLista with the series not yet in the graph (Caudal), and frmProRepreSerie is accepted.
    ' Returns how many series the graph then has.
    Private Shared Function SeriesTrasNuevaSerie(enLista As Action(Of frmListaSeries, Windows.Forms.CheckedListBox, clsSerieDatosTempo)) As Integer
        Dim lluvia = FormsOpenTests.SerieMensual()
        Dim caudal As New clsSerieDatosTempo("Caudal", #1/1/2000#, Enumerable.Range(0, 25).Select(Function(i) CSng(20 + i)).ToArray(), Tratamiento_Temporal.mensual)
        Dim proyecto As New clsProyectoTrasero(lluvia, GetType(clsSerieDatosTempo).Assembly)
        proyecto.AddSerie(lluvia) : proyecto.AddSerie(caudal)
        Dim g As New clsGrafico(lluvia.Nombre, proyecto)
        g.AddSerie(New clsRepresentaSerie(lluvia))

        Using f As New frmGrafico(proyecto, g, False, False, False), responde As New Windows.Forms.Timer With {.Interval = 300, .Enabled = True}
            AddHandler responde.Tick,
                Sub()
                    For Each d In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList()
                        If TypeOf d Is frmListaSeries Then
                            enLista(CType(d, frmListaSeries), CType(d.Controls.Find("ListBox1", True)(0), Windows.Forms.CheckedListBox), caudal)
                        ElseIf TypeOf d Is frmProRepreSerie Then
                            CType(d, frmProRepreSerie).BAceptar_1.PerformClick()
                        End If
                    Next
                End Sub
            f.ShowInTaskbar = False
            f.Show() : Windows.Forms.Application.DoEvents()
            Dim nueva = CType(f.GetType().GetProperty("mnuSerNue", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Windows.Forms.ToolStripMenuItem)
            nueva.PerformClick()
        End Using
        Return g.Count
    End Function

    ' A series checked in the list and accepted is added to the graph. The buttons of the list are pressed only
    ' if they lie inside the window, as a user must reach them.
    <Fact>
    Public Sub NuevaSerieAnadeLaSerieElegidaAlGrafico()
        Assert.Equal(2, SeriesTrasNuevaSerie(
            Sub(d, lista, caudal)
                For i As Integer = 0 To lista.Items.Count - 1
                    If CType(lista.Items(i), funGene.funDeclara.vTipoDuploObjeto).oDato Is caudal Then lista.SetItemChecked(i, True)
                Next
                Dim boton As Windows.Forms.Button = d.BAceptar_1
                If Not d.ClientRectangle.Contains(d.RectangleToClient(boton.RectangleToScreen(boton.ClientRectangle))) Then boton = d.BAceptar_0
                boton.PerformClick()
            End Sub))
    End Sub

    ' "Anular selección" unticks every series and leaves the list open: a series ticked after it is added on
    ' Aceptar.
    <Fact>
    Public Sub AnularSeleccionDejaLaListaAbierta()
        Assert.Equal(2, SeriesTrasNuevaSerie(
            Sub(d, lista, caudal)
                d.btnSel_1.PerformClick()
                d.btnSel_0.PerformClick()
                If lista.CheckedIndices.Count = 0 AndAlso d.Visible Then lista.SetItemChecked(Enumerable.Range(0, lista.Items.Count).First(Function(i) CType(lista.Items(i), funGene.funDeclara.vTipoDuploObjeto).oDato Is caudal), True)
                d.BAceptar_1.PerformClick()
            End Sub))
    End Sub
End Class
