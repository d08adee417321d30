Imports funSLUG
Imports funSLUG.funDeclara
Imports funPibe.funDeclara

''' <summary>
''' Each method of funCalculos.LlamaCalculos on measurements whose answer is known: levels built from
''' the method's published solution for a chosen K (or T), then fitted back.
''' Well: rc = rw = 0.05 m, screen LI = 2 m, water column H = LW = 10 m, H0 = 1 m, levels below 10 m.
''' </summary>
Public Class funCalculosTests

    Private Shared Function Ensayo(tipo As tipo_ensayo, t() As Double, hH0() As Double) As clsEnsayoSlug
        Dim e As New clsEnsayoSlug(Nothing)
        e.TipoEnsayo = tipo
        e.NivelIni = 10 : e.H0 = 1 : e.H = 10 : e.LW = 10
        e.RC = 0.05F : e.RW = 0.05F : e.LI = 2 : e.NUEMP = 100
        For i = 0 To t.Length - 1
            Dim m As oMedida
            m.Minu = CSng(t(i)) : m.Nivel = CSng(10 - hH0(i)) : m.Util = True : m.Observa = ""
            e.AddMedida(m)
        Next
        Return e
    End Function

    Private Shared Function Ajusta(e As clsEnsayoSlug, modo As metodo_interpreta) As clsInterpretaSlug
        Dim i As New clsInterpretaSlug(e)
        i.MODO = modo : i.FF = 4 : i.TMAX = 0 : i.NCAM = 0
        Return i
    End Function

    Private Shared Function Corre(e As clsEnsayoSlug, i As clsInterpretaSlug, Optional simula As Boolean = False) As String
        Return funCalculos.LlamaCalculos(e, i, True, simula, False, 50, 0.001F, 0.00001F, 0.5F)
    End Function

    Private Shared Function Exponencial(a As Double, t() As Double) As Double()
        Return t.Select(Function(x) Math.Exp(-a * x)).ToArray()
    End Function

    Private Shared ReadOnly Tiempos As Double() = {10, 30, 60, 100, 150, 200, 300, 400}

    <Fact>
    Public Sub Hvorslev_da_la_K_de_un_descenso_exponencial()
        ' h/H0 = exp(-K F t / (pi rc^2)), F = 2 pi LI / ln(LI/rw) (shape factor 4).
        Dim K = 0.00001, F = 2 * Math.PI * 2 / Math.Log(2 / 0.05)
        Dim e = Ensayo(tipo_ensayo.NivelVar, Tiempos, Exponencial(K * F / (Math.PI * 0.05 ^ 2), Tiempos))
        Dim i = Ajusta(e, metodo_interpreta.Hvorslev)
        Assert.NotEqual("", Corre(e, i))
        Assert.InRange(i.nKK / K, 0.99, 1.01)
        Assert.InRange(i.BB, 0.99, 1.01)
    End Sub

    <Fact>
    Public Sub BouwerRice_recupera_la_K_de_su_propia_curva()
        ' The curve that Bouwer-Rice simulates for K is fitted back to the same K.
        Dim K = 0.00001
        Dim e = Ensayo(tipo_ensayo.NivelVar, {}, {})
        Dim s = Ajusta(e, metodo_interpreta.Bouwer)
        s.nKK = CSng(K) : s.BB = 1 : s.TMAX = 600 : s.NCAM = 12
        Corre(e, s, True)
        Dim n = s.SerieCurvaSimulada.NumeroDatos
        Assert.True(n > 2)
        Dim t = Enumerable.Range(2, n - 1).Select(Function(j) CDbl(s.SerieCurvaSimulada.valor(j).X)).ToArray()
        Dim h = Enumerable.Range(2, n - 1).Select(Function(j) CDbl(s.SerieCurvaSimulada.valor(j).Y)).ToArray()
        Assert.True(h.Last() < 0.9 And h.Last() > 0.01)
        Dim e2 = Ensayo(tipo_ensayo.NivelVar, t, h)
        Dim i = Ajusta(e2, metodo_interpreta.Bouwer)
        Assert.NotEqual("", Corre(e2, i))
        Assert.InRange(i.nKK / K, 0.98, 1.02)
    End Sub

    <Fact>
    Public Sub Cooper_da_la_T_de_la_curva_tipo_publicada()
        ' Cooper-Bredehoeft-Papadopulos, alpha = 1E-3: h/H0 at beta = T t / rc^2. T = 1E-4 m2/s
        ' and rc = 0.05 m make t = 25 beta seconds. S is held at 1E-3 and T is fitted from 5E-5.
        Dim beta = {0.01, 0.1, 0.31623, 1, 1.77828, 3.16228, 5.62341, 10}
        Dim hH0 = {0.985374, 0.918513, 0.805559, 0.572911, 0.41069, 0.246345, 0.118575, 0.0482157}
        Dim e = Ensayo(tipo_ensayo.NivelVar, beta.Select(Function(b) 25 * b).ToArray(), hH0)
        Dim i = Ajusta(e, metodo_interpreta.Cooper)
        i.nTT = 0.00005F : i.nSS = 0.001F : i.bFijo(2) = True
        Assert.NotEqual("", Corre(e, i))
        Assert.InRange(i.nTT / 0.0001, 0.95, 1.05)
    End Sub

    <Fact>
    Public Sub AltaConductividad_da_la_K_de_una_oscilacion_amortiguada()
        ' h/H0 = exp(-CD tau/2) (cos(w tau) + CD/(2w) sin(w tau)), tau = t sqrt(g/Le),
        ' w = sqrt(1 - CD^2/4), CD = sqrt(g/Le) rc^2 asinh(LI/(2rw)) / (2 LI K) (confined aquifer).
        ' Le = 5 m is held; K is fitted from half its value.
        Dim K = 0.005, Le = 5.0, g = 9.807
        Dim CD = Math.Sqrt(9.81 / Le) * 0.05 ^ 2 * Math.Log(20 + Math.Sqrt(401)) / (2 * 2 * K)
        Dim w = Math.Sqrt(1 - CD * CD / 4)
        Dim t = Enumerable.Range(1, 20).Select(Function(j) j * 0.5).ToArray()
        Dim h = t.Select(Function(x) x * Math.Sqrt(g / Le)).Select(Function(u) Math.Exp(-CD * u / 2) * (Math.Cos(w * u) + CD / (2 * w) * Math.Sin(w * u))).ToArray()
        Dim e = Ensayo(tipo_ensayo.NivelVar, t, h)
        e.bSoyLibre = False
        Dim i = Ajusta(e, metodo_interpreta.AltaConduc)
        i.nKK = CSng(K / 2) : i.LE = CSng(Le) : i.bFijo(4) = True
        Assert.NotEqual("", Corre(e, i))
        Assert.InRange(i.nKK / K, 0.97, 1.03)
    End Sub

    <Theory>
    <InlineData(metodo_interpreta.Lefranc, 2.0)>
    <InlineData(metodo_interpreta.GilgGavard, 8.0)>
    Public Sub CargaConstante_da_K_igual_a_Q_entre_F_por_H0(modo As metodo_interpreta, LI As Double)
        ' K = Q / (F H0); Lefranc F = 2 pi LI / asinh(LI / (2 rw)), Gilg-Gavard (LI > 6 m)
        ' F = 1.032 LI + 30 D, D = 2 rw. Only these two methods run on constant-head tests.
        Dim K = 0.00001
        Dim F = If(modo = metodo_interpreta.Lefranc, 2 * Math.PI * LI / Math.Log(LI / 0.1 + Math.Sqrt(1 + (LI / 0.1) ^ 2)), 1.032 * LI + 30 * 0.1)
        Dim e = Ensayo(tipo_ensayo.NivelCte, {}, {})
        e.LI = CSng(LI) : e.QQ = CSng(K * F * 1)
        Dim i = Ajusta(e, modo)
        Assert.NotEqual("", Corre(e, i))
        Assert.InRange(i.nKK / K, 0.999, 1.001)
        Assert.InRange(i.nTT / (K * LI), 0.999, 1.001)
    End Sub

End Class
