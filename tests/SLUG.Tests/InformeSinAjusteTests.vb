Imports System.Drawing
Imports System.Windows.Forms
Imports funSLUG
Imports funSLUG.funDeclara

Public Class InformeSinAjusteTests
    ' Informe on a constant-head test with Lefranc chosen and no fit: creaGrafico runs the calculation
    ' (Q and H0 still 0, so K is 0/0), then the test's panel lists the interpretation. Its K cell got
    ' "" from fFormatoLimitado ("Couldn't store <> in K Column") and the list was left empty.
    <Fact>
    Public Sub Informe_de_Lefranc_sin_ajuste_deja_la_interpretacion_en_la_lista()
        Dim elProyecto As New clsProyectoSlugTest(GetType(SLUG.frmSlug).Assembly)
        Dim ensayo As clsEnsayoSlug = CType(elProyecto.LosPozos(0), clsPozoEnsayo).LosEnsayos(0)
        ensayo.TipoEnsayo = tipo_ensayo.NivelCte
        ensayo.LI = 2 : ensayo.RW = 0.1F
        Dim inter As clsInterpretaSlug = ensayo.LasInterpretaciones(0)
        inter.MODO = metodo_interpreta.Lefranc
        ' As frmSlug.creaGrafico for an interpretation with neither data nor curve.
        funCalculos.LlamaCalculos(ensayo, inter, True, True, True, 50, 0.001F, 0.00001F, 0.5)

        Dim declara = GetType(SLUG.frmSlug).Assembly.GetType("SLUG.funDeclara")
        declara.GetField("fIni").SetValue(Nothing, #1/1/1950#)
        declara.GetField("fFin").SetValue(Nothing, Today.AddYears(1))
        Dim papa As New Form With {.IsMdiContainer = True}
        papa.Show()
        Dim f = CType(Activator.CreateInstance(GetType(SLUG.frmSlug).Assembly.GetType("SLUG.frmDatosEnsayo"), papa, 2, New Point(0, 0)), Form)
        f.Show()
        CType(f, funGene.funDeclara.IFormuChild).meteDatos(elProyecto)
        Dim grid = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
        Assert.Equal(1, grid.Rows.Count)
        papa.Dispose()
    End Sub
End Class
