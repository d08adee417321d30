' Builds new shape layers from existing ones: clipearDosCapas clips features of one layer against
' the polygons of another, and pasar2CapaDeLineas turns each polygon part into its own line
' feature. Both walk the source layer's feature records, skip hidden ones (and unselected ones
' when asked), and fetch each shape by its 1-based IDE. They pass the collected shapes with
' matching attribute rows to creaCapaShape. They return Nothing on a failed precondition or when
' nothing is produced, and close the files they read once the scan ends.
Imports funGene
Imports funCapas
Imports funShapes
Imports funTopoOverlay

Public Module funTransform
    ''' <summary>
    ''' Requires two open shape layers, neither in edit mode, with polygons in the second and a
    ''' reloadable DBF for the first. Every qualifying pair is clipped, so cost grows with the
    ''' product of both feature counts. Each non-empty piece keeps the full attribute row of its
    ''' capa1 feature under capa1's fields.
    ''' </summary>
    Public Function clipearDosCapas(ByVal capa1 As clsCapaShape, ByVal capa2 As clsCapaShape, _
                                ByVal bUsarSelCapa1 As Boolean, ByVal bUsarSelCapa2 As Boolean) As clsCapaShape

        Dim nResultado As clsCapaShape = Nothing
        Dim miElemento As clsGeoRectangulo
        Dim bUsarSelC1 As Boolean = bUsarSelCapa1
        Dim bUsarSelC2 As Boolean = bUsarSelCapa2

        If capa1.Tipo_Capa <> TipoCapa.tipoShape OrElse capa2.Tipo_Capa <> TipoCapa.tipoShape Then
            Return Nothing
        End If
        If capa1.ModoEdicion OrElse capa2.ModoEdicion Then Return Nothing
        If capa2.Tipo_Elemento <> TipoFormas.Poligonos Then Return Nothing
        If Not capa1.FileOpen OrElse Not capa2.FileOpen Then Return Nothing
        If Not CType(capa1.TablaCapa, clsTablaDBF).DBFrecarga() Then Return Nothing
        Dim campos As ArrayList = capa1.TablaCapa().camposTabla(False)
        Dim miShape As clsShape
        Dim listaShapes As ArrayList
        Dim listaTablas As ArrayList

        Dim aux1 As clsShape
        Dim aux2 As clsShapePoligono
        Dim misTemporales As ArrayList

        listaShapes = New ArrayList
        listaTablas = New ArrayList

        Dim nIndice As Integer
        Dim nVeces As Single = 100 / capa1.Count
        nIndice = 0
        Try
        For Each miElemento In capa1.Enumera
            If Not miElemento.Visible Then GoTo siguiente1
            If bUsarSelC1 And Not miElemento.Seleccionado Then
                GoTo siguiente1
            End If

            For Each miElemento2 As clsGeoRectangulo In capa2.Enumera
                If Not miElemento2.Visible Then GoTo siguiente2
                If bUsarSelC2 And Not miElemento2.Seleccionado Then
                    GoTo siguiente2
                End If

                aux1 = capa1.ItemShape(miElemento.IDE - 1)
                aux2 = CType(capa2.ItemShape(miElemento2.IDE - 1), clsShapePoligono)
                ' Continue For moves on to the next feature of capa2.
                If aux1 Is Nothing Or aux2 Is Nothing Then Continue For
                misTemporales = Clipea(aux1, aux2)
                For Each miShape In misTemporales
                    If miShape.Count > 0 Then
                        listaShapes.Add(miShape)
                        listaTablas.Add(capa1.TablaCapa.todaLaFila(aux1.IDE - 1))
                    End If
                Next
siguiente2:
            Next
siguiente1:
            nIndice += 1
        Next
        Finally
        ' Runs even when clipping throws, so the DBF is unloaded and both files closed before the
        ' exception propagates.
        CType(capa1.TablaCapa, clsTablaDBF).DBFdescarga()
        capa1.FileClose()
        capa2.FileClose()
        End Try

        If listaShapes.Count > 0 Then
            nResultado = creaCapaShape(capa1.Tipo_Elemento, "Clipeado de " & capa1.Nombre, campos, listaShapes, listaTablas)
        End If

        Return nResultado
    End Function

    ''' <summary>
    ''' Each part of each qualifying polygon becomes a separate polyline with a new sequential ID in
    ''' a one-column table; original attributes are not carried over.
    ''' </summary>
    Public Function pasar2CapaDeLineas(ByVal esaCapaOri As clsCapaShape, ByVal bUsarSelCapa As Boolean) As clsCapaShape

        Dim nResultado As clsCapaShape = Nothing
        Dim miElemento As clsGeoRectangulo
        Dim bUsarSelC1 As Boolean = bUsarSelCapa

        If esaCapaOri.ModoEdicion Then Return Nothing
        If esaCapaOri.Tipo_Elemento <> TipoFormas.Poligonos Then Return Nothing

        If Not esaCapaOri.FileOpen Then Return Nothing

        Dim miFormaPoli As clsShapePoligono

        Dim listaIds As ArrayList
        Dim miPart As clsShapePart
        Dim nShapePart As clsShapePart
        Dim nShapeLine As clsShapePolilinea
        Dim miTemporal1 As ArrayList

        '--- valor para la nueva columna ----
        Dim valores(0) As Object
        Dim nIde As Integer
        Dim campos As New ArrayList

        nIde = 0
        miTemporal1 = New ArrayList
        listaIds = New ArrayList

        campos.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))

        For Each miElemento In esaCapaOri.Enumera

            If Not miElemento.Visible Then GoTo siguiente1
            If bUsarSelC1 And Not miElemento.Seleccionado Then
                GoTo siguiente1
            End If

            miFormaPoli = CType(esaCapaOri.ItemShape(miElemento.IDE - 1), clsShapePoligono)
            If Not miFormaPoli Is Nothing Then
                If miFormaPoli.Count > 0 Then
                    For Each miPart In miFormaPoli.Enumera
                        ' The ID advances before the size check, so a part dropped for having
                        ' fewer than two points leaves a gap; parts yielding 3, 1 and 4 points get
                        ' IDs 1 and 3.
                        nIde += 1
                        nShapePart = creaParte(nIde, miPart.Enumera, TipoFormas.Lineas)
                        If nShapePart.Count > 1 Then
                            nShapeLine = New clsShapePolilinea
                            nShapeLine.Add(nShapePart)
                            miTemporal1.Add(nShapeLine)
                            nShapeLine = Nothing

                            ' A fresh array per row, since listaIds keeps a reference to each one.
                            valores = New Object(0) {}
                            valores(0) = nIde
                            listaIds.Add(valores)
                            valores = Nothing
                        End If
                    Next
                End If
            End If
siguiente1:
        Next

        esaCapaOri.FileClose()
        If miTemporal1.Count > 0 Then
            nResultado = creaCapaShape(TipoFormas.Lineas, esaCapaOri.Nombre & " (líneas)", campos, miTemporal1, listaIds)
        End If

        Return nResultado
    End Function

End Module
