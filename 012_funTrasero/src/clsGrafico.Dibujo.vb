Imports System.Drawing

Partial Public Class clsGrafico

    ''' <summary>
    ''' Draws the whole chart into G inside miAreaL: the title above, the axes inside the borders
    ''' (they also fix the scale ranges the series use) with their titles, then every visible series by its kind,
    ''' bars side by side, and the frame. Returns False when nothing could be drawn.
    ''' </summary>
    Public Function dibujarClase(ByVal G As Graphics, ByVal miAreaL As RectangleF, ByVal bRedibuja As Boolean, ByVal miColorSeleccion As Integer, Optional ByVal nModo As Integer = 0) As Boolean Implements funGene.funDeclara.IDibujable.dibujarClase
        ' The plot area and bHayDatos are kept in the fields that punto2Texto reads the cursor by.
        miAreaDibu = New RectangleF(miAreaL.Left + bordeIzquierdo, miAreaL.Top + bordeSuperior,
                                    miAreaL.Width - bordeIzquierdo - bordeDerecho, miAreaL.Height - bordeSuperior - bordeInferior)
        If miAreaDibu.Width <= 0 OrElse miAreaDibu.Height <= 0 OrElse misSeries Is Nothing Then Return False
        bHayDatos = misSeries.Count > 0
        Try
            If _tituloGrafico IsNot Nothing AndAlso _tituloGrafico.Visible Then
                ' The title is written centred (CC) on the point given: the middle of the top border.
                _tituloGrafico.escribeMe(G, miAreaL.Left + miAreaL.Width / 2, miAreaL.Top + bordeSuperior / 2)
            End If

            ' bars of several series share each slot: count them first
            Dim bHayEje2 As Boolean = False
            numSeriesBar = 0
            For Each miSerie As clsRepresentaSerie In misSeries
                If miSerie.Visible Then
                    If miSerie.TipoRepresentacion = funDeclara.Tipo_Representacion.Barras Then numSeriesBar += 1
                    If miSerie.EjeVertical = TipoEje.Eje2 Then bHayEje2 = True
                End If
            Next

            ' An axis with TopeZoom set zooms to the whole range of its data (the scale button
            ' turns it on and asks for a redraw).
            For Each eje As clsEje In {oEjeX, oEjeY, oEjeY_2}
                If eje.TopeZoom AndAlso eje.ValorMin <= eje.ValorMax Then
                    eje.ZoomMin = eje.ValorMin : eje.ZoomMax = eje.ValorMax
                End If
            Next

            Dim lapiz As New Pen(Color.Black, 1)
            oEjeX.dibujaMe(G, Me.TratamientoTemporal, CInt(miAreaDibu.Left), CInt(miAreaDibu.Right), CInt(miAreaDibu.Bottom), CInt(miAreaDibu.Top),
                           numSeriesBar > 0, 5, pintaCuadricula, True, lapiz, Not oEjeX.SoyTemporal, pintaCuadricula)
            oEjeY.dibujaMe(G, Me.TratamientoTemporal, CInt(miAreaDibu.Bottom), CInt(miAreaDibu.Top), CInt(miAreaDibu.Left), CInt(miAreaDibu.Right),
                           False, 5, pintaCuadricula, Not bHayEje2, lapiz, True, pintaCuadricula)
            If bHayEje2 Then
                oEjeY_2.dibujaMe(G, Me.TratamientoTemporal, CInt(miAreaDibu.Bottom), CInt(miAreaDibu.Top), CInt(miAreaDibu.Right), CInt(miAreaDibu.Left),
                                 False, 5, False, False, lapiz, True)
            End If
            ' Each axis's title, when shown, is centred in the border beside it: X's below, Y's on the
            ' left and the second Y's on the right, these two turned to run along their axis.
            oEjeX.TituloEje.escribeMe(G, miAreaDibu.Left + miAreaDibu.Width / 2, miAreaDibu.Bottom + bordeInferior * 0.7F)
            For Each eje As clsEje In If(bHayEje2, {oEjeY, oEjeY_2}, {oEjeY})
                With eje.TituloEje
                    funGDI.funGDI.pintaTexto(G, If(eje Is oEjeY, miAreaL.Left + bordeIzquierdo * 0.3F, miAreaDibu.Right + bordeDerecho * 0.7F),
                                             miAreaDibu.Top + miAreaDibu.Height / 2, .Texto, .Font, .ColorFont, .Alineacion, If(eje Is oEjeY, 270, 90), .Visible)
                End With
            Next

            Dim nOffset As Integer = 0
            For Each miSerie As clsRepresentaSerie In misSeries
                If Not miSerie.Visible OrElse miSerie.SerieDatos Is Nothing Then Continue For
                Dim eseEje As clsEje = If(miSerie.EjeVertical = TipoEje.Eje2, oEjeY_2, oEjeY)
                Dim nMax As Single = eseEje.ValorMaxAux, nMin As Single = eseEje.ValorMinAux
                Select Case miSerie.TipoRepresentacion
                    Case funDeclara.Tipo_Representacion.Barras
                        nOffset += 1
                        dibujaSerieBarras(G, miAreaDibu, miSerie, nOffset, False, nMax, nMin, eseEje.EscalaLogaritmica)
                    Case funDeclara.Tipo_Representacion.Lineas
                        dibujaSerieLineas(G, miAreaDibu, miSerie, nMax, nMin, eseEje.EscalaLogaritmica)
                    Case funDeclara.Tipo_Representacion.Puntos, funDeclara.Tipo_Representacion.Circunferencias
                        dibujaSeriePuntos(G, miAreaDibu, miSerie, nMax, nMin, eseEje.EscalaLogaritmica)
                    Case funDeclara.Tipo_Representacion.Personalizada
                        RaiseEvent dibujaSeriePersonal(G, miAreaDibu, miSerie, nMax, nMin, eseEje.EscalaLogaritmica)
                End Select
            Next

            If marcoGrafica Then G.DrawRectangle(lapiz, miAreaDibu.Left, miAreaDibu.Top, miAreaDibu.Width, miAreaDibu.Height)
            lapiz.Dispose()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
