Imports System.IO
Imports brimeTec
Imports funGene

Public Class ProyectoXmlTests
    ' A project saved under a file name that starts with a digit is read back from that file.
    <Fact>
    Public Sub ProjectSavedUnderANameStartingWithADigitIsReadBack()
        Dim sDir = ProyectoTests.DirNuevo()
        Dim ensamblado = GetType(ProyectoXmlTests).Assembly
        Dim proyecto As New clsProyectoMisSapos(ensamblado) With {.Nombre = "Cuenca"}
        proyecto.nuevoItem(New clsVista(proyecto), "Vista norte", True, 10, 20, 400, 300)
        ' The file name begins with digits and holds a space; the same clsArchivo is used for
        ' writing and reading.
        Dim fichero As New clsArchivo(Path.Combine(sDir, "2024 cuenca.mpr_xml"), "", "", "")
        Assert.True(proyecto.ficheroEscribe(fichero))

        Dim leido As New clsProyectoMisSapos(ensamblado)
        Dim bLeido As Boolean
        ' Reading runs inside Avisos, so any message box raised by ficheroLee is closed and
        ' recorded instead of blocking, and an empty list shows none appeared.
        Dim avisos = ProyectoTests.Avisos(Sub() bLeido = leido.ficheroLee(fichero))
        Assert.Empty(avisos)
        Assert.True(bLeido)
        Assert.Equal("Cuenca", leido.Nombre)
        ' ItemVista counts from 1.
        Assert.Equal("Vista norte", leido.ItemVista(1).Nombre)
    End Sub
End Class
