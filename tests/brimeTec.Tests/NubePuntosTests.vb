Imports brimeTec
Imports funGene.funDeclara

Public Class NubePuntosTests
    ' A cloud listed from its northern row down, as XYZ files often run, finds its 5-unit step
    ' between rows.
    <Fact>
    Public Sub CloudListedFromTheNorthFindsItsRowStep()
        Dim nube As New clsNubePuntos()
        For Each y In {210, 205, 200}
            For Each x In {100, 110, 120}
                nube.Add(New punto3D(x, y, 1))
            Next
        Next
        Assert.Equal(5, nube.PasoMin)
    End Sub
End Class
