Imports funGene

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

    ' The same point twice is zero kilometres apart, also where rounding takes the cosine past 1.
    <Fact>
    Public Sub DistanciaDeUnPuntoConsigoMismoEsCero()
        Dim oCoor As New clsCoordena
        Assert.Equal(0.0, oCoor.distance(37.1, -3.6, 37.1, -3.6, "K"c))
    End Sub
End Class
