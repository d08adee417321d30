' Saves slug-test projects and builds or refreshes the chart of a test's interpretation.
' guardaProyecto writes straight to the project's file unless it is new or unnamed, and in that
' case hands over to guardaProyectoComo, which asks for a file through buscaArchivo and remembers
' the last folder used across calls. creaGrafico builds a new clsGrafico with the corrected
' measures as points and, when available, the simulated curve as a line. It tags both series so
' that refrescaGrafico can later find them by tag and swap in fresh data without rebuilding the
' chart.
Imports funGene
Imports funTrasero
Imports funGene.funGene
Imports funGene.funDeclara
Imports funTrasero.funDeclara.vClone
Imports funHidro.funClaseEnsayosSlug
Imports funPibe.funDeclara
Imports funTrasero.funDeclara
Imports funHidro.funDeclaraSlug
Imports funPibe.funPibe

Partial Module funSlug
    Public Function guardaProyecto(ByRef eseProyecto As clsProyectoSlugTest) As Boolean

        ' A name containing the new-project marker, or no name at all, is treated as an unsaved
        ' project, so the user is asked where to save it.
        If InStr(eseProyecto.Archivo.NombreArchivo(), APLI_SLUG_NUEVOPROYECTO) > 0 OrElse eseProyecto.Archivo.NombreArchivo() = "" Then
            Return guardaProyectoComo(eseProyecto)
        End If

        Return eseProyecto.ficheroEscribe()
    End Function
    Public Function guardaProyectoComo(ByRef eseProyecto As clsProyectoSlugTest) As Boolean
        Dim miDir As String
        Dim eArchi As funGene.clsArchivo
        Dim sRutaName As String
        Dim sExte As String
        Dim sFilter As String
        Dim sTitulo As String
        Dim bSalida As Boolean = False
        ' Static, so the folder chosen in one call is offered again in the next; it starts empty
        ' and is filled from the current directory on first use.
        Static sUltiDir As String = ""

        miDir = dirActual()
        eArchi = New clsArchivo
        bSalida = False
        sFilter = APLI_SLUG_FILTROPROYECTO
        ' When buscaDir finds no folder for the project's path, or the path is empty, the dialog
        ' opens in the remembered folder with the project's name and the default extension;
        ' otherwise it opens on the project's own path, name and extension.
        If buscaDir(eseProyecto.Archivo.PathArchivo(), FileAttribute.Directory) = "" OrElse eseProyecto.Archivo.PathArchivo() = "" Then
            If sUltiDir = "" Then sUltiDir = dirActual()
            sTitulo = eseProyecto.Nombre
            sExte = EXTENSION_PROYECTO
        Else
            sUltiDir = eseProyecto.Archivo.PathArchivo()
            sTitulo = eseProyecto.Archivo.NombreArchivo()
            sExte = eseProyecto.Archivo.ExtensionArchivo()
        End If
        ' buscaArchivo returns an array, and only its first element is used as the chosen file.
        eArchi = buscaArchivo(False, APLI_GENE_ITEM_GUARDAR & " " & APLI_SLUG_PROYECTO & " " & APLI_GENE_ITEM_PREPOSI_COMO & "...", sUltiDir, sTitulo, sExte, sFilter, 1, False)(0)
        ' The folder is remembered only when a name was chosen and the write succeeded, so a
        ' cancelled or failed save leaves the last folder as it was.
        If eArchi.NombreCompleto <> "" AndAlso eseProyecto.ficheroEscribe(eArchi) Then sUltiDir = eArchi.PathArchivo : bSalida = True
        ' Restores the working directory captured at the start, whatever the dialog did to it.
        ChDir(miDir)
        Return (bSalida)
    End Function
    ''' <summary>
    ''' Prepara un objeto clsGrafico a partir de clsEnsayoSlug, que sirve para visualizarse
    ''' </summary>
    ''' <param name="eseEnsayo">Un ensayo ya cargado</param>
    ''' <param name="esaInterpretacion">la interpretacion abierta</param>
    ''' <param name="bTodasVisibles">Las seris típicamente solo se visualizan por tipo y metodo, asi que solo especifico otras series se mostrarán</param>
    ''' <returns>El objeto clsGrafico con suficiente información para presentarse.</returns>
    ''' <remarks>Prepara la coleccion de series que se quieren representan en los graficos tipicos de análisis de datos</remarks>
    Public Function creaGrafico(ByVal eseEnsayo As clsEnsayoSlug, ByVal esaInterpretacion As clsInterpretaSlug, ByVal bTodasVisibles As Boolean) As funTrasero.clsGrafico
        Dim eMedi As funPibe.funDeclara.oMedida
        With esaInterpretacion
            Dim eserie As clsSerieDatosXY
            Dim sCabece As String
            Dim eserieCash As clsRepresentaSerie
            Dim eGrafi As funTrasero.clsGrafico
            Dim iColoTota As Integer
            Dim bVisible As Boolean = True
            Dim nTMAX As Single = esaInterpretacion.TMAX
            Dim HMAXI As Single = 1
            Dim sCabeceZ As String

            eGrafi = New funTrasero.clsGrafico With {.TipoDeSeries = funTrasero.funDeclara.Tipo_Serie.XY, .Nombre = eseEnsayo.Nombre & " (" & Format(eseEnsayo.FechaInicio, "dd/MM/yyyy") & ")"}
            sCabece = APLI_PIBE_AVISO211 & " " & EnumToString(esaInterpretacion.MODO)
            sCabeceZ = esaInterpretacion.PuntoObserva.ToString
            eGrafi.TituloGrafico.Texto = sCabeceZ & "  " & sCabece
            eGrafi.RotuloVertical = "H/H0"
            eGrafi.RotuloHorizontal = funPibe.APLI_PIBE_ITEM_SEGUNDOS

            If esaInterpretacion.hayDatos Then
                eserie = .SerieMedidasCorregidas
                eserieCash = New clsRepresentaSerie(eserie) With {.TipoRepresentacion = funTrasero.funDeclara.Tipo_Representacion.Puntos, .miColor = Drawing.Color.Blue, .Grosor = 5, .Visible = (bVisible Or bTodasVisibles), .bMultiSimbol = True, .Tag = sSerieDescensoReal}

                'creativo!!!
                ReDim eserieCash.aColor(1)
                ' Two-colour palette for this series: each point's entry in aColorPunto is an
                ' index into it, 0 for blue and 1 for red.
                eserieCash.aColor(0) = Color.Blue
                eserieCash.aColor(1) = Color.Red
                ' Sized from the point count of the corrected series; the loop below fills the
                ' slots.
                ReDim eserieCash.aColorPunto(eserie.NumeroDatos)
                iColoTota = 0

                ' Walks the raw measures in order and counts only those whose Nivel is numeric, so
                ' the n-th such measure sets slot n; Util chooses blue (0) and anything else red
                ' (1).
                For Each eMedi In eseEnsayo.LasMedidas
                    If IsNumeric(eMedi.Nivel) Then
                        iColoTota = iColoTota + 1
                        eserieCash.aColorPunto(iColoTota) = If(eMedi.Util, 0, 1)
                    End If
                Next

                eGrafi.AddSerie(eserieCash)
                eserieCash = Nothing
                ' When the interpretation has no TMAX, the time limit grows to the series' largest
                ' X; HMAXI starts at 1 and grows to the largest Y. Both feed the axis limits set
                ' below.
                If esaInterpretacion.TMAX = 0 Then nTMAX = fMax(nTMAX, eserie.X_max)
                HMAXI = fMax(HMAXI, eserie.Y_max)
                eserie = Nothing
            End If

            ' The simulated curve is drawn only when it has more than five good points.
            If esaInterpretacion.SerieCurvaSimulada.NumeroDatosBuenos > 5 Then
                eserie = esaInterpretacion.SerieCurvaSimulada
                eserieCash = New clsRepresentaSerie(eserie) With {.TipoRepresentacion = funTrasero.funDeclara.Tipo_Representacion.Lineas, .miColor = Drawing.Color.Maroon, .Grosor = 1, .Visible = (bVisible Or bTodasVisibles), .Tag = sSerieCurvaSimulada}

                eGrafi.AddSerie(eserieCash)
                eserieCash = Nothing
                If esaInterpretacion.TMAX = 0 Then nTMAX = fMax(nTMAX, eserie.X_max)
                HMAXI = fMax(HMAXI, eserie.Y_max)
                eserie = Nothing
            End If

            ' Cooper and AltaConduc put time on a logarithmic X axis fixed from 1 to nTMAX, e.g. 1
            ' to 600 when TMAX is 0 and the measures reach 600; other methods use a logarithmic Y
            ' axis fixed from 0.001 to HMAXI.
            If esaInterpretacion.MODO = metodo_interpreta.Cooper Or esaInterpretacion.MODO = metodo_interpreta.AltaConduc Then
#Region "por defecto H/H0 ---> H es en eje X!!!"
                eGrafi.EjeX.EscalaLogaritmica = True
                eGrafi.EjeX.TopeZoom = False
                eGrafi.EjeX.EscalaFija = True
                eGrafi.EjeX.ZoomMin = 1
                eGrafi.EjeX.ZoomMax = nTMAX
                eGrafi.EjeY.Obliga0 = True
#End Region
            Else
#Region "por defecto H/H0 ---> H es en eje X!!!"
                eGrafi.EjeY.EscalaLogaritmica = True
                eGrafi.EjeY.TopeZoom = False
                eGrafi.EjeY.EscalaFija = True
                eGrafi.EjeY.ZoomMin = 0.001 '1mm min
                eGrafi.EjeY.ZoomMax = HMAXI
#End Region

            End If
            eGrafi.bordeSuperior = 30
            Return eGrafi
        End With
    End Function
    ''' <summary>
    ''' Actualiza el grafico, leyendo de nuevo los datos de Ensayo e intepretación.
    ''' Interpreta la medida de descenso y curva simulada desde clsInterpretaSlug
    ''' Coloca un color distinto a las medidas hechas en escalón
    ''' </summary>
    ''' <param name="eseEnsayo"></param>
    ''' <param name="esaInterpretacion"></param>
    ''' <param name="miGrafi">El grafico donde se presentan las series, luego no es necesario</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function refrescaGrafico(ByVal eseEnsayo As clsEnsayoSlug, ByVal esaInterpretacion As clsInterpretaSlug, ByRef miGrafi As funTrasero.clsGrafico) As Boolean
        Dim eMedi As funPibe.funDeclara.oMedida
        Try
            With esaInterpretacion
                Dim eSerieCash As funTrasero.clsRepresentaSerie
                Dim eserie As clsSerieDatosXY
                Dim iColoTota As Integer

                miGrafi.TituloGrafico.Texto = esaInterpretacion.PuntoObserva.ToString & "  " & APLI_PIBE_AVISO211 & " " & EnumToString(esaInterpretacion.MODO)
                ' Looks the series up by the tag creaGrafico gave it; if it is not found, the
                ' measures are not added again, unlike the simulated curve below.
                eSerieCash = funTrasero.funGraficos.buscaSeriePorTag(miGrafi, funPibe.sSerieDescensoReal)
                If eSerieCash IsNot Nothing Then
                    eserie = .SerieMedidasCorregidas
                    eSerieCash.SerieDatos = eserie
                    ' Point colours are rebuilt the same way as in creaGrafico, since the new
                    ' series may have a different number of points.
                    ReDim eSerieCash.aColorPunto(eserie.NumeroDatos)
                    iColoTota = 0
                    For Each eMedi In eseEnsayo.LasMedidas
                        If IsNumeric(eMedi.Nivel) Then
                            iColoTota = iColoTota + 1
                            eSerieCash.aColorPunto(iColoTota) = If(eMedi.Util, 0, 1)
                        End If
                    Next
                End If

                If esaInterpretacion.SerieCurvaSimulada.NumeroDatosBuenos > 5 Then
                    eserie = .SerieCurvaSimulada
                    eSerieCash = funTrasero.funGraficos.buscaSeriePorTag(miGrafi, funPibe.sSerieCurvaSimulada)
                    ' An existing curve gets the new data; a missing one, for example when the
                    ' earlier curve had too few points to be drawn, is created with the same style
                    ' that creaGrafico uses.
                    If eSerieCash IsNot Nothing Then
                        eSerieCash.SerieDatos = eserie
                    Else
                        eSerieCash = New clsRepresentaSerie(eserie) With {.TipoRepresentacion = funTrasero.funDeclara.Tipo_Representacion.Lineas, .miColor = Drawing.Color.Maroon, .Grosor = 1, .Visible = True, .Tag = funPibe.sSerieCurvaSimulada}
                        miGrafi.AddSerie(eSerieCash)
                        eSerieCash = Nothing
                    End If
                End If


                ' Recomputes the chart's overall extents from the updated series; the axis modes
                ' set by creaGrafico are not touched here.
                If miGrafi.Count > 0 Then miGrafi.reValMaxMinTotal(True)

            End With
            Return True
        Catch ex As Exception

            ' Any exception during the refresh is swallowed and reported only as False.
            Return False
        End Try
    End Function
End Module
