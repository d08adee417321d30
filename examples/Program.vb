' Runs the example of the library part named on the command line: mono Examples.exe <part>
Module Program
    Sub Main(args() As String)
        ' Visual styles are enabled before any example creates a form.
        Application.EnableVisualStyles()
        ' With no argument the text is empty, which falls through to Case Else and prints the
        ' usage line.
        Dim sParte As String = If(args.Length > 0, args(0), "")
        ' Each name runs exactly one example; any other text prints the usage line.
        Select Case sParte
            Case "funGene" : EjemploFunGene.Ejecuta()
            Case "funGDI" : EjemploFunGDI.Ejecuta()
            Case "braraZo" : EjemploBraraZo.Ejecuta()
            Case "funHidro" : EjemploFunHidro.Ejecuta()
            Case "funTrasero" : EjemploFunTrasero.Ejecuta()
            Case "belroNor" : EjemploBelroNor.Ejecuta()
            Case "brimeTec" : EjemploBrimeTec.Ejecuta()
            Case "funPibe" : EjemploFunPibe.Ejecuta()
            Case "ralnoNor" : EjemploRalnoNor.Ejecuta()
            Case "funCroquis" : EjemploFunCroquis.Ejecuta()
            Case "funSLUG" : EjemploFunSLUG.Ejecuta()
            Case "funSuiteCH" : EjemploFunSuiteCH.Ejecuta()
            Case Else
                Console.WriteLine("Uso: mono Examples.exe <parte>  (funGene, funGDI, braraZo, funHidro, funTrasero, belroNor, brimeTec, funPibe, ralnoNor, funCroquis, funSLUG, funSuiteCH)")
        End Select
    End Sub
End Module
