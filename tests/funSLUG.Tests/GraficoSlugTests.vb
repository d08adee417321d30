Imports funSLUG
Imports funSLUG.funDeclara
Imports funPibe.funDeclara

' funCalculos keeps the fit's variables in its module, so tests that run it must not run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The graph's title after a refit with another method, and the transmissivity that the
''' constant-head report prints.
''' </summary>
Public Class GraficoSlugTests

    Private Shared Function Ensayo(tipo As tipo_ensayo) As clsEnsayoSlug
        Dim e As New clsEnsayoSlug(New clsPozoEnsayo(Nothing))
        e.TipoEnsayo = tipo
        e.NivelIni = 10 : e.H0 = 1 : e.H = 10 : e.LW = 10
        e.RC = 0.05F : e.RW = 0.05F : e.LI = 2 : e.NUEMP = 100
        Return e
    End Function

    <Fact>
    Public Sub Refresco_tras_cambiar_de_metodo_titula_el_grafico_con_el_nuevo()
        ' As frmSlug.refrescaGrafico after a refit: the graph built for Bouwer-Rice is refreshed
        ' for Hvorslev and its title names Hvorslev.
        Dim e = Ensayo(tipo_ensayo.NivelVar)
        For t = 1 To 12
            e.AddMedida(New oMedida With {.Minu = t * 10, .Nivel = CSng(10 - Math.Exp(-t / 4.0)), .Util = True, .Observa = ""})
        Next
        Dim i As New clsInterpretaSlug(e) With {.MODO = metodo_interpreta.Bouwer, .FF = 4}
        Dim g = funSlug.creaGrafico(e, i, False)
        i.MODO = metodo_interpreta.Hvorslev
        Assert.True(funSlug.refrescaGrafico(e, i, g))
        Assert.EndsWith(EnumToString(metodo_interpreta.Hvorslev), g.TituloGrafico.Texto)
    End Sub

    <Fact>
    Public Sub Lefranc_imprime_la_T_que_guarda()
        ' K = Q / (F H0) and T = K LI: the report prints the T that the interpretation keeps.
        Dim e = Ensayo(tipo_ensayo.NivelCte)
        e.QQ = 0.0001F
        Dim i As New clsInterpretaSlug(e) With {.MODO = metodo_interpreta.Lefranc}
        Dim notas = funCalculos.LlamaCalculos(e, i, True, False, False, 50, 0.001F, 0.00001F, 0.5F)
        Assert.Contains(": " & funGene.CambiaComita2(Format(i.nTT, "0.000E-00")) & "}", notas)
    End Sub

End Class
