' 006_funHidro: a lithology hatch pattern (clsTrama) drawn with funTramas.dibuTrama and saved as an image.
Imports funHidro

Module EjemploFunHidro
    Sub Ejecuta()
        ' Two superposed layers: pattern 101 in colour 01 and pattern 102 in colour 04.
        Dim oTrama As New clsTrama(1, "a101012000200102042000000")
        Using bmp As New Bitmap(300, 200)
            Using G As Graphics = Graphics.FromImage(bmp)
                G.Clear(Color.White)
                funTramas.dibuTrama(G, 20, 20, 260, 160, oTrama)
            End Using
            Dim sRuta As String = IO.Path.Combine(IO.Path.GetTempPath(), "ejemplo_funHidro.png")
            bmp.Save(sRuta, Imaging.ImageFormat.Png)
            Console.WriteLine("Trama " & oTrama.CadenaTrama & " (" & oTrama.TipoTrama.ToString & ") dibujada en " & sRuta)
        End Using
    End Sub
End Module
