Imports System.Windows.Forms
Imports funPibe

Public Class CurvaCaracTests
    ' A three-step test (5, 10 and 15 l/s for an hour each, drawdown s = 0,1·Q + 0,004·Q²): the
    ' steps read from the readings, Calcular and Aceptar hand the fitted curve back to the test.
    <Fact>
    Public Sub CurvaCaracDesdeLasMedidasDevuelveLaCurvaAjustada()
        Dim oEnsayo = ensayoConEscalones(60, 5, 120, 10, 180, 15)
        Dim oPozo As clsPuntoObserva = oEnsayo.PozoBombeo
        oPozo.HayMedidas = True
        oPozo.LasMedidas = New ArrayList
        For t As Integer = 0 To 180 Step 10
            Dim q As Single = oEnsayo.asignaCaudal(t)
            oPozo.LasMedidas.Add(medida(t, If(t = 0, 20, CSng(20 + 0.1 * q + 0.004 * q ^ 2))))
        Next
        Using f As New frmCurvaCarac(oEnsayo, New clsInterpreta(oEnsayo) With {.PuntoObserva = oPozo}, False) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            CType(f.Controls.Find("cmdAccion_3", True)(0), Button).PerformClick()
            CType(f.Controls.Find("cmdAccion_2", True)(0), Button).PerformClick()
            CType(f.Controls.Find("BAceptar_1", True)(0), Button).PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal({5.0F, 10, 15}, oPozo.aCauDes.Select(Function(v) v.nDesde))
            Assert.Equal(0.1F, oEnsayo.nAACc, 4)
            Assert.Equal(0.004F, oEnsayo.nBBCc, 4)
            Assert.Equal(2.0F, oEnsayo.nNNCc, 2)
        End Using
    End Sub
End Class
