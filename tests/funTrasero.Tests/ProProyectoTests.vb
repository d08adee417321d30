Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

Public Class ProProyectoTests
    ' A monthly project turned yearly in its properties window keeps whole years: the dates set in the
    ' pickers are rounded with the time step chosen, the one stored with them.
    <Fact>
    Public Sub AlCambiarElPasoLasFechasSeRedondeanConElNuevo()
        Dim proyecto As New clsProyectoTrasero(FormsOpenTests.SerieMensual(), GetType(clsSerieDatosTempo).Assembly)
        Using f As New frmProProyecto(proyecto) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            FormsOpenTests.Busca(Of RadioButton)(f, "optTipoDat_3").Checked = True
            f.FechaInicio = #3/15/2000#
            f.FechaFinal = #10/20/2001#
            FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").PerformClick()
        End Using
        Assert.Equal(Tratamiento_Temporal.anual, proyecto.TratamientoTemporal)
        Assert.Equal({#1/1/2000#, #12/31/2001#}, {proyecto.FechaInicio, proyecto.FechaFinal})
    End Sub
End Class
