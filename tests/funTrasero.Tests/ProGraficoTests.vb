Imports funTrasero
Imports funTrasero.funDeclara

Public Class ProGraficoTests
    ' The properties window of a graph without dates (the XY graphs of the slug and pumping tests) loads
    ' without an error.
    <Fact>
    Public Sub PropiedadesDeUnGraficoXYCargan()
        Dim errores As New List(Of String)
        Dim anota As Threading.ThreadExceptionEventHandler = Sub(o, e) errores.Add(e.Exception.ToString)
        AddHandler Windows.Forms.Application.ThreadException, anota
        Try
            Using f As New frmProGrafico(New clsGrafico With {.TipoDeSeries = Tipo_Serie.XY, .Lienzo = New Windows.Forms.PictureBox With {.Width = 800, .Height = 500}})
                f.Show() : Windows.Forms.Application.DoEvents()
            End Using
        Finally
            RemoveHandler Windows.Forms.Application.ThreadException, anota
        End Try
        Assert.True(errores.Count = 0, String.Join(" | ", errores))
    End Sub
End Class
