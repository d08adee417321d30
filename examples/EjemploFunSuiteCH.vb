' 011_funSuiteCH: the suite's variables loaded (cargaVariables) and a characteristic curve s = A·Q + B·Q^N fitted to four steps.
Imports funSuiteCH

Module EjemploFunSuiteCH
    Sub Ejecuta()
        funDeclara.cargaVariables()
        Console.WriteLine("Variables cargadas: " & funDeclara.EstoyIniciada & ", " & funDeclara.aMisColores.Length & " colores; idioma " & funDeclara.idiomaSuite)
        Dim aEscalones As New List(Of funGene.funDeclara.vDatos)
        For Each q As Single In {2, 4, 6, 8}
            aEscalones.Add(New funGene.funDeclara.vDatos With {.nDesde = q, .nHasta = CSng(0.5 * q + 0.02 * q ^ 2)})
        Next
        Dim nA, nB, nN As Single
        Console.WriteLine(funCalculos.curvaCaract(False, aEscalones, nA, nB, nN))
        Console.WriteLine(String.Format("A = {0:0.0000}  B = {1:0.0000}  N = {2:0.00}", nA, nB, nN))
    End Sub
End Module
