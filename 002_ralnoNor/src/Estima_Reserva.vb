''' <summary>
''' Computes reserve volumes over a grid. Each function walks every cell, skips cells equal to the
''' grid's null value, turns the cell's value into a thickness measured against one or more
''' reference levels, and sums thickness times a storage coefficient times the cell area distancia
''' squared. Each method has a total-reserve function and a usable-reserve function. The total
''' functions also return, through ByRef, the summed cell area and the mean thickness over counted
''' cells, while the usable functions return only the area. Methods 1 and 2 use fixed levels, and
''' method 3 takes its base per cell from a second grid of elevations lowered by ES. The functions
''' share no state and can be called in any order.
''' </summary>
Public Module Estima_Reserva


#Region "Método 1"

    ''' <summary>
    ''' Two-layer total: the part of each value above pt uses ss, and the part between pm and pt
    ''' uses sy. For example, value 105 with pt 100 and pm 90 gives 5 above and 10 below, so (5*ss +
    ''' 10*sy)*d² is added. Value 95 gives 0 and 5, and value 85 adds nothing but still counts
    ''' toward the area and the mean.
    ''' </summary>
    Public Function reservatotal1(ByVal raster As brimeTec.clsMallaSingle, ByVal distancia As Single, ByVal pm As Single, ByVal pt As Single, ByVal ss As Single, ByVal sy As Single, ByRef superficieacu As Single, ByRef espesorm As Single) As Single
        Dim i As Integer
        Dim j As Integer

        Dim valor As Single

        Dim volumenS As Single = 0
        Dim volumenE As Single = 0

        Dim valorNpT As Single

        Dim valorPm As Single

        Dim espesor As Single = 0

        Dim superficie As Single = 0

        Dim longitud As Integer = 0

        For i = 1 To raster.Filas
            For j = 1 To raster.Colus


                valor = raster.valor(i, j)
                If valor = raster.ValorNulo Then Continue For

                'calculamos npt
                valorNpT = valor - pt
                If valorNpT < 0 Then valorNpT = 0
                'calculamos pm
                valorPm = valor - pm - valorNpT
                If valorPm < 0 Then valorPm = 0

                ' Only the sy band feeds the mean thickness; the ss band above pt is left out of
                ' espesorm.
                espesor += valorPm

                volumenS += (valorNpT * ss + valorPm * sy) * distancia * distancia

                superficie += distancia * distancia

                longitud += 1
            Next
        Next

        ' The mean is taken over the cells that passed the null check, not over the whole grid.
        espesorm = espesor / longitud

        superficieacu = superficie

        Return volumenS

    End Function

    Public Function reservautil1(ByVal raster As brimeTec.clsMallaSingle, ByVal distancia As Single, ByVal pt As Single, ByVal npl As Single, ByVal ss As Single, ByVal sy As Single, ByRef superficieacu As Single) As Single
        Dim i As Integer
        Dim j As Integer

        Dim valor As Single

        Dim volumenS As Single = 0
        Dim volumenE As Single = 0

        Dim valorNpT As Single

        Dim valorPm As Single

        Dim espesor As Single = 0

        Dim superficie As Single = 0

        Dim longitud As Integer = 0

        ' When npl lies above pt, only the ss part above npl remains usable.
        If npl <= pt Then
            For i = 1 To raster.Filas
                For j = 1 To raster.Colus


                    valor = raster.valor(i, j)
                    If valor = raster.ValorNulo Then Continue For

                    'calculamos npt
                    valorNpT = valor - pt
                    If valorNpT < 0 Then valorNpT = 0
                    'calculamos pm
                    valorPm = valor - npl - valorNpT
                    If valorPm < 0 Then valorPm = 0

                    volumenS += (valorNpT * ss + valorPm * sy) * distancia * distancia

                    superficie += distancia * distancia

                Next
            Next

            superficieacu = superficie

            Return volumenS
        Else
            For i = 1 To raster.Filas
                For j = 1 To raster.Colus

                    valor = raster.valor(i, j)
                    If valor = raster.ValorNulo Then Continue For

                    'calculamos npt
                    valorNpT = valor - npl
                    If valorNpT < 0 Then valorNpT = 0

                    ' Here the whole usable thickness lies above pt, so only ss applies; for
                    ' example, value 110 with npl 105 adds 5*ss*d².
                    volumenS += valorNpT * ss * distancia * distancia

                    superficie += distancia * distancia

                Next
            Next
            superficieacu = superficie

            Return volumenS
        End If

    End Function

#End Region

#Region "Método 2"

    ''' <summary>
    ''' Single-layer total: the thickness is how far each value rises above pm, clamped at zero,
    ''' times sy; value 95 with pm 90 adds 5*sy*d².
    ''' </summary>
    Public Function reservatotal2(ByVal raster As brimeTec.clsMallaSingle, ByVal distancia As Single, ByVal pm As Single, ByVal sy As Single, ByRef superficieacu As Single, ByRef espesorm As Single) As Single
        Dim i As Integer
        Dim j As Integer

        Dim valor As Single

        Dim volumen As Single = 0

        Dim valorPm As Single

        Dim espesor As Single = 0

        Dim superficie As Single = 0

        Dim longitud As Integer = 0

        For i = 1 To raster.Filas
            For j = 1 To raster.Colus

                valor = raster.valor(i, j)
                If valor = raster.ValorNulo Then Continue For

                'calculamos pm
                valorPm = valor - pm
                If valorPm < 0 Then valorPm = 0

                espesor += valorPm

                volumen += valorPm * sy * distancia * distancia

                superficie += distancia * distancia

                longitud += 1
            Next
        Next

        espesorm = espesor / longitud

        superficieacu = superficie

        Return volumen

    End Function

    ''' <summary>
    ''' This works like reservatotal2 with npl as the floor, but returns no mean thickness.
    ''' </summary>
    Public Function reservautil2(ByVal raster As brimeTec.clsMallaSingle, ByVal distancia As Single, ByVal npl As Single, ByVal sy As Single, ByRef superficieacu As Single) As Single
        Dim i As Integer
        Dim j As Integer

        Dim valor As Single

        Dim volumen As Single = 0

        Dim valorPm As Single

        Dim superficie As Single = 0

        For i = 1 To raster.Filas
            For j = 1 To raster.Colus

                valor = raster.valor(i, j)
                If valor = raster.ValorNulo Then Continue For

                'calculamos pm
                valorPm = valor - npl
                If valorPm < 0 Then valorPm = 0

                volumen += valorPm * sy * distancia * distancia

                superficie += distancia * distancia

            Next
        Next

        superficieacu = superficie

        Return volumen

    End Function

#End Region

#Region "Método 3"

    Public Function reservatotal3(ByVal rastercotas As brimeTec.clsMallaSingle, ByVal rasterpiezo As brimeTec.clsMallaSingle, ByVal distancia As Single, ByVal ES As Single, ByVal sy As Single, ByRef superficieacu As Single, ByRef espesorm As Single) As Single
        Dim i As Integer
        Dim j As Integer

        Dim valor As Single
        Dim valor2 As Single
        Dim cota As Single

        Dim longitud2 As Integer

        Dim volumen As Single = 0

        Dim espesor As Single = 0

        Dim superficie As Single = 0

        Dim longitud As Integer = 0

        ' This is the ratio of row counts between the elevation grid and the level grid, converted
        ' to Integer, and the same factor also scales column indices. For example, 200 rows
        ' against 50 gives 4, so level cell (3, 5) reads elevation cell (12, 20).
        longitud2 = rastercotas.Filas / rasterpiezo.Filas


        For i = 1 To rasterpiezo.Filas
            For j = 1 To rasterpiezo.Colus


                valor = rasterpiezo.valor(i, j)
                valor2 = rastercotas.valor(i * longitud2, j * longitud2)
                ' A cell counts only when both grids hold data at it.
                If (valor <> rasterpiezo.ValorNulo) And (valor2 <> rastercotas.ValorNulo) Then
                    ' The per-cell base is the elevation minus ES; with elevation 120, ES 30 and
                    ' level 95, the thickness is 95 - 90 = 5.
                    cota = valor2 - ES
                    Dim valorPm As Single = valor - cota
                    If valorPm < 0 Then valorPm = 0

                    espesor += valorPm

                    volumen += valorPm * sy * distancia * distancia

                    superficie += distancia * distancia

                    longitud += 1
                End If
            Next
        Next

        espesorm = espesor / longitud

        superficieacu = superficie

        Return volumen

    End Function

    Public Function reservautil3(ByVal rastercotas As brimeTec.clsMallaSingle, ByVal rasterpiezo As brimeTec.clsMallaSingle, ByVal distancia As Single, ByVal ES As Single, ByVal npl As Single, ByVal sy As Single, ByRef superficieacu As Single) As Single
        Dim i As Integer
        Dim j As Integer

        Dim valor As Single
        Dim valor2 As Single
        Dim cota As Single

        Dim volumen As Single = 0

        Dim superficie As Single = 0

        Dim longitud2 As Integer = rastercotas.Filas / rasterpiezo.Filas

        For i = 1 To rasterpiezo.Filas
            For j = 1 To rasterpiezo.Colus

                valor = rasterpiezo.valor(i, j)
                valor2 = rastercotas.valor(i * longitud2, j * longitud2)
                If (valor <> rasterpiezo.ValorNulo) And (valor2 <> rastercotas.ValorNulo) Then

                    Dim cotaminima As Single = valor2 - ES

                    ' The base is the higher of npl and the cell's own floor, and both branches
                    ' add the cell's area. With elevation 120, ES 30, npl 92 and level 95, the
                    ' floor is 90, npl wins and the thickness is 3. With npl 85, the floor 90 is
                    ' used and the thickness is 5.
                    If npl > cotaminima Then
                        Dim valorPm = valor - npl
                        If valorPm < 0 Then valorPm = 0

                        volumen += valorPm * sy * distancia * distancia


                        superficie += distancia * distancia



                    Else

                        Dim valorPm = valor - cotaminima
                        If valorPm < 0 Then valorPm = 0

                        volumen += valorPm * sy * distancia * distancia


                        superficie += distancia * distancia

                    End If


                End If
            Next
        Next

        superficieacu = superficie

        Return volumen

    End Function

#End Region

End Module
