Imports System.Windows.Forms
Imports funTrasero
Imports funTrasero.funDeclara

Public Class ProSerieTests
    ' A new series made yearly in its properties window starts and ends on whole years of the step chosen.
    <Fact>
    Public Sub LaSerieNuevaTomaLasFechasRedondeadasConElPasoElegido()
        Using f As New frmProSerie(FormsOpenTests.SerieMensual(), Nothing, True) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            FormsOpenTests.Busca(Of RadioButton)(f, "optTipoDat_3").Checked = True
            ' Worked case: a start of 15/03/2000 should round down to 1/1/2000, and an end of
            ' 20/10/2001 should round out to 31/12/2001, the last day of its year.
            FormsOpenTests.Busca(Of DateTimePicker)(f, "DateTimePicker_1").Value = #3/15/2000#
            FormsOpenTests.Busca(Of DateTimePicker)(f, "DateTimePicker_2").Value = #10/20/2001#
            FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").PerformClick()
            ' This is checked before the series' fields, so a refused Aceptar fails here rather
            ' than showing up as wrong dates.
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal(Tratamiento_Temporal.anual, f.MiSerie.TratamientoTemporal)
            Assert.Equal({#1/1/2000#, #12/31/2001#}, {f.MiSerie.FechaInicio, f.MiSerie.FechaFinal})
        End Using
    End Sub
End Class
