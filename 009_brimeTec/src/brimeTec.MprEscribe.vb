' Writes a mapping project to disk as a text file of numbered records. _MprEscribe emits a header,
' the project record, its selection colour and window, then every view and map that is not marked
' deleted. Each record is tagged "Type.N" and refers to other records by N, so the running counter
' nContador and the per-document offset lCntCapas must advance in exactly the order the records
' are written. A parent line lists the numbers of its children, so child records are built into a
' buffer first and written after the parent. registrosSobrecarga gives the number of records an
' overlay takes, which lets those forward references be worked out before the overlay records
' exist.
Imports funGene
Imports funGene.funDeclara

Partial Public Module brimeTec


#Region "Proyecto (.MPR)"

#Region "ESCRITURA"
    '******************************************************************************
    'Función:	_MprEscribe
    'Objetivo:	Almacenar en disco miProyecto.
    'Recibe:	eseProyecto:	La clase en la que está el mapa (this o Me).
    '					    sFicheroMpr:	El archivo en disco en el que escribir.
    '******************************************************************************
    Public Function _MprEscribe(ByRef eseProyecto As clsProyectoMisSapos, ByRef sFicheroMpr As clsArchivo) As Boolean
        ' Holds the parent line of the current view or map; the numbers of its child records are
        ' appended to it while the children are built in miLineas.
        Dim sLinea As String
        Dim i As Integer
        Dim nDoc As Integer

        ' Buffer of child records for one view or map; slot 0 is never used, and slots 1 to
        ' lCntCapas are written in order after the parent line.
        Dim miLineas() As String
        ' For a view this holds its layers, and for a map its graphics, as returned by Enumera.
        Dim misLeyendas As ArrayList
        Dim dll_ As IProyectoDocu
        Dim k As Integer

        '**************************************************************************
        '*** variables para escribir la CLASE proyecto de capas                ****
        Dim miArchivoDeMapa As New clsLineFile()
        Dim miCampo As clsCampo
        Dim miCapa As clsCapa
        Dim miHStatus As clsGrafiInfo
        Dim miMapa As clsMapa
        Dim miReleno As funGDI.clsSimbolo
        Dim miSobreCarga As clsGrafiInfo
        Dim miVentana As clsVista
        Dim PTrabajo As String
        ' Either a forward record number being worked out for the layer line, or the layer's own
        ' record number that later child records point back to.
        Dim lTD As Integer
        ' Last used buffer slot for the current document; together with nContador it fixes each
        ' record's number.
        Dim lCntCapas As Integer
        ' Byte used to write Boolean flags as 0/1 through cBool2Byte; it is reused for every flag
        ' in turn.
        Dim versioncortas As Byte
        ' Number of the last record written; it starts at 0 so the header becomes record 1.
        Dim nContador As Integer = 0
        ' Starts as failure so every path that does not reach the end of the write block reports
        ' an error and removes the file.
        _MprEscribe = False
        Dim oGeoRec As clsGeoRectangulo
        Dim nombreCompleto As String
        Dim miGraficoVista As clsGrafiVista
        Dim miGraficoTexto As clsGrafiTexto
        Dim miGraficoEscala As clsGrafiEscala

#Disable Warning BC42105
#Disable Warning BC42105

        ' A result of zero or less from CreaArchivo is treated as success; a positive result skips
        ' all writing and goes straight to closing and error handling.
        If miArchivoDeMapa.CreaArchivo(sFicheroMpr.NombreCompleto) <= 0 Then
            ' Opening brace line; it carries no record number and is not part of the numbering.
            miArchivoDeMapa.EscribeLinea("{Proyecto de Cartografía Archivo:  " & sFicheroMpr.NombreCompleto & "}")
            PTrabajo = eseProyecto.EnsambladoProyecto.Location
            ' Builds "major.minor.build" from the file version information of the project
            ' assembly's location.
            sLinea = FileVersionInfo.GetVersionInfo(PTrabajo).FileMajorPart & "." & FileVersionInfo.GetVersionInfo(PTrabajo).FileMinorPart & "." & FileVersionInfo.GetVersionInfo(PTrabajo).FileBuildPart
            ' The header is record 1, and its Inicio field points forward to record 2, the project
            ' record.
            nContador += 1
            nombreCompleto = FileVersionInfo.GetVersionInfo(PTrabajo).ProductName
            miArchivoDeMapa.EscribeParentesis(nombreCompleto & "." & nContador & "|" _
            & "   Nombre: " & Chr(34) & "Visualizador cartográfico de libre distribución" & Chr(34) _
            & "|   " & AlinIzquierda("Version:", nJusI) & AlinDerecha(sLinea, nJusD) _
            & "|   " & AlinIzquierda("Inicio:", nJusI) & AlinDerecha(nContador + 1, nJusD) & "|")
            ' WinStatus is always written as 1.
            versioncortas = 1
            nContador += 1
            ' Project record 2 points to SelColor 3 and Win 4, the next two records, which is why
            ' the colour is written before the window.
            miArchivoDeMapa.EscribeParentesis("Proyecto." & nContador & "|   Nombre: " & Chr(34) & eseProyecto.Nombre & Chr(34) _
                & "|   Fecha: " & Chr(34) & Format(Now, "dd/MM/yyyy") & Chr(34) & "|   DirCapas: " _
                & Chr(34) & eseProyecto.DirCapas & Chr(34) & "|   " _
                & AlinIzquierda("Win:", nJusI) & AlinDerecha(nContador + 2, nJusD) & "|   " _
                & AlinIzquierda("Vistas:", nJusI) & AlinDerecha(eseProyecto.NumeroVistas, nJusD) _
                & "|   " & AlinIzquierda("Mapas:", nJusI) & AlinDerecha(eseProyecto.NumeroMapas, nJusD) _
                & "|   " & AlinIzquierda("DocActivo:", nJusI) & AlinDerecha(eseProyecto.DocumentoActivo, nJusD) _
                & "|   " & AlinIzquierda("WinStatus:", nJusI) & AlinDerecha(versioncortas, nJusD) _
                & "|   " & AlinIzquierda("SelColor:", nJusI) & AlinDerecha(nContador + 1, nJusD) & "|")
            nContador += 1
            ' Record 3: the selection colour.
            miArchivoDeMapa.EscribeParentesis(grabaColor(nContador, eseProyecto.ColorSeleccion))
            nContador += 1
            ' Record 4: the project window, whose owner is nContador-2 = 2 (the project record);
            ' it is always written as visible.
            miArchivoDeMapa.EscribeParentesis(grabaDocWin(nContador, nContador - 2, True, eseProyecto.Left, eseProyecto.Top, eseProyecto.Width, eseProyecto.Height))
            ' nContador is now 5, the number the first view or map will take.
            nContador += 1


            If eseProyecto.NumeroVistas > 0 Then
                'escribe las vistas
                For nDoc = 1 To eseProyecto.NumeroVistas
                    miVentana = eseProyecto.ItemVista(nDoc)
                    ' Deleted views are skipped without using up a record number.
                    If miVentana.Borra = False Then

                        ' A view at number N has its window at N+1, its current extent at N+2 and
                        ' its layer records from N+3; for example, a first view at 5 has window 6,
                        ' extent 7 and its first layer at 8.
                        sLinea = "Vista." & nContador & "|   " & AlinIzquierda("IDE:", nJusI) & AlinDerecha(miVentana.Index, nJusD) & "|   " _
                                 & AlinIzquierda("Orden:", nJusI) & AlinDerecha(miVentana.Orden, nJusD) _
                                 & "|   Nombre: " & Chr(34) & miVentana.Nombre & Chr(34) & "|   " _
                                 & AlinIzquierda("Win:", nJusI) & AlinDerecha(nContador + 1, nJusD) & "|"
                        ' Buffer slot i becomes record N+i+2 for views.
                        ReDim miLineas(10000)
                        misLeyendas = miVentana.Enumera
                        lCntCapas = 0
                        For k = 0 To misLeyendas.Count - 1
                            miCapa = misLeyendas.Item(k)
                            ' lCntCapas now points at this layer's own slot, so the layer's record
                            ' number is nContador+lCntCapas+2.
                            lCntCapas += 1
                            sLinea += sTab & AlinIzquierda("Capa:", nJusI) & AlinDerecha(nContador + lCntCapas + 2, nJusD) & "|"

                            miLineas(lCntCapas) = "Capa." & nContador + lCntCapas + 2 & "|   " & AlinIzquierda("Vista:", nJusI) & AlinDerecha(nContador, nJusD) & "|   " _
                                        & AlinIzquierda("IDE:", nJusI) & AlinDerecha(miCapa.IDE, nJusD) & "|   " & AlinIzquierda("TipoCapa:", nJusI) _
                                            & AlinDerecha(miCapa.Tipo_Capa, nJusD) & "|"

                            miLineas(lCntCapas) = miLineas(lCntCapas) & "   Path: " & Chr(34) & miCapa.Archivo.NombreCompleto & Chr(34) _
                                                & "|   Nombre: " & Chr(34) & miCapa.Nombre & Chr(34) & "|"
                            miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("TipoForma:", nJusI) & AlinDerecha(miCapa.Tipo_Elemento, nJusD) & "|"
                            ' Boolean layer properties are written as 0/1 bytes.
                            versioncortas = cBool2Byte(miCapa.Visible)
                            miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Activada:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|"
                            versioncortas = cBool2Byte(miCapa.LeyendaVisible)
                            miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("VerLeyenda:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|"
                            miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("EscalaMin:", nJusI) & AlinDerecha(miCapa.EscalaMinima, nJusD) & "|"
                            miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("EscalaMax:", nJusI) & AlinDerecha(miCapa.EscalaMaxima, nJusD) & "|"
                            versioncortas = cBool2Byte(miCapa.MasInfo)
                            miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("MasInfo:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|"
                            miLineas(lCntCapas) = miLineas(lCntCapas) & "   Label: " & Chr(34) & miCapa.LabelCampo & Chr(34) & "|"
                            ' The label font takes the next record (+3) and the label colour comes
                            ' right after it; the layer extent is at +5 and the legend at +6. For
                            ' example, a layer 8 has font 9, colour 10, extent 11 and legend 12.
                            miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Fuente:", nJusI) & AlinDerecha(nContador + lCntCapas + 3, nJusD) & "|"
                            miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("LEscala:", nJusI) & AlinDerecha(miCapa.LabelEscala, nJusD) & "|"
                            miLineas(lCntCapas) = miLineas(lCntCapas) & "   LCentrado: " & Chr(34) & miCapa.LabelAlineacion.ToString & Chr(34) & "|"
                            miLineas(lCntCapas) = miLineas(lCntCapas) & "   InfoEle: " & Chr(34) & miCapa.sInfoEle & Chr(34) & "|"
                            miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("ME:", nJusI) & AlinDerecha(nContador + lCntCapas + 5, nJusD) & "|"
                            ' Only shape, raster and directory layers add fields specific to their
                            ' type; any other layer type adds nothing here.
                            If TypeOf miCapa Is clsCapaShape Then
                                miLineas(lCntCapas) = miLineas(lCntCapas) & "   Criterio: " & Chr(34) & CType(miCapa, clsCapaShape).FiltroTabla & Chr(34) & "|"
                            ElseIf TypeOf miCapa Is clsCapaRaster Then
                                miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Precision:", nJusI) & AlinDerecha(CType(miCapa, clsCapaRaster).Precision, nJusD) & "|"
                                miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Transparencia:", nJusI) & AlinDerecha(CType(miCapa, clsCapaRaster).Transparencia, nJusD) & "|"
                            ElseIf TypeOf miCapa Is clsCapaDir Then
                                miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Precision:", nJusI) & AlinDerecha(CType(miCapa, clsCapaDir).Precision, nJusD) & "|"
                                miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Transparencia:", nJusI) & AlinDerecha(CType(miCapa, clsCapaDir).Transparencia, nJusD) & "|"
                            Else

                            End If
                            ' Predicted number of the legend record, which always follows the
                            ' font, colour and extent records.
                            lTD = nContador + lCntCapas + 6
                            miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Leyenda:", nJusI) & AlinDerecha(lTD.ToString, nJusD) & "|"

                            ' Each legend symbol takes four records (the symbol and three
                            ' colours), so this moves lTD to the symbol block's last record; a
                            ' legend at 12 with 2 symbols gives 20.
                            lTD += 4 * miCapa.MiLeyenda.Count
                            ' The overlay list record comes straight after the symbols (21 in the
                            ' example). This test must match the one that later writes it, or
                            ' every later reference shifts.
                            If miCapa.MisSobrecargas.Count > 0 Then
                                lTD += 1
                                miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Sobrecarga:", nJusI) & AlinDerecha(lTD.ToString, nJusD) & "|"
                                For i = 0 To miCapa.MisSobrecargas.Count - 1
                                    ' Moves past each overlay's records so that the Tabla
                                    ' reference lands after them; one text overlay after record 21
                                    ' gives 24, so Tabla is 25.
                                    lTD += registrosSobrecarga(miCapa.MisSobrecargas.Item(i))
                                Next
                            End If
                            ' A table record is written only when the table exists and has fields;
                            ' the writing block below uses the same two tests.
                            If miCapa.TablaCapa IsNot Nothing Then
                                If miCapa.TablaCapa.misCampos.Count > 0 Then
                                    lTD += 1
                                    miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Tabla:", nJusI) & AlinDerecha(lTD.ToString, nJusD) & "|"
                                End If
                            End If
                            ' The label font record goes in the next slot, matching the +3
                            ' reference in the layer line.
                            lCntCapas += 1
                            miLineas(lCntCapas) = grabaFuente(nContador + lCntCapas + 2, miCapa.LabelFuente)
                            lCntCapas += 1
                            miLineas(lCntCapas) = grabaColor(nContador + lCntCapas + 2, miCapa.LabelColor)
                            lCntCapas += 1
                            ' The extent record's owner is nContador+lCntCapas-1, which at this
                            ' point is the layer's own record number.
                            miLineas(lCntCapas) = grabaMapExtent(nContador + lCntCapas + 2, nContador + lCntCapas - 1, miCapa.BND)
                            ' lTD now takes the layer's record number; the Leyenda, Sobrecarga and
                            ' Tabla records use it as their Capa back-reference.
                            lTD = nContador + lCntCapas - 1
                            lCntCapas += 1
                            versioncortas = cBool2Byte(miCapa.LeyendaVisible)
                            ' The legend's visibility is written from the same LeyendaVisible flag
                            ' as the layer's VerLeyenda field.
                            miLineas(lCntCapas) = "Leyenda." & nContador + lCntCapas + 2 & "|   " & AlinIzquierda("Capa:", nJusI) & AlinDerecha(lTD.ToString, nJusD) & "|   " & AlinIzquierda("Visible:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|   " _
                                                & "Campo: " & Chr(34) & miCapa.CAMPO & Chr(34) & "|   " & AlinIzquierda("SEscala:", nJusI) & AlinDerecha(miCapa.EscalaSimbolo, nJusD) & "|"
                            ' Symbol references are spaced four apart, because each symbol is
                            ' followed by its three colour records.
                            For i = 0 To miCapa.MiLeyenda.Count - 1
                                miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Simbolo:", nJusI) & AlinDerecha(nContador + lCntCapas + 3 + i * 4, nJusD) & "|"
                            Next
                            For i = 0 To miCapa.MiLeyenda.Count - 1
                                miReleno = miCapa.MiLeyenda.Item(i)
                                lCntCapas += 1
                                ' Symbol record; its Color, OutLineColor and BackColor references
                                ' (+3, +4, +5) are the three records written right after it.
                                miLineas(lCntCapas) = "Simbolo." & nContador + lCntCapas + 2 & "|   " & "IDE: " & Chr(34) & miReleno.sIde & Chr(34) & "|   " _
                                                   & "Texto: " & Chr(34) & miReleno.sTexto & Chr(34) & "|"
                                versioncortas = cBool2Byte(miReleno.Visible)
                                miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Visible:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|   " _
                                                    & AlinIzquierda("Tipo:", nJusI) & AlinDerecha(miReleno.Tipo, nJusD) & "|   " & AlinIzquierda("Estilo:", nJusI) & AlinDerecha(miReleno.nStyle, nJusD) & "|   " _
                                                    & AlinIzquierda("Color:", nJusI) & AlinDerecha(nContador + lCntCapas + 3, nJusD) & "|   " _
                                                    & AlinIzquierda("Size:", nJusI) & AlinDerecha(miReleno.nSize, nJusD) & "|   " _
                                                    & "Fuente: " & Chr(34) & miReleno.sFuent & Chr(34) & "|   " _
                                                    & AlinIzquierda("Letra:", nJusI) & AlinDerecha(miReleno.nLetra, nJusD) & "|   " _
                                                    & AlinIzquierda("Rotación:", nJusI) & AlinDerecha(miReleno.nRota, nJusD) & "|"
                                versioncortas = cBool2Byte(miReleno.bOutLine)
                                miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Contorno:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|   " _
                                                        & AlinIzquierda("OutLineColor:", nJusI) & AlinDerecha(nContador + lCntCapas + 4, nJusD) & "|   " _
                                                        & AlinIzquierda("BackColor:", nJusI) & AlinDerecha(nContador + lCntCapas + 5, nJusD) & "|"
                                lCntCapas += 1
                                ' Colours are stored as ARGB integers through grabaColor, one
                                ' record each.
                                miLineas(lCntCapas) = grabaColor(nContador + lCntCapas + 2, miReleno.ColorSimbolo.ToARGB)
                                lCntCapas += 1
                                miLineas(lCntCapas) = grabaColor(nContador + lCntCapas + 2, miReleno.ColorContorno.ToARGB)
                                lCntCapas += 1
                                miLineas(lCntCapas) = grabaColor(nContador + lCntCapas + 2, miReleno.ColorFondo.ToARGB)
                            Next ' grabación del relleno 
                            ' Same test as the one that reserved the Sobrecarga forward reference
                            ' in the layer line.
                            If miCapa.MisSobrecargas.Count > 0 Then
                                lCntCapas += 1
                                versioncortas = cBool2Byte(miCapa.DibujoSobrecargas)
                                miLineas(lCntCapas) = "Sobrecarga." & nContador + lCntCapas + 2 & "|   " & AlinIzquierda("Capa:", nJusI) & AlinDerecha(lTD.ToString, nJusD) & "|   " _
                                                     & AlinIzquierda("Visible:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|"
                                ' The first overlay graphic comes right after the Sobrecarga
                                ' record; each later graphic starts after the previous one's
                                ' records, as counted by registrosSobrecarga.
                                Dim nRegGrafico As Integer = nContador + lCntCapas + 3
                                For i = 0 To miCapa.MisSobrecargas.Count - 1
                                    miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Grafico:", nJusI) & AlinDerecha(nRegGrafico, nJusD) & "|"
                                    nRegGrafico += registrosSobrecarga(miCapa.MisSobrecargas.Item(i))
                                Next
                                For i = 0 To miCapa.MisSobrecargas.Count - 1
                                    miSobreCarga = miCapa.MisSobrecargas.Item(i)
                                    lCntCapas += 1
                                    miLineas(lCntCapas) = "Grafico." & nContador + lCntCapas + 2 & "|   " & "IDE: " & Chr(34) & miSobreCarga.IDE & Chr(34) & "|   " _
                                                       & "Nombre: " & Chr(34) & miSobreCarga.Nombre & Chr(34) & "|   " _
                                                       & AlinIzquierda("X:", nJusI) & AlinDerecha(miSobreCarga.X.ToString, nJusD) & "|   " _
                                                       & AlinIzquierda("Y:", nJusI) & AlinDerecha(miSobreCarga.Y.ToString, nJusD) & "|"
                                    versioncortas = cBool2Byte(miSobreCarga.Visible)
                                    miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Visible:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|   " _
                                                        & AlinIzquierda("Tipo:", nJusI) & AlinDerecha(miSobreCarga.Tipo, nJusD) & "|"
                                    ' Only text overlays add records (font and colour); every
                                    ' other type is a single line. This branch must agree with
                                    ' registrosSobrecarga, or the numbers worked out in advance go
                                    ' wrong.
                                    Select Case miSobreCarga.Tipo
                                        Case clsMapa.TipoGrafico.Texto
                                            versioncortas = cBool2Byte(CType(miSobreCarga, clsGrafiTexto).Curva)
                                            miLineas(lCntCapas) = miLineas(lCntCapas) & "   Texto: " & Chr(34) & CType(miSobreCarga, clsGrafiTexto).Texto & Chr(34) _
                                                                & "|   " & AlinIzquierda("Fuente:", nJusI) & AlinDerecha(nContador + lCntCapas + 3, nJusD) & "|   " _
                                                                & "Alineacion: " & Chr(34) & CType(miSobreCarga, clsGrafiTexto).Alineacion.ToString & Chr(34) & "|   " _
                                                                & AlinIzquierda("Rotacion:", nJusI) & AlinDerecha(CType(miSobreCarga, clsGrafiTexto).Rotacion.ToString, nJusD) & "|   " _
                                                                & AlinIzquierda("Curva:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|"
                                            ' The font and colour records follow the text graphic,
                                            ' matching its Fuente reference at +3.
                                            lCntCapas += 1
                                            miLineas(lCntCapas) = grabaFuente(nContador + lCntCapas + 2, CType(miSobreCarga, clsGrafiTexto).Font)
                                            lCntCapas += 1
                                            miLineas(lCntCapas) = grabaColor(nContador + lCntCapas + 2, CType(miSobreCarga, clsGrafiTexto).ColorFuente.ToArgb)

                                    End Select
                                Next ' grabación de las sobrecargas 
                            End If
                            ' Same two tests as the Tabla forward reference in the layer line, so
                            ' the predicted number and the written record agree.
                            If miCapa.TablaCapa IsNot Nothing Then
                                If miCapa.TablaCapa.misCampos.Count > 0 Then
                                    lCntCapas += 1
                                    versioncortas = cBool2Byte(miCapa.TablaVisible)
                                    miLineas(lCntCapas) = "Tabla." & nContador + lCntCapas + 2 & "|   " & AlinIzquierda("Capa:", nJusI) & AlinDerecha(lTD.ToString, nJusD) & "|   " _
                                                        & AlinIzquierda("Visible:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|"
                                    For i = 0 To miCapa.TablaCapa.misCampos.Count - 1
                                        ' Each field takes exactly one record, so the references
                                        ' are consecutive numbers.
                                        miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Campo:", nJusI) & AlinDerecha(nContador + lCntCapas + 3 + i * 1, nJusD) & "|"
                                    Next

                                    For i = 0 To miCapa.TablaCapa.misCampos.Count - 1
                                        miCampo = miCapa.TablaCapa.misCampos.Item(i)
                                        lCntCapas += 1
                                        versioncortas = cBool2Byte(miCampo.Visible)
                                        miLineas(lCntCapas) = "Campo." & nContador + lCntCapas + 2 & "|   " & "Nombre: " & Chr(34) & miCampo.Nombre & Chr(34) & "|   " _
                                                                            & "Alias: " & Chr(34) & miCampo.MiAlias & Chr(34) & "|   " _
                                                                            & AlinIzquierda("Visible:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|"
                                    Next ' grabación de los campos 
                                End If
                            End If
                        Next 'de las capas 
                        ' Trims the buffer to the slots used, so the write loop below sees only
                        ' this view's records.
                        ReDim Preserve miLineas(lCntCapas)
                        ' The view's extent reference is always N+2, the record written right
                        ' after its window.
                        sLinea += sTab & AlinIzquierda("ME:", nJusI) & AlinDerecha(nContador + 2, nJusD) & "|"

                        'el recuadro de estudio 
                        oGeoRec = miVentana.RecuadroEstudio
                        ' The study rectangle is written inline; CInt rounds the coordinates, Top
                        ' comes from yMax and Bottom from yMin.
                        sLinea += sTab & AlinIzquierda("LeftAli:", nJusI) & AlinDerecha(CInt(oGeoRec.xMin), nJusD) & "|   " _
                                & AlinIzquierda("TopAli:", nJusI) & AlinDerecha(CInt(oGeoRec.yMax), nJusD) & "|   " _
                                & AlinIzquierda("RightAli:", nJusI) & AlinDerecha(CInt(oGeoRec.xMax), nJusD) & "|   " _
                                & AlinIzquierda("BottomAli:", nJusI) & AlinDerecha(CInt(oGeoRec.yMin), nJusD) & "|"
                        ' The parent line goes first, now complete with every child reference;
                        ' then come its window (N+1) and current extent (N+2).
                        miArchivoDeMapa.EscribeParentesis(sLinea)
                        'la vista propiamente dicha 
                        miArchivoDeMapa.EscribeParentesis(grabaDocWin(nContador + 1, nContador, _
                            miVentana.Visible, miVentana.Left, miVentana.Top, _
                            miVentana.Width, miVentana.Height))
                        ' The current rectangle becomes its own extent record, while the study
                        ' rectangle stays inline in the view line.
                        oGeoRec = miVentana.RecuadroActual

                        miArchivoDeMapa.EscribeParentesis(grabaMapExtent(nContador + 2, nContador, oGeoRec))

                        ' Writes the buffered child records, which become numbers N+3 to
                        ' N+lCntCapas+2.
                        For i = 1 To lCntCapas
                            miArchivoDeMapa.EscribeParentesis(miLineas(i))
                        Next
                        ' Moves to the next free number; a view at 5 with 20 buffered slots ends
                        ' at 27, so the next document starts at 28.
                        nContador += lCntCapas + 3
                    End If

                Next
            End If 'de las vistas 

            ' Maps have no extent record, so their graphics start at N+2 and buffer slot i becomes
            ' record N+i+1.
            If eseProyecto.NumeroMapas > 0 Then
                'escribe los mapas 
                For nDoc = 1 To eseProyecto.NumeroMapas
                    miMapa = eseProyecto.ItemMapa(nDoc)
                    If miMapa.Borra = False Then
                        ' Map record at N with its window at N+1; the page size is written as
                        ' Ancho and Alto.
                        sLinea = "Mapa." & nContador & "|   " & AlinIzquierda("IDE:", nJusI) & AlinDerecha(miMapa.Index, nJusD) & "|   " _
                                 & AlinIzquierda("Orden:", nJusI) & AlinDerecha(miMapa.Orden, nJusD) _
                                 & "|   Nombre: " & Chr(34) & miMapa.Nombre & Chr(34) & "|   " _
                                 & AlinIzquierda("Win:", nJusI) & AlinDerecha(nContador + 1, nJusD) & "|   " _
                                 & AlinIzquierda("Ancho:", nJusI) & AlinDerecha(miMapa.Ancho, nJusD) & "|   " _
                                 & AlinIzquierda("Alto:", nJusI) & AlinDerecha(miMapa.Alto, nJusD) & "|"
                        ReDim miLineas(10000)
                        misLeyendas = miMapa.Enumera
                        lCntCapas = 0
                        For k = 0 To misLeyendas.Count - 1
                            ' Each entry is a map graphic; its window record always follows it
                            ' directly.
                            miHStatus = misLeyendas.Item(k)
                            lCntCapas += 1
                            ' The graphic's number is nContador+lCntCapas+1, one less than the
                            ' view offset because maps have no extent record.
                            sLinea += sTab & AlinIzquierda("Grafico:", nJusI) & AlinDerecha(nContador + lCntCapas + 1, nJusD) & "|"
                            miLineas(lCntCapas) = "Grafico." & nContador + lCntCapas + 1 & "|   " & AlinIzquierda("Mapa:", nJusI) & AlinDerecha(nContador, nJusD) & "|   " _
                                                    & AlinIzquierda("IDE:", nJusI) & AlinDerecha(miHStatus.IDE, nJusD) & "|   " _
                                                    & AlinIzquierda("Tipo:", nJusI) & AlinDerecha(miHStatus.Tipo, nJusD) & "|   " _
                                                    & "Nombre: " & Chr(34) & miHStatus.Nombre & Chr(34) & "|   " _
                                                    & AlinIzquierda("X:", nJusI) & AlinDerecha(miHStatus.X, nJusD) & "|   " _
                                                    & AlinIzquierda("Y:", nJusI) & AlinDerecha(miHStatus.Y, nJusD) & "|   " _
                                                    & AlinIzquierda("Win:", nJusI) & AlinDerecha(nContador + lCntCapas + 2, nJusD) & "|"
                            versioncortas = cBool2Byte(miHStatus.Nulo)
                            miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Nulo:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|"

                            ' The graphic's window goes in the next slot without moving lCntCapas;
                            ' the increment at the end of the loop uses up that slot.
                            miLineas(lCntCapas + 1) = grabaDocWin(nContador + lCntCapas + 2, nContador + lCntCapas + 1, _
                                miHStatus.Visible, miHStatus.xMin, miHStatus.yMin, _
                                miHStatus.Ancho, miHStatus.Alto)

                            Select Case miHStatus.Tipo
                                Case clsMapa.TipoGrafico.Vista
                                    ' Implicit narrowing from the base graphic type to the view
                                    ' graphic, chosen by the Tipo value.
                                    miGraficoVista = miHStatus
                                    miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Origen:", nJusI) & AlinDerecha(miGraficoVista.Vista.Index, nJusD) & "|"
                                    versioncortas = cBool2Byte(miGraficoVista.EnlaceActivo)
                                    miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("EnActivo:", nJusI) & AlinDerecha(versioncortas, nJusD) & "|"
                                Case clsMapa.TipoGrafico.Texto
                                    miGraficoTexto = miHStatus
                                    miLineas(lCntCapas) = miLineas(lCntCapas) & "   Texto: " & Chr(34) & miGraficoTexto.Texto & Chr(34) & "|"
                                    miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Fuente:", nJusI) & AlinDerecha(nContador + lCntCapas + 3, nJusD) & "|"
                                    miLineas(lCntCapas) = miLineas(lCntCapas) & "   Alineacion: " & Chr(34) & miGraficoTexto.Alineacion.ToString & Chr(34) & "|"
                                    miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Rotacion:", nJusI) & AlinDerecha(miGraficoTexto.Rotacion, nJusD) & "|"
                                    ' After each increment the write goes to lCntCapas+1, placing
                                    ' font and colour after the window slot; a graphic in slot 1
                                    ' (N+2) has window slot 2, font slot 3 (N+4, matching its +3
                                    ' reference) and colour slot 4.
                                    lCntCapas += 1
                                    miLineas(lCntCapas + 1) = grabaFuente(nContador + lCntCapas + 2, miGraficoTexto.Font)
                                    lCntCapas += 1
                                    miLineas(lCntCapas + 1) = grabaColor(nContador + lCntCapas + 2, miGraficoTexto.ColorFuente.ToArgb)
                                Case clsMapa.TipoGrafico.Escala
                                    miGraficoEscala = miHStatus
                                    miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Fuente:", nJusI) & AlinDerecha(nContador + lCntCapas + 3, nJusD) & "|"
                                    miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Estilo:", nJusI) & AlinDerecha(miGraficoEscala.TipoEscala, nJusD) & "|"
                                    ' Origen stores the IDE of the linked view graphic, not a
                                    ' record number.
                                    miLineas(lCntCapas) = miLineas(lCntCapas) & sTab & AlinIzquierda("Origen:", nJusI) & AlinDerecha(miGraficoEscala.GraficoVista.IDE, nJusD) & "|"
                                    lCntCapas += 1
                                    miLineas(lCntCapas + 1) = grabaFuente(nContador + lCntCapas + 2, miGraficoEscala.Fuente)
                                    lCntCapas += 1
                                    miLineas(lCntCapas + 1) = grabaColor(nContador + lCntCapas + 2, miGraficoEscala.ColorFuente.ToArgb)
                                Case Else
                            End Select
                            ' Uses up the window slot, so the next graphic starts after this
                            ' graphic's last record.
                            lCntCapas += 1
                        Next
                        ' Trims the buffer to the slots this map used before writing.
                        ReDim Preserve miLineas(lCntCapas)
                        miArchivoDeMapa.EscribeParentesis(sLinea)
                        miArchivoDeMapa.EscribeParentesis(grabaDocWin(nContador + 1, nContador, miMapa.Visible, miMapa.Left, miMapa.Top, miMapa.Width, miMapa.Height))
                        For i = 1 To lCntCapas
                            miArchivoDeMapa.EscribeParentesis(miLineas(i))
                        Next
                        ' Next free number; a map at 30 with one text graphic uses slots 1 to 4
                        ' (records 32 to 35), so the next document starts at 36.
                        nContador += lCntCapas + 2
                    End If
                Next
            End If
            ' Closing marker line, with no record number.
            miArchivoDeMapa.EscribeLinea("{- Final Proyecto -}")

            ' Resets the change flag on the documents reached by indexes 1 to Count-1.
            For nDoc = 1 To eseProyecto.Count - 1
                dll_ = eseProyecto.Item(nDoc)
                dll_.HayCambios = False
            Next
            ' Copies the project's name, description and filter into the file descriptor and
            ' stamps it with the current time.
            sFicheroMpr.Nombre = eseProyecto.Nombre
            sFicheroMpr.Descripcion = eseProyecto.Descripcion
            sFicheroMpr.Filtro = eseProyecto.Filtro
            sFicheroMpr.Fecha = Now()
            ' The project itself is marked unchanged only after everything was written.
            eseProyecto.HayCambios = False
            _MprEscribe = True
        End If
        ' The file is closed whether or not it was created or written.
        miArchivoDeMapa.CierraArchivo()
        miArchivoDeMapa = Nothing

        ' Failure here means CreaArchivo returned a positive value; the user is told and any file
        ' left at that path is removed.
        If _MprEscribe = False Then
            MsgBox("No se ha podido grabar el archivo " & sFicheroMpr.NombreCompleto & ".", MsgBoxStyle.Exclamation, "Error de escritura")
            ' The file is deleted only if buscaDir finds it, and any error raised while deleting
            ' is ignored.
            If buscaDir(sFicheroMpr.NombreCompleto, FileAttribute.Normal) <> "" Then

                Try
                    Kill(sFicheroMpr.NombreCompleto)
                Catch ex As Exception

                End Try
            End If
        End If
    End Function

    ''' <summary>
    ''' Records that an overlay takes in the file: a text overlay is followed by its font and
    ''' colour records, any other type is a single record.
    ''' </summary>
    Private Function registrosSobrecarga(ByVal miSobreCarga As clsGrafiInfo) As Integer
        ' A text overlay takes 3 records (graphic, font, colour). This must match the records
        ' _MprEscribe writes for each overlay type, or the forward references will be wrong.
        If miSobreCarga.Tipo = clsMapa.TipoGrafico.Texto Then Return 3
        Return 1
    End Function
#End Region

#Disable Warning BC42105
#Disable Warning BC42105


#End Region

End Module
