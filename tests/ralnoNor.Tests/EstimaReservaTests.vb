Imports ralnoNor

Public Class EstimaReservaTests

    ' Method 1 with the exploitation limit (110) above the top of the aquifer (100): of a 120 m
    ' level only the 10 m above the limit are usable, at ss.
    <Fact>
    Public Sub ReservaUtilConLimiteSobreElTecho()
        Dim m As New brimeTec.clsMallaSingle(0, 0, 100, 100, 50, 50, -9999, True)
        For i = 1 To m.Filas
            For j = 1 To m.Colus
                m.valor(i, j) = 120
            Next
        Next
        Dim s As Single
        Dim r = Estima_Reserva.reservautil1(m, 50, 100, 110, 0.001, 0.1, s)
        Assert.Equal(m.Filas * m.Colus * 10 * 0.001F * 2500, r, 3)
    End Sub
End Class
