Imports braraZo
Imports funGene

Public Class BuscaArchivoTests
    ' A file moved into a subfolder of its own folder is found there, without asking the user.
    <Fact>
    Public Sub SeBuscaBajoLaCarpetaDelArchivo()
        Dim sCarpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), "braraZoBusca")
        IO.Directory.CreateDirectory(IO.Path.Combine(sCarpeta, "sub"))
        IO.File.WriteAllText(IO.Path.Combine(sCarpeta, "sub", "perdido22.txt"), "")
        Dim oArchi As New clsArchivo(IO.Path.Combine(sCarpeta, "perdido22.txt"))
        ' Should the search miss, the dialog that asks for the file is cancelled.
        Dim t As New Timer With {.Interval = 1000}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               CType(Application.OpenForms(0).Controls.Find("BAceptar_0", True)(0), Button).PerformClick()
                           End Sub
        t.Start()
        Assert.Equal(2, CInt(fExisteArchi(oArchi)))
        t.Dispose()
        Assert.Equal(IO.Path.Combine(sCarpeta, "sub", "perdido22.txt"), oArchi.NombreCompleto)
    End Sub

    ' fExisteArchi with the root as its callers give it (PathArchivo(), no trailing separator) finds a
    ' file in a folder below the root and one in the root itself, without opening the dialog.
    <Fact>
    Public Sub ExisteArchi_busca_bajo_la_raiz_sin_barra()
        Dim sRaiz = IO.Path.Combine(IO.Path.GetTempPath(), "braraZoRaiz", "proyecto")
        IO.Directory.CreateDirectory(IO.Path.Combine(sRaiz, "capas"))
        IO.File.WriteAllText(IO.Path.Combine(sRaiz, "capas", "rios.shp"), "")
        IO.File.WriteAllText(IO.Path.Combine(sRaiz, "pozos.shp"), "")
        ' Were the dialog to open, Cancelar closes it (result 0).
        Dim t As New Timer With {.Interval = 500}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.OfType(Of frmArchivo)().ToList()
                                   CType(f.Controls.Find("BAceptar_0", True)(0), Button).PerformClick()
                               Next
                           End Sub
        t.Start()
        For Each sNombre In {IO.Path.Combine("capas", "rios.shp"), "pozos.shp"}
            Dim oArchivo As New clsArchivo(IO.Path.Combine(IO.Path.GetTempPath(), "otroEquipo", IO.Path.GetFileName(sNombre)))
            Assert.Equal(2, CInt(fExisteArchi(oArchivo, sRaiz)))
            Assert.Equal(IO.Path.Combine(sRaiz, sNombre), oArchivo.NombreCompleto)
        Next
        t.Dispose()
    End Sub
End Class
