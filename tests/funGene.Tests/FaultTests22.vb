Imports funGene

Public Class UltimosAccesosTests
    ' Four projects opened in turn with room for three: the oldest goes, the newest is last.
    <Fact>
    Public Sub ListaGuardaLosUltimosEnOrden()
        Const sProducto As String = "funGeneTestUltimos"
        Dim sClave As String = "Software\Obterio\" & sProducto
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sClave & "\List").Close()
        Try
            Dim aProyectos = Enumerable.Range(1, 4).Select(Function(i) IO.Path.Combine(IO.Path.GetTempPath(), "funGeneP" & i & ".mpr")).ToArray
            For Each sProyecto As String In aProyectos
                IO.File.WriteAllText(sProyecto, "")
                Assert.True(EscribeUltimoAcceso(sProducto, sProyecto, 3))
            Next
            Assert.Equal(aProyectos.Skip(1).ToArray, DevuelveListaUltimosAccesos(sProducto).ToArray)
        Finally
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(sClave)
        End Try
    End Sub
End Class

Public Class CoordenadasTests
    ' Buenos Aires, zone 21 south: the false northing is added going to UTM and taken away coming back.
    <Fact>
    Public Sub HemisferioSurIdaYVuelta()
        Dim oCoor As New clsCoordena
        Dim nX, nY, nLong, nLati As Double
        oCoor.Grados2Utm(-58.38, -34.6, nX, nY, 21, "S")
        Assert.InRange(nY, 6169000.0, 6171000.0)
        oCoor.Utm2Grados(nX, nY, 21, "S", nLong, nLati)
        Assert.Equal(-34.6, nLati, 3)
        Assert.Equal(-58.38, nLong, 3)
    End Sub
End Class
