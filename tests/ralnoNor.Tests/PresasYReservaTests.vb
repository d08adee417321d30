Imports System.Drawing
Imports System.Reflection
Imports ralnoNor

Public Class PresasYReservaTests

    Private Shared Function Cuadrado(x1 As Single, y1 As Single, x2 As Single, y2 As Single) As brimeTec.clsShapePoligono
        Return brimeTec.funShapes.creaPoligono(1, New PointF() {New PointF(x1, y1), New PointF(x1, y2), New PointF(x2, y2), New PointF(x2, y1), New PointF(x1, y1)})
    End Function

    ' Kriging of piezometric points over the aquifer outline: cells inside get estimates within
    ' the data range, cells outside the no-data value.
    <Fact>
    Public Sub AsistenteReservaKrigeaDentroDelContorno()
        Dim p As New Points3D
        ' Irregular positions: kriggin skips a station at exactly the same distance as another.
        p.addpoint(37, 61, 100) : p.addpoint(981, 13, 110) : p.addpoint(22, 947, 120)
        p.addpoint(963, 991, 130) : p.addpoint(488, 529, 115)
        Using f As New AsistenteReserva1(p, Cuadrado(0, 0, 1000, 1000))
            Dim m = f.krigea(100)
            Dim dentro = 0
            For i = 1 To m.Filas
                For j = 1 To m.Colus
                    Dim v = m.valor(i, j)
                    If v <> -9999 Then
                        dentro += 1
                        Assert.InRange(v, 95.0F, 135.0F)
                    End If
                Next
            Next
            Assert.True(dentro > m.Filas * m.Colus \ 2)
            ' The reserve above the floor grows with sy.
            Dim s, e As Single
            Dim r = Estima_Reserva.reservatotal2(m, 100, 90, 0.1, s, e)
            Assert.Equal(r * 2, Estima_Reserva.reservatotal2(m, 100, 90, 0.2, s, e), 0)
        End Using
    End Sub

    ' The wizard's first step leads by default to the analytic reserve form.
    <Fact>
    Public Sub AsistenteCurvaLlenadoLlevaALaReservaAnalitica()
        Dim acu As New funDeclara.codigoConNombre With {.codigo = "A1", .nombre = "Prueba"}
        Using f As New AsistenteCurvaLlenado1("A1", #1/1/2001#, #12/31/2001#, Cuadrado(0, 0, 1000, 1000), acu)
            Using g = f.siguientePaso()
                Assert.IsType(Of ReservaAnaliticaForm)(g)
            End Using
        End Using
    End Sub

    ' Forms laid out from resources open.
    <Fact>
    Public Sub FormulariosConRecursosSeAbren()
        Using f As New frmTablasLlenado
        End Using
        Using f As New frmListaAcuiferos("Lista", New System.Data.DataTable)
        End Using
    End Sub

    ' A dam across a straight valley (bottom at x = 500 falling southwards, sides 2 m per cell):
    ' crest at ground + height, closing chord across the valley, reservoir upstream below the crest.
    <Fact>
    Public Sub PresaEnUnValleRecto()
        Dim mdt As New brimeTec.clsMallaSingle(0, 0, 1000, 1000, 25, 25, -9999, True)
        Dim ori As New brimeTec.clsMallaSingle(0, 0, 1000, 1000, 25, 25, 0, True)
        For i = 1 To mdt.Filas
            For j = 1 To mdt.Colus
                mdt.valor(i, j) = 100 + 2 * Math.Abs(j - 21) + 0.5F * i
                ori.valor(i, j) = If(j < 21, 1, If(j > 21, 5, 3))
            Next
        Next
        Dim t = GetType(funPresas), fl = BindingFlags.NonPublic Or BindingFlags.Static
        t.GetField("aMDT", fl).SetValue(Nothing, mdt)
        t.GetField("aORI", fl).SetValue(Nothing, ori)
        t.GetField("aBOOL", fl).SetValue(Nothing, New brimeTec.clsMallaBool(0, 0, 1000, 1000, 25, 25, True))
        Dim p As vPresa = funPresas.calculaPresa(500, 250, 4)
        Assert.True(p.bPosible)
        Assert.Equal(109.5F, p.nCota)
        Assert.InRange(p.nAncho, 50.0F, 125.0F)
        Assert.True(p.puntoIzda.Y < 300 And p.puntoDcha.Y < 300)
        Assert.InRange(p.nSuperficie, 625.0F * 5, 625.0F * 40)
        Assert.True(p.nVolumen > 0 And p.nAltuMed > 0 And p.nAltuMed < 4)
    End Sub

    ' Relation of a grid block to a basin: outside, inside, crossing.
    <Fact>
    Public Sub RelacionBloqueDeMallaConCuenca()
        Dim m = GetType(funPresas).GetMethod("relacionCuadradoMallaPoligono", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim cuenca = Cuadrado(0, 0, 1000, 1000)
        Dim rel = Function(i As Integer, j As Integer) CInt(m.Invoke(Nothing, New Object() {4, i, j, 0.0, 0.0, 2000.0, 2000.0, 25.0, cuenca}))
        Assert.Equal(1, rel(20, 20))     ' block 450..525 inside
        Assert.Equal(-1, rel(70, 70))    ' block 1700..1775 apart
        Assert.Equal(0, rel(40, 20))     ' block straddles y = 1000
    End Sub
End Class
