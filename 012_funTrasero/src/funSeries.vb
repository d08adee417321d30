Imports System.Windows.Forms
Imports funGene
Imports funGene.funADO
Imports funGene.funCadenas
Imports funGene.funGene
Imports funGene.funDeclara
Imports funGene.funDataBase
Imports funGene.funExtensiones
Imports funGene.funMates
Imports braraZo
Imports braraZo.funVarios


Public Module funSeries

#Region "constantes y enumeraciones"
    Public Const NumeroMaxDatosEnSerie As Integer = 40000

    ''' <summary>
    ''' Compared without regard to case in buscaSerie. EXT_TXT is also the default extension for
    ''' Save As.
    ''' </summary>
    Friend Const EXT_TXT As String = "txt"
    Friend Const EXT_XML As String = "s_xml"
#End Region

#Region "función que agrupa una serie"
    ''' <summary>
    ''' Devuelve una serie con las fechas y el tratamiento pedidos
    ''' </summary>
    Public Function agrupaSerie(miSerieTempo As clsSerieDatosTempo, esaFechaIni As Date, esaFechaFin As Date,
                                 eseTrato As Tratamiento_Temporal, eseInter As Integer) As clsSerieDatosTempo

        ' Returns Nothing when the source has no data in the range. Otherwise it returns a new
        ' series with the requested treatment, whose values are inserted from the later of
        ' esaFechaIni and the source start.
        Dim datoAgrupa As Date
        Dim agrupa As clsSerieDatosTempo = Nothing

        Dim V() As Single = miSerieTempo.obtenerDatosVector(esaFechaIni, esaFechaFin, eseTrato, eseInter, True, False)

        If V.Length > 0 Then
            agrupa = New clsSerieDatosTempo()
            agrupa.copiaClase(miSerieTempo, False)

            agrupa.Nombre = miSerieTempo.Nombre & " (" & EnumToString(eseTrato) & ")"
            agrupa.FechaInicio = esaFechaIni
            agrupa.FechaInicio = redondeaFecha(agrupa.FechaInicio, eseTrato, True)
            ' With an empty file name, guardaSerie sends this series to guardaSerieComo instead of
            ' writing over the source series' file.
            agrupa.Archivo.NombreCompleto = ""
            agrupa.TratamientoTemporal = eseTrato
            agrupa.Intervalo = eseInter
            agrupa.FormatoFecha = formatoFecha(eseTrato)

            datoAgrupa = fMax(esaFechaIni, miSerieTempo.FechaInicio)

            agrupa.insertarDatosVector(datoAgrupa, V)

            '-- solo para el caso de pasar a mensual
            If esaFechaFin > agrupa.FechaFinal Then
                agrupa.insertarDatos(esaFechaFin, agrupa.ValorNulo)
                '---- asignado un valor nulo para que acepte la asignación 
                '---- del resto de meses hasta el último (si fuese necesario)
            End If
        End If

        Return agrupa

    End Function

    ''' <summary>
    ''' Same as the overload above, taking dates, treatment and interval from iTempo.
    ''' </summary>
    Public Function agrupaSerie(miSerieTempo As clsSerieDatosTempo, iTempo As ITratamientoTempo) As clsSerieDatosTempo

        Return agrupaSerie(miSerieTempo, iTempo.FechaInicio, iTempo.FechaFinal, iTempo.TratamientoTemporal, iTempo.Intervalo)

    End Function

#End Region

#Region "funciones que completan huecos en serie temporal"
    ''' <summary>
    ''' Fits V, indexed from 1, into a vector of NDAT slots for the period of _ITempo, filling empty
    ''' slots with -9999. V is returned unchanged when it already reaches NDAT.
    ''' </summary>
    Public Function completaConNulos(_ITempo As ITratamientoTempo, fechaIniSerie As Date, V() As Single, NDAT As Integer) As Single()

        Dim i As Integer
        Dim nItemsAvance As Integer
        Dim nItemsCaben As Integer
        Dim nIntervalo As Integer
        Dim nNuevoDato As Integer
        ' miVector has NDAT + 1 elements; slot 0 is never written.
        Dim miVector(NDAT) As Single

        ' Cuando el número de datos del vector que hay que cambiar es mayor que el esperado
        ' no se hace nada y se devuelve el vector de datos original
        If UBound(V) >= NDAT Then
            Return V
        End If

        nIntervalo = _ITempo.Intervalo

        ' Offset, in _ITempo periods, from the series start to the requested start. It is negative
        ' when the request starts before the data.
        nNuevoDato = DateDiff(intervaloFecha(_ITempo.TratamientoTemporal), fechaIniSerie, _ITempo.FechaInicio)

        If nNuevoDato >= 0 Then
            '- si el dato es posterior al inicial ('nNuevoDato' >= 0)
            For i = 1 To UBound(V)
                miVector(i) = V(i)
            Next i
            ' With a non-negative offset the data are not shifted: they keep their positions and
            ' only the tail is padded.
            For i = UBound(V) + 1 To NDAT
                miVector(i) = VALOR_NULO
            Next i
        Else
            '- si el dato es anterior al inicial, como las series 
            '- siempre van hacia delante en el tiempo mantiene
            '- la última fecha guardada; por tanto para este caso
            '- no se guarda el último dato introducido ni se atiende
            '- a la condición preguntada al principio.
            nItemsAvance = -nNuevoDato / nIntervalo
            ' nItemsAvance comes from a Double division assigned to an Integer, which rounds to
            ' the nearest whole number, ties to even. Example: data starting in March and a
            ' monthly request from January with interval 1 give -2, so slots 1 and 2 are -9999 and
            ' V(1) lands in slot 3.
            nItemsCaben = NDAT - nItemsAvance
            For i = 1 To nItemsAvance
                miVector(i) = VALOR_NULO
            Next i

            ' Control de arrays sin datos en carga de archivo de texto de series:
            ' es posible que V no contenga ningún dato
            For i = 1 To fMin(nItemsCaben, UBound(V))
                ' The copy stops at nItemsCaben, so shifted data never pass NDAT. An empty V
                ' copies nothing.
                miVector(i + nItemsAvance) = V(i)
            Next i

            For i = nItemsAvance + UBound(V) + 1 To NDAT
                miVector(i) = VALOR_NULO
            Next i
        End If

        Return miVector

    End Function
#End Region

#Region "funciones que crean series desde tablas"
    ''' <summary>
    ''' Recorre la tabla que se le pasa, muestra los campos y en
    ''' la mayoría de los casos crea una serie 
    ''' </summary>
    ''' <param name="miTabla">Tabla que contiene los datos
    ''' </param>
    ''' <returns>Colección de series temporales creadas</returns>
    Public Function creaSeriesTempoDesdeTabla(ByVal miTabla As clsTabla, Itempo As ITratamientoTempo) As List(Of clsSerieDatosTempo)
        ' One series per field that gives one. Fields returning Nothing are skipped, so the list
        ' can be shorter than the field list, or empty.
        Dim elCampo As clsCampo
        Dim laSerie As clsSerieDatosTempo
        Dim mySeries As New List(Of clsSerieDatosTempo)

        For Each elCampo In miTabla.camposTabla(False)
            '---- recorre todos los campos
            laSerie = creaSerieTempoDesdeCampoTabla(miTabla, elCampo, Itempo)
            '---- almacena ¡o no! la serie el cada campo
            If laSerie IsNot Nothing Then
                mySeries.Add(laSerie)
            End If
        Next

        Return mySeries
    End Function

    ''' <summary>
    ''' Para el nombre del campo en la tabla que se le pasa, ve si
    ''' debe crear una serie temporal
    ''' </summary>
    ''' <param name="miTabla">Tabla que contiene los datos
    ''' </param>
    ''' <param name="miCampo">Campo de la tabla para el cual se va a crear la serie</param>
    ''' <returns>La serie temporal, nothing si falla la creación</returns>
    Public Function creaSerieTempoDesdeCampoTabla(ByVal miTabla As clsTabla, miCampo As clsCampo, Itempo As ITratamientoTempo) As clsSerieDatosTempo

        ' Builds a series from one column. Only visible, non-null data fields give a series; any
        ' other field returns Nothing.
        Dim i As Integer
        Dim nDatos As Integer
        Dim XV() As Single
        Dim elValor As Object
        Dim siguienteValor As String
        Dim creada As New clsSerieDatosTempo(miCampo.Nombre, Itempo)

        If miCampo.Visible And Not miCampo.SoyNulo And miCampo.ParaDatos Then

            nDatos = miTabla.Filas
            ' The total row is left out by shortening the count, so it must be the last row.
            If miTabla.HayFilaTotal Then nDatos -= 1
            ' XV is indexed from 1: row i goes to XV(i + 1), and XV(0) stays unused.
            ReDim XV(nDatos)

            For i = 0 To nDatos - 1

                '---- toma el próximo dato del campo  de la tabla
                elValor = miTabla.valor(i, miCampo.Nombre)

                ' Checking IsNumeric before CSng keeps blanks and text from throwing; they become
                ' the -9999 null.
                If elValor Is Nothing OrElse Not IsNumeric(elValor) Then
                    siguienteValor = ""
                Else
                    siguienteValor = elValor.ToString
                End If

                If siguienteValor = "" Then
                    XV(i + 1) = VALOR_NULO
                Else
                    XV(i + 1) = CSng(siguienteValor)
                End If

            Next i

            Call creada.insertarDatosVector(XV)

        Else
            '---- si no vale la pena almacena 'nothing'
            creada = Nothing

        End If

        Return creada

    End Function
#End Region

#Region "funciones que crean series desde tablas tipo X-Y"
    ''' <summary>
    ''' Recorre la tabla que se le pasa, muestra los campos y en
    ''' la mayoría de los casos crea una serie 
    ''' </summary>
    ''' <param name="miTabla">Tabla que contiene los datos</param>
    ''' <param name="Vx">Vector con las X que deben tener las series</param>
    ''' <returns>Colección de series creadas</returns>
    Public Function creaSeriesXYDesdeTabla(ByVal miTabla As clsTabla, Vx() As Single) As List(Of clsSerieDatosXY)
        Dim elCampo As clsCampo
        Dim laSerie As clsSerieDatosXY
        Dim mySeries As New List(Of clsSerieDatosXY)

        ' Vx is indexed from 1, so an upper bound of 0 means there are no X values and an empty
        ' list is returned.
        If Vx.GetUpperBound(0) > 0 Then

            For Each elCampo In miTabla.camposTabla(False)
                '---- recorre todos los campos
                laSerie = creaSerieXYDesdeCampoTabla(miTabla, elCampo, Vx)
                '---- almacena ¡o no! la serie el cada campo
                If laSerie IsNot Nothing Then
                    mySeries.Add(laSerie)
                End If
            Next

        End If

        Return mySeries

    End Function

    ''' <summary>
    ''' Para el nombre del campo en la tabla que se le pasa, ve si
    ''' debe crear una serie X-Y
    ''' </summary>
    ''' <param name="miTabla">Tabla que contiene los datos</param>
    ''' <param name="miCampo">Campo de la tabla para el cual se va a crear la serie</param>
    ''' <param name="Vx">Vector con las X que debe tener la serie</param>
    ''' <returns>La serie, nothing si falla la creación</returns>
    Public Function creaSerieXYDesdeCampoTabla(ByVal miTabla As clsTabla, miCampo As clsCampo, Vx() As Single) As clsSerieDatosXY
        Dim i As Integer
        Dim nDatos As Integer
        Dim XV() As Single
        Dim elValor As Object
        Dim siguienteValor As String
        Dim creada As New clsSerieDatosXY

        creada.Nombre = miCampo.Nombre

        ' Also needs at least one X value in Vx.
        If miCampo.Visible And Not miCampo.SoyNulo And miCampo.ParaDatos And Vx.GetUpperBound(0) > 0 Then

            nDatos = miTabla.Filas
            If miTabla.HayFilaTotal Then nDatos -= 1
            ReDim XV(nDatos)

            For i = 0 To nDatos - 1

                '---- toma el próximo dato del campo  de la tabla
                elValor = miTabla.valor(i, miCampo.Nombre)

                If elValor Is Nothing OrElse Not IsNumeric(elValor) Then
                    siguienteValor = ""
                Else
                    siguienteValor = elValor.ToString
                End If

                If siguienteValor = "" Then
                    XV(i + 1) = VALOR_NULO
                Else
                    XV(i + 1) = CSng(siguienteValor)
                End If
            Next i

            creada.insertarDatosVector(Vx, XV, -1, -1, False)

        Else
            '---- si no vale la pena almacena 'nothing'
            creada = Nothing

        End If

        Return creada

    End Function

#End Region

    Public Function buscaPrimerNoNulo(miSerie As clsSerieDatosTempo, _ITempo As ITratamientoTempo) As Single
        Dim i As Integer
        Dim V() As Single

        V = miSerie.obtenerDatosVector(_ITempo, True, False)

        ' Starts at 1 because the vectors here are indexed from 1. Returns ValorNulo when every
        ' value is null.
        For i = 1 To V.Length - 1
            If V(i) <> miSerie.ValorNulo Then
                Return V(i)
            End If
        Next i

        Return miSerie.ValorNulo

    End Function

#Region "función que busca y lee series temporales"
    ''' <summary>
    ''' Busca series temporales entre los archivos del directorio actual
    ''' </summary>
    ''' <returns>Colección de series detectadas</returns>
    Public Function buscaSerie(Optional ByVal eseDir As String = "") As List(Of clsSerieDatosTempo)
        ' Static, so the folder of the last series found is offered again on the next call.
        Static dirUltimaSerie As String
        Dim coleccionArchivos As ArrayList
        Dim elArchivo As New clsArchivo
        Dim filtro As String
        Dim miSerie As clsSerieDatosTempo = Nothing
        Dim listaSeries As New List(Of clsSerieDatosTempo)
        Dim dirActual As String

        '---- por defecto el directorio del programa en curso
        dirActual = If(eseDir = "", My.Computer.FileSystem.CurrentDirectory, eseDir)

        '---- si no hay último directorio toma el actual
        If dirUltimaSerie = "" Then dirUltimaSerie = dirActual

        '---- extensiones que admite la busqueda
        filtro = APLI_TRASERO_FILTROARCHI & "|" & APLI_TRASERO_FILTROARCHI_XML

        coleccionArchivos = buscaArchivo(True, APLI_GENE_AVISO10 & " Trasero...", dirUltimaSerie,
                                         "*.txt", EXT_TXT, filtro, 1, True)


        '---- sólo acepta archivos tipo 'txt' o 's_xml'
        '-------------------------------------------------------------
        For Each elArchivo In coleccionArchivos

            ' Extensions are compared without regard to case, and only txt and s_xml files are
            ' opened.
            If elArchivo.NombreCompleto <> "" AndAlso _
               (elArchivo.ExtensionArchivo.ToLower() = EXT_TXT.ToLower() Or _
               elArchivo.ExtensionArchivo.ToLower() = EXT_XML.ToLower()) Then

                miSerie = New clsSerieDatosTempo(elArchivo)

                ' Files that do not load as a known series type are dropped without notice.
                If miSerie.TipoSerieTemporal <> Tipo_Serie_Temporal.Ninguna Then
                    ' A freshly loaded series is not marked as changed.
                    miSerie.HayCambios = False
                    listaSeries.Add(miSerie)
                    miSerie = Nothing

                    '---- guarda en una variable estática el último directorio
                    '---- diferente de vacío para la búsqueda
                    dirUltimaSerie = elArchivo.PathArchivo
                Else
                    miSerie = Nothing
                End If
                '--
            End If
        Next
        '--

        '---- finales
        My.Computer.FileSystem.CurrentDirectory = dirActual

        Return listaSeries

    End Function
#End Region

    ''' <summary>
    ''' Filters a level series. After a starting point, a value is kept only if its change from the
    ''' last kept value, per item of distance, is no more negative than the allowed step; the others
    ''' become null. The result is a new series with the same properties, or Nothing when there are
    ''' no valid data.
    ''' </summary>
    Public Function depuraSeriePiezo(laSerie As clsSerieDatosTempo, nMAXV100 As Integer) As clsSerieDatosTempo
        Dim kini As Integer
        Dim se_pueden_poner_mas As Boolean
        Dim nDATOS As Integer
        Dim i As Integer
        Dim nAux As Single
        Dim depur As clsSerieDatosTempo = Nothing
        Dim elVector_depurado() As Single
        Dim maxAvancexfecha As Single
        Dim laPendienteActual As Single
        Dim maxV As Single
        Dim minV As Single
        Dim intervalo As Single
        Dim maxAvancexItem As Single

        maxAvancexItem = nMAXV100 / 100

        '---- calcula el avance máximo posible entre medidas (maxAvancexfecha)
        '---------------------------------------------------------------------
        minV = laSerie.ValorMin
        maxV = laSerie.ValorMax
        intervalo = maxV - minV
        ' maxAvancexfecha is negative: the value range times nMAXV100, divided by 10000. Example:
        ' values between 200 and 250 m with nMAXV100 = 200 give -50 * 2 / 100 = -1 m per item.
        maxAvancexfecha = -intervalo * maxAvancexItem / 100


        '---- recorre la serie desde el principio hasta que encuentre un dato no nulo
        '--------------------------------------------------------------------------------
        nDATOS = laSerie.NumeroDatos

        ReDim elVector_depurado(nDATOS)

        If laSerie.NumeroDatosBuenos > 0 Then

            '---- primerísimo dato no nulo
            '-----------------------------
            i = 1
            ' This loop ends because NumeroDatosBuenos > 0 guarantees a non-null value.
            Do While laSerie.valor(i) = laSerie.ValorNulo
                i += 1
            Loop

            '---- auxiliar
            kini = i + 1
            ' The starting point moves forward while each next valid value rises faster than
            ' -maxAvancexfecha per item (1 m in the example above). It stops at the first value
            ' that does not.
            se_pueden_poner_mas = False


            '--- bucle principal
            '---------------------
            Do While Not se_pueden_poner_mas

                If laSerie.valor(kini) <> laSerie.ValorNulo Then
                    '-- datos que se van examinando con respecto a último dato elegido
                    nAux = laSerie.valor(kini) - laSerie.valor(i)
                    ' Dividing by the item distance spreads a change across null gaps. Example: a
                    ' fall of 3 m over 4 items counts as -0.75 per item.
                    laPendienteActual = nAux / (kini - i)

                    If laPendienteActual > -maxAvancexfecha Then
                        i = kini
                        kini = kini + 1
                    Else
                        '--- cuando el avance es mayor que lo permitido para la serie
                        se_pueden_poner_mas = True
                    End If

                Else
                    '--- cuando en el nuevo dato examinado hay un valor nulo
                    kini += 1
                End If

                If kini > nDATOS Then se_pueden_poner_mas = True

            Loop

            '--- a partir de aquí al vector 'elVector_depurado' le añade una nueva selección de datos
            '------------------------------------------------------------------------------------------
            ' pone nulos para todos los datos anteriores donde se encontró el último dato insertado
            ' en el vector depurado
            For kini = 1 To i - 1
                ' Values before the starting point are discarded as null.
                elVector_depurado(kini) = laSerie.ValorNulo
            Next kini

            'lee el último dato actualizado en el vector depurado (depurado)
            elVector_depurado(i) = laSerie.valor(i)
            kini = i + 1
            ' a partir de kini examina el resto de puntos desde el último maximoo desde el primero
            Do While kini <= nDATOS

                '------ si el dato de la serie no es nulo
                If laSerie.valor(kini) <> laSerie.ValorNulo Then
                    'almacena el último dato que aún pasa el filtro
                    nAux = laSerie.valor(kini) - elVector_depurado(i)
                    ' The comparison uses the last kept value, not the previous raw value. After a
                    ' rejected drop, the next values are judged against the level before it.
                    laPendienteActual = nAux / (kini - i)

                    ' El signo de "laPendienteActual" tiene que coincidir con el de maxAvancexfecha.
                    If laPendienteActual < maxAvancexfecha Then
                        '---- si el avance va en sentido contrario al preestablecido no lo coge
                        nAux = laSerie.ValorNulo
                    Else
                        '---- si va en sentido bueno entuviasmado lo guarda
                        nAux = laSerie.valor(kini)
                        ' Only an accepted value becomes the new reference point.
                        i = kini
                    End If
                Else
                    '---- si no era un dato no nulo
                    nAux = laSerie.ValorNulo
                End If

                elVector_depurado(kini) = nAux
                kini = kini + 1
            Loop

            '----
            depur = New clsSerieDatosTempo
            depur.copiaClase(laSerie, False)
            Call depur.insertarDatosVector(elVector_depurado)

        End If

        Return depur

    End Function

#Region "funciones que exportan datos de series temporales"

    ''' <summary>
    ''' Exporta la serie al portapapeles
    ''' </summary>
    ''' <param name="laSerie">Serie a exportar</param>
    ''' <returns>True si el proceso acabó bien</returns>
    Public Function exportarSerie(laSerie As clsSerieDatos) As Boolean
        '----
        Dim misDatos As New List(Of String)
        ' Copies the series to the clipboard as tab-separated text, header first. Returns False
        ' for other series types, for fewer than two data lines, or when the clipboard call
        ' throws.
        Dim Final As Boolean
        Dim datos As String

        Final = False

        If TypeOf laSerie Is clsSerieDatosTempo Then

            misDatos = _exportarSerie(CType(laSerie, clsSerieDatosTempo))

        ElseIf TypeOf laSerie Is clsSerieDatosXY Then

            misDatos = _exportarSerie(CType(laSerie, clsSerieDatosXY))

        End If

        ' The header line counts, so more than 2 means at least two data lines.
        If misDatos.Count > 2 Then

            Try

                datos = ""
                For Each elDato In misDatos
                    ' Lines are joined with CRLF, and empty ones are skipped.
                    If elDato <> "" Then datos &= elDato & vbCrLf
                Next

                '-- Copy text to the clipboard.
                Clipboard.SetText(datos)

                Final = True

            Catch ex As Exception

            End Try
        End If

        Return Final

    End Function

    ''' <summary>
    ''' Ejecuta elproceso de exportación de una 'serieTempo'
    ''' </summary>
    Private Function _exportarSerie(laSerie As clsSerieDatosTempo) As List(Of String)
        '----
        Dim datos As New List(Of String)
        Dim i As Integer
        Dim linea As String
        Dim nDatos As Integer
        Dim col2 As String
        Dim fech As Date


        '---- Nombres de campos
        nDatos = laSerie.NumeroDatos

        linea = ToUpperFirst(APLI_TRASERO_ITEM_FECHA) & vbTab

        If laSerie.Unidades.Trim = "" Then
            col2 = ""
        Else
            col2 = " (" & laSerie.Unidades & ")"
        End If

        linea &= ToUpperFirst(EnumToString(laSerie.TipoSerieTemporal)) & col2

        datos.Add(linea)

        '---- cada línea de la serie
        '--------------------------
        For i = 1 To nDatos
            fech = laSerie.Index(i)

            ' A null value is exported as an empty cell, and its date is kept.
            If laSerie.valor(i) <> laSerie.ValorNulo Then
                col2 = laSerie.valor(i).ToString
            Else
                col2 = ""
            End If
            ' In a .NET format string "/" stands for the current culture's date separator, so
            ' another separator may appear; the day always comes first. Values also use the
            ' culture's decimal separator.
            linea = Format(fech, "dd/MM/yyyy") & vbTab & col2
            datos.Add(linea)
        Next

        Return datos
    End Function

    ''' <summary>
    ''' Ejecuta elproceso de exportación de una 'serieXY'
    ''' </summary>
    Private Function _exportarSerie(laSerie As clsSerieDatosXY) As List(Of String)
        '----
        Dim datos As New List(Of String)
        Dim i, nDatos As Integer
        Dim linea, col2 As String
        Dim Vx() As Single
        Dim Vy() As Single

        ReDim Vx(0)
        ReDim Vy(0)

        nDatos = laSerie.obtenerDatosVector(Vx, Vy)

        '---- Nombres de campos
        linea = "X" & vbTab & "Y"
        datos.Add(linea)

        '---- cada línea de la serie
        '--------------------------
        For i = 1 To nDatos
            ' -9999 marks a missing Y here; the X is always written.
            If Vy(i) = VALOR_NULO Then
                col2 = ""
            Else
                col2 = Vy(i).ToString
            End If
            linea = Vx(i) & vbTab & col2
            datos.Add(linea)
        Next

        Return datos

    End Function

#End Region

    ''' <summary>
    ''' Función que gestiona el guardar lka serie en formato 'txt'
    ''' </summary>
    ''' <param name="esaSerie">Serie</param>
    ''' <returns>True si la serie ha sido guardada</returns>
    Public Function guardaSerie(esaSerie As clsSerieDatos) As Boolean
        Dim ok As Boolean

        ' A series with no file name, or whose name still contains the new-series marker, goes
        ' through Save As. Otherwise it is written to its own file.
        If InStr(esaSerie.Archivo.NombreArchivo, APLI_TRASERO_NUEVASERIE) > 0 OrElse
            esaSerie.Archivo.NombreArchivo() = "" Then
            ok = guardaSerieComo(esaSerie)
        Else
            ok = esaSerie.ficheroEscribe()
        End If

        Return ok

    End Function

    ''' <summary>
    ''' Función que gestiona el guardar la serie en formato 'txt' en el
    ''' archivo que se elija
    ''' </summary>
    ''' <param name="esaSerie">Serie</param>
    ''' <returns>True si la serie ha sido guardada</returns>
    Public Function guardaSerieComo(esaSerie As clsSerieDatos) As Boolean
        '----
        Dim Final As Boolean
        Dim direActual As String
        ' Static, so the folder last saved to is offered again next time.
        Static dirProvisio As String = ""
        Dim elArchivo As New clsArchivo
        Dim nombreProv, extProv, filtro As String

        '----
        direActual = dirActual()
        Final = False

        '---- en el caso de no tener nombre (datos todavía no guardados) pone el nombre por defecto
        filtro = APLI_TRASERO_FILTROARCHI & "|" & APLI_TRASERO_FILTROARCHI_XML
        ' When the series has no existing folder, the dialog opens in the remembered folder, or
        ' else the current one, with the series name and the txt extension as defaults.
        If buscaDir(esaSerie.Archivo.PathArchivo, FileAttribute.Directory) = "" OrElse
            esaSerie.Archivo.PathArchivo = "" Then
            If dirProvisio = "" Then
                dirProvisio = dirActual()
            End If
            nombreProv = esaSerie.Nombre
            extProv = EXT_TXT
        Else
            dirProvisio = esaSerie.Archivo.PathArchivo
            nombreProv = esaSerie.Archivo.NombreArchivo
            extProv = esaSerie.Archivo.ExtensionArchivo
        End If

        '---- escoge el archivo
        elArchivo = CType(buscaArchivo(False, APLI_GENE_ITEM_GUARDAR & " " & _
                                       ToUpperFirst(APLI_TRASERO_ITEM_SERIE) & "  " & _
                                       esaSerie.Nombre & " " & APLI_GENE_ITEM_PREPOSI_COMO & "...", _
                                       dirProvisio, nombreProv, extProv, filtro, 1, False)(0), clsArchivo)

        '---- si ha escogido algo lo guarda
        If elArchivo.NombreCompleto <> "" AndAlso esaSerie.ficheroEscribe(elArchivo) Then
            ' Only a successful write updates the remembered folder.
            dirProvisio = elArchivo.PathArchivo
            Final = True
        End If

        ' Restores the working directory read at the start, whatever the dialog did with it.
        ChDir(direActual)

        Return Final

    End Function

    ''' <summary>
    ''' Reads a text file of "dd/mm/yyyy,value" lines into laSerie and ignores the other lines.
    ''' Returns True when at least one valid value was inserted. Any exception gives False and
    ''' leaves whatever was already inserted in laSerie.
    ''' </summary>
    Public Function importaSerieDesdeASCII_Tipo1(elArchivoOrigen As clsArchivo,
                                     ByRef laSerie As clsSerieDatosTempo) As Boolean
        '----
        Dim datos As New List(Of String)
        Dim ok As Boolean
        Dim num As Boolean
        Dim fichero As String
        Dim fechaDatoStrg As String
        Dim fechaDato As Date
        Dim valorDato As Single
        Dim ind As Integer

        '----
        ok = False
        num = False

        If buscaDir(elArchivoOrigen.NombreCompleto, FileAttribute.Normal) <> "" Then

            Try
                ' Encoding.Default is the system's ANSI code page.
                Using archivo As New IO.StreamReader(elArchivoOrigen.NombreCompleto, System.Text.Encoding.Default)
                    ' In an empty file ReadLine returns Nothing here, and Trim then throws into
                    ' the Catch.
                    fichero = archivo.ReadLine().Trim()
                    Do While Not (fichero Is Nothing)
                        datos.Add(fichero.Trim)
                        fichero = archivo.ReadLine
                    Loop
                    archivo.Close()
                End Using

                ' Files with 5 lines or fewer are rejected outright.
                If datos.Count > 5 Then

                    For Each elDato In datos
                        '---- desahucia los datos que no empiecen por numero 
                        If elDato <> "" AndAlso IsNumeric(elDato.Substring(0, 1)) Then
                            '---- elDato debe ser del tipo 03/10/203,ddd,ooo,ttt,h,cccc
                            '- en su caso
                            ind = elDato.IndexOf(",")
                            If ind > 0 Then
                                fechaDatoStrg = elDato.Substring(0, ind)

                                ' The date is read by position: day from characters 0-1, month
                                ' from 3-4 and year from 6-9. Example: "03/10/2003,12.5" gives 3
                                ' October 2003 and the text "12.5" for the value. A date with a
                                ' one-digit day or month throws and ends the import.
                                fechaDato = New Date(CInt(fechaDatoStrg.Substring(6, 4)),
                                                     CInt(fechaDatoStrg.Substring(3, 2)),
                                                     CInt(fechaDatoStrg.Substring(0, 2)))

                                ' Only the first dated line sets FechaInicio; later lines do not
                                ' move it.
                                If Not num Then
                                    laSerie.FechaInicio = fechaDato : num = True
                                End If
                                '-- añade el dato -----------------------------
                                valorDato = CSng(ToNumber(elDato.Substring(ind + 1)))
                                laSerie.insertarDatos(fechaDato, valorDato)

                            End If
                        End If
                    Next

                    If laSerie.NumeroDatosBuenos > 0 Then
                        ok = True
                    End If
                End If

            Catch ex As Exception

            End Try

        End If

        Return ok

    End Function

#Region "funciones que importan datos de una base de datos Access"

    ''' <summary>
    ''' Doubles each single quote so the value stays inside its quoted SQL literal.
    ''' </summary>
    Private Function comillasSQL(ByVal texto As String) As String
        Return Replace(texto, "'", "''")
    End Function

    ''' <summary>
    ''' Returns the query for a station's data. Rows are ordered by date because leerDatosDesdeBDA
    ''' takes the first row as the series start. An unknown nTipo, including 3, gives "".
    ''' </summary>
    Public Function devuelveConsultaBDA(nTipo As Integer, sClima As String,
                                        sHoja As String, sOcta As String, sToma As String,
                                        sTipo As String, Optional sParametro As String = "Cl") As String
        '----
        Dim consul As String
        consul = ""

        Select Case nTipo

            ' precipitacion CL_PRECIP_DIARIA
            Case 1
                consul = "SELECT FH_MEDIDA, PRECIP " & _
                  "FROM CL_PRECIP_DIARIA " & _
                  "WHERE C_CLIMA = '" & comillasSQL(sClima) & "' " & _
                  "ORDER BY FH_MEDIDA"

            ' temperatura CL_TEMPER_DIARIA

            Case 2

                ' For temperature, sTipo names the column to read and defaults to TMED.
                If sTipo = "" Then
                    sTipo = "TMED"
                End If

                consul = "SELECT FH_MEDIDA, " & sTipo & " " & _
                  "  FROM CL_TEMPER_DIARIA WHERE C_CLIMA = '" & comillasSQL(sClima) & "' " & _
                  "ORDER BY FH_MEDIDA"

                ' Caudal IPA3

            Case 4

                ' TIPO is matched in both upper and lower case.
                consul = "SELECT FECHA, CAUDAL_LS " & _
                      " FROM IPA3 WHERE " & _
                      " C_HOJA = '" & comillasSQL(sHoja) & "' " & _
                      "  AND " & _
                      " C_OCT  = '" & comillasSQL(sOcta) & "' " & _
                      "  AND " & _
                      " C_TOMA = '" & comillasSQL(sToma) & "' " & _
                      "  AND " & _
                      "(TIPO   = '" & comillasSQL(UCase(sTipo)) & "' " & _
                      "   OR " & _
                      " TIPO   = '" & comillasSQL(LCase(sTipo)) & "')" & _
                      " ORDER BY FECHA"

                ' Piezometría IPA2

            Case 5

                ' Piezometry is not filtered by TIPO.
                consul = "SELECT FECHA, PNP       " & _
                      " FROM IPA2 WHERE " & _
                      " C_HOJA = '" & comillasSQL(sHoja) & "' " & _
                      "  AND " & _
                      " C_OCT  = '" & comillasSQL(sOcta) & "' " & _
                      "  AND " & _
                      " C_TOMA = '" & comillasSQL(sToma) & "'" & _
                      " ORDER BY FECHA"

                ' Extracciones TOMA_SUMINI

            Case 6

                consul = "SELECT AAO, " & _
                      "  M13       " & _
                      " FROM TOMA_SUMINIS WHERE " & _
                      " C_HOJA = '" & comillasSQL(sHoja) & "' " & _
                      "  AND " & _
                      " C_OCT  = '" & comillasSQL(sOcta) & "' " & _
                      "  AND " & _
                      " C_TOMA = '" & comillasSQL(sToma) & "' " & _
                      "  AND " & _
                      "(TIPO   = '" & comillasSQL(UCase(sTipo)) & "' " & _
                      "   OR " & _
                      " TIPO   = '" & comillasSQL(LCase(sTipo)) & "')" & _
                      " ORDER BY AAO"

                ' Calidad TOMA_ANAL1

            Case 7

                consul = "SELECT FECHA, VALOR       " & _
                      " FROM TOMA_ANAL1 WHERE " & _
                      " C_HOJA = '" & comillasSQL(sHoja) & "' " & _
                      "  AND " & _
                      " C_OCT  = '" & comillasSQL(sOcta) & "' " & _
                      "  AND " & _
                      " C_TOMA = '" & comillasSQL(sToma) & "' " & _
                      "  AND " & _
                      "(TIPO   = '" & comillasSQL(UCase(sTipo)) & "' " & _
                      "   OR " & _
                      " TIPO   = '" & comillasSQL(LCase(sTipo)) & "') " & _
                      "  AND " & _
                      " PARAM  = '" & comillasSQL(sParametro) & "'" & _
                      " ORDER BY FECHA"


        End Select

        Return consul

    End Function

    ''' <summary>
    ''' Función que monta la serie leyendo los datos asociados desde
    ''' una Base de Datos Access
    ''' </summary>
    ''' <param name="miConexionBD">Conexión</param>
    ''' <param name="sCodigo">Código de la estación o del punto de control</param>
    ''' <param name="nTabla">Tabla de la cual se leen datos</param>
    ''' <param name="sParametro">Parámetro a exportar (sólo para la tabla 'TOMA_ANAL1')</param>
    ''' <returns>La serie montada; su tipo es 'Ninguna' si la lectura falla</returns>
    ''' <remarks>
    ''' Jul06 - Me da error cuando el CL_PRECIP_DIARIA que viene con campos de fechas nulos
    ''' </remarks>
    Public Function devuelveSerieBDA(miConexionBD As clsConexBD, sCodigo As String, nTabla As Integer,
                                     sTipo As String, Optional sParametro As String = "Cl") As clsSerieDatosTempo

        '----
        Dim UnionTablas As String
        ' Returns a series whose TipoSerieTemporal is Ninguna on any failure: no connection,
        ' nTabla 3 or unknown, no station row, or no data read.
        Dim miSerieBase As New clsSerieDatosTempo
        Dim laTablaEstaciones As DataTable
        Dim consultaSerie As String
        Dim laFilaBase As DataRow
        Dim tipoValor As Integer
        Dim nLati As Single
        Dim listaLatitud As String
        Dim TipoSerie As Tipo_Serie_Temporal
        Dim Tratamiento As Tratamiento_Temporal
        Dim prop As MiPropiedad

        '----
        miSerieBase.TipoSerieTemporal = Tipo_Serie_Temporal.Ninguna
        TipoSerie = Tipo_Serie_Temporal.Ninguna
        Tratamiento = Tratamiento_Temporal.diario
        nLati = 0.0
        UnionTablas = ""

        If miConexionBD IsNot Nothing Then

            Select Case nTabla

                ' clima y precipitaciones: 

                Case 1, 2, 3
                    ' CLIMA DIARIO     4: X
                    '-- consulta: CL_EST_CLIMAT   
                    ' partiendo de del código de una estación climática

                    UnionTablas = "SELECT "
                    UnionTablas &= "CL_EST_CLIMAT.C_CLIMA,"
                    UnionTablas &= "CL_EST_CLIMAT.NOMBRE_EST,"
                    UnionTablas &= "CL_EST_CLIMAT.X_UTM,"
                    UnionTablas &= "CL_EST_CLIMAT.Y_UTM,"
                    UnionTablas &= "CL_EST_CLIMAT.C_PROV,"
                    UnionTablas &= "CL_EST_CLIMAT.C_TM,"
                    UnionTablas &= "CL_EST_CLIMAT.ALTITUD,"
                    UnionTablas &= "CL_EST_CLIMAT.LATITUD "
                    UnionTablas &= "FROM CL_EST_CLIMAT "
                    UnionTablas &= "WHERE "
                    UnionTablas &= "CL_EST_CLIMAT.C_CLIMA = '" & comillasSQL(sCodigo) & "' "
                    UnionTablas &= " AND "

                    If nTabla = 1 Then
                        TipoSerie = Tipo_Serie_Temporal.Precipitación
                        tipoValor = 1
                        UnionTablas &= "(CL_EST_CLIMAT.TIPO_P = 'S') "
                    ElseIf nTabla = 2 Then
                        TipoSerie = Tipo_Serie_Temporal.Temperatura
                        tipoValor = 2
                        UnionTablas &= "(CL_EST_CLIMAT.TIPO_T = 'S') "
                    Else
                        ' For nTabla 3 the station must report both P and T. TipoSerie stays
                        ' Ninguna, though, so no query runs for it.
                        UnionTablas &= "(CL_EST_CLIMAT.TIPO_P)='S' "
                        UnionTablas &= " AND "
                        UnionTablas &= "(CL_EST_CLIMAT.TIPO_T)='S' "
                    End If
                    UnionTablas &= "ORDER BY CL_EST_CLIMAT.C_CLIMA;"

                    '--

                    'Aforos                                             
                Case 4, 5, 6, 7
                    ' AFOROS DIARIO    14: XXXXoX_X (IPA1)
                    ' anualidades     18: XXXXoX_X
                    '-- consulta IPA1

                    UnionTablas = "SELECT DISTINCT "
                    UnionTablas &= "IPA1.C_HOJA,"
                    UnionTablas &= "IPA1.C_OCT,"
                    UnionTablas &= "IPA1.C_TOMA,"
                    UnionTablas &= "TOMA.NOMBRE,"
                    UnionTablas &= "TOMA.X_UTM,"
                    UnionTablas &= "TOMA.Y_UTM,"
                    UnionTablas &= "TOMA.Z,"
                    UnionTablas &= "TOMA.C_PROV,"
                    UnionTablas &= "TOMA.C_TM "

                    UnionTablas &= "FROM (((((TOMA "

                    UnionTablas &= "INNER JOIN IPA1 "
                    UnionTablas &= "ON  (TOMA.C_TOMA = IPA1.C_TOMA) AND (TOMA.C_OCT = IPA1.C_OCT) AND (TOMA.C_HOJA = IPA1.C_HOJA) AND (TOMA.TIPO = IPA1.TIPO)) "

                    UnionTablas &= "LEFT JOIN IPA_TIPO "
                    UnionTablas &= "ON  (IPA1.TIPO1 = IPA_TIPO.C)) "

                    UnionTablas &= "LEFT JOIN TM "
                    UnionTablas &= "ON  (TOMA.C_TM = TM.C_TM) AND (TOMA.C_PROV = TM.C_PROV)) "

                    UnionTablas &= "LEFT JOIN PROV "
                    UnionTablas &= "ON  (TM.C_PROV = PROV.C_PROV)) "

                    Select Case nTabla
                        '---- caudal
                        Case 4
                            TipoSerie = Tipo_Serie_Temporal.Caudal
                            tipoValor = 2
                            UnionTablas &= "INNER JOIN IPA3 "
                            UnionTablas &= "ON  (TOMA.C_TOMA = IPA3.C_TOMA) AND (TOMA.C_OCT = IPA3.C_OCT) AND (TOMA.C_HOJA = IPA3.C_HOJA) AND (TOMA.TIPO = IPA3.TIPO)) "
                            '---- piezometría
                        Case 5
                            '----
                            TipoSerie = Tipo_Serie_Temporal.Piezometría
                            tipoValor = 2
                            UnionTablas &= "INNER JOIN IPA2 "
                            UnionTablas &= "ON  (TOMA.C_TOMA = IPA2.C_TOMA) AND (TOMA.C_OCT = IPA2.C_OCT) AND (TOMA.C_HOJA = IPA2.C_HOJA)) "
                            '---- explotaciones
                        Case 6
                            '----
                            TipoSerie = Tipo_Serie_Temporal.Extracciones
                            tipoValor = 1
                            Tratamiento = Tratamiento_Temporal.anual
                            UnionTablas &= "INNER JOIN TOMA_SUMINIS "
                            UnionTablas &= "ON  (IPA1.C_TOMA = TOMA_SUMINIS.C_TOMA) AND (IPA1.C_OCT = TOMA_SUMINIS.C_OCT) AND (IPA1.C_HOJA = TOMA_SUMINIS.C_HOJA) AND (IPA1.TIPO = TOMA_SUMINIS.TIPO)) "
                            '---- calidad
                        Case 7
                            '----
                            TipoSerie = Tipo_Serie_Temporal.Calidad
                            tipoValor = 2
                            UnionTablas &= "INNER JOIN TOMA_ANAL1 "
                            UnionTablas &= "ON  (TOMA.C_TOMA = TOMA_ANAL1.C_TOMA) AND (TOMA.C_OCT = TOMA_ANAL1.C_OCT) AND (TOMA.C_HOJA = TOMA_ANAL1.C_HOJA) AND (TOMA.TIPO = TOMA_ANAL1.TIPO)) "
                        Case Else
                            TipoSerie = Tipo_Serie_Temporal.Ninguna
                    End Select

                    UnionTablas &= "WHERE "
                    ' For control points sCodigo must hold at least 11 characters: hoja at 0-3,
                    ' octante at 5 and toma at 7-10. Example: "2431-7-0012" gives 2431, 7 and
                    ' 0012, the same layout as the .Codigo built below.
                    UnionTablas &= "IPA1.C_HOJA = '" & comillasSQL(sCodigo.Substring(0, 4)) & "' "
                    UnionTablas &= " AND "
                    UnionTablas &= "IPA1.C_OCT = '" & comillasSQL(sCodigo.Substring(5, 1)) & "' "
                    UnionTablas &= " AND "
                    UnionTablas &= "IPA1.C_TOMA = '" & comillasSQL(sCodigo.Substring(7, 4)) & "' "
                    UnionTablas &= "ORDER BY IPA1.C_HOJA,IPA1.C_OCT,IPA1.C_TOMA,TOMA.NOMBRE;"

            End Select

            '----
            If UnionTablas <> "" And TipoSerie <> Tipo_Serie_Temporal.Ninguna Then
                laTablaEstaciones = SacaTabla(miConexionBD.Conexion, UnionTablas)
                If laTablaEstaciones IsNot Nothing AndAlso
                  laTablaEstaciones.Rows.Count > 0 Then
                    ' Only the first station row is used.
                    laFilaBase = laTablaEstaciones.Rows(0)

                    With miSerieBase

                        ' TipoSerieTemporal and Cota are set before the data are read, because
                        ' leerDatosDesdeBDA scales the values according to them.
                        .TipoSerieTemporal = TipoSerie
                        .TipoValor = tipoValor
                        .TratamientoTemporal = Tratamiento
                        .Intervalo = 1
                        .FormatoFecha = formatoFecha(Tratamiento)
                        .Unidades = unidadesDefecto(TipoSerie)

                        If nTabla > 3 Then
                            '---- es un punto de control
                            '----
                            .Hoja = chequeaValorNulo(laTablaEstaciones, laFilaBase, "C_HOJA")
                            .Octante = chequeaValorNulo(laTablaEstaciones, laFilaBase, "C_OCT")
                            .Punto = chequeaValorNulo(laTablaEstaciones, laFilaBase, "C_TOMA")
                            .Codigo = .Hoja & "-" & .Octante & "-" & .Punto
                            .Nombre = chequeaValorNulo(laTablaEstaciones, laFilaBase, "NOMBRE")
                            .X_UTM = chequeaValorNulo(laTablaEstaciones, laFilaBase, "X_UTM")
                            .Y_UTM = chequeaValorNulo(laTablaEstaciones, laFilaBase, "Y_UTM")
                            .Cota = chequeaValorNulo(laTablaEstaciones, laFilaBase, "Z")
                            .Provincia = chequeaValorNulo(laTablaEstaciones, laFilaBase, "C_PROV")
                            .Municipio = chequeaValorNulo(laTablaEstaciones, laFilaBase, "C_TM")

                            If nTabla = 7 Then
                                '---- caso particular de parámetros para tabla TOMA_ANAL1
                                prop = New MiPropiedad()
                                prop.Nombre = "Parametro"
                                prop.Tipo = OleDb.OleDbType.Char
                                prop.Valor = sParametro
                                .Propiedades_Add(prop)
                            End If
                        Else
                            '---- es una estación climática
                            '----
                            .Codigo = chequeaValorNulo(laTablaEstaciones, laFilaBase, "C_CLIMA")
                            .Nombre = chequeaValorNulo(laTablaEstaciones, laFilaBase, "NOMBRE_EST")
                            .X_UTM = chequeaValorNulo(laTablaEstaciones, laFilaBase, "X_UTM")
                            .Y_UTM = chequeaValorNulo(laTablaEstaciones, laFilaBase, "Y_UTM")
                            .Cota = chequeaValorNulo(laTablaEstaciones, laFilaBase, "ALTITUD")
                            .Provincia = chequeaValorNulo(laTablaEstaciones, laFilaBase, "C_PROV")
                            .Municipio = chequeaValorNulo(laTablaEstaciones, laFilaBase, "C_TM")

                            ' latitud, la saca desde x_utm e y_utm o desde LATITUD
                            ' si lo primero no estuviese disponible
                            nLati = pasaUTMaLati(.X_UTM, .Y_UTM)

                            ' pasaUTMaLati returns 0 when the coordinates are out of range. In
                            ' that case the LATITUD field is used, taking its first two characters
                            ' as degrees when it has at least two.
                            If nLati = 0 Then
                                listaLatitud = chequeaValorNulo(laTablaEstaciones, laFilaBase, "LATITUD")
                                If listaLatitud.Length >= 2 Then
                                    nLati = listaLatitud.Substring(0, 2)
                                Else
                                    nLati = CSng(ToNumber(listaLatitud))
                                End If
                            End If
                            ' The latitude is clamped to 10-80 degrees, so a missing latitude ends
                            ' up as 10.
                            nLati = fMax(10, fMin(nLati, 80))
                            .Latitud = nLati

                            '--
                        End If


                        '---- añado los datos de las series
                        consultaSerie = devuelveConsultaBDA(nTabla, .Codigo, .Hoja, _
                                                            .Octante, .Punto, sTipo, sParametro)

                        ' Station queries use .Codigo; control point queries use .Hoja, .Octante
                        ' and .Punto.
                        If Not leerDatosDesdeBDA(miConexionBD, consultaSerie, miSerieBase, True) Then
                            .TipoSerieTemporal = Tipo_Serie_Temporal.Ninguna
                        End If

                        '--
                    End With

                End If
            End If
        End If

        Return miSerieBase

    End Function

    ''' <summary>
    ''' Reads date/value rows into miSerie. Returns True when the query returned rows with a numeric
    ''' value column, even if every row was rejected. Warnings are shown only when bMostrarAvisos is
    ''' set.
    ''' </summary>
    Public Function leerDatosDesdeBDA(miConexion As clsConexBD, consulta As String,
                                      ByRef miSerie As clsSerieDatosTempo,
                                      Optional bMostrarAvisos As Boolean = True) As Boolean
        Dim laTabla As DataTable
        Dim fechaOK As Boolean
        Dim valorOK As Boolean
        Dim laFecha As Date
        Dim laColumna As DataColumn
        Dim laFila As DataRow
        Dim existe As Boolean = False
        Dim hayProbleInsert As Boolean = False
        Dim miTipoFecha As Type
        Dim valor As Single
        Dim valorTemp As Single

        laTabla = SacaTabla(miConexion.Conexion, consulta)

        If laTabla IsNot Nothing AndAlso laTabla.Rows.Count > 0 Then

            For Each laFila In laTabla.Rows
                If Not IsDBNull(laFila(0)) Then Exit For
            Next
            laColumna = laTabla.Columns(0)
            miTipoFecha = laColumna.DataType

            If Not IsDBNull(laFila(0)) Then
                If miTipoFecha Is Type.GetType("System.DateTime") Then
                    laFecha = CDate(laFila(0))
                Else
                    ' A first column that is not a date is taken as a year and becomes 1 January of
                    ' that year. Day and month are both 1, so the culture's day/month order does not
                    ' matter.
                    laFecha = CDate("1/1/" & laFila(0).ToString)
                End If

                miSerie.FechaInicio = laFecha
            End If

            laColumna = laTabla.Columns(1)

            ' The value column must map to the DBF numeric type "N"; otherwise the series type
            ' becomes Ninguna.
            If TipoOleDB2TipoDBF(TipoSystem2TipoOleDB(laColumna.DataType)) = "N" Then

                For Each laFila In laTabla.Rows
                    '---- pasa 'fechas de la serie'
                    fechaOK = False : valorOK = False
                    ' Rows with a null date or value, an unreadable date, or a date outside
                    ' 1900-2100 are skipped. They raise the single warning shown at the end.
                    If IsDBNull(laFila(0)) Then
                        hayProbleInsert = True
                    Else
                        Try
                            If miTipoFecha Is Type.GetType("System.DateTime") Then
                                laFecha = CDate(laFila(0))
                            Else
                                laFecha = CDate("1/1/" & laFila(0).ToString)
                            End If
                            ' sólo admite datos de entre los años 1900 y 2100
                            If InterCerrado(#1/1/1900#, laFecha, #1/1/2100#) Then fechaOK = True
                        Catch ex As Exception
                            hayProbleInsert = True
                        End Try
                    End If

                    '---- pasa 'datos de la serie'
                    If IsDBNull(laFila(1)) Then
                        hayProbleInsert = True
                    ElseIf fechaOK Then
                        valor = CSng(laFila(1))
                        Try
                            Select Case miSerie.TipoSerieTemporal
                                Case Tipo_Serie_Temporal.Precipitación
                                    ' Negative rainfall is set to 0 before scaling. Rainfall and
                                    ' temperature are divided by 10, e.g. 125 becomes 12.5.
                                    valor = fMax(0, valor)
                                    valor = valor / 10
                                Case Tipo_Serie_Temporal.Temperatura
                                    valor = valor / 10
                                Case Tipo_Serie_Temporal.Piezometría
                                    valorTemp = valor
                                    ' The stored value is subtracted from Cota, e.g. Cota 300 and
                                    ' 25 give 275, so Cota must already be set.
                                    valor = miSerie.Cota - valorTemp
                            End Select
                            valorOK = True
                        Catch ex As Exception
                            hayProbleInsert = True
                        End Try

                    End If

                    If fechaOK And valorOK Then
                        miSerie.insertarDatos(laFecha, valor)
                    End If

                Next

                existe = True

                If hayProbleInsert And bMostrarAvisos Then
                    MsgBox(APLI_TRASERO_AVISO94, MsgBoxStyle.Information, APLI_GENE_ITEM_INFO)
                End If

            Else
                '---- aforos-calidad calidad             ooo,xxxx_x,ttt
                '---- No acepta un parámetro como serie
                miSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Ninguna
            End If

        End If

        If Not existe And bMostrarAvisos Then
            MsgBox(APLI_TRASERO_AVISO95, MsgBoxStyle.Exclamation, APLI_GENE_AVISO34)
        End If

        Return existe

    End Function

#End Region

    ''' <summary>
    ''' Lee la cabecera de un archivo de serie temporal
    ''' </summary>
    ''' <param name="oArchivo">Archivo de la serie</param>
    ''' <returns>La cabecera leída, vacía si el archivo no es válido</returns>
    Public Function leerCabeceraSerieTempo(oArchivo As clsArchivo) As CabeceraSerieTempo
        ' Reads the header of a series text file. Each field's value is in the first 20 characters
        ' of its line. A shorter line, an out-of-range value or any exception returns Nothing.
        Dim cabecera As CabeceraSerieTempo
        Dim fechaAux As Date
        Dim nAux As Integer
        Dim linea As String
        Dim lector As IO.StreamReader = Nothing

        cabecera = Nothing

        Try
            If fExisteArchi(oArchivo, "") <> 2 Then Return Nothing

            lector = New IO.StreamReader(oArchivo.NombreCompleto, System.Text.Encoding.GetEncoding(1252), False)

            '---- nombre de la serie
            cabecera.miNombre = lector.ReadLine()
            If cabecera.miNombre.Trim().Length <= 0 Then Return Nothing

            '---- coordenadas (opcionales)
            linea = lector.ReadLine()
            ' Optional lines are recognised by their label anywhere in the line and must come in
            ' the order X UTM, Y UTM, Cota, Latitud. A line that is not the expected one is passed
            ' on to the next check.
            If InStr(linea, "X UTM") > 0 Then
                nAux = CInt(ToNumber(linea.Substring(0, 20)))
                cabecera.nXxx = nAux
                linea = lector.ReadLine()
            Else
                cabecera.nXxx = 0
            End If

            If InStr(linea, "Y UTM") > 0 Then
                nAux = CInt(ToNumber(linea.Substring(0, 20)))
                cabecera.nYyy = nAux
                linea = lector.ReadLine()
            Else
                cabecera.nYyy = 0
            End If

            If InStr(linea, "Cota") > 0 Then
                nAux = CInt(ToNumber(linea.Substring(0, 20)))
                cabecera.nZzz = nAux
                linea = lector.ReadLine()
            Else
                cabecera.nZzz = 0
            End If

            If InStr(linea, "Latitud") > 0 Then
                cabecera.latitud = CInt(ToNumber(linea.Substring(0, 20)))
                linea = lector.ReadLine()
            Else
                cabecera.latitud = 0
            End If

            '---- tipo de serie
            nAux = CInt(Val(linea.Substring(0, 20)))
            ' Val reads the leading digits with "." as decimal point and ignores what follows, so
            ' text after the number does no harm.
            cabecera.miTipoSerie = tipo2tipo_serie(nAux)
            ' Codes that map to Ninguna, including 11, reject the file.
            If cabecera.miTipoSerie = Tipo_Serie_Temporal.Ninguna Then Return Nothing

            '---- unidades (opcionales)
            linea = lector.ReadLine()
            If InStr(linea, "Unidades") > 0 Then
                cabecera.misUnidades = linea.Substring(0, 20).Trim()
                linea = lector.ReadLine()
            Else
                cabecera.misUnidades = unidadesDefecto(cabecera.miTipoSerie)
            End If

            '---- tipo de valor
            nAux = CInt(Val(linea.Substring(0, 20)))
            ' Tipo de valor must be 1 or 2, tratamiento 1-3, intervalo 1-30, and the start date
            ' must fall within 1900-2100.
            If InterCerrado(1, nAux, 2) Then
                cabecera.miTipoValor = nAux
            Else
                Return Nothing
            End If

            '---- tratamiento temporal
            linea = lector.ReadLine()
            nAux = CInt(Val(linea.Substring(0, 20)))
            If InterCerrado(1, nAux, 3) Then
                cabecera.TratamientoTemporal = CType(nAux, Tratamiento_Temporal)
                cabecera.FormatoFecha = formatoFecha(cabecera.TratamientoTemporal)
            Else
                Return Nothing
            End If

            '---- intervalo
            linea = lector.ReadLine()
            nAux = CInt(Val(linea.Substring(0, 20)))
            If InterCerrado(1, nAux, 30) Then
                cabecera.Intervalo = nAux
            Else
                Return Nothing
            End If

            '---- fecha de inicio
            linea = lector.ReadLine()
            fechaAux = CDate(linea.Substring(0, 20))
            If InterCerrado(#1/1/1900#, fechaAux, #1/1/2100#) Then
                cabecera.FechaInicio = fechaAux
            Else
                Return Nothing
            End If

            '---- número de datos
            linea = lector.ReadLine()
            ' numDatos and numDatosOK are read without range checks.
            cabecera.numDatos = CInt(Val(linea.Substring(0, 20)))
            linea = lector.ReadLine()
            cabecera.numDatosOK = CInt(Val(linea.Substring(0, 20)))

            cabecera.miArchivo = oArchivo

            lector.Close()
            lector = Nothing

        Catch ex As Exception
            Return Nothing
        Finally
            If lector IsNot Nothing Then lector.Close()
        End Try

        Return cabecera

    End Function

#Region "funciones que calculan valores promedio de series"
    Public Function mediaEntreFechas(miSerie As clsSerieDatosTempo,
         _ITempo As ITratamientoTempo) As Single

        Dim misValores() As Single

        misValores = miSerie.obtenerDatosVector(_ITempo, True, False)

        Return funEstadis.MEDIA(misValores)

    End Function
    ''' <summary>
    ''' Asume que la fecha es la última de cada mes
    ''' </summary>
    ''' <param name="miSerie">Serie en cuestión</param>
    ''' <param name="fFecha1">Fecha de inicio</param>
    ''' <param name="fFecha2">Fecha de final</param>
    ''' <returns>Vector de valores medios con posiciones asociadas</returns>
    Public Function mediasMesEntreFechas(miSerie As clsSerieDatosTempo,
                                         fFecha1 As Date, fFecha2 As Date) As Single()

        ' Returns one element per series item between the dates, from index 1. Each element holds
        ' the mean of that item's calendar month over the range. A single-element array comes back
        ' when the series is not daily or monthly, a date is outside the series, or any month has
        ' no valid data.
        Dim mes, nDatos, nIndexIni, nIndexFin, i As Integer
        Dim faux As Date
        Dim distinto As Boolean
        Dim elDato As Single
        Dim suma As Single
        Dim misDatos(12) As ArrayList
        Dim mediasRepartidas(0) As Single

        If miSerie.TratamientoTemporal = Tratamiento_Temporal.diario Or
            miSerie.TratamientoTemporal = Tratamiento_Temporal.mensual Then

            If Not (InterCerrado(miSerie.FechaInicio, fFecha1, miSerie.FechaFinal)) Then GoTo TheEnd
            If Not InterCerrado(miSerie.FechaInicio, fFecha2, miSerie.FechaFinal) Then GoTo TheEnd

            nIndexIni = miSerie.Index(fFecha1)
            nIndexFin = miSerie.Index(fFecha2)

            '---- rellena los 12 elementos del vector
            For mes = 1 To 12
                misDatos(mes) = New ArrayList
                ' Item 0 of each list is a 0 placeholder that later holds the mean. Count - 1 is
                ' the number of values, and the placeholder adds nothing to the sum. Example:
                ' January values 10 and 20 give {0, 10, 20}, sum 30, mean 15.
                misDatos(mes).Add(0)
            Next

            '---- introduce los datos en su lugar del vector
            For i = nIndexIni To nIndexFin
                If miSerie.valor(i) <> miSerie.ValorNulo Then
                    faux = miSerie.Index(i)
                    misDatos(faux.Month).Add(miSerie.valor(i))
                End If
            Next

            '---- calcula la media mensual y la asocia a cada dato
            '---------------------------------------------------
            distinto = False

            For mes = 1 To 12
                ' A count of 1 means the month holds only the placeholder.
                If misDatos(mes).Count = 1 Then
                    distinto = True
                    Exit For
                End If
            Next

            If Not distinto Then

                For mes = 1 To 12
                    suma = 0
                    nDatos = misDatos(mes).Count - 1
                    For Each elDato In misDatos(mes)
                        suma += elDato
                    Next
                    suma /= nDatos
                    misDatos(mes).Item(0) = suma
                Next

                '---- porque, para acabar, confeccione el vector
                '----
                nDatos = nIndexFin - nIndexIni + 1
                ReDim mediasRepartidas(nDatos)
                For i = nIndexIni To nIndexFin
                    faux = miSerie.Index(i)
                    ' Index i of the series maps to position i - nIndexIni + 1 of the result.
                    mes = i - nIndexIni + 1
                    mediasRepartidas(mes) = misDatos(faux.Month).Item(0)
                Next

            End If
        End If

TheEnd:
        Return mediasRepartidas

    End Function
    Public Function mediasMesEntreFechas(miSerie As clsSerieDatosTempo) As Single()
        Return mediasMesEntreFechas(miSerie, miSerie.FechaInicio, miSerie.FechaFinal)
    End Function

    Public Function mediasDiasEntreFechas(miSerie As clsSerieDatosTempo,
                                            fFecha1 As Date, fFecha2 As Date) As Single()

        Dim dia, nDatos, nIndexIni, nIndexFin, i, j As Integer
        Dim faux As Date
        Dim distinto As Boolean
        Dim elDato As Single
        Dim suma As Single
        Dim misDatos(365) As ArrayList
        Dim mediasRepartidas(0) As Single

        If miSerie.TratamientoTemporal <> Tratamiento_Temporal.diario Then GoTo TheEnd

        If Not (InterCerrado(miSerie.FechaInicio, fFecha1, miSerie.FechaFinal)) Then GoTo TheEnd
        If Not InterCerrado(miSerie.FechaInicio, fFecha2, miSerie.FechaFinal) Then GoTo TheEnd

        nIndexIni = miSerie.Index(fFecha1)
        nIndexFin = miSerie.Index(fFecha2)

        '---- rellena los 365 elementos del vector
        For dia = 1 To 365
            misDatos(dia) = New ArrayList
            misDatos(dia).Add(0)
        Next

        '---- introduce los datos en su lugar del vector
        For i = nIndexIni To nIndexFin
            If miSerie.valor(i) <> miSerie.ValorNulo Then
                faux = miSerie.Index(i)
                ' In a leap year, days from 29 February on move back one. So 29 Feb shares slot 59
                ' with 28 Feb, and 1 Mar 2024 (day 61) joins 1 Mar 2023 in slot 60. The result
                ' always uses 365 slots.
                dia = faux.DayOfYear
                If Date.IsLeapYear(faux.Year) Then
                    If dia >= 60 Then dia -= 1
                End If
                misDatos(dia).Add(miSerie.valor(i))
            End If
        Next

        '---- calcula la media diaria y la asocia a cada dato
        '---------------------------------------------------
        distinto = False

        For dia = 1 To 365
            ' Each of the 365 slots needs at least one valid value, otherwise a single-element
            ' array is returned.
            If misDatos(dia).Count = 1 Then
                distinto = True
                Exit For
            End If
        Next

        If Not distinto Then

            For dia = 1 To 365
                suma = 0
                nDatos = misDatos(dia).Count - 1
                For Each elDato In misDatos(dia)
                    suma += elDato
                Next
                suma /= nDatos
                misDatos(dia).Item(0) = suma
            Next

            '---- confecciona el vector, ojo, quita los 29 de febrero
            '----
            nDatos = nIndexFin - nIndexIni + 1
            ReDim mediasRepartidas(nDatos)
            For i = nIndexIni To nIndexFin
                faux = miSerie.Index(i)
                dia = faux.DayOfYear
                If Date.IsLeapYear(faux.Year) Then
                    If dia >= 60 Then dia -= 1
                End If
                j = i - nIndexIni + 1
                mediasRepartidas(j) = misDatos(dia).Item(0)
            Next

        End If

TheEnd:
        Return mediasRepartidas

    End Function

    Public Function mediasDiasEntreFechas(miSerie As clsSerieDatosTempo) As Single()
        Return mediasDiasEntreFechas(miSerie, miSerie.FechaInicio, miSerie.FechaFinal)
    End Function

    ''' <summary>
    ''' Pasa unas coordenadas UTM (huso 30 N) a latitud en grados
    ''' </summary>
    ''' <param name="nX">Coordenada 'x'</param>
    ''' <param name="nY">Coordenada 'y'</param>
    ''' <returns>Latitud redondeada a dos decimales, 0 si las coordenadas no son válidas</returns>
    Public Function pasaUTMaLati(nX As Single, nY As Single) As Single

        Dim susGrados, susMinutos As Integer
        Dim susSegundos As Single
        Dim Longi As Double
        Dim Lati As Double
        Dim nLati As Single
        Dim Signo As String
        Dim UTM As clsCoordena

        UTM = New clsCoordena(9)
        Signo = ""
        nLati = 0

        ' Only eastings 100000-999999 and northings 1000000-9999999 are converted, always as zone
        ' 30 north. Anything else returns 0, which devuelveSerieBDA treats as no latitude.
        If InterCerrado(100000, nX, 999999) And InterCerrado(1000000, nY, 9999999) Then
            Call UTM.Utm2Grados(nX, nY, 30, "N", Longi, Lati)

            '/--Pasamos la latitud a grados,mint,seg. |con Precisión de Segundos|--\
            GradoMinutoSegundo(Lati, Signo, susGrados, susMinutos, susSegundos, 0)

            ' Seconds are dropped, e.g. 40° 30' 50'' gives 40.5.
            nLati = If(Signo = "-", -1, 1) * CSng(susGrados + susMinutos / 60)
            nLati = Math.Round(nLati, 2)
        End If


        Return nLati

    End Function

    ''' <summary>
    ''' Builds an RTF document listing the X-Y pairs in two columns padded to 15 characters under
    ''' the title eseRollete. Returns "" when the progress window is cancelled.
    ''' </summary>
    Public Function rolleteSerie(miSerie As clsSerieDatosXY, eseRollete As String) As String

        Const ncx1 As Integer = 15
        Const ncx2 As Integer = 15

        Dim Rollete As String
        Dim avance, ii As Integer
        Dim avancePorcen As Integer
        Dim VX(), VY() As Single
        Dim x_str, y_str As String
        Dim ColX As Integer
        Dim ColY As Integer
        Dim hayAviso As Boolean
        Dim cursorVisual As Cursor
        Dim VM As New frmBarraProgreso()

        ' Above 5000 points a progress window with cancel is shown instead of the wait cursor.
        hayAviso = miSerie.NumeroDatos > 5000

        cursorVisual = Cursor.Current

        If Not hayAviso Then
            Cursor.Current = Cursors.WaitCursor
        End If

        ReDim VX(0)
        ReDim VY(0)

        Call miSerie.obtenerDatosVector(VX, VY)

        avance = UBound(VY)

        If hayAviso Then
            With VM
                .Titulo = APLI_GENE_AVISO203 & " " & miSerie.Nombre
                .Aviso = APLI_GENE_AVISO97 & "."
                .Show()
            End With
        End If

        Rollete = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}" & _
                  "{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0" & _
                  ";\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\gr" & _
                  "een64\blue64;}"
        Rollete = Rollete & "\uc1\pard\f2\fs20 \par"

        Rollete = Rollete & "\pard\qc\b " & eseRollete & "\par "
        Rollete = Rollete & "\pard\f0\fs17 \par "

        ColX = ncx1
        ColY = ncx2

        For ii = 1 To UBound(VY)

            If hayAviso Then
                ' DoEvents lets the window repaint and register a cancel click during the loop.
                Application.DoEvents()
                If VM.CortaYa Then
                    Rollete = ""
                    ' Jumps to the cleanup below, so the cursor is restored and the window closed
                    ' on cancel too.
                    GoTo TheEnd
                End If
                VM.Aviso = ii & " " & APLI_GENE_ITEM_PREPOSI_DE & " " & CStr(avance) & " " & APLI_GENE_ITEM_DATOS.ToLower
                avancePorcen = 100 * (ii / avance)
                VM.BarraAvance = avancePorcen
                VM.BarraRotulo = avancePorcen.ToString & " %"
            End If

            ' -9999 prints as an empty cell.
            x_str = If(VX(ii) = VALOR_NULO, "", CambiaComita2(VX(ii)))
            y_str = If(VY(ii) = VALOR_NULO, "", CambiaComita2(VY(ii)))
            Rollete = Rollete & _
                       "\pard\fs17\b " & PadFillRight(x_str, ColX) & "\tab " & PadFillRight(y_str, ColY) & "\par "

            '---- próxima line 
            '--------------------------------------------------------            
        Next ii

        Rollete = Rollete & "\par "
        Rollete = Rollete & "}"

        If hayAviso Then
            Application.DoEvents()
            VM.Aviso = APLI_GENE_AVISO102
        End If

TheEnd:

        Cursor.Current = cursorVisual

        ' VM is created on every call, so it is closed even when it was never shown.
        VM.cerrarMe()
        VM = Nothing

        Return Rollete

    End Function

    ''' <summary>
    ''' Adds series month by month between fecha1 and fecha2. With one series, a copy of it is
    ''' returned, so renaming the result leaves that series alone. An empty or Nothing list returns
    ''' Nothing.
    ''' </summary>
    Public Function sumaSeries(esasSeriesAux As List(Of clsSerieDatosTempo),
                               fecha1 As Date, fecha2 As Date) As clsSerieDatosTempo
        '----
        Dim afecha As Date
        Dim laSerie As clsSerieDatosTempo
        Dim laSerieOtra As clsSerieDatosTempo
        Dim laSerieSuma As clsSerieDatosTempo = Nothing
        Dim elValor As Single
        Dim ValorAux As Single

        '----
        If esasSeriesAux IsNot Nothing Then
            If esasSeriesAux.Count > 0 Then

                If esasSeriesAux.Count = 1 Then

                    laSerieSuma = New clsSerieDatosTempo
                    laSerieSuma.copiaClase(esasSeriesAux(0), True)

                Else

                    laSerie = esasSeriesAux(0)

                    '---- crea una serie similar a la primera de la serie
                    '--------------------------------------------------
                    laSerieSuma = New clsSerieDatosTempo
                    With laSerieSuma
                        .TipoSerieTemporal = laSerie.TipoSerieTemporal
                        .TipoValor = laSerie.TipoValor
                        .TratamientoTemporal = laSerie.TratamientoTemporal
                        .Intervalo = laSerie.Intervalo
                        .FechaInicio = fecha1
                        .Unidades = laSerie.Unidades
                    End With

                    afecha = fecha1
                    Do While afecha <= fecha2

                        elValor = 0

                        '---- una vez creada (estática) con los valores de la primera
                        '---- serie del list resuelve la suma
                        '------------------------------------------------------------
                        For Each laSerieOtra In esasSeriesAux
                            ValorAux = laSerieOtra.valorPorFecha(afecha)
                            If ValorAux = laSerieOtra.ValorNulo Then
                                ' A date where any series is null is left out of the sum entirely.
                                elValor = laSerieOtra.ValorNulo
                                Exit For
                            Else
                                elValor += ValorAux
                            End If
                        Next

                        '---- guarda resultado
                        '-------------------------
                        If elValor <> laSerieSuma.ValorNulo Then
                            laSerieSuma.insertarDatos(afecha, elValor)
                        End If

                        ' Steps one month whatever the treatment. AddMonths clamps to the month's
                        ' last day, so from 31 January the dates go to 28 or 29 February and stay
                        ' on that day of the month afterwards.
                        afecha = afecha.AddMonths(1)
                    Loop
                End If

            End If

        End If

        Return laSerieSuma

    End Function

#End Region

#Region "funciones que manejan tipos de serie temporal"

    ''' <summary>
    ''' Dado un número que indica un tipo de Serie Temporal
    ''' ,de los del proyecto trasero, devuelve debidamente 
    ''' identificada la variable
    ''' </summary>
    ''' <param name="nnn">Número de tipo</param>
    ''' <returns>Tipo de Serie Temporal</returns>
    Public Function tipo2tipo_serie(nnn As Integer) As Tipo_Serie_Temporal

        ' Two code sets map to the same types, e.g. 1 and 21 to rainfall. 11 and any unknown code
        ' give Ninguna.
        Select Case nnn

            Case 1, 21
                Return Tipo_Serie_Temporal.Precipitación

            Case 2, 22
                Return Tipo_Serie_Temporal.Temperatura

            Case 3, 32
                Return Tipo_Serie_Temporal.Caudal

            Case 4, 31
                Return Tipo_Serie_Temporal.Piezometría

            Case 5, 33
                Return Tipo_Serie_Temporal.Extracciones

            Case 6, 100
                Return Tipo_Serie_Temporal.Otra

            Case 7, 23
                Return Tipo_Serie_Temporal.Evapotranspiración

            Case 8, 24
                Return Tipo_Serie_Temporal.Escorrentía

            Case 11
                Return Tipo_Serie_Temporal.Ninguna

            Case 25
                Return Tipo_Serie_Temporal.Humedad

            Case 34
                Return Tipo_Serie_Temporal.Nivel

            Case 41
                Return Tipo_Serie_Temporal.Aportaciones

            Case 42
                Return Tipo_Serie_Temporal.Demandas

            Case 43
                Return Tipo_Serie_Temporal.Dotaciones

            Case 51
                Return Tipo_Serie_Temporal.Calidad

            Case 52
                Return Tipo_Serie_Temporal.Velocidad

            Case Else
                Return Tipo_Serie_Temporal.Ninguna

        End Select

    End Function

    ''' <summary>
    ''' Returns 1 for quantities that valoresAgrupar sums (rainfall, volumes) and 2 for those it
    ''' averages (flow, level, temperature, quality).
    ''' </summary>
    Public Function tipoValorDefecto(miTipoSerie As Tipo_Serie_Temporal) As Integer

        Dim Final As Integer

        Select Case miTipoSerie

            Case Tipo_Serie_Temporal.Caudal, Tipo_Serie_Temporal.Calidad
                Final = 2

            Case Tipo_Serie_Temporal.Extracciones, Tipo_Serie_Temporal.Aportaciones,
                Tipo_Serie_Temporal.Demandas, Tipo_Serie_Temporal.Dotaciones
                Final = 1

            Case Tipo_Serie_Temporal.Piezometría, Tipo_Serie_Temporal.Nivel
                Final = 2

            Case Tipo_Serie_Temporal.Precipitación, Tipo_Serie_Temporal.Evapotranspiración,
                 Tipo_Serie_Temporal.Escorrentía
                Final = 1

            Case Tipo_Serie_Temporal.Temperatura, Tipo_Serie_Temporal.Humedad,
                 Tipo_Serie_Temporal.Velocidad
                Final = 2

            Case Else
                Final = 1

        End Select

        Return Final

    End Function

    ''' <summary>
    ''' Used when a file header has no Unidades line and for series read from the database.
    ''' </summary>
    Public Function unidadesDefecto(miTipoSerie As Tipo_Serie_Temporal) As String
        Dim Final As String

        Select Case miTipoSerie

            Case Tipo_Serie_Temporal.Calidad
                Final = "mg/l"

            Case Tipo_Serie_Temporal.Caudal
                Final = "l/s"

            Case Tipo_Serie_Temporal.Extracciones, Tipo_Serie_Temporal.Aportaciones,
                Tipo_Serie_Temporal.Demandas, Tipo_Serie_Temporal.Dotaciones
                Final = "m3"

            Case Tipo_Serie_Temporal.Humedad
                Final = "%"

            Case Tipo_Serie_Temporal.Piezometría, Tipo_Serie_Temporal.Nivel
                Final = "m"

            Case Tipo_Serie_Temporal.Precipitación, Tipo_Serie_Temporal.Evapotranspiración,
                 Tipo_Serie_Temporal.Escorrentía
                Final = "mm"

            Case Tipo_Serie_Temporal.Temperatura
                Final = "ºC"

            Case Tipo_Serie_Temporal.Velocidad
                Final = "m/s"

            Case Else
                Final = ""

        End Select

        Return Final

    End Function

#End Region


#Region "------------ funciones que agrupan o separan series en intervalos"

    ''' <summary>
    ''' Devuelve un array de singles con valores para que sean insertados
    ''' en otra serie de un determinado tratamiento temporal
    ''' </summary>
    ''' <param name="esaSerieTempo">Serie de partida</param>
    ''' <param name="_fechaIni">Fecha de inicio de la serie destino</param>
    ''' <param name="_fechaFin">Fecha de fin de la serie destino</param>
    ''' <param name="_tratamiento">tratamiento a aplicar a la serie destino</param>
    ''' <param name="_inter">Intervalo a aplicar a la serie destino</param>
    ''' <returns>Un vector con valores</returns>
    Public Function valoresAgrupar(esaSerieTempo As clsSerieDatosTempo,
                                   _fechaIni As Date,
                                   _fechaFin As Date,
                                   _tratamiento As Tratamiento_Temporal,
                                   _inter As Integer) As Single()

        ' Builds the values of a coarser series from esaSerieTempo. Items are accumulated until
        ' the date reaches _inter target periods past the group start, and then the group is
        ' closed. With TipoValor 2 a group holds the mean of its valid items; with any other
        ' TipoValor it holds their sum. The result is indexed from 1.
        Dim fechadeSeparaAuxAnt As Date
        Dim fechadeSeparaAux As Date
        Dim fechadeSeparaFin As Date
        Dim i, j, fuera, nIndexIni, nIndexFin, nDatos As Integer
        Dim nMeses As Integer = If(_tratamiento = Tratamiento_Temporal.año_hidro, 3, 0)
        Dim Valor As Double
        Dim elDato() As Single
        Dim newCursor, oldCursor As Cursor

        '--- pasa las fechas al parámetro oportuno
        fechadeSeparaAuxAnt = fMin(_fechaIni, _fechaFin)
        fechadeSeparaFin = fMax(_fechaIni, _fechaFin)

        nIndexIni = esaSerieTempo.Index(fechadeSeparaAuxAnt)
        nIndexFin = esaSerieTempo.Index(fechadeSeparaFin)

        ReDim elDato(nIndexFin - nIndexIni + 1)

        '---- cursor de espera
        oldCursor = Cursor.Current
        newCursor = Cursors.WaitCursor
        Cursor.Current = newCursor
        '--

        Valor = 0 : nDatos = 0 : j = 0

        fechadeSeparaAux = fechadeSeparaAuxAnt

        ' The loop runs one past nIndexFin so that the pass with i > nIndexFin closes the last
        ' group, which is still open, before leaving.
        For i = nIndexIni To nIndexFin + 1

            ' Item i of the source falls i - 1 source periods after the source's FechaInicio. This
            ' date is the one tested against the open group's start.
            fechadeSeparaAuxAnt = DateAdd(intervaloFecha(esaSerieTempo.TratamientoTemporal), i - 1, esaSerieTempo.FechaInicio)

            ' Number of target periods between the group start and this item. Example: with a
            ' daily source, a monthly target and _inter 1, a group starting on 1 Jan gives 1 on 1
            ' Feb, which closes January. A hydrological year closes on 1 October: three months on,
            ' that boundary falls on the 1 January that DateDiff counts.
            fuera = DateDiff(intervaloFecha(_tratamiento), DateAdd(DateInterval.Month, nMeses, fechadeSeparaAux), DateAdd(DateInterval.Month, nMeses, fechadeSeparaAuxAnt))

            If fuera = _inter Or i > nIndexFin Then

                ' A group is kept only when it has enough valid items. Averaged series need one.
                ' Otherwise the count is _inter days for daily, 28 per month for monthly, 365 per
                ' year from daily, 12 per year from monthly, or _inter when source and target
                ' treatment match. Example: a month with 27 valid days becomes null when summing.
                If (((esaSerieTempo.TipoValor = 2) And (nDatos >= 1)) Or
                    ((_tratamiento = Tratamiento_Temporal.diario) And (nDatos >= (1 * _inter))) Or
                      ((_tratamiento = Tratamiento_Temporal.mensual) And (nDatos >= (28 * _inter))) Or
                        (((_tratamiento = Tratamiento_Temporal.anual) Or (_tratamiento = Tratamiento_Temporal.año_hidro)) And
                          (nDatos >= (365 * _inter)) And (esaSerieTempo.TratamientoTemporal = Tratamiento_Temporal.diario)) Or
                          (((_tratamiento = Tratamiento_Temporal.anual) Or (_tratamiento = Tratamiento_Temporal.año_hidro)) And
                           (nDatos >= (12 * _inter)) And (esaSerieTempo.TratamientoTemporal = Tratamiento_Temporal.mensual))) Or
                    ((_tratamiento = esaSerieTempo.TratamientoTemporal) And (nDatos >= _inter)) Then

                    '----- pasa el valor estricto porque la línea que sigue al ser single
                    '------ no procesa bien Valor = (Valor / ND) y obligo a que lo calcule
                    If esaSerieTempo.TipoValor = 2 Then Valor /= nDatos

                Else
                    Valor = esaSerieTempo.ValorNulo
                End If

                j += 1
                elDato(j) = Valor
                ' The next group starts at the date of the item that closed this one, not at a
                ' fixed calendar boundary.
                fechadeSeparaAux = fechadeSeparaAuxAnt
                Valor = 0 : nDatos = 0
            End If

            If i > nIndexFin Then
                Exit For
            End If

            ' Null items add nothing to the sum and are not counted, so they only matter through
            ' the completeness test above.
            If esaSerieTempo.valor(i) <> esaSerieTempo.ValorNulo Then
                Valor += esaSerieTempo.valor(i)
                nDatos += 1
            End If

        Next

        ' The array was sized for one value per source item. Here it is cut down to the j groups
        ' actually produced.
        If j > 0 Then
            ReDim Preserve elDato(j)
        Else
            '---- tarado porque si no lo mete así no inserta un valor nulo
            '---------------------------------------------------------------
            ReDim elDato(0)
        End If

        Cursor.Current = oldCursor

        Return elDato

    End Function

    ''' <summary>
    ''' Devuelve un array de singles con valores para que sean insertados
    ''' en otra serie de un determinado tratamiento temporal
    ''' </summary>
    ''' <param name="esaSerieTempo">Serie de partida</param>
    ''' <param name="_fechaIni">Fecha de inicio de la serie destino</param>
    ''' <param name="_fechaFin">Fecha de fin de la serie destino</param>
    ''' <param name="_tratamiento">tratamienot a aplicar a la serie destino</param>
    ''' <param name="_inter">Intervalo a aplicar a la serie destino</param>
    ''' <returns>Un vector con valores</returns>
    Public Function valoresSeparar(esaSerieTempo As clsSerieDatosTempo,
                                   _fechaIni As Date,
                                   _fechaFin As Date,
                                   _tratamiento As Tratamiento_Temporal,
                                   _inter As Integer) As Single()

        ' Splits a coarser series into finer slots and then regroups them every _inter slots.
        ' Values with TipoValor 2 are copied into every slot. Other values are divided evenly
        ' among the slots, so totals are kept.
        Dim fechadeSeparaAuxAnt As Date
        Dim fechadeSeparaAux As Date
        Dim fechadeSeparaFin As Date
        Dim i, j, nIndexIni, nIndexFin, nDeSeparaTempoAux, nDatos, nDaaux, nIntervas, intervaloAjustado As Integer
        Dim Valor, Valoraux As Double
        Dim dato(), elDato() As Single
        Dim newCursor, oldCursor As Cursor

        '---- pasa las fechas al parámetro oportuno
        fechadeSeparaAux = fMin(_fechaIni, _fechaFin)
        fechadeSeparaFin = fMax(_fechaIni, _fechaFin)

        '---- índices temporales de la serie a separar
        nIndexIni = esaSerieTempo.Index(fechadeSeparaAux)
        nIndexFin = esaSerieTempo.Index(fechadeSeparaFin)

        '---- calcula el número de datos a separller según el tratamiento de la serie de partida
        '------------------------------------------------------------------------------------
        nDeSeparaTempoAux = nIndexFin - nIndexIni + 1
        ReDim elDato(nDeSeparaTempoAux)
        '--
        nIntervas = (1 * nDeSeparaTempoAux)
        Select Case _tratamiento
            Case Tratamiento_Temporal.diario
                Select Case esaSerieTempo.TratamientoTemporal
                    Case Tratamiento_Temporal.mensual
                        nIntervas = (31 * nDeSeparaTempoAux)
                    Case Tratamiento_Temporal.anual
                        nIntervas = (366 * nDeSeparaTempoAux)
                End Select
            Case Tratamiento_Temporal.mensual
                If esaSerieTempo.TratamientoTemporal = Tratamiento_Temporal.anual Or
                   esaSerieTempo.TratamientoTemporal = Tratamiento_Temporal.año_hidro Then
                    nIntervas = (12 * nDeSeparaTempoAux)
                End If
        End Select

        ReDim dato(nIntervas)

        '---- cursor de espera
        oldCursor = Cursor.Current
        newCursor = Cursors.WaitCursor
        Cursor.Current = newCursor
        '--

        nIntervas = 0

        fechadeSeparaAuxAnt = fechadeSeparaAux

        '---- contador de intervalos totales (diarios o no) que representa cada dato para 
        '---- casos de tratamientos que no lo sea de la serie inicial
        For i = nIndexIni To nIndexFin

            fechadeSeparaAuxAnt = DateAdd(intervaloFecha(esaSerieTempo.TratamientoTemporal), i - 1, esaSerieTempo.FechaInicio)

            Select Case _tratamiento

                Case Tratamiento_Temporal.diario

                    Select Case esaSerieTempo.TratamientoTemporal
                        Case Tratamiento_Temporal.mensual
                            '---- caso diario respecto de mensual
                            nDaaux = Date.DaysInMonth(fechadeSeparaAuxAnt.Year, fechadeSeparaAuxAnt.Month)
                        ' A year gets 366 slots when it is a leap year and 365 otherwise.
                        Case Tratamiento_Temporal.anual
                            '---- caso diario respecto de anual
                            nDaaux = 365 + If(Date.IsLeapYear(fechadeSeparaAuxAnt.Year), 1, 0)
                    End Select

                ' For a monthly target each item fills 12 slots, which splits a yearly value into
                ' months. Example: 1200 m3 with TipoValor 1 gives 100 m3 per month.
                Case Tratamiento_Temporal.mensual

                    '---- caso mensual respecto de diario o mensual
                    nDaaux = 12

                Case Tratamiento_Temporal.anual, Tratamiento_Temporal.año_hidro
                    ' caso anual respecto de diario, mensual o anual
                    nDaaux = 1

            End Select

            ' A null source value fills all of its slots with null.
            If esaSerieTempo.valor(i) <> esaSerieTempo.ValorNulo Then

                If esaSerieTempo.TipoValor = 2 Then

                    Valor = esaSerieTempo.valor(i)

                Else

                    Valor = esaSerieTempo.valor(i) / nDaaux

                End If

            Else

                Valor = esaSerieTempo.ValorNulo

            End If

            For j = 1 To nDaaux
                nIntervas += 1
                dato(nIntervas) = CSng(Valor)
            Next

        Next

        '---- calcula el intervalo ajustado
        intervaloAjustado = ajustePrimo(nIntervas, _inter)

        '---- confecciona definitivamente el array de valores para almacenar definitvamente en la serie
        '------------------------------------------------------------------------------------------------
        ReDim elDato(intervaloAjustado)

        ' Slots default to 0. Presetting the last one to null keeps it from reading as a real zero
        ' when no complete group reaches it.
        elDato(intervaloAjustado) = esaSerieTempo.ValorNulo

        nDatos = 0 : Valor = 0 : Valoraux = 0 : nDaaux = 0

        For i = 1 To nIntervas

            nDatos += 1
            If Not (dato(i) = esaSerieTempo.ValorNulo) Then
                Valor += dato(i)
                Valoraux += 1
            End If

            ' A group counts only when all _inter slots are valid, so one null slot makes the
            ' whole group null. Example: _inter 7 over daily slots with one null day gives null
            ' for that week.
            If nDatos = _inter Then
                nDaaux += 1
                If Valoraux = _inter Then
                    ' Averaged series take the mean of the slots, others their sum.
                    If esaSerieTempo.TipoValor = 2 Then
                        elDato(nDaaux) = CSng(Valor / Valoraux)
                    Else
                        elDato(nDaaux) = CSng(Valor)
                    End If
                Else
                    elDato(nDaaux) = esaSerieTempo.ValorNulo
                End If
                nDatos = 0 : Valor = 0 : Valoraux = 0
            End If

        Next

        Cursor.Current = oldCursor

        Return elDato

    End Function

    ''' <summary>
    ''' Produce un array dejando valores por periodos de tiempo más cortos, en general
    ''' si estma en tratamiento mensual el resultado es diario, el pasado por si no fuese diario
    ''' lo será mensualmente
    ''' </summary>
    ''' <param name="esaSerieTempo">Serie original</param>
    ''' <returns>Array reinterpretado</returns>
    Public Function valoresExpande(esaSerieTempo As clsSerieDatosTempo) As Single()

        ' Repeats every item Intervalo times, giving NumeroDatos * Intervalo values indexed from
        ' 1. Example: Intervalo 3 and value 9 give 3, 3, 3 with TipoValor 1, and 9, 9, 9 with
        ' TipoValor 2.
        Dim i, j, k, ExpandeDIAS As Integer
        Dim elDato() As Single

        ExpandeDIAS = esaSerieTempo.NumeroDatos * esaSerieTempo.Intervalo

        ReDim elDato(ExpandeDIAS)

        k = 0

        For i = 1 To esaSerieTempo.NumeroDatos
            For j = 1 To esaSerieTempo.Intervalo
                k += 1

                If esaSerieTempo.valor(i) <> esaSerieTempo.ValorNulo Then
                    If esaSerieTempo.TipoValor = 2 Then
                        elDato(k) = esaSerieTempo.valor(i)
                    Else
                        elDato(k) = esaSerieTempo.valor(i) / esaSerieTempo.Intervalo
                    End If
                Else
                    elDato(k) = esaSerieTempo.ValorNulo
                End If
            Next j
        Next i

        Return elDato

    End Function

#End Region

End Module
