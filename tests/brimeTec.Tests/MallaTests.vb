Imports System.Drawing
Imports System.IO
Imports brimeTec
Imports funGene

Public Class MallaTests
    ' A windowed read of a binary grid (as ralnoNor's dam and catchment jobs read the MDT) gives
    ' the cells of the window; the rectangle test it makes first is funGene's.
    <Fact>
    Public Sub GridReadThroughAWindowGivesTheWindowCells()
        Dim malla As New clsMallaSingle(0, 0, 1000, 1000, 25, 25, -9999, True)
        For i = 1 To malla.Filas
            For j = 1 To malla.Colus
                malla.valor(i, j) = 100 + i + 1000 * j
            Next
        Next
        Dim f = Path.Combine(ProyectoTests.DirNuevo(), "mdt.bin")
        Assert.True(funMDT.EscrituraBinaria(f, malla))
        Dim ventana = funMDT.lecturaDatosBinaria(f, 200, 300, 500, 600, 0, 0)
        Assert.NotNull(ventana)
        Assert.Equal(New Single() {200, 300, 500, 600}, {ventana.xMin, ventana.yMin, ventana.xMax, ventana.yMax})
        Assert.Null(funMDT.lecturaDatosBinaria(f, 2000, 2000, 3000, 3000, 0, 0))
    End Sub

    ' Under es-ES, a Surfer grid written by hand (rows from the lowest y up) reads with row 1 at
    ' the lowest y, and is written back as Surfer lists it, with decimal points.
    <Fact>
    Public Sub SurferGridIsReadAndWrittenInSurfersOrder()
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            Dim sDir = ProyectoTests.DirNuevo()
            Dim lineas = {"DSAA", "3 2", "700000 700200", "4260000.0 4260100.0", "1.5 6.5", "1.5 2.5 3.5", "4.5 5.5 6.5"}
            File.WriteAllLines(Path.Combine(sDir, "surfer.grd"), lineas)
            Dim malla = funMDT.leeMalla(New clsArchivo(Path.Combine(sDir, "surfer.grd"), "", "", ""))
            Assert.Equal({4260000, 1.5F, 3.5F, 4.5F}, {malla.yMin, malla.valor(1, 1), malla.valor(1, 3), malla.valor(2, 1)})
            Assert.True(funMDT.EscrituraSurferASCII(Path.Combine(sDir, "copia.grd"), malla))
            Dim escritas = File.ReadAllLines(Path.Combine(sDir, "copia.grd")).Select(Function(l) String.Join(" ", l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)))
            Assert.Equal({"4260000 4260100", "1.5 6.5", "1.5 2.5 3.5", "4.5 5.5 6.5"}, escritas.Skip(3))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    ' Kriged from five points (calculaValorPromedio, method 1), the height at (111, 112) comes
    ' close to the 31 of the point beside it, at (111, 111).
    <Fact>
    Public Sub KrigingEstimatesAtTheAskedPoint()
        Dim puntos As New List(Of punto3D) From {New punto3D(100, 100, 10), New punto3D(110, 101, 20),
            New punto3D(101, 110, 19), New punto3D(111, 111, 31), New punto3D(120, 99, 30)}
        Dim vecinos = funMDT.buscaVecinos(111, 112, puntos, 5, 0, 100)
        Assert.Equal(30.8, funMDT.calculaValorPromedio(vecinos, 1), 1)
    End Sub
End Class
