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
End Class
