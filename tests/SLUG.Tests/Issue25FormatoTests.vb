Imports funSLUG
Imports funSLUG.funDeclara

Public Class Issue25FormatoTests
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
End Class
