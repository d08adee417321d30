Imports System.Drawing
Imports System.Windows.Forms
Imports funSLUG
Imports funSLUG.funDeclara

''' <summary>
''' The program's central job on the objects frmSlug builds for a new project (well 0, its test 0,
''' that test's interpretation 0): a variable-head test with an exponential recovery, fitted the
''' way mnuHerOpti does, then drawn the way the graph window and the report do.
''' </summary>
Public Class InterpretaTests

    Private Shared Function TestNuevo(ByRef laInter As clsInterpretaSlug) As clsEnsayoSlug
        Dim proyecto As New clsProyectoSlugTest(GetType(SLUG.frmSlug).Assembly)
        Dim ensayo As clsEnsayoSlug = CType(proyecto.LosPozos(0), clsPozoEnsayo).LosEnsayos(0)
        ensayo.TipoEnsayo = tipo_ensayo.NivelVar
        ensayo.NivelIni = 10 : ensayo.H0 = 0.5 : ensayo.H = 10 : ensayo.LW = 5
        ensayo.RC = 0.05F : ensayo.RW = 0.1F : ensayo.LI = 2
        For t = 1 To 12
            ensayo.AddMedida(New funPibe.funDeclara.oMedida With {.Minu = t, .Nivel = CSng(10 - 0.5 * Math.Exp(-t / 4.0)), .Util = True, .Observa = ""})
        Next
        laInter = ensayo.LasInterpretaciones(0)
        Return ensayo
    End Function

    <Theory>
    <InlineData(metodo_interpreta.Hvorslev)>
    <InlineData(metodo_interpreta.Bouwer)>
    Public Sub Ajuste_de_un_ensayo_nuevo_da_notas_valores_y_grafico(modo As metodo_interpreta)
        Dim inter As clsInterpretaSlug = Nothing
        Dim ensayo = TestNuevo(inter)
        inter.MODO = modo

        ' Same call and limits as calculaInterpretacion (settings ITEMAX 50, ERMIN, DIFER).
        Dim notas = funCalculos.LlamaCalculos(ensayo, inter, False, False, True, 50, 0.001F, 0.00001F, 0.5)
        Assert.NotEqual("", notas)
        ' h/H0 = exp(-t/4): the fitted slope is -1/4 and K comes out positive.
        Assert.InRange(inter.nKK, 0.000001F, 0.01F)

        ' As muestraGrafico / mnuProWord: the chart of the test, drawn on an 800 x 500 box.
        Dim grafico = funSlug.creaGrafico(ensayo, inter, False)
        Assert.True(grafico.Count >= 2)
        grafico.Lienzo = New PictureBox With {.BackColor = Color.White, .Width = 800, .Height = 500}
        grafico.dibuja(True, False)
        Dim bmp = CType(grafico.Lienzo.Image, Bitmap)
        ' Below the title band, the axes and the points leave non-white pixels.
        Dim tinta = 0
        For y = 60 To bmp.Height - 1 Step 2
            For x = 0 To bmp.Width - 1 Step 2
                If bmp.GetPixel(x, y).ToArgb <> Color.White.ToArgb Then tinta += 1
            Next
        Next
        Assert.True(tinta > 500, "plot area is blank: " & tinta)
    End Sub

    <Fact>
    Public Sub Alta_conductividad_tras_Hvorslev_ajusta_sin_teclear_Le()
        ' The user fits Hvorslev, then switches the same interpretation to high conductivity without
        ' typing Le: the fit starts from the Le the panel shows and gives a finite K.
        Dim inter As clsInterpretaSlug = Nothing
        Dim ensayo = TestNuevo(inter)
        inter.MODO = metodo_interpreta.Hvorslev
        funCalculos.LlamaCalculos(ensayo, inter, False, False, True, 50, 0.001F, 0.00001F, 0.5)
        inter.MODO = metodo_interpreta.AltaConduc
        Dim notas = funCalculos.LlamaCalculos(ensayo, inter, False, False, True, 50, 0.001F, 0.00001F, 0.5)
        Assert.NotEqual("", notas)
        Assert.DoesNotContain("NaN", notas)
        Assert.InRange(inter.nKK, 0.000001F, 0.01F)
    End Sub

End Class
