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

    ' A 41 x 41 grid written as Surfer .grd (as grabaMalla writes it) reads back cell for cell.
    <Fact>
    Public Sub SurferGridIsReadBackInItsOrder()
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            Dim malla As New clsMallaSingle(0, 0, 400, 400, 10, 10, -9999, True)
            For i = 1 To malla.Filas
                For j = 1 To malla.Colus
                    malla.valor(i, j) = 100 * i + j + 0.5F
                Next
            Next
            Dim f = Path.Combine(ProyectoTests.DirNuevo(), "mdt.grd")
            Assert.True(funMDT.EscrituraSurferASCII(f, malla))
            Dim leida = funMDT.leeMalla(New clsArchivo(f, "", "", ""))
            Assert.Equal(41, leida.Filas)
            Assert.Equal({101.5F, 141.5F, 4101.5F, 4141.5F}, {leida.valor(1, 1), leida.valor(1, 41), leida.valor(41, 1), leida.valor(41, 41)})
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub
End Class
