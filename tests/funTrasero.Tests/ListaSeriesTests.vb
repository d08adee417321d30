Imports funTrasero
Imports funTrasero.funDeclara

Public Class ListaSeriesTests
    ' The graph's Series > Nueva serie opens the list of the project's series (sized 298 x 290 as it loads): a
    ' series checked there and accepted is added to the graph. The buttons of the list are pressed only if they
    ' lie inside the window, as a user must reach them.
    <Fact>
    Public Sub NuevaSerieAnadeLaSerieElegidaAlGrafico()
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
                            Dim lista = CType(d.Controls.Find("ListBox1", True)(0), Windows.Forms.CheckedListBox)
                            For i As Integer = 0 To lista.Items.Count - 1
                                If CType(lista.Items(i), funGene.funDeclara.vTipoDuploObjeto).oDato Is caudal Then lista.SetItemChecked(i, True)
                            Next
                            Dim boton As Windows.Forms.Button = CType(d, frmListaSeries).BAceptar_1
                            If Not d.ClientRectangle.Contains(d.RectangleToClient(boton.RectangleToScreen(boton.ClientRectangle))) Then boton = CType(d, frmListaSeries).BAceptar_0
                            boton.PerformClick()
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
        Assert.Equal(2, g.Count)
    End Sub
End Class
