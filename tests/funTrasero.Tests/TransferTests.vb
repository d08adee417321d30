Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

Public Class TransferTests
    ' With calculations shown, a run on 9 months is refused ("por años completos"); a run on the whole five
    ' years then computes LLU and INF, and Aceptar is offered; once the calculations are hidden and shown again,
    ' Aceptar waits for a new run, since the host would drop the old one.
    <Fact>
    Public Sub TrasUnCalculoRechazadoCalculaElPeriodoCompleto()
        Dim lluvia = FormsOpenTests.LluviaMensual(), etp = FormsOpenTests.LluviaMensual()
        lluvia.TipoSerieTemporal = Tipo_Serie_Temporal.Precipitación
        etp.Nombre = "ETP" : etp.TipoSerieTemporal = Tipo_Serie_Temporal.Evapotranspiración
        Dim proyecto As New clsProyectoTrasero(lluvia, GetType(clsSerieDatosTempo).Assembly)
        proyecto.AddSerie(lluvia) : proyecto.AddSerie(etp)
        Dim valores As Single() = {0, 0, 0, 1, 1, 3, 1, 0, 0, 100, 20}
        Using f As New frmTransfer(30, proyecto, valores, New Single() {0, 1}, 100, 100, 0, 0.05, 10, 0) With {.ShowInTaskbar = False},
              cierraAvisos As New Timer With {.Interval = 300, .Enabled = True}
            AddHandler cierraAvisos.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(d) d.Modal).ToList().ForEach(Sub(d) d.Close())
            f.Show() : Application.DoEvents()
            FormsOpenTests.Busca(Of CheckBox)(f, "chkMostrar").Checked = True
            Dim desde = FormsOpenTests.Busca(Of DateTimePicker)(f, "DateTimePicker_1"), hasta = FormsOpenTests.Busca(Of DateTimePicker)(f, "DateTimePicker_2")
            desde.Value = #3/1/2001# : hasta.Value = #11/1/2001#
            FormsOpenTests.Busca(Of Button)(f, "btnRun_0").PerformClick()
            Assert.False(FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").Enabled)
            desde.Value = #1/1/2000# : hasta.Value = #12/1/2004#
            FormsOpenTests.Busca(Of Button)(f, "btnRun_0").PerformClick()
            Assert.True(FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").Enabled)
            FormsOpenTests.Busca(Of CheckBox)(f, "chkMostrar").Checked = False
            FormsOpenTests.Busca(Of CheckBox)(f, "chkMostrar").Checked = True
            Assert.False(FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").Enabled)
        End Using
    End Sub
End Class
