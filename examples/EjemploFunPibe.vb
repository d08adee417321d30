' 008_funPibe: a step-drawdown test of three steps: its characteristic curve (frmCurvaCarac: "Escalones desde las medidas" reads the steps from the readings, "Calcular" fits s = A·Q + B·Q^N) and its interpretation window (frmGraficoPibe).
Imports funPibe

Module EjemploFunPibe
    Sub Ejecuta()
        Dim oEnsayo As New clsEnsayoBombeo(Nothing) With {.FechaInicio = New Date(2024, 3, 12, 9, 0, 0)}
        Dim aCaudal() As Single = {5, 10, 15}
        For i As Integer = 0 To 2
            oEnsayo.aBombeo.Add(New funGene.funDeclara.vDatos With {.nDesde = 60 * i, .nHasta = 60 * (i + 1), .nDatoS = aCaudal(i), .bUtil = True})
        Next
        Dim oPozo As clsPuntoObserva = oEnsayo.PozoBombeo
        oPozo.HayMedidas = True
        oPozo.LasMedidas = New ArrayList
        For t As Integer = 0 To 180 Step 10
            Dim q As Single = aCaudal(Math.Min(2, Math.Max(0, (t - 1) \ 60)))
            Dim s As Single = If(t = 0, 0, CSng(0.1 * q + 0.004 * q ^ 2))
            oPozo.LasMedidas.Add(New oMedida With {.Minu = t, .Nivel = 20 + s, .Util = True, .Observa = ""})
        Next
        Dim oInter As New clsInterpreta(oEnsayo) With {.PuntoObserva = oPozo}
        Using oCurva As New frmCurvaCarac(oEnsayo, oInter, True)
            oCurva.ShowDialog()
        End Using
        Console.WriteLine(String.Format("Curva característica: A = {0}  B = {1}  N = {2}", oEnsayo.nAACc, oEnsayo.nBBCc, oEnsayo.nNNCc))
        Using oGrafico As New frmGraficoPibe(creaGrafico(oEnsayo, oInter, True), False, oInter)
            oGrafico.ShowDialog()
        End Using
    End Sub
End Module
