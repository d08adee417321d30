Imports funGene

Public Class UltimosAccesosTests
    ' Four projects opened in turn with room for three: the oldest goes, the newest is last.
    <Fact>
    Public Sub ListaGuardaLosUltimosEnOrden()
        Const sProducto As String = "funGeneTestUltimos"
        ' The list lives under this per-product key of the current user's registry. The test
        ' creates its List subkey first and deletes the whole tree in Finally, so no run leaves
        ' entries behind.
        Dim sClave As String = "Software\Obterio\" & sProducto
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sClave & "\List").Close()
        Try
            Dim aProyectos = Enumerable.Range(1, 4).Select(Function(i) IO.Path.Combine(IO.Path.GetTempPath(), "funGeneP" & i & ".mpr")).ToArray
            For Each sProyecto As String In aProyectos
                IO.File.WriteAllText(sProyecto, "")
                Assert.True(EscribeUltimoAcceso(sProducto, sProyecto, 3))
            Next
            ' With room for 3, the fourth write pushes out P1, leaving P2, P3 and P4 in that
            ' order, which is what Skip(1) yields.
            Assert.Equal(aProyectos.Skip(1).ToArray, DevuelveListaUltimosAccesos(sProducto).ToArray)
        Finally
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(sClave)
        End Try
    End Sub
End Class
