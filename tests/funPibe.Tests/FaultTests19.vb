Imports System.Windows.Forms
Imports funPibe

Public Class FaultTests19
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
End Class
