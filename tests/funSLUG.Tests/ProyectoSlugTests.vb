Imports funSLUG

''' <summary>
''' A slug-test project written to its .pst file and opened again, as Guardar and Abrir do.
''' </summary>
Public Class ProyectoSlugTests

    ' Texts with "&" and "<" (the project's name and company, its first test's name) come back as
    ' they were saved.
    <Fact>
    Public Sub Guardado_y_abierto_conserva_los_textos_con_ampersand()
        Dim proyecto As New clsProyectoSlugTest With {.Nombre = "Pérez & Hijos", .sEmpresa = "Riegos <Sur>"}
        proyecto.LosPozos(0).LosEnsayos(0).Nombre = "Ensayo A & B"
        Dim archivo As New funGene.clsArchivo(IO.Path.Combine(IO.Path.GetTempPath(), "Pérez & Hijos.pst"))
        Assert.True(proyecto.ficheroEscribe(archivo))
        Dim leido As New clsProyectoSlugTest(archivo, Nothing)
        Assert.Equal({"Pérez & Hijos", "Riegos <Sur>", "Ensayo A & B"}, {leido.Nombre, leido.sEmpresa, leido.LosPozos(0).LosEnsayos(0).Nombre})
    End Sub

    ' The dates are written day first and read day first, also where the culture puts the month first.
    <Fact>
    Public Sub Guardado_en_espanol_y_abierto_en_ingles_conserva_la_fecha()
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
            Dim proyecto As New clsProyectoSlugTest With {.FechaCreacion = New Date(2024, 3, 5), .Fecha = New Date(2024, 3, 5)}
            Dim archivo As New funGene.clsArchivo(IO.Path.Combine(IO.Path.GetTempPath(), "fechas.pst"))
            Assert.True(proyecto.ficheroEscribe(archivo))
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
            Assert.Equal(New Date(2024, 3, 5), New clsProyectoSlugTest(archivo, Nothing).FechaCreacion)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

End Class
