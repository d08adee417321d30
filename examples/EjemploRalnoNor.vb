' 002_ralnoNor: dam sites at a point of a made-up valley (funPresas.calculaPresas on terrain grids written with brimeTec.funMDT), printed; then the kriged reserve wizard (AsistenteReserva1).
Imports ralnoNor

Module EjemploRalnoNor
    Sub Ejecuta()
        ' A straight valley (bottom at x = 500 falling southwards, sides rising 0.5 m per 25 m cell), its aspect, permeability classes 1 to 5 and land use.
        Dim sDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ejemplo_ralnoNor") & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(sDir)
        Dim aMallas(3) As brimeTec.clsMallaSingle
        For k As Integer = 0 To 3
            aMallas(k) = New brimeTec.clsMallaSingle(0, 0, 1000, 1000, 25, 25, 0, True)
            For i As Integer = 1 To aMallas(k).Filas
                For j As Integer = 1 To aMallas(k).Colus
                    aMallas(k).valor(i, j) = {100 + 0.5F * Math.Abs(j - 21) + 0.2F * i, If(j < 21, 1, If(j > 21, 5, 3)), 2 + j Mod 5, 1}(k)
                Next
            Next
        Next
        Dim aNombres() As String = {"mdt.grd", "orienta.grd", "permea.grd", "usos.grd"}
        For k As Integer = 0 To 3
            brimeTec.funMDT.EscrituraBinaria(sDir & aNombres(k), aMallas(k))
        Next
        funDeclara.sMDE25 = sDir & aNombres(0) : funDeclara.sMDTOR = sDir & aNombres(1)
        funDeclara.sMDTPER = sDir & aNombres(2) : funDeclara.sMDTUSO = sDir & aNombres(3)
        funPresas.nPaso = 25 : funPresas._minX = 0 : funPresas._minY = 0 : funPresas._maxX = 1000 : funPresas._maxY = 1000
        For Each p As vPresa In funPresas.calculaPresas(1, 500, 250, {2, 4, 6}, False)
            Console.WriteLine(String.Format("Presa {0}: posible {1}, coronación {2} m, ancho {3} m, embalse {4} m2, volumen {5:0} m3, permeable {6} %", p.nItem, p.bPosible, p.nCota, p.nAncho, p.nSuperficie, p.nVolumen, p.nPerme))
        Next
        Dim oPiezo As New Points3D
        oPiezo.addpoint(37, 61, 100) : oPiezo.addpoint(981, 13, 110) : oPiezo.addpoint(22, 947, 120)
        oPiezo.addpoint(963, 991, 130) : oPiezo.addpoint(488, 529, 115)
        Dim oContorno = brimeTec.funShapes.creaPoligono(1, {New PointF(0, 0), New PointF(0, 1000), New PointF(1000, 1000), New PointF(1000, 0), New PointF(0, 0)})
        Using oForm As New AsistenteReserva1(oPiezo, oContorno)
            oForm.ShowDialog()
        End Using
    End Sub
End Module
