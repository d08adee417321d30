Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

Public Class CalcuEtpTests
    ' Hargreaves with the maximum series missing June 2003: 2003-2004 is refused; corrected to 2000-2002, Aceptar takes
    ' it and the minimum series comes back starting with it.
    <Fact>
    Public Sub TrasUnPeriodoRechazadoAceptaElCorregido()
        Dim tmin = FormsOpenTests.LluviaMensual(), tmax = FormsOpenTests.LluviaMensual()
        tmax(42) = tmax.ValorNulo
        Dim proyecto As New clsProyectoTrasero(tmin, GetType(clsSerieDatosTempo).Assembly)
        proyecto.AddSerie(tmin)
        Using f As New frmCalcuETP(proyecto, New ArrayList From {tmin, tmax}, tmin, False, New List(Of clsSerieDatosTempo)) With {.ShowInTaskbar = False}
            Assert.NotEqual(DialogResult.OK, FormsOpenTests.AceptaDosPeriodos(f, #1/1/2003#, #12/1/2004#, #1/1/2000#, #12/1/2002#,
                Sub()
                    FormsOpenTests.Busca(Of RadioButton)(f, "optMetodo_2").PerformClick()
                    FormsOpenTests.Busca(Of ComboBox)(f, "cmb_2").SelectedIndex = 1
                End Sub))
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal(#1/1/2000#, f.SerieTmin.FechaInicio)
        End Using
    End Sub
End Class
