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

End Class
