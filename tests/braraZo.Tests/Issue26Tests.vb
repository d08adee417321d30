Imports braraZo
Imports funGene

Public Class Issue26Tests
    ' fExisteArchi with the root as its callers give it (PathArchivo(), no trailing separator) finds a
    ' file in a folder below the root and one in the root itself, without opening the dialog.
    <Fact>
    Public Sub ExisteArchi_busca_bajo_la_raiz_sin_barra()
        Dim sRaiz = IO.Path.Combine(IO.Path.GetTempPath(), "braraZoIssue26", "proyecto")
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
