Imports funTrasero
Imports funTrasero.funDeclara

Public Class EstadisTests
    <Fact>
    Public Sub MeanSkipsMissingValuesAndIndexZero()
        Assert.Equal(3.0F, funEstadis.MEDIA(New Single() {100, 2, -9999, 4}))
        Assert.Equal(-9999.0F, funEstadis.MEDIA(New Single() {1, -9999}))
    End Sub

    <Fact>
    Public Sub MovingMeanIsCentredAndShrinksAtEnds()
        Dim r = funEstadis.MEDMOV(2, New Single() {0, 1, 2, 6, -9999})
        Assert.Equal(1.5F, r(1))
        Assert.Equal(3.0F, r(2))
        Assert.Equal(4.0F, r(3))
        Assert.Equal(6.0F, r(4))
    End Sub
End Class
