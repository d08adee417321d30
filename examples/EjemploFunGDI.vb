' 005_funGDI: points, symbols and text drawn on a buffered canvas (clsPintaGrafico) and saved as an image.
Imports funGDI

Module EjemploFunGDI
    Sub Ejecuta()
        Dim oGraf As New clsPintaGrafico(1, "ejemplo_funGDI")
        oGraf.Lienzo.Size = New Size(400, 300)
        oGraf.Lienzo.BackColor = Color.White
        ' pinta is hooked to dibujaResto before dibujarClase runs; the canvas is 400 × 300.
        AddHandler oGraf.dibujaResto, AddressOf pinta
        oGraf.dibujarClase(True, True, True, True)
        Dim oArchi As New funGene.clsArchivo(IO.Path.Combine(IO.Path.GetTempPath(), "ejemplo_funGDI.bmp"))
        If funGene.grabaMap2BMP(oGraf, oArchi) Then Console.WriteLine("Imagen guardada en " & oArchi.NombreCompleto)
    End Sub

    Private Sub pinta(G As Graphics, nTipoSobrecarga As Byte)
        ' The five columns sit at x = 50, 120, 190, 260 and 330, all inside the canvas. Row 120
        ' uses clsSimbolo styles 1–5 at size 16; row 180 uses Tipo_Dibujo_Punto values 2–6 at size
        ' 14.
        For i As Integer = 0 To 4
            Dim oSim As New clsSimbolo(i) With {.nStyle = i + 1, .nSize = 16}
            pintaPunto(G, 50 + i * 70, 120, Pens.Black, Brushes.SteelBlue, oSim, 0)
            pintaPunto(G, 50 + i * 70, 180, Pens.DarkRed, Brushes.Orange, CType(i + 2, Tipo_Dibujo_Punto), 14)
        Next
        ' The text is placed at (200, 40), above both rows of points.
        Dim oTexto As New clsTexto(200, 40, "Símbolos y texto en un lienzo", New Font("Arial", 14, FontStyle.Bold), Color.DarkBlue)
        oTexto.escribeMe(G, 0, 0)
    End Sub
End Module
