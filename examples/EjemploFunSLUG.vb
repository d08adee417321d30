' 010_funSLUG: a variable-head slug test fitted with Hvorslev (funCalculos.LlamaCalculos), its notes printed and its graph shown in frmGraficoSlug.
Imports funSLUG
Imports funSLUG.funDeclara

Module EjemploFunSLUG
    Sub Ejecuta()
        Dim oProyecto As New clsProyectoSlugTest(GetType(EjemploFunSLUG).Assembly)
        Dim oEnsayo As clsEnsayoSlug = CType(oProyecto.LosPozos(0), clsPozoEnsayo).LosEnsayos(0)
        oEnsayo.TipoEnsayo = tipo_ensayo.NivelVar
        oEnsayo.NivelIni = 10 : oEnsayo.H0 = 0.5 : oEnsayo.H = 10 : oEnsayo.LW = 5
        oEnsayo.RC = 0.05F : oEnsayo.RW = 0.1F : oEnsayo.LI = 2
        For t As Integer = 1 To 12
            oEnsayo.AddMedida(New funPibe.funDeclara.oMedida With {.Minu = t, .Nivel = CSng(10 - 0.5 * Math.Exp(-t / 4.0)), .Util = True, .Observa = ""})
        Next
        Dim oInter As clsInterpretaSlug = oEnsayo.LasInterpretaciones(0)
        oInter.MODO = metodo_interpreta.Hvorslev : oInter.FF = 4
        ' The notes come as RTF, as the notes window shows them: their text is printed.
        Using oNotas As New Windows.Forms.RichTextBox With {.Rtf = funCalculos.LlamaCalculos(oEnsayo, oInter, False, False, True, 50, 0.001F, 0.00001F, 0.5F)}
            Console.WriteLine(oNotas.Text)
        End Using
        Console.WriteLine("K = " & oInter.nKK & " m/s")
        Dim oGrafico As funTrasero.clsGrafico = funSlug.creaGrafico(oEnsayo, oInter, False)
        frmGraficoSlug.Instance(oGrafico, oInter).ShowDialog()
    End Sub
End Module
