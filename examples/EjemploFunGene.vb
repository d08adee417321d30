' 001_funGene: a small table written to a dBASE file and read back, and UTM points converted to geographic.
Imports funGene

Module EjemploFunGene
    Sub Ejecuta()
        Dim campos As New ArrayList From {New clsCampo("POZO", "System.String", 20), New clsCampo("NIVEL", "System.Double", 12, 3, "", True)}
        Dim oTabla As New clsTabla(campos)
        oTabla.addFila(New Object() {"P-1", 12.35})
        oTabla.addFila(New Object() {"P-2", 8.2})
        ' The table is written to a .dbf file and then read back into a new clsTabla built from
        ' that same file.
        Dim oArchi As New clsArchivo(IO.Path.Combine(IO.Path.GetTempPath(), "ejemplo_funGene.dbf"))
        oTabla.TablaEscribe(oArchi)
        Dim oLeida As New clsTabla(oArchi)
        Console.WriteLine("Tabla leída de " & oArchi.NombreCompleto & ": " & oLeida.Filas & " filas")
        For i As Integer = 0 To oLeida.Filas - 1
            ' dBASE stores character fields padded to their fixed width, so POZO is trimmed before
            ' printing.
            Console.WriteLine("  " & CStr(oLeida(i, "POZO")).Trim & "  nivel " & CDbl(oLeida(i, "NIVEL")))
        Next
        Dim oCoor As New clsCoordena(8)
        ' Each array holds easting, northing and zone. Easting 500000 is the zone's central
        ' meridian, so the second point should come out near longitude 3° E, the centre of zone
        ' 31.
        For Each p As Double() In {New Double() {440000, 4474000, 30}, New Double() {500000, 4649776, 31}}
            Dim nLon, nLat As Double
            ' nLon and nLat are declared inside the loop and are filled by the call.
            oCoor.Utm2Grados(p(0), p(1), CInt(p(2)), "N", nLon, nLat)
            Console.WriteLine(String.Format("  UTM {0} {1} huso {2} -> longitud {3:0.0000}, latitud {4:0.0000}", p(0), p(1), p(2), nLon, nLat))
        Next
    End Sub
End Module
