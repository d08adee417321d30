Imports funCroquis

Public Class TramosCroquisTests
    Private Function tramo(nDesde As Single, nHasta As Single, Optional nDato As Single = 0) As vDatosCroquis
        Return New vDatosCroquis With {.nDesde = nDesde, .nHasta = nHasta, .nDato = nDato}
    End Function

    Private Function tubo(nInterior As Byte, nDesde As Single, nHasta As Single, nDiam As Single) As vTubo
        Return New vTubo With {.nInterior = nInterior, .nDesde = nDesde, .nHasta = nHasta, .nDiam = nDiam}
    End Function

    <Fact>
    Public Sub TramosQuedanSeguidos()
        Dim lista As New List(Of vDatosCroquis) From {tramo(2, 10), tramo(12, 20), tramo(25, 25)}
        validaDesdeHasta(lista)
        Assert.Equal(New Single() {0, 10, 20}, lista.Select(Function(t) t.nDesde).ToArray())
        Assert.Equal(10.0F, lista(0).nHasta)
        Assert.Equal(25.01F, lista(2).nHasta, 3)
    End Sub

    <Fact>
    Public Sub DiametroPerforacionEnLimiteEsDelPrimerTramo()
        Dim lista As New List(Of vDatosCroquis) From {tramo(0, 50, 300), tramo(50, 120, 250)}
        Assert.Equal(300.0F, buscaDiametroPerforacion(50, lista))
        Assert.Equal(250.0F, buscaDiametroPerforacion(51, lista))
        Assert.Equal(0.0F, buscaDiametroPerforacion(130, lista))
    End Sub

    <Fact>
    Public Sub TuboInteriorEsElSiguienteMasEstrecho()
        Dim lista As New List(Of vTubo) From {tubo(1, 0, 100, 100), tubo(2, 0, 100, 200), tubo(3, 0, 100, 300)}
        Assert.Equal(200.0F, buscaTuboInt(50, 3, lista))
        Assert.Equal(0.0F, buscaTuboInt(50, 1, lista))
        Assert.Equal(0.0F, buscaTuboInt(150, 3, lista))
    End Sub
End Class
