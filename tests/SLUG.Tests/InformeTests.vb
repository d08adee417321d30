Imports funSLUG
Imports funSLUG.funDeclara

Public Class InformeTests
    ' The report of an interpretation as Informe writes it through the Word stand-in (a text file
    ' in the documents folder, read and deleted here).
    Friend Shared Function TextoDelInforme(ByVal inter As clsInterpretaSlug) As String
        Dim sDocs = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Dim antes = Now.AddSeconds(-1)
        funSalidas.imprimeFicha(0, New funGene.clsArchivo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Datos", "Manual_SlugIn.pdf"), "", "", ""), "", inter, Nothing, Nothing)
        Dim informe = New IO.DirectoryInfo(sDocs).GetFiles("Document*.txt").Where(Function(f) f.LastWriteTime >= antes).OrderBy(Function(f) f.LastWriteTime).Last()
        Dim sTexto = IO.File.ReadAllText(informe.FullName)
        informe.Delete()
        Return sTexto
    End Function

    ' The Word report of a Hvorslev interpretation, as Informe writes it through the stand-in: the intercept B
    ' goes under its label "Punto de corte en H/H0" (it printed Le there, and B under Le's label).
    <Fact>
    Public Sub Informe_pone_B_bajo_su_rotulo()
        Dim elProyecto As New clsProyectoSlugTest(GetType(SLUG.frmSlug).Assembly)
        Dim inter As clsInterpretaSlug = CType(elProyecto.LosPozos(0), clsPozoEnsayo).LosEnsayos(0).LasInterpretaciones(0)
        inter.MODO = metodo_interpreta.Hvorslev : inter.BB = 0.75F : inter.LE = 0.25F
        Dim sTexto = TextoDelInforme(inter)
        Assert.Contains("Punto de corte en H/H0" & vbTab & funGene.fFormatoLimitado(0.75F, 5), sTexto)
    End Sub

    ' The Word report writes each reading's time as the measurements panel shows it (5, 120, 100,02),
    ' not cut to two significant digits (5,0, 1,2E+02, 1,0E+02).
    <Fact>
    Public Sub Informe_escribe_los_tiempos_como_el_panel()
        Dim elProyecto As New clsProyectoSlugTest(GetType(SLUG.frmSlug).Assembly)
        Dim ensayo As clsEnsayoSlug = CType(elProyecto.LosPozos(0), clsPozoEnsayo).LosEnsayos(0)
        ensayo.TipoEnsayo = tipo_ensayo.NivelVar
        ensayo.decimales_tiempo = 2
        ensayo.LasMedidas.Clear()
        For Each t In {500, 12000, 10002}
            ensayo.AddMedida(New funPibe.funDeclara.oMedida With {.Minu = t, .Nivel = 9.5F, .Util = True, .Observa = ""})
        Next
        Dim inter As clsInterpretaSlug = ensayo.LasInterpretaciones(0)
        inter.MODO = metodo_interpreta.Hvorslev
        Dim sTexto = InformeTests.TextoDelInforme(inter)
        For Each sTiempo In {"5", "120", funGene.CambiaComita2(100.02F.ToString)}
            Assert.Contains(vbLf & sTiempo & vbTab & funGene.CambiaComita2(9.5F.ToString), sTexto)
        Next
    End Sub

    ' The test's remarks are written to the report line by line, the last one too when it holds a
    ' single character.
    <Fact>
    Public Sub Informe_escribe_la_ultima_linea_corta_de_las_observaciones()
        Dim elProyecto As New clsProyectoSlugTest(GetType(SLUG.frmSlug).Assembly)
        Dim ensayo As clsEnsayoSlug = CType(elProyecto.LosPozos(0), clsPozoEnsayo).LosEnsayos(0)
        ensayo.sObserva = "Nivel estable" & vbCrLf & "Z"
        Dim inter As clsInterpretaSlug = ensayo.LasInterpretaciones(0)
        inter.MODO = metodo_interpreta.Hvorslev
        Dim sTexto = InformeTests.TextoDelInforme(inter)
        Assert.Contains("Nivel estable" & Environment.NewLine & "Z" & Environment.NewLine, sTexto)
    End Sub
End Class
