' Rebuilds one map layer from the text lines of a saved project. It reads a layer record, then its
' legend, then optional overlay graphics, then an optional table-column section. Each record line
' is split on "|": the second field holds a dotted header, and the fields after it hold quoted
' "key:value" pairs. The reader walks a line index passed by reference, consuming extra lines for
' fonts, colors and extents, and leaves it on the last line it used so the caller can go on to the
' next record. A mismatched view or layer number, or a missing required header, makes the reader
' return Nothing instead of a layer.
Imports funGene.funCadenas
Imports funGene.funMatriz
Imports funGene.funExtensiones
Imports funGene.clsGeo
Imports funGDI.funGDI
Imports funGene.funAPIGral
Imports funGene.clsArchivo
Imports funGene.clsCampo
Imports funTrasero.clsTransUI
Imports funGDI.SimbLeyenda
Imports System.Media
Imports funSuiteCH

Partial Public Module brimeTec

#Region "Delegados Ventanas"
#End Region

#Region "Variables del Proyecto"
#End Region

#Region "Gestión de Variables del Proyecto"
#End Region

#Region "Gestión de Listas del Proyecto (Mapas)"
#End Region

#Region "Gestión de Listas del Proyecto (Elementos)"
#End Region

#Region "Gestión Elementos Gráficos"
#End Region

#Region "Elegir Elementos"
#End Region

#Region "Gestión de Sombreados"
#End Region

#Region "Crear un Nuevo Proyecto"
#End Region

#Region "Gestión de Ficheros de Proyecto"

#Region "Guardar Proyecto"
#End Region ' OK

#Region "Leer Proyecto"
#Region "Leer Capa"
    ''' <summary>
    ''' The layer is returned only through the final Return. Every Exit Function returns the
    ''' function's unassigned result, which is Nothing, even when miCapa was already partly filled.
    ''' nItem must match the record's Vista value. The layer number taken from the header must match
    ''' the Capa value on the Leyenda, Sobrecarga and Tabla lines. misCampos comes back Nothing
    ''' unless a Tabla section follows. numLins must point at the layer's first line on entry.
    ''' </summary>
    Private Function MprLeeCapa(ByVal nVersion As Integer, ByVal nItem As Integer, ByRef aLineas As ArrayList, ByRef numLins As Integer, ByRef misCampos As ArrayList) As clsCapa
        ' Momentáneamente miCapa aparece como Nothing
        Dim miCapa As clsCapa = Nothing
        ' Overlay graphics collected from the Sobrecarga section; they are assigned to the layer
        ' only when the list is non-empty.
        Dim aSobre As ArrayList
        Dim aLeyen As ArrayList = Nothing
        Dim aCampos As ArrayList
        Dim sCampos() As String
        Dim maLey As funGDI.clsSimbolo
        ' Para las sobrecargas...
        Dim miSobre As clsGrafiInfo = Nothing
        Dim nId As Integer
        Dim N As Integer
        Dim nPositX As Single
        Dim nPositY As Single
        Dim nTipo As Integer
        Dim nPositX2 As Integer
        Dim nPositY2 As Integer
        Dim nPositZ As Integer
        Dim nDesde As Integer
        Dim sNombre As String
        Dim nPtos As Integer
        Dim nSizeX As Integer
        Dim nSizeY As Integer
        Dim bVisible As Boolean
        Dim oMiTipoCapa As funCapas.TipoCapa
        Dim maTipo As clsMapa.TipoGrafico
        Dim oMiCampo As funGene.clsCampo
        Dim asCampos As String()
        ' The first record line is read at the current index; each later section advances numLins
        ' before reading.
        Dim sLin As String = aLineas(numLins)
        Dim s() As String = TrozosEnMatriz(sLin, "|")
        Dim sCod As String
        Dim sCadena As String
        Dim nPosi As Integer
        Dim sValor As String
        Dim nColor As Integer
        Dim nK As Integer
        Dim nTam As Integer
        Dim nCuenta As Integer
        Dim nX As Single
        Dim nY As Single
        Dim sTit As String
        Dim sTex As String
        Dim sQuitarComas As String
        Dim oMe As funGene.clsGeoRectangulo
        sCadena = s(1)
        sCod = Trim(UnTrozo(1, sCadena, "."))
        ' The second dot part of the header gives nTam, the layer number that the following
        ' sections must repeat. For example, a header ending in ".3" gives 3, and a Leyenda line
        ' with Capa:2 would then end the read with Nothing.
        nTam = CInt(Trim(UnTrozo(2, sCadena, ".")))
        ' Pairs start at index 2, after the header. The key is the text before the first colon and
        ' the value is everything after it, both trimmed and stripped of double quotes. So
        ' "Nombre":"Rios" yields key Nombre and value Rios, and a value may itself contain colons.
        For N = 2 To UBound(s)
            sCadena = s(N)
            nPosi = InStr(sCadena, ":")
            sCod = Trim(Mid(sCadena, 1, nPosi - 1))
            sQuitarComas = """"
            sCod = QuitaCaracter(sCod, sQuitarComas)
            sValor = Trim(Mid(sCadena, nPosi + 1))
            sQuitarComas = """"
            sValor = QuitaCaracter(sValor, sQuitarComas)

            Select Case sCod
                Case "Vista"
                    ' A record belonging to another view is rejected at once, returning Nothing.
                    If Val(sValor) <> nItem Then
                        Exit Function
                    End If
                Case "IDE"
                Case "TipoCapa"
                    ' TipoCapa must come before every key that sets a layer property, because
                    ' miCapa stays Nothing until this case builds the concrete layer class. That
                    ' class is chosen from the type mapped through the file version, and an
                    ' unrecognised type ends the read with Nothing.
                    oMiTipoCapa = tipoCapaSegunVersion(nVersion, CInt(sValor))
                    Select Case oMiTipoCapa
                        Case funCapas.TipoCapa.tipoShape
                            miCapa = New clsCapaShape()
                        Case funCapas.TipoCapa.tipoDXF
                            miCapa = New clsCapaDxf()
                        Case funCapas.TipoCapa.tipoGrafo
                            miCapa = New clsCapaGrafo()
                        Case funCapas.TipoCapa.tipoDirectorio
                            miCapa = New clsCapaDir()
                        Case funCapas.TipoCapa.tipoRaster
                            miCapa = New clsCapaRaster()
                        Case funCapas.TipoCapa.tipoImagen
                            miCapa = New clsCapaImagen()
                        Case funCapas.TipoCapa.tipoWrapper
                            miCapa = New clsCapaWrapper()
                        Case Else
                            Exit Function
                    End Select
                Case "Path"
                    ' The file object takes the name, description and filter the layer has at this
                    ' point. A Nombre pair that appears after Path reaches the layer but not its
                    ' file object.
                    miCapa.Archivo = New funGene.clsArchivo(sValor, miCapa.Nombre, miCapa.Descripcion, miCapa.Filtro)
                Case "Nombre"
                    miCapa.Nombre = sValor
                Case "TipoForma"
                    miCapa.Tipo_Elemento = tipoFormaSegunVersion(nVersion, CInt(sValor))
                Case "Activada"
                    miCapa.Visible = (Val(sValor) > 0)
                Case "VerLeyenda"
                    miCapa.LeyendaVisible = (Val(sValor) > 0)
                Case "EscalaMin"
                    ' Zero, negative or non-numeric scale limits are skipped, leaving the layer's
                    ' existing value in place.
                    If Val(sValor) > 0 Then
                        miCapa.EscalaMinima = sValor
                    End If
                Case "EscalaMax"
                    If Val(sValor) > 0 Then
                        miCapa.EscalaMaxima = sValor
                    End If
                Case "MasInfo"
                    miCapa.MasInfo = (Val(sValor) > 0)
                Case "Label"
                    miCapa.LabelCampo = sValor
                Case "Fuente"
                    ' The font and the label color are stored on the two lines after this record,
                    ' not in the pair. numLins moves past both so the next section starts after
                    ' them, and a color that reads as 0 aborts with Nothing.
                    numLins = numLins + 1
                    miCapa.LabelFuente = leeFuente(aLineas(numLins))
                    numLins = numLins + 1
                    nColor = leeColor(aLineas(numLins))
                    If nColor = 0 Then
                        Exit Function
                    End If
                    miCapa.LabelColor = nColor
                Case "LEscala"
                    If Val(sValor) > 0 Then
                        miCapa.LabelEscala = sValor
                    End If
                Case "LCentrado"
                    miCapa.LabelAlineacion = Alineacion2Cadena(sValor)
                Case "InfoEle"
                    miCapa.sInfoEle = sValor
                Case "ME"
                    numLins = numLins + 1
                    ' The extent sits on its own following line. It is read into a copy of the
                    ' layer's bounds and copied back only on success, so a failed read leaves BND
                    ' untouched before returning Nothing.
                    oMe = miCapa.BND.clonaClase()
                    If Not leeMapExtent(aLineas(numLins), nTam, oMe) Then
                        Exit Function
                    Else
                        miCapa.BND.copiaClase(oMe)
                    End If
                Case "Criterio"
                    ' Keys specific to one layer kind are silently ignored for the other kinds.
                    If TypeOf miCapa Is clsCapaShape Then
                        CType(miCapa, clsCapaShape).FiltroTabla = sValor
                    End If
                Case "Precision"
                    If TypeOf miCapa Is clsCapaRaster Then
                        CType(miCapa, clsCapaRaster).Precision = sValor
                    ElseIf TypeOf miCapa Is clsCapaDir Then
                        CType(miCapa, clsCapaDir).Precision = sValor
                    End If
                Case "Transparencia"
                    If TypeOf miCapa Is clsCapaRaster Then
                        CType(miCapa, clsCapaRaster).Transparencia = sValor
                    ElseIf TypeOf miCapa Is clsCapaDir Then
                        CType(miCapa, clsCapaDir).Transparencia = sValor
                    End If
                Case "Leyenda"
                Case "Sobrecarga"
                Case "Tabla"
            End Select
        Next N
        ' LEYENDA
        numLins = numLins + 1
        ' The legend line must come directly after the lines consumed by the layer record; any
        ' other header returns Nothing.
        s = TrozosEnMatriz(CStr(aLineas(numLins)), "|")
        sCadena = s(1)
        sCod = Trim(UnTrozo(1, sCadena, "."))
        If sCod <> "Leyenda" Then
            Exit Function
        End If
        nK = 0
        nCuenta = 0
        ' The header's own pairs hold legend settings. Each Simbolo key only counts one expected
        ' symbol line and carries no symbol data.
        For N = 2 To UBound(s)
            sCadena = s(N)
            nPosi = InStr(sCadena, ":")
            sCod = Trim(Mid(sCadena, 1, nPosi - 1))
            sQuitarComas = """"
            sCod = QuitaCaracter(sCod, sQuitarComas)
            sValor = Trim(Mid(sCadena, nPosi + 1))
            sQuitarComas = """"
            sValor = QuitaCaracter(sValor, sQuitarComas)

            Select Case sCod
                Case "Capa"
                    If Val(sValor) <> nTam Then
                        Exit Function
                    End If
                Case "Visible"
                    miCapa.LeyendaVisible = (Val(sValor) > 0)
                Case "Campo"
                    miCapa.CAMPO = sValor
                Case "SEscala"
                    miCapa.EscalaSimbolo = sValor
                Case "Simbolo"
                    nK = nK + 1
            End Select
        Next N
        ' nCuenta keeps the declared symbol count, and nK is reused as the index of the symbols
        ' actually read.
        aLeyen = New ArrayList()
        nCuenta = nK
        nK = 0
        ' Reading continues while at least one more line exists, and each Simbolo line becomes one
        ' symbol. At the first line with another header, numLins steps back so it again marks the
        ' last consumed line and the next section reads that line.
        Do While numLins <= aLineas.Count - 2
            ' 2007N
            numLins = numLins + 1
            ' 2008S-N
            s = TrozosEnMatriz(CStr(aLineas(numLins)), "|")
            sCadena = s(1)
            sCod = Trim(UnTrozo(1, sCadena, "."))
            If sCod <> "Simbolo" Then
                ' 2008S-N
                numLins = numLins - 1
                Exit Do
            End If
            ' Symbols are numbered in reading order, starting from 0.
            maLey = New funGDI.clsSimbolo(nK)
            For N = 2 To UBound(s)
                ' 2008S-N
                sCadena = s(N)
                nPosi = InStr(sCadena, ":")
                sCod = Trim(Mid(sCadena, 1, nPosi - 1))
                sQuitarComas = """"
                sCod = QuitaCaracter(sCod, sQuitarComas)
                sValor = Trim(Mid(sCadena, nPosi + 1))
                sQuitarComas = """"
                sValor = QuitaCaracter(sValor, sQuitarComas)
                Select Case sCod
                    Case "IDE"
                        maLey.sIde = sValor
                    Case "Texto"
                        maLey.sTexto = sValor
                    Case "Visible"
                        maLey.Visible = (Val(sValor) > 0)
                    Case "Tipo"
                        maLey.Tipo = sValor
                    Case "Estilo"
                        maLey.nStyle = sValor
                    ' Each of the three color keys consumes its own following line, so a symbol
                    ' with Color, OutLineColor and BackColor spans four lines. A color read as 0
                    ' aborts the whole layer with Nothing.
                    Case "Color"
                        ' Ahora viene en otra línea
                        numLins = numLins + 1
                        nColor = leeColor(aLineas(numLins))
                        If nColor = 0 Then
                            Exit Function
                        End If
                        ' FromArgb takes the integer as a packed ARGB value.
                        maLey.ColorSimbolo = Drawing.Color.FromArgb(nColor)
                    Case "Size"
                        maLey.nSize = sValor
                    Case "Fuente"
                        maLey.sFuent = sValor
                    Case "Letra"
                        maLey.nLetra = sValor
                    Case "Rotación"
                        maLey.nRota = sValor
                    Case "Contorno"
                        maLey.bOutLine = (Val(sValor) > 0)
                    Case "OutLineColor"
                        ' Ahora viene en otra línea
                        numLins = numLins + 1
                        nColor = leeColor(aLineas(numLins))
                        If nColor = 0 Then
                            Exit Function
                        End If
                        maLey.ColorContorno = Drawing.Color.FromArgb(nColor)
                    Case "BackColor"
                        ' Ahora viene en otra línea
                        numLins = numLins + 1
                        nColor = leeColor(aLineas(numLins))
                        If nColor = 0 Then
                            Exit Function
                        End If
                        maLey.ColorFondo = Drawing.Color.FromArgb(nColor)
                End Select
            Next N
            ' 2008S-N
            aLeyen.Add(maLey)
            maLey = Nothing
            nK = nK + 1
        Loop
        ' The legend is kept only if the number of Simbolo lines read equals the count declared in
        ' the header. For example, 3 declared and 2 read is a mismatch and falls to the default.
        If nCuenta = nK Then
            miCapa.MiLeyenda = aLeyen
        Else
            ' El campo está definido pero no existe: pónsele el de por defecto
            miCapa.CAMPO = ""
            ' The list is replaced by one default symbol for the layer's element type, built with
            ' 0 and an empty string.
            aLeyen.Clear()
            aLeyen.Add(nuevoSimboloDefecto(0, "", miCapa.Tipo_Elemento))
            miCapa.MiLeyenda = aLeyen
        End If
        ' SOBRECARGAS
        numLins = numLins + 1
        ' The overlay section is optional; when absent, its header line is handed back for the
        ' table check.
        s = TrozosEnMatriz(CStr(aLineas(numLins)), "|")
        sCadena = s(1)
        sCod = Trim(UnTrozo(1, sCadena, "."))
        If sCod = "Sobrecarga" Then
            nK = 0
            nCuenta = 0
            For N = 2 To UBound(s)
                sCadena = s(N)
                nPosi = InStr(sCadena, ":")
                sCod = Trim(Mid(sCadena, 1, nPosi - 1))
                sQuitarComas = """"
                sCod = QuitaCaracter(sCod, sQuitarComas)
                sValor = Trim(Mid(sCadena, nPosi + 1))
                sQuitarComas = """"
                sValor = QuitaCaracter(sValor, sQuitarComas)

                Select Case sCod
                    Case "Capa"
                        If Val(sValor) <> nTam Then
                            Exit Function
                        End If
                    Case "Visible"
                        miCapa.DibujoSobrecargas = (Val(sValor) > 0)
                    Case "Grafico"
                        nK = nK + 1
                End Select
            Next N
            aSobre = New ArrayList()
            ' The declared Grafico count is kept but never compared with the graphics read; a
            ' graphic that isn't built is simply not added.
            nCuenta = nK
            nK = 0
            Do While numLins <= aLineas.Count - 2
                ' 2007N
                numLins = numLins + 1
                ' 2008S-N
                s = TrozosEnMatriz(CStr(aLineas(numLins)), "|")
                sCadena = s(1)
                sCod = Trim(UnTrozo(1, sCadena, "."))
                If sCod <> "Grafico" Then
                    ' 2008S-N
                    numLins = numLins - 1
                    Exit Do
                End If
                ' Per-graphic values are reset so nothing carries over from the previous Grafico
                ' line.
                miSobre = Nothing
                nId = 0
                sNombre = ""
                maTipo = clsMapa.TipoGrafico.Nulo
                bVisible = False
                nPositX = 0.0F
                nPositY = 0.0F
                ' nDesde holds the index of the pair after the one being processed. When Tipo is
                ' the pair at index 5, nDesde is 6, and the text-specific pairs are read from
                ' there.
                nDesde = 2
                For N = nDesde To UBound(s)
                    ' 2008S-N
                    sCadena = s(N)
                    nPosi = InStr(sCadena, ":")
                    sCod = Trim(Mid(sCadena, 1, nPosi - 1))
                    sQuitarComas = """"
                    sCod = QuitaCaracter(sCod, sQuitarComas)
                    sValor = Trim(Mid(sCadena, nPosi + 1))
                    sQuitarComas = """"
                    sValor = QuitaCaracter(sValor, sQuitarComas)
                    nDesde = nDesde + 1

                    Select Case sCod
                        Case "IDE"
                            nId = ToNumber(sValor)
                        Case "Nombre"
                            sNombre = sValor
                        Case "X" '  Tal como va a estar en la pantalla
                            nPositX = ToNumber(sValor)
                        Case "Y" '  Tal como va a estar en la pantalla
                            nPositY = ToNumber(sValor)
                        Case "Visible"
                            bVisible = (Val(sValor) > 0)
                        Case "Tipo"
                            ' The graphic is built when Tipo is read, using only the IDE, Nombre,
                            ' X, Y and Visible values seen before it, so those pairs must come
                            ' before Tipo on the line. Only the Texto type yields an object; for
                            ' any other type miSobre stays Nothing and the line is dropped.
                            maTipo = CInt(sValor)
                            '−−−Texto−−−
                            Select Case maTipo
                                Case clsMapa.TipoGrafico.Texto
                                    miSobre = New clsGrafiTexto() With {.IDE = nId, .Nombre = sNombre, .X = nPositX, .Y = nPositY, .Visible = bVisible, .SoyUTM = True}
                                    ' The text-specific pairs after Tipo are read in this inner
                                    ' loop. Exit For then ends the outer loop so those pairs are
                                    ' not parsed again as general keys.
                                    For nPositZ = nDesde To UBound(s)
                                        sCadena = s(nPositZ)
                                        nPosi = InStr(sCadena, ":")
                                        sCod = Trim(Mid(sCadena, 1, nPosi - 1))
                                        sQuitarComas = """"
                                        sCod = QuitaCaracter(sCod, sQuitarComas)
                                        sValor = Trim(Mid(sCadena, nPosi + 1))
                                        sQuitarComas = """"
                                        sValor = QuitaCaracter(sValor, sQuitarComas)

                                        Select Case sCod
                                            Case "Texto"
                                                CType(miSobre, clsGrafiTexto).Texto = sValor
                                            Case "Fuente"
                                                ' As in the layer record, the font and the color
                                                ' occupy the next two lines; here the color is
                                                ' applied as read, without the zero check.
                                                numLins = numLins + 1
                                                CType(miSobre, clsGrafiTexto).Font = leeFuente(aLineas(numLins))
                                                numLins = numLins + 1
                                                nColor = leeColor(aLineas(numLins))
                                                CType(miSobre, clsGrafiTexto).ColorFuente = Drawing.Color.FromArgb(nColor)
                                            Case "Alineacion"
                                                CType(miSobre, clsGrafiTexto).Alineacion = Alineacion2Cadena(sValor)
                                            Case "Rotacion"
                                                CType(miSobre, clsGrafiTexto).Rotacion = ToNumber(sValor)
                                            Case "Curva"
                                                CType(miSobre, clsGrafiTexto).Curva = (Val(sValor) > 0)
                                        End Select
                                    Next nPositZ
                                    Exit For
                            End Select
                    End Select
                Next N
                ' Only built graphics are added and counted.
                If Not miSobre Is Nothing Then
                    aSobre.Add(miSobre)
                    miSobre = Nothing
                    nK = nK + 1
                End If
            Loop
            ' With no built graphics, the layer's MisSobrecargas is left as it was.
            If aSobre.Count > 0 Then
                miCapa.MisSobrecargas = aSobre
            End If
        Else
            ' No overlay section: step back so the same line is read as the Tabla header.
            numLins = numLins - 1
        End If
        ' CAMPOS VISIBLES EN TABLA
        misCampos = Nothing
        ' The table section is optional as well; without it, misCampos remains Nothing.
        numLins = numLins + 1
        s = TrozosEnMatriz(CStr(aLineas(numLins)), "|")
        sCadena = s(1)
        sCod = Trim(UnTrozo(1, sCadena, "."))
        If sCod = "Tabla" Then
            ' Fijarse en los miembros seleccionados
            nK = 0
            nCuenta = 0
            For N = 2 To UBound(s)
                sCadena = s(N)
                nPosi = InStr(sCadena, ":")
                sCod = Trim(Mid(sCadena, 1, nPosi - 1))
                sQuitarComas = """"
                sCod = QuitaCaracter(sCod, sQuitarComas)
                sValor = Trim(Mid(sCadena, nPosi + 1))
                sQuitarComas = """"
                sValor = QuitaCaracter(sValor, sQuitarComas)

                Select Case sCod
                    Case "Capa"
                        If Val(sValor) <> nTam Then
                            Exit Function
                        End If
                    Case "Visible"
                        miCapa.TablaVisible = (Val(sValor) > 0)
                    Case "Campo"
                        nK = nK + 1
                End Select
            Next N
            ' The field list is created only when the section exists, so an empty list means a
            ' Tabla header with no accepted Campo lines.
            misCampos = New ArrayList()
            nCuenta = nK
            nK = 0
            ' Same scan as the legend: consecutive Campo lines are read, and numLins steps back
            ' from the first line with another header.
            Do While numLins <= aLineas.Count - 2
                ' 2007N
                numLins = numLins + 1
                ' 2008S-N
                s = TrozosEnMatriz(CStr(aLineas(numLins)), "|")
                sCadena = s(1)
                sCod = Trim(UnTrozo(1, sCadena, "."))
                If sCod <> "Campo" Then
                    ' 2008S-N
                    numLins = numLins - 1
                    Exit Do
                End If
                oMiCampo = New funGene.clsCampo()
                For N = 2 To UBound(s)
                    sCadena = s(N)
                    nPosi = InStr(sCadena, ":")
                    sCod = Trim(Mid(sCadena, 1, nPosi - 1))
                    sQuitarComas = """"
                    sCod = QuitaCaracter(sCod, sQuitarComas)
                    sValor = Trim(Mid(sCadena, nPosi + 1))
                    sQuitarComas = """"
                    sValor = QuitaCaracter(sValor, sQuitarComas)

                    Select Case sCod
                        Case "Nombre"
                            oMiCampo.Nombre = sValor
                        Case "Alias"
                            oMiCampo.MiAlias = sValor
                        Case "Visible"
                            oMiCampo.Visible = Val(sValor) > 0
                    End Select
                Next N
                ' Field lines without a Nombre are dropped and not counted.
                If oMiCampo.Nombre <> "" Then
                    misCampos.Add(oMiCampo)
                    oMiCampo = Nothing
                    nK = nK + 1
                End If
            Loop
        Else
            ' No table section: step back so the caller reads this line as the next record.
            numLins = numLins - 1
        End If
        ' On the successful path, numLins indexes the last line that belongs to this layer.
        Return miCapa
    End Function
#End Region
#End Region

#Region "Rutinas Privadas de Añadir capa"
#End Region

#End Region ' Gestión de Proyectos

#Region "Gestión de Elementos"
#Region "Etiquetas"
#End Region

#Region "Zoom"
#End Region

#Region "Redibujado de Mapas"
#End Region

#Region "Gestión de Capas"
#End Region

#Region "Gestión de Símbolos"
#End Region

#End Region

#Region "Fomularios de Partes componentes Datos Proyecto"
#End Region


End Module
