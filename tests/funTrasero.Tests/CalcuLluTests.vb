Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

Public Class CalcuLluTests
    ' A period of 9 months is refused ("por años completos"); corrected to 2001-2002, Aceptar takes it and the
    ' rain series comes back cut to it.
    <Fact>
    Public Sub TrasUnPeriodoRechazadoAceptaElCorregido()
        Dim lluvia = FormsOpenTests.LluviaMensual(), etp = FormsOpenTests.LluviaMensual()
        Dim proyecto As New clsProyectoTrasero(lluvia, GetType(clsSerieDatosTempo).Assembly)
        proyecto.AddSerie(lluvia)
        Using f As New frmCalcuLLU(proyecto, New ArrayList From {lluvia}, lluvia, New ArrayList From {etp}, etp) With {.ShowInTaskbar = False}
            Assert.NotEqual(DialogResult.OK, FormsOpenTests.AceptaDosPeriodos(f, #3/1/2001#, #11/1/2001#, #1/1/2001#, #12/1/2002#))
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal(#1/1/2001#, f.SerieP.FechaInicio)
            Assert.Equal(#12/31/2002#, f.SerieP.FechaFinal)
        End Using
    End Sub
End Class
