' 003_braraZo: the notes window (frmNotasPlus) with a text, then the colour picker; the colour chosen is printed.
Imports braraZo

Module EjemploBraraZo
    Sub Ejecuta()
        Using oNotas As New frmNotasPlus
            oNotas.Titulo = "Notas del ensayo"
            ' Texto is the rich text box's Rtf: its callers hand it RTF.
            oNotas.Texto = "{\rtf1\ansi Pozo P-1: ensayo de carga variable del 12/03/2024.\par Nivel est\'e1tico 12,35 m; columna de agua 3 m.}"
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
