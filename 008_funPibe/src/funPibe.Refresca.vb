Imports funGene
Imports funHidro
Imports funTrasero
Imports funTrasero.funDeclara
Imports funTrasero.funGraficos
Imports clsGrafico = funTrasero.clsGrafico

Partial Public Module funPibe

    ''' <summary>
    ''' Refresh of the transient chart made by creaGraficoNormal: fresh data go into the series
    ''' already on the chart, found by Tag (pumping rate, measured drawdown). The simulated curve
    ''' replaces the data of its series, or is added with creaGraficoNormal's style when the chart
    ''' had none yet. Any exception returns False and the axis ranges are not recomputed.
    ''' </summary>
    Private Function refrescaGraficoNormal(eseEnsayo As clsEnsayoBombeo, esaInterpretacion As clsInterpreta, ByRef miGrafi As clsGrafico) As Boolean
        Dim miSerieDibu As clsRepresentaSerie, miSerie As clsSerieDatosXY
        Try
            If Not eseEnsayo.bCICLO Then
                miSerieDibu = buscaSeriePorTag(miGrafi, sSerieCaudal)
                If miSerieDibu Is Nothing Then Err.Raise(513)
                miSerie = New clsSerieDatosXY
                miSerie.Nombre = funGene.funExtensiones.ToUpperFirst(APLI_HIDRO_ITEM_CAUDAL)
                For Each esaMedida As funGene.funDeclara.vDatos In eseEnsayo.aBombeo
                    If IsNumeric(esaMedida.nDesde) And IsNumeric(esaMedida.nHasta) And IsNumeric(esaMedida.nDatoS) Then
                        miSerie.insertarDatos(esaMedida.nDesde, esaMedida.nDatoS, False)
                        miSerie.insertarDatos(esaMedida.nHasta, esaMedida.nDatoS, False)
                    End If
                Next
                miSerieDibu.SerieDatos = miSerie
            End If

            If esaInterpretacion.hayDatos Then
                miSerieDibu = buscaSeriePorTag(miGrafi, sSerieDescensoReal)
                If miSerieDibu IsNot Nothing Then miSerieDibu.SerieDatos = esaInterpretacion.SerieMedida
            End If

            If esaInterpretacion.SerieCurvaSimulada.NumeroDatosBuenos > 5 Then
                refrescaCurvaSimulada(esaInterpretacion, miGrafi)
            End If

            If miGrafi.Count > 0 Then miGrafi.reValMaxMinTotal(True)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Refresh of the steady-state (Thiem) chart made by creaGraficoPerman: the drawdown points
    ''' from XX_YY go into the series tagged sSerie1, whose point colours are kept, and the
    ''' simulated curve is refreshed as in refrescaGraficoNormal.
    ''' </summary>
    Private Function refrescaGraficoPerman(eseEnsayo As clsEnsayoBombeo, esaInterpretacion As clsInterpreta, ByRef miGrafi As clsGrafico) As Boolean
        Dim miSerieDibu As clsRepresentaSerie, miSerie As clsSerieDatosXY
        Try
            miSerieDibu = buscaSeriePorTag(miGrafi, sSerie1)
            If miSerieDibu IsNot Nothing Then
                miSerie = New clsSerieDatosXY
                miSerie.Nombre = funGene.funExtensiones.ToUpperFirst(APLI_HIDRO_ITEM_DESCENSO)
                For i As Integer = 1 To esaInterpretacion.XX_YY.GetUpperBound(0)
                    miSerie.insertarDatos(esaInterpretacion.XX_YY(i).X, esaInterpretacion.XX_YY(i).Y, False)
                Next
                miSerieDibu.SerieDatos = miSerie
            End If

            If esaInterpretacion.SerieCurvaSimulada.NumeroDatosBuenos > 5 Then
                refrescaCurvaSimulada(esaInterpretacion, miGrafi)
            End If

            If miGrafi.Count > 0 Then miGrafi.reValMaxMinTotal(True)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub refrescaCurvaSimulada(esaInterpretacion As clsInterpreta, miGrafi As clsGrafico)
        Dim miSerieDibu As clsRepresentaSerie = buscaSeriePorTag(miGrafi, sSerieCurvaSimulada)
        If miSerieDibu Is Nothing Then
            miSerieDibu = New clsRepresentaSerie(esaInterpretacion.SerieCurvaSimulada)
            miSerieDibu.TipoRepresentacion = Tipo_Representacion.Lineas
            miSerieDibu.miColor = Color.Maroon
            miSerieDibu.Grosor = 1
            miSerieDibu.Visible = True
            miSerieDibu.Tag = sSerieCurvaSimulada
            miGrafi.AddSerie(miSerieDibu)
        Else
            miSerieDibu.SerieDatos = esaInterpretacion.SerieCurvaSimulada
        End If
    End Sub

End Module
