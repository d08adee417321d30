Imports funGene
Imports funGene.funDeclara
Imports funGene.funCadenas
Imports funGene.funMatriz
Imports braraZo.funVarios

Partial Public Module brimeTec

#Region "Proyecto (.MPR)"

#Region "LECTURA"
    '******************************************************************************
    'Función:	MprLee
    'Objetivo:	Cargar en eseProyecto un proyecto escrito por _MprEscribe.
    'Recibe:	eseProyecto:	La clase en la que se carga el mapa (this o Me).
    '					    sFicheroMpr:	El archivo en disco que leer.
    '******************************************************************************
    ''' <summary>
    ''' Reads the records in the order _MprEscribe writes them. Record n is item n of the list
    ''' (item 0 is the file header), so every reference a record holds is followed straight to
    ''' its item. The project is not touched until the header and the project record are checked,
    ''' so a file of another format returns False with the project unchanged.
    ''' </summary>
    Public Function MprLee(ByRef eseProyecto As clsProyectoMisSapos, ByRef sFicheroMpr As clsArchivo) As Boolean
        Dim miArchivoDeMapa As New clsLineFile()
        Dim aLineas As New ArrayList
        Dim sLinea As String
        Dim s() As String
        Dim sCod As String = ""
        Dim sValor As String = ""
        Dim N As Integer
        Dim k As Integer
        Dim numLins As Integer
        Dim nTam As Integer
        Dim nVersion As Integer
        Dim nInicio As Integer
        Dim nWin As Integer
        Dim nSelColor As Integer
        Dim nDocActivo As Integer
        Dim nME As Integer
        Dim bOpen As Boolean
        Dim rrWin As clsGeoRectangulo
        Dim rrME As clsGeoRectangulo
        Dim rrAli As clsGeoRectangulo
        Dim sNombre As String = ""
        Dim sDirCapas As String = ""
        Dim dowin As IProyectoDocu
        Dim oVista As clsVista
        Dim oMapa As clsMapa
        Dim miCapa As clsCapa
        Dim misCampos As ArrayList
        Dim miArchiDeCapa As clsArchivo
        Dim miGrafi As clsGrafiInfo
        Dim aRefes As ArrayList

        MprLee = False
        If buscaDir(sFicheroMpr.NombreCompleto, FileAttribute.Normal) = "" Then Return False
        If Not miArchivoDeMapa.AbrirArchivo(sFicheroMpr.NombreCompleto) Then Return False
        ' Every record is written with a closing "|", which is cut here so that the last piece
        ' of each record is its last field and not an empty one.
        For Each sLinea In miArchivoDeMapa.enumera
            If sLinea.EndsWith("|") Then sLinea = sLinea.Substring(0, sLinea.Length - 1)
            aLineas.Add(sLinea)
        Next
        miArchivoDeMapa.CierraArchivo()
        miArchivoDeMapa = Nothing

        Try
            ' The header, the program record and the project with its colour and window.
            If aLineas.Count < 5 Then Return False
            If Not CStr(aLineas(0)).StartsWith("Proyecto de Cartograf") Then Return False
            s = TrozosEnMatriz(CStr(aLineas(1)), "|")
            ' The program name may hold dots, so the record number is taken after the last one.
            If mprNumero(s(1)) <> 1 Then Return False
            For N = 2 To UBound(s)
                mprCampo(s(N), sCod, sValor)
                Select Case sCod
                    Case "Version" : nVersion = numVersion(sValor)
                    Case "Inicio" : nInicio = CInt(Val(sValor))
                End Select
            Next N
            If nInicio <= 1 OrElse nInicio >= aLineas.Count Then Return False
            s = TrozosEnMatriz(CStr(aLineas(nInicio)), "|")
            If Trim(UnTrozo(1, s(1), ".")) <> "Proyecto" Then Return False
            For N = 2 To UBound(s)
                mprCampo(s(N), sCod, sValor)
                Select Case sCod
                    Case "Nombre" : sNombre = sValor
                    Case "DirCapas" : sDirCapas = sValor
                    Case "Win" : nWin = CInt(Val(sValor))
                    Case "DocActivo" : nDocActivo = CInt(Val(sValor))
                    Case "SelColor" : nSelColor = CInt(Val(sValor))
                    ' Fecha is left out: the caller takes the date from the file itself. Vistas
                    ' and Mapas count deleted documents too, so the records are what is read.
                End Select
            Next N
            rrWin = leeDocWin(CStr(aLineas(nWin)), nInicio, bOpen)
            If rrWin Is Nothing Then Return False

            eseProyecto.Nombre = sNombre
            eseProyecto.DirCapas = sDirCapas
            eseProyecto.ColorSeleccion = leeColor(CStr(aLineas(nSelColor)))
            eseProyecto.DocumentoActivo = nDocActivo
            eseProyecto.Visible = bOpen
            eseProyecto.Left = CInt(rrWin.xMin)
            eseProyecto.Top = CInt(rrWin.yMin)
            eseProyecto.Width = CInt(rrWin.Ancho)
            eseProyecto.Height = CInt(rrWin.Alto)
            dowin = eseProyecto.nuevoItem(eseProyecto, eseProyecto.Nombre, True, eseProyecto.Left, eseProyecto.Top, eseProyecto.Width, eseProyecto.Height)

            ' Views and maps are the only records at the top level. Their windows, extents,
            ' layers and graphics are reached through the numbers they hold.
            For numLins = nWin + 1 To aLineas.Count - 1
                s = TrozosEnMatriz(CStr(aLineas(numLins)), "|")
                If UBound(s) < 1 Then Continue For
                sCod = Trim(UnTrozo(1, s(1), "."))
                nTam = mprNumero(s(1))
                Select Case sCod
                    Case "Vista"
                        oVista = New clsVista(eseProyecto)
                        aRefes = New ArrayList
                        rrAli = New clsGeoRectangulo
                        nWin = 0
                        nME = 0
                        For N = 2 To UBound(s)
                            mprCampo(s(N), sCod, sValor)
                            Select Case sCod
                                Case "IDE" : oVista.Index = CInt(Val(sValor))
                                Case "Orden" : oVista.Orden = CInt(Val(sValor))
                                Case "Nombre" : oVista.Nombre = sValor
                                Case "Win" : nWin = CInt(Val(sValor))
                                Case "Capa" : aRefes.Add(CInt(Val(sValor)))
                                Case "ME" : nME = CInt(Val(sValor))
                                ' The study frame is stored with Top as yMax and Bottom as yMin.
                                Case "LeftAli" : rrAli.xMin = Val(sValor)
                                Case "TopAli" : rrAli.yMax = Val(sValor)
                                Case "RightAli" : rrAli.xMax = Val(sValor)
                                Case "BottomAli" : rrAli.yMin = Val(sValor)
                            End Select
                        Next N
                        oVista.RecuadroEstudio = rrAli
                        rrWin = leeDocWin(CStr(aLineas(nWin)), nTam, bOpen)
                        If rrWin IsNot Nothing Then
                            oVista.Visible = bOpen
                            oVista.Left = CInt(rrWin.xMin)
                            oVista.Top = CInt(rrWin.yMin)
                            oVista.Width = CInt(rrWin.Ancho)
                            oVista.Height = CInt(rrWin.Alto)
                        End If
                        rrME = New clsGeoRectangulo
                        If leeMapExtent(CStr(aLineas(nME)), nTam, rrME) Then
                            oVista.RecuadroActual = rrME
                        End If
                        ' Layers that cannot be read, or whose file is not found, are left out as
                        ' when the project is read from XML.
                        For k = 0 To aRefes.Count - 1
                            N = aRefes(k)
                            misCampos = Nothing
                            miCapa = MprLeeCapa(nVersion, nTam, aLineas, N, misCampos)
                            If miCapa IsNot Nothing Then
                                If miCapa.Tipo_Capa <> funCapas.TipoCapa.tipoWrapper Then
                                    miArchiDeCapa = miCapa.Archivo.clonaClase
                                    If fExisteArchi(miArchiDeCapa, sFicheroMpr.PathArchivo) = 2 Then
                                        miArchiDeCapa.Nombre = miCapa.Nombre
                                        oVista.AddCapa(miCapa.Tipo_Capa, miArchiDeCapa, miCapa, misCampos)
                                    End If
                                Else
                                    oVista.Add(miCapa)
                                End If
                            End If
                        Next k
                        dowin = eseProyecto.nuevoItem(oVista, oVista.Nombre, True, oVista.Left, oVista.Top, oVista.Width, oVista.Height)
                        ' The saved DocActivo is the Orden the document had when saved.
                        If oVista.Orden = nDocActivo Then eseProyecto.DocumentoActivo = dowin.Orden
                        oVista = Nothing

                    Case "Mapa"
                        oMapa = New clsMapa(eseProyecto)
                        aRefes = New ArrayList
                        nWin = 0
                        For N = 2 To UBound(s)
                            mprCampo(s(N), sCod, sValor)
                            Select Case sCod
                                Case "IDE" : oMapa.Index = CInt(Val(sValor))
                                Case "Orden" : oMapa.Orden = CInt(Val(sValor))
                                Case "Nombre" : oMapa.Nombre = sValor
                                Case "Win" : nWin = CInt(Val(sValor))
                                Case "Ancho" : oMapa.Ancho = CInt(Val(sValor))
                                Case "Alto" : oMapa.Alto = CInt(Val(sValor))
                                Case "Grafico" : aRefes.Add(CInt(Val(sValor)))
                            End Select
                        Next N
                        rrWin = leeDocWin(CStr(aLineas(nWin)), nTam, bOpen)
                        If rrWin IsNot Nothing Then
                            oMapa.Visible = bOpen
                            oMapa.Left = CInt(rrWin.xMin)
                            oMapa.Top = CInt(rrWin.yMin)
                            oMapa.Width = CInt(rrWin.Ancho)
                            oMapa.Height = CInt(rrWin.Alto)
                        End If
                        For k = 0 To aRefes.Count - 1
                            miGrafi = MprLeeGrafico(aLineas, aRefes(k), nTam)
                            ' False keeps the stored sizes and positions.
                            If miGrafi IsNot Nothing Then oMapa.Add(miGrafi, False)
                        Next k
                        ' A view graphic keeps the Index of its view and a scale the IDE of its
                        ' view graphic, which Add has set to its 1-based position.
                        For Each miGrafi In oMapa.Enumera
                            If miGrafi.Tipo = clsMapa.TipoGrafico.Vista Then
                                DirectCast(miGrafi, clsGrafiVista).Vista = eseProyecto.ItemVista(CInt(miGrafi.Tag))
                            ElseIf miGrafi.Tipo = clsMapa.TipoGrafico.Escala Then
                                DirectCast(miGrafi, clsGrafiEscala).GraficoVista = oMapa.Enumera(CInt(miGrafi.Tag) - 1)
                            End If
                        Next
                        dowin = eseProyecto.nuevoItem(oMapa, oMapa.Nombre, True, oMapa.Left, oMapa.Top, oMapa.Width, oMapa.Height)
                        If oMapa.Orden = nDocActivo Then eseProyecto.DocumentoActivo = dowin.Orden
                        oMapa = Nothing
                End Select
            Next numLins
        Catch ex As Exception
            Return False
        End Try

        ' The file descriptor takes the project's names, as when it is written.
        sFicheroMpr.Nombre = eseProyecto.Nombre
        sFicheroMpr.Descripcion = eseProyecto.Descripcion
        sFicheroMpr.Filtro = eseProyecto.Filtro
        eseProyecto.HayCambios = False
        MprLee = True
    End Function

    ''' <summary>
    ''' Reads the graphic of record nItem of map nMapa, with its window and, for texts and scales,
    ''' the font and colour records it points at. Nothing if the type is unknown or the record
    ''' belongs to another map. Origen goes to Tag, to be linked once the whole map is read.
    ''' </summary>
    Private Function MprLeeGrafico(ByRef aLineas As ArrayList, ByVal nItem As Integer, ByVal nMapa As Integer) As clsGrafiInfo
        Dim miGrafi As clsGrafiInfo = Nothing
        Dim s() As String = TrozosEnMatriz(CStr(aLineas(nItem)), "|")
        Dim sCod As String = ""
        Dim sValor As String = ""
        Dim N As Integer
        Dim nFuente As Integer
        Dim bOpen As Boolean
        Dim rrWin As clsGeoRectangulo
        Dim miFuente As Font
        Dim miColor As Color

        If Trim(UnTrozo(1, s(1), ".")) <> "Grafico" Then Return Nothing
        ' The class depends on Tipo, so it is looked for first.
        For N = 2 To UBound(s)
            mprCampo(s(N), sCod, sValor)
            If sCod = "Tipo" Then
                Select Case CInt(Val(sValor))
                    Case clsMapa.TipoGrafico.Texto : miGrafi = New clsGrafiTexto()
                    Case clsMapa.TipoGrafico.Vista : miGrafi = New clsGrafiVista()
                    Case clsMapa.TipoGrafico.Escala : miGrafi = New clsGrafiEscala()
                End Select
            End If
        Next N
        If miGrafi Is Nothing Then Return Nothing

        For N = 2 To UBound(s)
            mprCampo(s(N), sCod, sValor)
            Select Case sCod
                Case "Mapa"
                    If Val(sValor) <> nMapa Then Return Nothing
                Case "IDE" : miGrafi.IDE = CInt(Val(sValor))
                Case "Nombre" : miGrafi.Nombre = sValor
                Case "X" : miGrafi.X = ToNumber(sValor)
                Case "Y" : miGrafi.Y = ToNumber(sValor)
                Case "Nulo" : miGrafi.Nulo = (Val(sValor) > 0)
                Case "Win"
                    rrWin = leeDocWin(CStr(aLineas(CInt(Val(sValor)))), nItem, bOpen)
                    If rrWin IsNot Nothing Then
                        miGrafi.Visible = bOpen
                        miGrafi.xMin = rrWin.xMin
                        miGrafi.yMin = rrWin.yMin
                        miGrafi.xMax = rrWin.xMax
                        miGrafi.yMax = rrWin.yMax
                    End If
                Case "Origen" : miGrafi.Tag = CInt(Val(sValor))
                Case "EnActivo"
                    CType(miGrafi, clsGrafiVista).EnlaceActivo = (Val(sValor) > 0)
                Case "Texto"
                    CType(miGrafi, clsGrafiTexto).Texto = sValor
                Case "Alineacion"
                    CType(miGrafi, clsGrafiTexto).Alineacion = Alineacion2Cadena(sValor)
                Case "Rotacion"
                    CType(miGrafi, clsGrafiTexto).Rotacion = ToNumber(sValor)
                Case "Estilo"
                    CType(miGrafi, clsGrafiEscala).TipoEscala = CByte(Val(sValor))
                Case "Fuente"
                    ' The font record is followed by its colour record.
                    nFuente = CInt(Val(sValor))
                    miFuente = leeFuente(CStr(aLineas(nFuente)))
                    miColor = Color.FromArgb(leeColor(CStr(aLineas(nFuente + 1))))
                    If TypeOf miGrafi Is clsGrafiTexto Then
                        CType(miGrafi, clsGrafiTexto).Font = miFuente
                        CType(miGrafi, clsGrafiTexto).ColorFuente = miColor
                    ElseIf TypeOf miGrafi Is clsGrafiEscala Then
                        CType(miGrafi, clsGrafiEscala).cambiaFuente(miFuente)
                        CType(miGrafi, clsGrafiEscala).ColorFuente = miColor
                    End If
            End Select
        Next N
        Return miGrafi
    End Function

    ''' <summary>Splits a "Key: value" field at its first colon; quotes are dropped.</summary>
    Private Sub mprCampo(ByVal sCadena As String, ByRef sCod As String, ByRef sValor As String)
        Dim nPosi As Integer = InStr(sCadena, ":")
        If nPosi = 0 Then
            sCod = QuitaCaracter(Trim(sCadena), """")
            sValor = ""
        Else
            sCod = QuitaCaracter(Trim(Mid(sCadena, 1, nPosi - 1)), """")
            sValor = QuitaCaracter(Trim(Mid(sCadena, nPosi + 1)), """")
        End If
    End Sub

    ''' <summary>Record number of a "code.number" header, taken after its last dot.</summary>
    Private Function mprNumero(ByVal sCabecera As String) As Integer
        Return CInt(Val(Mid(sCabecera, InStrRev(sCabecera, ".") + 1)))
    End Function
#End Region

#End Region

End Module
