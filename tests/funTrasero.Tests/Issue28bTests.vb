Imports funTrasero
Imports funTrasero.funDeclara

Public Class ArmaxTests
    ' The ARMAX wizard offers 0 to 6 moving-average terms: with none, the second step still fits the
    ' chosen AR and transfer terms, and must say so.
    <Fact>
    Public Sub ElPaso2SinMediaMovilDevuelveElModelo()
        Dim oTempo As New ListadoSeriesTempo With {.FechaInicio = #1/1/2000#, .FechaFinal = #12/1/2004#, .TratamientoTemporal = Tratamiento_Temporal.mensual, .Intervalo = 1}
        Dim lluvia(60) As Single, caudal(60) As Single
        For i As Integer = 1 To 60
            lluvia(i) = CSng(50 + 40 * Math.Sin(i * Math.PI / 6) + (i Mod 7) * 3)
            caudal(i) = CSng(0.4 * lluvia(i) + 0.3 * lluvia(i - 1) + 5)
        Next
        Dim oLluvia As New clsSerieDatosTempo("Lluvia", #1/1/2000#, lluvia, Tratamiento_Temporal.mensual)
        Dim oCaudal As New clsSerieDatosTempo("Caudal", #1/1/2000#, caudal, Tratamiento_Temporal.mensual)
        Assert.True(funEstadis.calculosIniciales(oLluvia, oTempo))

        Dim DS(,) As Single = Nothing, COCRU() As Single = Nothing, DAT1() As Single = Nothing, DAT2() As Single = Nothing
        Dim MEDQ, STDQ As Single, ECM(,) As Single = Nothing, VARR(,) As Single = Nothing, AIC(,) As Single = Nothing
        Dim nModelo As Integer, misSeriesXY As ArrayList = Nothing
        Assert.True(funEstadis.armaxPaso1(oCaudal, oTempo, 1, 1, 0, False, caudal(1), DS, COCRU, DAT1, DAT2, MEDQ, STDQ, ECM, VARR, AIC, nModelo, misSeriesXY))

        Dim ECM2() As Single = Nothing, VARR2() As Single = Nothing, AIC2() As Single = Nothing, RESUL(,) As Single = Nothing
        Dim nOrdenMA As Integer = -1, PHI() As Single = Nothing, OMEGA() As Single = Nothing
        Assert.True(funEstadis.armaxPaso2(1, 1, 0, caudal(1), DS, COCRU, DAT1, DAT2, MEDQ, STDQ, False, ECM2, VARR2, AIC2, RESUL, nOrdenMA, PHI, OMEGA))
        Assert.Equal(0, nOrdenMA)
        Assert.Equal(2, OMEGA.Length)
    End Sub
End Class

Public Class ListaSeriesTests
    ' The graph's Series > Nueva serie opens the list of the project's series (sized 298 x 290 as it loads): a
    ' series checked there and accepted is added to the graph. The buttons of the list are pressed only if they
    ' lie inside the window, as a user must reach them; the layout put them below it.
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

Public Class TituloGraficoTests
    ' The title is written centred on the point it is given (alignment CC), so the graph hands it the middle of
    ' its top border; a long title stood half its width too far left and lost its start.
    <Fact>
    Public Sub ElTituloQuedaCentradoSobreElGrafico()
        Dim g As New clsGrafico("Caudal", New ListadoSeriesTempo With {.FechaInicio = #1/1/2000#, .FechaFinal = #1/1/2002#, .TratamientoTemporal = Tratamiento_Temporal.mensual, .Intervalo = 1})
        g.AddSerie(New clsRepresentaSerie(FormsOpenTests.SerieMensual()))
        g.TituloGrafico.Texto = "Caudal mensual medido en la estación de aforo del río"
        Using bmp As New Drawing.Bitmap(500, 300), lienzo = Drawing.Graphics.FromImage(bmp)
            lienzo.Clear(Drawing.Color.White)
            g.dibujarClase(lienzo, New Drawing.RectangleF(0, 0, 500, 300), True, 0, 1)
            ' The columns that the title darkens in the top border, above the axes' labels.
            Dim columnas = Enumerable.Range(0, 500).Where(Function(x) Enumerable.Range(0, g.bordeSuperior - 12).Any(Function(y) bmp.GetPixel(x, y).R < 128)).ToList()
            Assert.NotEmpty(columnas)
            Assert.InRange(columnas.First() + columnas.Last(), 500 - 6, 500 + 6)
        End Using
    End Sub
End Class
