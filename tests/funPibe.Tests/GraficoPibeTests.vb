Imports System.Windows.Forms
Imports funPibe

Public Class GraficoPibeTests
    ' The interpretation window of a pumping well with a simulated curve opens with its left pane
    ' shown (the series check boxes, as the Ver menu check says) and its parameter rows laid out
    ' inside the parameter panel, each control inside its row.
    <Fact>
    Public Sub GraficoPibeMuestraSeriesYFilasDeParametros()
        Dim oEnsayo = ensayoConEscalones(60, 5, 120, 10)
        Dim oPozo As clsPuntoObserva = oEnsayo.PozoBombeo
        oPozo.HayMedidas = True
        oPozo.LasMedidas = New ArrayList From {medida(0, 20), medida(30, 20.5F), medida(60, 20.6F), medida(90, 21.4F), medida(120, 21.5F)}
        Dim oInter As New clsInterpreta(oEnsayo) With {.PuntoObserva = oPozo}
        oInter.cargaSerieCurvaSimulada(New Single() {10, 20, 40, 60, 80, 100, 120}, New Single() {0.4, 0.5, 0.55, 0.6, 1.3, 1.4, 1.5})
        Using f As New frmGraficoPibe(creaGrafico(oEnsayo, oInter, True), False, oInter)
            f.Show()
            Application.DoEvents()
            Dim fondo = f.Controls.Find("picFondo_0", True)(0)
            Assert.True(fondo.Visible)
            Assert.True(f.Controls.Find("picLeyenda", True)(0).Controls.OfType(Of CheckBox).Any(Function(c) c.Visible))
            Dim panPar = f.Controls.Find("panPar", True)(0)
            Assert.True(panPar.Visible)
            For Each fila As Control In panPar.Controls
                If Not fila.Visible Then Continue For
                Assert.True(panPar.ClientRectangle.Contains(fila.Bounds), fila.Name)
                For Each c As Control In fila.Controls
                    Assert.True(fila.ClientRectangle.Contains(c.Bounds), c.Name)
                Next
            Next
        End Using
    End Sub

    ' The interpretation window of a step-drawdown test opens from Instance, loads without error
    ' and lists one check per series in its legend.
    <Fact>
    Public Sub GraficoPibeSeAbreConSuLeyenda()
        Dim oEnsayo = ensayoConEscalones(60, 5, 120, 8)
        Dim oPunto As New clsPuntoObserva(oEnsayo) With {.HayMedidas = True}
        oPunto.LasMedidas = New ArrayList From {medida(0, 10), medida(30, 11), medida(60, 11.5F), medida(90, 13), medida(120, 13.4F)}
        Dim oInter As New clsInterpreta(oEnsayo) With {.PuntoObserva = oPunto}
        Dim elGrafico = creaGrafico(oEnsayo, oInter, True)
        Dim errores As New List(Of String)
        Dim anota As Threading.ThreadExceptionEventHandler = Sub(o, e) errores.Add(e.Exception.Message)
        AddHandler Application.ThreadException, anota
        Try
            Using f = frmGraficoPibe.Instance(elGrafico, oInter)
                f.Show()
                Application.DoEvents()
                Assert.Empty(errores)
                Assert.True(f.Visible)
                Dim leyenda = f.Controls.Find("picLeyenda", True)(0)
                Assert.Equal(elGrafico.Count, leyenda.Controls.OfType(Of CheckBox).Count)
            End Using
        Finally
            RemoveHandler Application.ThreadException, anota
        End Try
    End Sub

    ' A piezometer's readings picked by a drag over the whole chart in Seleccionar mode: Aceptar applies
    ' the box as shown. All in use, it comes ticked and they stay in use; unticked, they are left out.
    <Fact>
    Public Sub PuntosElegidosSiguenLaCasilla()
        Dim oEnsayo = ensayoConEscalones(60, 5, 120, 10, 180, 15, 600, 20)
        Dim oPiezo As New clsPuntoObserva(oEnsayo) With {.HayMedidas = True}
        oPiezo.LasMedidas = New ArrayList
        For Each nMinu As Single In {0, 10, 30, 60, 90, 120, 150, 180, 300, 600}
            oPiezo.LasMedidas.Add(medida(nMinu, 18.4F + nMinu / 250))
        Next
        Dim oInter As New clsInterpreta(oEnsayo) With {.PuntoObserva = oPiezo}
        Using f As New frmGraficoPibe(creaGrafico(oEnsayo, oInter, True), False, oInter)
            f.Show() : Application.DoEvents()
            Dim mapa = f.Controls.Find("picMapa", True)(0)
            Dim casilla = CType(f.Controls.Find("chkPuntos", True)(0), CheckBox)
            For Each bUsada In {True, False}
                raton(mapa, "MouseDown", MouseButtons.Left, Drawing.Point.Empty)
                raton(mapa, "MouseUp", MouseButtons.Left, New Drawing.Point(mapa.Width, mapa.Height))
                Assert.True(casilla.Checked)
                casilla.Checked = bUsada
                CType(f.Controls.Find("cmdOK_1", True)(0), Button).PerformClick()
                Assert.All(oPiezo.LasMedidas.Cast(Of oMedida).Skip(1), Sub(m) Assert.Equal(bUsada, m.Util))
            Next
        End Using
    End Sub
End Class
