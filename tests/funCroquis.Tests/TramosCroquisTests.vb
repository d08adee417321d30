Imports funCroquis

Public Class TramosCroquisTests
    ''' <summary>
    ''' Builds one depth stretch from nDesde to nHasta; nDato (the drilling diameter in the tests
    ''' below) defaults to 0.
    ''' </summary>
    Private Function tramo(nDesde As Single, nHasta As Single, Optional nDato As Single = 0) As vDatosCroquis
        Return New vDatosCroquis With {.nDesde = nDesde, .nHasta = nHasta, .nDato = nDato}
    End Function

    ''' <summary>
    ''' Builds one casing with its nInterior rank, the depths it spans and its diameter.
    ''' </summary>
    Private Function tubo(nInterior As Byte, nDesde As Single, nHasta As Single, nDiam As Single) As vTubo
        Return New vTubo With {.nInterior = nInterior, .nDesde = nDesde, .nHasta = nHasta, .nDiam = nDiam}
    End Function

    <Fact>
    Public Sub TramosQuedanSeguidos()
        ' validaDesdeHasta makes the stretches follow on: the first starts at 0 (2 becomes 0),
        ' each later one starts where the one before ends (12 becomes 10, 25 becomes 20), and the
        ' last, of zero length at 25, ends at 25.01.
        Dim lista As New List(Of vDatosCroquis) From {tramo(2, 10), tramo(12, 20), tramo(25, 25)}
        validaDesdeHasta(lista)
        Assert.Equal(New Single() {0, 10, 20}, lista.Select(Function(t) t.nDesde).ToArray())
        Assert.Equal(10.0F, lista(0).nHasta)
        Assert.Equal(25.01F, lista(2).nHasta, 3)
    End Sub

    <Fact>
    Public Sub DiametroPerforacionEnLimiteEsDelPrimerTramo()
        ' Depth 50 is where both stretches meet and gives the first one's 300; 51 gives 250; 130,
        ' below every stretch, gives 0.
        Dim lista As New List(Of vDatosCroquis) From {tramo(0, 50, 300), tramo(50, 120, 250)}
        Assert.Equal(300.0F, buscaDiametroPerforacion(50, lista))
        Assert.Equal(250.0F, buscaDiametroPerforacion(51, lista))
        Assert.Equal(0.0F, buscaDiametroPerforacion(130, lista))
    End Sub

    <Fact>
    Public Sub TuboInteriorEsElSiguienteMasEstrecho()
        ' Three casings over 0 to 100 m ranked 1 to 3 by nInterior: at 50 m the one inside rank 3
        ' is the 200 mm casing, nothing lies inside rank 1, and at 150 m no casing exists, both
        ' giving 0.
        Dim lista As New List(Of vTubo) From {tubo(1, 0, 100, 100), tubo(2, 0, 100, 200), tubo(3, 0, 100, 300)}
        Assert.Equal(200.0F, buscaTuboInt(50, 3, lista))
        Assert.Equal(0.0F, buscaTuboInt(50, 1, lista))
        Assert.Equal(0.0F, buscaTuboInt(150, 3, lista))
    End Sub

    ' A 6-inch (152.4 mm) casing over a 100 mm one: two strings of one piece each, and the
    ' wider piece is numbered after the narrower.
    <Fact>
    Public Sub EntubadoDeDiametrosDistintosNoSeEncadena()
        ' The two pieces meet at 30 m but their diameters differ, so each forms its own string:
        ' nNumTubos is 1 for both, and nInterior ranks 152.4 mm as 2 and 100 mm as 1.
        Dim lista As New List(Of vTubo) From {New vTubo With {.nTipo = 1, .nDesde = 0, .nHasta = 30, .nDiam = 152.4F},
                                              New vTubo With {.nTipo = 1, .nDesde = 30, .nHasta = 60, .nDiam = 100}}
        Dim entubados = chequeoTubos(lista)
        Assert.Equal({1, 1}, entubados.Select(Function(t) CInt(t.nNumTubos)).ToArray())
        Assert.Equal({2, 1}, lista.Select(Function(t) CInt(t.nInterior)).ToArray())
    End Sub

    ' A cone from the last casing's 300 mm down to 150 mm between 20 and 30 m passes through the
    ' 200 mm casing beside it.
    <Fact>
    Public Sub ConoQueAtraviesaUnTuboSeCruza()
        ' seCruzanTuberias takes a project; this one has empty database files, as nothing here
        ' reads them.
        Dim p As New clsProyectoCroquis(GetType(TramosCroquisTests).Assembly, New funGene.clsArchivo, New funGene.clsArchivo)
        Dim lista As New List(Of vTubo) From {New vTubo With {.nTipo = 1, .nDesde = 0, .nHasta = 30, .nDiam = 200},
                                              New vTubo With {.nTipo = 1, .nDesde = 0, .nHasta = 30, .nDiam = 300}}
        ' The 200 mm casing runs through 20 to 30 m, and its diameter lies between the cone's 300
        ' and 150 mm, so a crossing is expected.
        Assert.True(seCruzanTuberias(New vTubo With {.nTipo = 4, .nDesde = 20, .nHasta = 30, .nDiam = 150}, lista, p))
    End Sub
End Class
