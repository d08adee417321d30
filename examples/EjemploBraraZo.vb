' 003_braraZo: the notes window (frmNotasPlus) with a text, then the colour picker; the colour chosen is printed.
Imports braraZo

Module EjemploBraraZo
    Sub Ejecuta()
        Using oNotas As New frmNotasPlus
            oNotas.Titulo = "Notas del ensayo"
            oNotas.Texto = "Pozo P-1: ensayo de carga variable del 12/03/2024." & vbCrLf & "Nivel estático 12,35 m; columna de agua 3 m."
            oNotas.Ventana = New Rectangle(200, 150, 600, 300)
            oNotas.maximizarCuadroTexto()
            oNotas.ShowDialog()
        End Using
        Using oColor As New frmColorPicker({Color.Red, Color.Green, Color.Blue})
            oColor.elColor = Color.SteelBlue
            If oColor.ShowDialog() = DialogResult.OK Then
                Console.WriteLine("Color elegido: " & oColor.elColor.ToString)
            Else
                Console.WriteLine("Selector de color cancelado")
            End If
        End Using
    End Sub
End Module
