' 007_belroNor: a pump's characteristic curve H = H0 + K·Q^M fitted from its design point and printed, then the pump-curve editor (frmCurvasBomba) with a made-up list of two pumps.
Imports belroNor

Module EjemploBelroNor
    Sub Ejecuta()
        Dim oLista As New clsListadoCurvas With {.Nombre = "Bombas del ejemplo"}
        For Each p As PointF In {New PointF(36, 30), New PointF(20, 55)}
            Dim oCurva As New clsCurvaBomba With {.Nombre = "Bomba " & p.X & " m3/h", .Tipo = clsCurvaBomba.Tipo_Curva_Bomba.Caracteristica}
            oCurva.add(p)
            calculaCurvaCaracteristicaBomba(oCurva)
            Console.WriteLine(String.Format("{0}: H = {1:0.00} + ({2:0.00}) · Q^{3:0.00}  (Q en m3/s)", oCurva.Nombre, oCurva.misVaris(1), oCurva.misVaris(2), oCurva.misVaris(3)))
            oLista.addCurva(oCurva)
        Next
        Using oForm As New frmCurvasBomba(11, oLista, 0)
            oForm.ShowDialog()
        End Using
    End Sub
End Module
