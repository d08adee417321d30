Imports System.Drawing
Imports brimeTec

Public Class MapaTests
    ' The picture of an 800 x 600 sheet with a title at (30, 40), the frame of a 2000 m wide view
    ' (700 px) and its scale bar at (100, 540): the title starts at its point, and the bar (1000 m,
    ' 350 px) starts black at its point and ends within the sheet.
    <Fact>
    Public Sub SheetShowsItsTitleAndItsScaleBar()
        Dim proyecto As New clsProyectoMisSapos(GetType(MapaTests).Assembly)
        Dim vista As New clsVista(proyecto, 1, 0, 0, 2000, 1000)
        Dim mapa As New clsMapa(proyecto, "Plano", 1, 800, 600)
        Dim marco As New clsGrafiVista(50, 80, 700, 400, vista)
        mapa.Add(marco, False)
        mapa.Add(New clsGrafiTexto(30, 40, "Acuífero", New Font("Arial", 20), Color.Red), False)
        mapa.Add(New clsGrafiEscala(100, 540, 300, 40, marco, 0, New Font("Arial", 10)), False)
        Dim imagen = CType(mapa.generaImagen(True, 0), Bitmap)
        Dim rojos = From x In Enumerable.Range(0, 200) From y In Enumerable.Range(0, 80) Where imagen.GetPixel(x, y).ToArgb = Color.Red.ToArgb Select x
        Assert.InRange(rojos.Min, 30, 40)
        Assert.Equal({Color.Black.ToArgb, imagen.GetPixel(799, 5).ToArgb}, {imagen.GetPixel(101, 542).ToArgb, imagen.GetPixel(799, 542).ToArgb})
    End Sub
End Class
