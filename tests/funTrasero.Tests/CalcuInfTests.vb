Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

Public Class CalcuInfTests
    ' A period of 7 months is refused ("por años completos"); corrected to 2000-2003, Aceptar takes it and the
    ' series comes back cut to it.
    <Fact>
    Public Sub TrasUnPeriodoRechazadoAceptaElCorregido()
        Dim lluvia = FormsOpenTests.LluviaMensual()
        Dim proyecto As New clsProyectoTrasero(lluvia, GetType(clsSerieDatosTempo).Assembly)
        proyecto.AddSerie(lluvia)
        Using f As New frmCalcuINF(proyecto, New ArrayList From {lluvia}, lluvia, 10) With {.ShowInTaskbar = False}
            Assert.NotEqual(DialogResult.OK, FormsOpenTests.AceptaDosPeriodos(f, #6/1/2000#, #12/1/2000#, #1/1/2000#, #12/1/2003#))
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal(#12/31/2003#, f.SerieP.FechaFinal)
        End Using
    End Sub
End Class
