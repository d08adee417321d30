Imports funGene.funMates
Imports System.Math

Public Module funClima
#Region "FUNCIONES Y PROCEDIMIENTOS PRIVADOS"

#Region "FUNCIONES Y PROCEDIMIENTOS GENERALES"

#Region "ESCORRENTIA-RETENCION"

    ''' <summary>
    ''' Curve number from the retention threshold; inverse of calculaUmbralESC. Po 50.8 gives 50 and
    ''' Po 0 gives 100. Po = -50.8 divides by zero in floating point and gives infinity, not an
    ''' exception.
    ''' </summary>
    Public Function calculaNumCurva(ByVal nPo As Single) As Single
        'función que calcula el número de curva a traves de la precipitación
        'máxima retenida
        Return 5080 / (nPo + 50.8)

    End Function

    ''' <summary>
    ''' Threshold from the curve number: 50 gives 50.8 and 100 gives 0. A curve number of 0 gives
    ''' infinity.
    ''' </summary>
    Public Function calculaUmbralESC(ByVal nNC As Single) As Single
        'función que calcula la precipitación máxima retenida a través
        'del número de curva
        Return 5080 / nNC - 50.8

    End Function

#End Region

#End Region

#Region "FUNCIONES Y PROCEDIMIENTOS GENERALES PARA METODOS PRECISOS"

    ''' <summary>
    ''' Thornthwaite ETP followed by the soil balance. Returns False if either series is missing, if
    ''' the treatment is neither daily nor monthly, if there are fewer than 13 values, or if daily
    ''' temperatures cover less than a year. The output series must already exist. serieETP is
    ''' replaced by the grouped series when Intervalo &gt; 1.
    ''' </summary>
    Public Function calculaETP_ETR_LLU(ByVal serieTemp As clsSerieDatosTempo, _
    ByVal seriePrec As clsSerieDatosTempo, _
    ByVal _ITempo As funDeclara.ITratamientoTempo, _
    ByVal nLat As Single, ByVal RINI As Single, _
    ByVal RMIN As Single, ByVal RMAX As Single, _
    ByRef serieETP As clsSerieDatosTempo, _
    ByRef serieETR As clsSerieDatosTempo, _
    ByRef serieLLU As clsSerieDatosTempo, _
    ByRef serieRU As clsSerieDatosTempo) As Boolean

        'procedimiento que calcula las series de ETP, ETR, LLU y RU
        Dim vETP As Single(), vTempMin() As Single, vETR As Single(), vLLU As Single()
        Dim NAETP As Integer, vPP As Single(), NApp As Integer, vRU As Single()
        Dim serieETP1 As clsSerieDatosTempo


        If serieTemp Is Nothing Or seriePrec Is Nothing Then Return False

        'accedemos a los dastos de la serie de temperatura
        calculaETP_ETR_LLU = False

        If _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.diario Or _
        _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.mensual Then
            'recogemos los valores
            vTempMin = serieTemp.obtenerDatosVector(_ITempo.FechaInicio, _
            _ITempo.FechaFinal, _ITempo.TratamientoTemporal, 1, , False)

            ' Temperatures are always read at a step of 1. NApp is the upper bound, and values
            ' start at index 1.
            NApp = UBound(vTempMin)
            If NApp > 12 Then
                'numero de años que teien la serie
                If _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.diario Then
                    ' Whole years only: 800 daily values give 2, and 30 monthly values give 2.
                    NAETP = NApp \ 365
                Else
                    NAETP = NApp \ 12
                End If
                ' The heat index needs a whole year of temperatures.
                If NAETP = 0 Then Return False

                vETP = EVTP(_ITempo.TratamientoTemporal, nLat, _ITempo.FechaInicio, vTempMin, NAETP)
                ' ETP is computed per single step. For longer steps it is loaded into a clone with
                ' Intervalo 1, aggregated by agrupaSerie, and read back so its step matches the
                ' precipitation.
                If _ITempo.Intervalo > 1 Then
                    'realizamos un calculo previo con intervalo diario
                    serieETP1 = serieETP.clonaClase
                    serieETP1.Intervalo = 1
                    serieETP1.insertarDatosVector(vETP)
                    serieETP = agrupaSerie(serieETP1, _ITempo)
                    vETP = serieETP.obtenerDatosVector(_ITempo.FechaInicio, _
                    _ITempo.FechaFinal, _ITempo.TratamientoTemporal, _
                    _ITempo.Intervalo, , False)
                Else
                    serieETP.insertarDatosVector(vETP)
                End If
                serieETP.TipoSerieTemporal = funDeclara.Tipo_Serie_Temporal.Evapotranspiración


                ' EVTR walks the length of vPP and reads vETP at the same index, so vETP needs at
                ' least as many entries as vPP.
                vPP = seriePrec.obtenerDatosVector(_ITempo.FechaInicio, _
                 _ITempo.FechaFinal, _ITempo.TratamientoTemporal, _
                 _ITempo.Intervalo, , False)
                NApp = UBound(vPP)
                If NApp > 12 Then
                    'dimensionamos los vectores
                    ReDim vETR(NApp)
                    ReDim vLLU(NApp)
                    ReDim vRU(NApp)
                    EVTR(RMAX, RMIN, RINI, vPP, vETP, vETR, vLLU, vRU)
                    serieETR.insertarDatosVector(vETR)
                    serieETR.TipoSerieTemporal = funDeclara.Tipo_Serie_Temporal.Evapotranspiración
                    serieLLU.insertarDatosVector(vLLU)
                    serieLLU.TipoSerieTemporal = funDeclara.Tipo_Serie_Temporal.Precipitación
                    serieRU.insertarDatosVector(vRU)
                    serieRU.TipoSerieTemporal = funDeclara.Tipo_Serie_Temporal.Otra
                    calculaETP_ETR_LLU = True
                End If

            End If
        End If


    End Function

    Public Function calculaETP(ByVal serieTemp As clsSerieDatosTempo, _
    ByVal _ITempo As funDeclara.ITratamientoTempo, _
    ByVal nLat As Single, _
    ByRef serieETP As clsSerieDatosTempo) As Boolean

        'procedimiento que calcula las series de ETP, ETR, LLU y RU
        Dim vETP As Single(), vTempMin() As Single, NAETP As Integer, NApp As Integer
        Dim serieETP1 As clsSerieDatosTempo

        If serieTemp Is Nothing Then Return False

        'accedemos a los dastos de la serie de temperatura
        calculaETP = False

        If _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.diario Or _
        _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.mensual Then
            'recogemos los valores
            vTempMin = serieTemp.obtenerDatosVector(_ITempo.FechaInicio, _
            _ITempo.FechaFinal, _ITempo.TratamientoTemporal, 1, , False)

            NApp = UBound(vTempMin)
            If NApp > 12 Then
                'numero de años que teien la serie
                If _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.diario Then
                    NAETP = NApp \ 365
                Else
                    NAETP = NApp \ 12
                End If
                If NAETP = 0 Then Return False

                vETP = EVTP(_ITempo.TratamientoTemporal, nLat, _ITempo.FechaInicio, vTempMin, NAETP)
                ' Unlike calculaETP_ETR_LLU, the grouped series is not read back here. The caller
                ' receives the new serieETP object.
                If _ITempo.Intervalo > 1 Then
                    'realizamos un calculo previo con intervalo diario
                    serieETP1 = serieETP.clonaClase
                    serieETP1.Intervalo = 1
                    serieETP1.insertarDatosVector(vETP)
                    serieETP = agrupaSerie(serieETP1, _ITempo)
                Else
                    serieETP.insertarDatosVector(vETP)
                End If
                serieETP.TipoSerieTemporal = funDeclara.Tipo_Serie_Temporal.Evapotranspiración

                calculaETP = True
            End If

        End If


    End Function

    ''' <summary>
    ''' Metodo 1 to 7 selects the formula. Any other value leaves vETP with one element, and the
    ''' function returns False. Thornthwaite (1) also returns False for less than a year of daily
    ''' temperatures.
    ''' </summary>
    Public Function calculaETP(ByVal Metodo As Integer, _
    ByVal _ITempo As funDeclara.ITratamientoTempo, _
    ByVal serieTempMin As clsSerieDatosTempo, _
    ByVal serieTempMax As clsSerieDatosTempo, _
    ByVal serieHumedad As clsSerieDatosTempo, _
    ByVal serieAuxiliar As clsSerieDatosTempo, _
    ByVal serieVelocidad As clsSerieDatosTempo, _
    ByVal serieHorasSol As clsSerieDatosTempo, _
    ByVal nLat As Single, _
    ByVal COTA As Single, _
    ByVal nKT As Single, _
    ByVal ALBEDO As Single, _
    ByVal bPhelan As Boolean, _
    ByVal Etapas() As Integer, ByVal Coeficientes() As Single, _
    ByVal fechaSb As Date, _
    ByVal AREA As Single, ByVal VELO_Cte As Single, _
    ByRef serieETP As clsSerieDatosTempo) As Boolean

        'procedimiento que calcula las series de ETP, ETR, LLU y RU
        Dim vETP As Single(), vTempMin() As Single, vTempMax() As Single
        Dim NAETP As Integer, vHORA() As Single, NApp As Integer, vROCIO() As Single
        Dim vHUME() As Single, vVELO() As Single
        Dim serieETP1 As clsSerieDatosTempo


        If serieTempMin Is Nothing Then Return False

        'accedemos a los dastos de la serie de temperatura
        calculaETP = False

        If _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.diario Or _
        _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.mensual Then
            'recogemos los valores
            vTempMin = serieTempMin.obtenerDatosVector(_ITempo.FechaInicio, _
            _ITempo.FechaFinal, _ITempo.TratamientoTemporal, 1, , False)

            NApp = UBound(vTempMin)

            If NApp > 12 Then
                ' Only methods 2, 5, 6 and 7 need maximum temperatures.
                If Metodo = 2 Or Metodo = 5 Or Metodo = 6 Or Metodo = 7 Then
                    'Turc-Ivanov
                    If serieTempMax Is Nothing Then Return False
                    vTempMax = serieTempMax.obtenerDatosVector(_ITempo.FechaInicio, _
                    _ITempo.FechaFinal, _ITempo.TratamientoTemporal, 1, , False)
                Else
                    ReDim vTempMax(0)
                End If
                ' A missing optional series becomes a one-element array. The ETP routines detect
                ' absence because its upper bound differs from the temperature count.
                If Not serieHumedad Is Nothing Then
                    vHUME = serieHumedad.obtenerDatosVector(_ITempo.FechaInicio, _
                    _ITempo.FechaFinal, _ITempo.TratamientoTemporal, 1, , False)
                Else
                    ReDim vHUME(0)
                End If
                If Not serieAuxiliar Is Nothing Then
                    vROCIO = serieAuxiliar.obtenerDatosVector(_ITempo.FechaInicio, _
                    _ITempo.FechaFinal, _ITempo.TratamientoTemporal, 1, , False)
                Else
                    ReDim vROCIO(0)
                End If
                If Not serieVelocidad Is Nothing Then
                    vVELO = serieVelocidad.obtenerDatosVector(_ITempo.FechaInicio, _
                    _ITempo.FechaFinal, _ITempo.TratamientoTemporal, 1, , False)
                Else
                    ReDim vVELO(0)
                End If
                If Not serieHorasSol Is Nothing Then
                    vHORA = serieHorasSol.obtenerDatosVector(_ITempo.FechaInicio, _
                    _ITempo.FechaFinal, _ITempo.TratamientoTemporal, 1, , False)
                Else
                    ReDim vHORA(0)
                End If

                'dimensionamos los vectores
                ReDim vETP(0)
                Select Case Metodo
                    Case 1
                        'Thorntwaite
                        'numero de años que teien la serie
                        If _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.diario Then
                            NAETP = NApp \ 365
                        Else
                            NAETP = NApp \ 12
                        End If
                        If NAETP = 0 Then Return False

                        'traemos las temp.Media da los datos de temp. Mínima. debemos
                        'tener el mismo intervalo que para temperaturas
                        vETP = EVTP(_ITempo.TratamientoTemporal, nLat, _ITempo.FechaInicio, vTempMin, NAETP)
                    Case 2
                        'turc-Ivanov
                        vETP = EVTPHAR(_ITempo.TratamientoTemporal, nLat, _ITempo.FechaInicio, vTempMin, vTempMax, nKT, vHORA)
                    Case 3
                        'Blaney-Criddle
                        'realizamos el calculo basico
                        vETP = EVTPBL0(_ITempo.TratamientoTemporal, nLat, _ITempo.FechaInicio, vTempMin, bPhelan)

                    Case 4
                        'Blaney-Criddle modificado
                        'realizamos el calculo basico
                        vETP = EVTPBL(_ITempo.TratamientoTemporal, nLat, _ITempo.FechaInicio, vTempMin, bPhelan, Etapas, Coeficientes, fechaSb)
                    Case 5
                        'Penman-Monteith
                        vETP = ETPPENN(_ITempo.TratamientoTemporal, _
                        nLat, _ITempo.FechaInicio, COTA, vTempMin, vTempMax, _
                        vHUME, vROCIO, vVELO, vHORA, nKT, ALBEDO, VELO_Cte)
                    Case 6
                        'Penman-Monteith FAO
                        vETP = EPENN(_ITempo.TratamientoTemporal, _
                        nLat, _ITempo.FechaInicio, COTA, vTempMin, vTempMax, _
                        vHUME, vROCIO, vVELO, vHORA, nKT, ALBEDO, VELO_Cte)
                    Case 7
                        'Penman-Monteith combinado
                        vETP = EPHARB(_ITempo.TratamientoTemporal, _
                              _ITempo.FechaInicio, vTempMin, vTempMax, _
                              vHUME, vROCIO, vVELO, AREA, VELO_Cte)

                End Select

                ' Length > 1 rejects both an unknown Metodo and the one-element result of a day
                ' with Tmax < Tmin.
                If Not vETP Is Nothing AndAlso vETP.Length > 1 Then
                    If _ITempo.Intervalo > 1 Then
                        'realizamos un calculo previo con intervalo diario
                        serieETP1 = serieETP.clonaClase
                        serieETP1.Intervalo = 1
                        serieETP1.insertarDatosVector(vETP)
                        serieETP = agrupaSerie(serieETP1, _ITempo)
                    Else
                        serieETP.insertarDatosVector(vETP)
                    End If
                    serieETP.TipoSerieTemporal = funDeclara.Tipo_Serie_Temporal.Evapotranspiración

                    calculaETP = True
                End If

            End If
        End If


    End Function

    ''' <summary>
    ''' Both series are read at the requested step. Needs at least 13 precipitation values, and ETP
    ''' at least as long as precipitation.
    ''' </summary>
    Public Function calculaETR_LLU(ByVal seriePrec As clsSerieDatosTempo, _
    ByVal serieETP As clsSerieDatosTempo, _
    ByVal _ITempo As funDeclara.ITratamientoTempo, _
    ByVal RINI As Single, ByVal RMIN As Single, _
    ByVal RMAX As Single, _
    ByRef serieETR As clsSerieDatosTempo, _
    ByRef serieLLU As clsSerieDatosTempo, _
    ByRef serieRU As clsSerieDatosTempo) As Boolean

        'procedimiento que calcula las series de ETP, ETR, LLU y RU
        Dim vETP As Single(), vETR As Single(), vLLU As Single()
        Dim NAETP As Integer, vPP As Single(), NApp As Integer, vRU As Single()


        If serieETP Is Nothing Or seriePrec Is Nothing Then Return False

        'accedemos a los dastos de la serie de temperatura
        calculaETR_LLU = False

        If _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.diario Or _
        _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.mensual Then
            'recogemos los valores
            vETP = serieETP.obtenerDatosVector(_ITempo.FechaInicio, _
            _ITempo.FechaFinal, _ITempo.TratamientoTemporal, _
            _ITempo.Intervalo, , False)

            vPP = seriePrec.obtenerDatosVector(_ITempo.FechaInicio, _
             _ITempo.FechaFinal, _ITempo.TratamientoTemporal, _
             _ITempo.Intervalo, , False)
            NApp = UBound(vPP)
            If NApp > 12 Then
                'dimensionamos los vectores
                ReDim vETR(NApp)
                ReDim vLLU(NApp)
                ReDim vRU(NApp)
                EVTR(RMAX, RMIN, RINI, vPP, vETP, vETR, vLLU, vRU)
                serieETR.insertarDatosVector(vETR)
                serieETR.TipoSerieTemporal = funDeclara.Tipo_Serie_Temporal.Evapotranspiración
                serieLLU.insertarDatosVector(vLLU)
                serieLLU.TipoSerieTemporal = funDeclara.Tipo_Serie_Temporal.Precipitación
                serieRU.insertarDatosVector(vRU)
                serieRU.TipoSerieTemporal = funDeclara.Tipo_Serie_Temporal.Otra
                calculaETR_LLU = True
            End If

        End If


    End Function

    ''' <summary>
    ''' Splits the series into infiltration and runoff with threshold P0. Needs at least 13 values.
    ''' </summary>
    Public Function calculaINF_ESC(ByVal serieLLU As clsSerieDatosTempo, _
    ByVal _ITempo As funDeclara.ITratamientoTempo, _
    ByVal P0 As Single, _
    ByRef serieINF As clsSerieDatosTempo, _
    ByRef serieESC As clsSerieDatosTempo) As Boolean


        Dim vPMAX As Single(), vESC As Single(), vINF As Single(), NApp As Integer


        If serieLLU Is Nothing Then Return False

        'accedemos a los dastos de la serie de temperatura
        calculaINF_ESC = False

        If _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.diario Or _
        _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.mensual Then

            vPMAX = serieLLU.obtenerDatosVector(_ITempo.FechaInicio, _
             _ITempo.FechaFinal, _ITempo.TratamientoTemporal, _
             _ITempo.Intervalo, , False)
            NApp = UBound(vPMAX)
            If NApp > 12 Then
                'dimensionamos los vectores
                ReDim vINF(NApp)
                ReDim vESC(NApp)
                InfEsc(_ITempo.TratamientoTemporal, P0, vPMAX, vINF, vESC)
                serieINF.insertarDatosVector(vINF)
                serieINF.TipoSerieTemporal = funDeclara.Tipo_Serie_Temporal.Precipitación
                serieESC.insertarDatosVector(vESC)
                serieESC.TipoSerieTemporal = funDeclara.Tipo_Serie_Temporal.Escorrentía
                calculaINF_ESC = True

            End If
        End If
    End Function

    ''' <summary>
    ''' Builds a daily crop-coefficient curve from the sowing date fechaSb. In monthly mode it then
    ''' averages it per calendar month. Finally it rotates the result so that element 1 matches the
    ''' series start fecha. The result has 12 or 366 entries from index 1. ECRE is read at indexes 1
    ''' to 4 and KC at 1 to 3.
    ''' </summary>
    Private Function COEFCUL(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal fecha As Date, ByVal ECRE As Integer(), ByVal KC As Single(), _
    ByVal fechaSb As Date) As Single()
        '*************************************************************
        'PROPOSITO:
        'Cálculo del COEficiente de CULtivo según el método FAO-
        'Blanney - Criddle
        'Ver articulo: Estimació del consum d'aigua en funció de 
        'les necessitats de les plantes y de les condicions
        'meteorological imperants (FADEE).

        'PARAMETROS DE LAS PROPIEDADES:
        'Ninguno

        'PARAMETROS DE ENTRADA:
        'fecha:Fecha a partir de la cual se calculará los factores
        'Tipo_Trata: Tipo de tratamiento temporal
        'ECRE:días de crecimiento
        'KC: valor de Kc para cada uno de los tramos

        'PARAMETROS DE SALIDA/ENTRADA:
        'Ninguna

        'RESULTADOS:
        'Valores de coeficientes de cultivo calculados

        Dim coef() As Single, COEFA() As Single
        Dim idec As Integer, fecha1 As Date
        Dim idia As Integer, SUMA As Single, I1 As Integer
        Dim mes As Integer, i As Integer

        'redimensionamos
        ReDim COEFA(366)
        'fecha del año base
        idec = fechaSb.DayOfYear


        'los dias del año. Empezamos a contar a partir 
        'del 1 de enero salvo en el caso de que seaun año Bisiesto
        If idec > 365 Then idec = 1
        'pasamos los valores de coeficientes al
        'intervalo diario. Reaprovechamos la segmentacion
        'del año en 365 días

        SUMA = 0.0
        ' Day i of the crop cycle is written at calendar day idia. It starts at the sowing day and
        ' wraps after 365, so the curve falls on the right dates whatever the sowing date. A
        ' leap-day sowing is treated as 1 January.
        idia = idec
        For i = 1 To 365
            ' The crop cycle has four stages. Stage 1 is constant at KC(1), stage 2 ramps linearly
            ' from KC(1) to KC(2), stage 3 is constant at KC(2), and stage 4 ramps from KC(2) to
            ' KC(3). After the cycle the value is 0. With ECRE = 30, 40, 50, 30, day 50 sits
            ' halfway up the first ramp. A ramp with zero length is never entered, so its ECRE
            ' never acts as a divisor.
            If i <= ECRE(1) Then
                COEFA(idia) = KC(1)
            ElseIf i <= ECRE(1) + ECRE(2) Then
                COEFA(idia) = (KC(2) - KC(1)) * (i - ECRE(1)) / ECRE(2) + KC(1)
            ElseIf i <= ECRE(1) + ECRE(2) + ECRE(3) Then
                COEFA(idia) = KC(2)
            ElseIf i <= ECRE(1) + ECRE(2) + ECRE(3) + ECRE(4) Then
                COEFA(idia) = (KC(3) - KC(2)) * (i - (ECRE(1) + ECRE(2) + ECRE(3))) / ECRE(4) + KC(2)
            Else
                COEFA(idia) = 0
            End If
            idia += 1
            If idia > 365 Then idia = 1
        Next

        'pasamos la serie de datos a meses, realizando 
        'la media de los datos diarios
        COEFA(366) = COEFA(1)

        If Tipo_Trata = funDeclara.Tratamiento_Temporal.mensual Then
            'calculamos la media diario
            fecha1 = New Date(1959, 1, 1)
            mes = 0

            ' This walks a non-leap year (1959) so that the 365 daily values map onto calendar
            ' months. COEFA(1..12) are overwritten with monthly means while daily values are still
            ' being read. This is only possible because each write happens at day i >= 32, after
            ' that index has already been read. Index 366 copies day 1 so the loop steps into the
            ' next January, which flushes the December mean before Exit For.
            For i = 1 To 366
                If mes = fecha1.Month Then
                    SUMA = SUMA + COEFA(i)
                Else
                    If mes > 0 Then
                        COEFA(mes) = SUMA / DateTime.DaysInMonth(fecha1.Year, mes)
                        If i = 366 Then
                            Exit For
                        End If
                    End If
                    SUMA = COEFA(i)
                    mes = fecha1.Month
                End If
                fecha1 = fecha1.AddDays(1)
            Next

            mes = fecha.Month
            I1 = 12
        Else
            mes = fecha.DayOfYear
            I1 = 366
        End If
        ' After rotation coef(1) belongs to the starting month, or day of year, of the series.
        ' This is the same origin as the NHSOL vector it multiplies.
        idia = mes
        ReDim coef(I1)
        For i = 1 To I1
            coef(i) = COEFA(idia)
            idia += 1
            If idia > I1 Then idia = 1
        Next

        Return coef

    End Function

    ''' <summary>
    ''' Combination equation (Deltavp*Rn/LAMBDA + EPSICRO*RS)/(Deltavp + EPSICRO), with LAMBDA 2.454
    ''' MJ/kg at 20 °C. Inputs are read from index 1, and NA comes from TempMax. Each value is
    ''' rounded to 2 decimals.
    ''' </summary>
    Private Function EPENN(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal nLat As Single, ByVal fecha As Date, ByVal COTA As Single, _
    ByVal TempMin As Single(), ByVal TempMax As Single(), ByVal Humedad As Single(), _
    ByVal Rocio As Single(), ByVal Viento As Single(), _
    ByVal HorasSol As Single(), ByVal KT As Single, _
    ByVal ALBEDO As Single, ByVal VELO_Cte As Single) As Single()

        ' **************************************************************
        'PROPOSITO: Realización del cálculo de la Evapotranspiración 
        'actualizado por la FAO (Documento FAO-56). 

        'PARAMETROS DE LAS PROPIEDADES:
        'Ninguno

        'PARAMETROS DE ENTRADA:
        'nLat: Latitud del punto que interesa (en decimal)
        'fecha: fecha en que vamos a realizar el cálculo de la ET0
        'COTA: Cota del punto en msnm
        'TempMin:Temperaturas Mínimas (o temperatura Media)
        'TempMax:Temperaturas Máximas (puede ser 1 valor)
        'Humedad: Datos de Humedad (puede ser 1 valor)
        'Rocio: Datos de Temperatura de Rocio (puede ser 1 valor)
        'Viento: Vector de Velocidades de Viento
        'HorasSol: Vector de Horas de Sol
        'KT: Coeficiente experimental KT, si es -9999, se estima
        'ALBEDO: Albedo
        'VELO_Cte: Velocidad Constante (Siempre que VElo tengas valores coherentes.
        '0 si no se conoce el dato horario)

        'PARAMETROS DE SALIDA/ENTRADA:
        'Ninguna

        'VARIABLES PRIVADAS:
        '1. SSBoltz: Constante de Stefan-Boltzman, valor 4.903x10⁻9
        '2. NTipoVar:Tipo de varibles utilizadas para el cálculo (cálculos basados en humedad,
        'cálculos basados en la temperatura de rocio o temperatura
        '3. Tmomedio: Temperatura media
        '4. LAMBDA; Calor de Vaporización expresado en MJ/Kg (Tmomedio)
        '5. EPSICRO: Constante Psicrométrica KPA/ºC
        '6. Deltavp: Pendiente curva presion de vapor  KPA/ºC (Tmomedio)
        '7. ESAT: Tensión de vapor a saturación = Media (e(Tmin) y e(Tmax))
        '8. EAct: Tensión de vapor atual (diferente manera de calcular)
        '9. R1, R2: Tensión de vapor a Tmin y Tmax
        '10. RTOT_Energ: Radiación neta en MJ/m²día
        '11. Ra: Radiación solar entrante
        '12. Rns: Radiación neta de onda corta (MJ/m² día)
        '13. RNL: Radiación neta saliente de onda larga (MJ/m² día)
        '14. Rso: Radiación de cielo despejado
        '15. VELO_Aux: Datos de velocidad del viento a 2 m. Es una variable auxiliar
        '16. N: Número de horas de sol posibles
        '17. DeltaT: Diferencia entre la Tmín y Tmáx (ºC)
        '18. RS: Término aerodinámico
        '19. MI_Lat: Radiación extraterrestre

        'RESULTADOS:
        'Valores de ET0 calculados

        Dim vET0() As Single
        Dim SSBoltz As Double, DeltaT As Single
        Dim RSWater As Double, Cps As Double, ERAD As Double
        Dim EPSICRO As Double, vKT As Single
        Dim Tmomedio As Single, Netoradia As Single
        Dim LAMBDA As Double, ESAT As Double, Deltavp As Double
        Dim EPres As Double, RS As Double
        Dim RNL As Double, EAct As Double
        Dim R1 As Double, R2 As Double
        Dim RTOT_Energ As Double
        Dim Ra As Double
        Dim Rns As Double, Rso As Double, COTP As Single
        Dim N() As Single, VELO_Aux As Single, MI_Lat() As Single
        Dim sw1 As Boolean, sw2 As Boolean, sw3 As Boolean
        Dim NA As Integer, i As Integer, NA1 As Integer
        Dim idia As Integer, Mes As Integer, j As Integer, MesIni As Integer
        Dim dFechaI As Date, NTipoVar As Byte
        NA = TempMax.GetUpperBound(0)
        ' Wind and sunshine count as present only when their upper bound equals NA. The
        ' one-element placeholder that calculaETP passes for a missing series switches to VELO_Cte
        ' or to the KT estimate.
        sw1 = Viento.GetUpperBound(0) = NA
        sw2 = HorasSol.GetUpperBound(0) = NA


        dFechaI = redondeaFecha(fecha, Tipo_Trata, True)
        COTP = deg2rad(nLat)
        'recogemos los vectores que no dependen del tiempo
        MI_Lat = RDEXTR(Tipo_Trata, dFechaI, COTP)
        N = NHSOL(Tipo_Trata, dFechaI, COTP, False)

        ' Pressure falls with elevation. COTA 0 gives 101.3 kPa and COTA 1000 gives about 90.0
        ' kPa. EPSICRO is then 0.0674 kPa/°C at sea level.
        EPres = 101.3 * (((293 - 0.0065 * COTA) / 293) ^ (5.26))
        'Son los parámetros invariables con el tiempo. Psicrometrica
        EPSICRO = 0.000665 * EPres
        'según Sigma de Stefan-Boltzman
        SSBoltz = 0.000000004903

        'seleccionamos el tipo de cálculo dependiendo de las variables disponibles.
        If Humedad.GetUpperBound(0) = NA Then
            ' NTipoVar has four cases. 1 means humidity plus the second series, 2 means humidity
            ' only, 3 means dew point only, and 4 means neither, with dew point taken as Tmin -
            ' 2.5.
            If Rocio.GetUpperBound(0) = NA Then
                NTipoVar = 1
            Else
                NTipoVar = 2
            End If
        ElseIf Rocio.GetUpperBound(0) = NA Then
            NTipoVar = 3
        Else
            NTipoVar = 4
        End If


        j = dFechaI.Day
        MesIni = dFechaI.Month
        'dimensionamos el vector dode almacenaremos los datos de ETR0
        ReDim vET0(NA)
        ' NA1 indexes the calendar vectors MI_Lat and N, which start at the series start date and
        ' hold 366 (daily) or 12 (monthly) entries from index 1. NA1 restarts at 1 each time the
        ' date returns to the starting day and month.
        NA1 = 1
        For i = 1 To NA
            DeltaT = TempMax(i) - TempMin(i)
            ' A negative DeltaT would give DeltaT ^ 0.5 a negative base, which yields NaN. Instead
            ' the whole result collapses to one element, and callers reject lengths of 1 or less.
            If DeltaT < 0 Then
                ReDim vET0(0)
                MsgBox(funDeclara.APLI_TRASERO_AVISO201 & ". " & funDeclara.APLI_TRASERO_AVISO204 & ".", MsgBoxStyle.Exclamation)
                Exit For
            End If
            Tmomedio = (TempMax(i) + TempMin(i)) / 2
            ' Slope of the vapour-pressure curve. At 20 °C, PVAPOR gives 2.34 kPa and Deltavp is
            ' about 0.145 kPa/°C.
            Deltavp = 4098 * PVAPOR(Tmomedio) / ((237.3 + Tmomedio) ^ 2)

            'prevemos el calculo según datos previversevemos los datos de radiación neta
            'en función de los datos presentes en la serie meteorológica
            'según la FAO(Actualización de cálculo)
            'Bloc 1 E.-Cálculo de la radiación neta en superficie
            LAMBDA = 2.501 - 0.002361 * Tmomedio

            'Presión de vapor en punt de ROCI
            R1 = PVAPOR(TempMin(i))
            ' es is the mean of e(Tmin) and e(Tmax), not e of the mean temperature. For 10 and 30
            ' °C this gives (1.23 + 4.24)/2 = 2.74 kPa, against e(20) = 2.34 kPa.
            R2 = PVAPOR(TempMax(i))
            ESAT = (R1 + R2) / 2
            Select Case NTipoVar
                ' Here Humedad is the percentage applied to e(Tmin) and the second series is the
                ' percentage applied to e(Tmax), and the two are averaged. Both must be given in
                ' percent.
                Case 1
                    'Con humedades y roci
                    EAct = (R1 * Humedad(i) + R2 * Rocio(i)) / 200
                Case 2
                    EAct = ESAT * Humedad(i) / 100
                Case 3
                    EAct = PVAPOR(Rocio(i))
                Case Else
                    EAct = PVAPOR(TempMin(i) - 2.5)
            End Select
            If sw1 Then
                VELO_Aux = Viento(i)
            Else
                VELO_Aux = VELO_Cte
            End If

            RS = 2.6252233 * (ESAT - EAct) * (0.5 + 0.621375 * VELO_Aux / 100)
            If sw2 Then
                ' Sunshine form of the radiation: a ratio n/N of 0.6 multiplies MI_Lat by 0.55. In
                ' monthly mode N is a month total because NHSOL multiplies it by the days in the
                ' month. Monthly sunshine hours must therefore also be month totals.
                Ra = MI_Lat(NA1) * (0.25 + 0.5 * (HorasSol(i) / N(NA1)))
            Else
                ' -9999 is the sentinel that asks for KT to be estimated from DeltaT. DeltaT 10
                ' gives 0.154 and DeltaT 15 gives 0.169.
                If KT = -9999 Then
                    vKT = 0.00185 * DeltaT ^ 2 - 0.0433 * DeltaT + 0.4023
                Else
                    vKT = KT
                End If
                Ra = MI_Lat(NA1) * vKT * DeltaT ^ 0.5
            End If
            'ojo los dos últimas variable RTOT_Energ y Rt son exclusivas de este método
            Rns = (1 - ALBEDO) * Ra
            ' Rso is 0.75*MI_Lat at sea level and rises 0.02 per 1000 m. In RNL the factor
            ' 1.35*Ra/Rso - 0.35 equals 1 when Ra = Rso and becomes negative when Ra falls below
            ' about 0.26*Rso.
            Rso = MI_Lat(NA1) * (0.75 + 0.00002 * COTA)
            ' Temperatures go to kelvin with a +273 offset. The fourth powers of Tmin and Tmax are
            ' averaged, not the temperatures.
            RNL = SSBoltz * ((((TempMin(i) + 273) ^ 4) + ((TempMax(i) + 273) ^ 4)) / 2) * (0.34 - 0.14 * EAct ^ 0.5) * ((1.35 * Ra / Rso) - 0.35)
            RTOT_Energ = Rns - RNL
            vET0(i) = (Deltavp * RTOT_Energ / LAMBDA + EPSICRO * RS) / (Deltavp + EPSICRO)
            NA1 = NA1 + 1
            vET0(i) = Math.Round(vET0(i), 2)
            dFechaI = fechaMas1(Tipo_Trata, dFechaI)
            idia = dFechaI.Day
            Mes = dFechaI.Month

            If idia = j And Mes = MesIni Then NA1 = 1

        Next

        Return vET0

    End Function

    ''' <summary>
    ''' There is no radiation term. The result depends only on the vapour deficit, the wind or
    ''' VELO_Cte, and AREA.
    ''' </summary>
    Private Function EPHARB(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal fecha As Date, _
    ByVal TempMin As Single(), ByVal TempMax As Single(), ByVal Humedad As Single(), _
    ByVal Rocio As Single(), ByVal Viento As Single(), ByVal AREA As Single, _
    ByVal VELO_Cte As Single) As Single()

        ' **************************************************************
        'PROPOSITO:    Realizamos una mezcla de fórmula de Hargreaves y Penman-Monteith
        'basada en el déficit de presión de vapor, la velocidad del viento y el área.

        'PARAMETROS DE LAS PROPIEDADES:
        'Ninguno

        'PARAMETROS DE ENTRADA:
        'fecha: fecha en que vamos a realizar el cálculo de la ET0
        'TempMin:Temperaturas Mínimas (o temperatura Media)
        'TempMax:Temperaturas Máximas (puede ser 1 valor)
        'Humedad: Datos de Humedad (puede ser 1 valor)
        'Rocio: Datos de Temperatura de Rocio (puede ser 1 valor)
        'Viento: Vector de Velocidades de Viento
        'AREA: AREA  ( Km2 )
        'VELO_Cte: Velocidad de referencia cuando las medidas del viento son outliers
        'faltan datos o no se poseen

        'PARAMETROS DE SALIDA/ENTRADA:
        'Ninguna

        'VARIABLES PRIVADAS:
        '1. NTipoVar:Tipo de varibles utilizadas para el cálculo (cálculos basados en humedad,
        'cálculos basados en la temperatura de rocio o temperatura
        '2. Tmomedio: Temperatura media
        '3. ESAT: Tensión de vapor a saturación = Media (e(Tmin) y e(Tmax))
        '4. EAct: Tensión de vapor atual (diferente manera de calcular)
        '5. R1, R2: Tensión de vapor a Tmin y Tmax
        '6. VELO_Aux: Datos de velocidad del viento a 2 m. Es una variable auxiliar
        '7. DeltaT: Diferencia entre la Tmín y Tmáx (ºC)

        'RESULTADOS:
        'Valores de ET0 calculados

        Dim vET0() As Single
        Dim DeltaT As Single, Tmomedio As Single
        Dim R1 As Double, R2 As Double, ESAT As Double, EAct As Double
        Dim NA As Integer, i As Integer
        Dim VELO_Aux As Single
        Dim sw1 As Boolean, NA1 As Integer
        Dim idia As Integer, Mes As Integer, j As Integer, MesIni As Integer
        Dim dFechaI As Date, NTipoVar As Byte
        NA = TempMax.GetUpperBound(0)
        sw1 = Viento.GetUpperBound(0) = NA


        dFechaI = redondeaFecha(fecha, Tipo_Trata, True)

        'seleccionamos el tipo de cálculo dependiendo de las variables disponibles.
        If Humedad.GetUpperBound(0) = NA Then
            If Rocio.GetUpperBound(0) = NA Then
                NTipoVar = 1
            Else
                NTipoVar = 2
            End If
        ElseIf Rocio.GetUpperBound(0) = NA Then
            NTipoVar = 3
        Else
            NTipoVar = 4
        End If


        j = dFechaI.Day
        MesIni = dFechaI.Month
        'dimensionamos el vector dode almacenaremos los datos de ETR0
        ReDim vET0(NA)
        NA1 = 1
        For i = 1 To NA
            DeltaT = TempMax(i) - TempMin(i)
            If DeltaT < 0 Then
                ReDim vET0(0)
                MsgBox(funDeclara.APLI_TRASERO_AVISO201 & ". " & funDeclara.APLI_TRASERO_AVISO204 & ".", MsgBoxStyle.Exclamation)
                Exit For
            End If

            Tmomedio = (TempMax(i) + TempMin(i)) / 2
            R1 = PVAPOR(TempMin(i))
            R2 = PVAPOR(TempMax(i))
            ESAT = (R1 + R2) / 2
            Select Case NTipoVar
                Case 1
                    'Con humedades y roci
                    EAct = (R1 * Humedad(i) + R2 * Rocio(i)) / 200
                Case 2
                    EAct = ESAT * Humedad(i) / 100
                Case 3
                    EAct = PVAPOR(Rocio(i))
                Case Else
                    EAct = PVAPOR(TempMin(i) - 2.5)
            End Select


            If sw1 Then
                VELO_Aux = Viento(i)
            Else
                VELO_Aux = VELO_Cte
            End If
            ' AREA in km² enters with exponent -0.05. AREA 100 gives a factor of 0.794, so the
            ' coefficient becomes 2.31, and with wind 2 and es - ea of 1 the result is 4.62. AREA
            ' 0 makes the factor infinite, so AREA must be positive.
            vET0(i) = 2.909 * (AREA ^ -0.05) * VELO_Aux * (ESAT - EAct)
            NA1 = NA1 + 1
            vET0(i) = Math.Round(vET0(i), 2)
            dFechaI = fechaMas1(Tipo_Trata, dFechaI)
            idia = dFechaI.Day
            Mes = dFechaI.Month

            If idia = j And Mes = MesIni Then NA1 = 1

        Next

        Return vET0
    End Function

    ''' <summary>
    ''' Same input rules as EPENN. Optional series count only when their upper bound matches
    ''' TempMax, and Tmax &lt; Tmin returns a one-element array.
    ''' </summary>
    Private Function ETPPENN(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal nLat As Single, ByVal fecha As Date, ByVal COTA As Single, _
    ByVal TempMin As Single(), ByVal TempMax As Single(), ByVal Humedad As Single(), _
    ByVal Rocio As Single(), ByVal Viento As Single(), _
    ByVal HorasSol As Single(), ByVal KT As Single, _
    ByVal ALBEDO As Single, ByVal VELO_Cte As Single) As Single()


        ' **************************************************************
        'PROPOSITO:    Realización del cálculo de la Evapotranspiración 
        'potencial según Penman-Monteith.
        'Este cálculo se realiza para una bases temporal de 1 (diario o mensual)

        'PARAMETROS DE LAS PROPIEDADES:
        'Ninguno

        'PARAMETROS DE ENTRADA:
        'nLat: Latitud del punto que interesa (en decimal)
        'fecha: fecha en que vamos a realizar el cálculo de la ET0
        'COTA: Cota del punto en msnm
        'TempMin:Temperaturas Mínimas (o temperatura Media)
        'TempMax:Temperaturas Máximas (puede ser 1 valor)
        'Humedad: Datos de Humedad (puede ser 1 valor)
        'Rocio: Datos de Temperatura de Rocio (puede ser 1 valor)
        'Viento: Vector de Velocidades de Viento
        'HorasSol: Vector de Horas de Sol
        'KT: Coeficiente experimental KT, si es -9999, se estima
        'ALBEDO: Albedo
        'VELO_Cte: Velocidad Constante (Siempre que VElo tengas valores coherentes.
        '0 si no se conoce el dato horario)

        'PARAMETROS DE SALIDA/ENTRADA:
        'Ninguna

        'VARIABLES PRIVADAS:
        '1. SSBoltz: Constante de Stefan-Boltzman, valor 4.903x10⁻9
        '2. NTipoVar:Tipo de varibles utilizadas para el cálculo (cálculos basados en humedad,
        'cálculos basados en la temperatura de rocio o temperatura
        '3. Tmomedio: Temperatura media
        '4. EPSICRO: Constante Psicrométrica KPA/ºC
        '5. Deltavp: Pendiente curva presion de vapor  KPA/ºC (Tmomedio)
        '6. ESAT: Tensión de vapor a saturación = Media (e(Tmin) y e(Tmax))
        '7. EAct: Tensión de vapor atual (diferente manera de calcular)
        '8. R1, R2: Tensión de vapor a Tmin y Tmax
        '9. EO: Radiación neta (MJ/m² día)
        '10. G: Flujo de calor del suelo
        '11. Ra: Radiación solar entrante
        '12. Rns: Radiación neta de onda corta (MJ/m² día)
        '13. RNL: Radiación neta saliente de onda larga (MJ/m² día)
        '14. Rso: Radiación de cielo despejado
        '15. VELO_Aux: Datos de velocidad del viento a 2 m. Es una variable auxiliar
        '16. N: Número de horas de sol posibles
        '17. DeltaT: Diferencia entre la Tmín y Tmáx (ºC)
        '18. MI_Lat: Radiación extraterrestre

        'RESULTADOS:
        'Valores de ET0 calculados

        Dim vET0() As Single
        Dim SSBoltz As Double, DeltaT As Single
        Dim RSWater As Double, Cps As Double, ERAD As Double
        Dim EPSICRO As Double
        Dim vKT As Single
        Dim Tmomedio As Single, Netoradia As Single
        Dim G As Single
        Dim ESAT As Double
        Dim Deltavp As Double
        Dim EPres As Double
        Dim RNL As Double, EAct As Double
        Dim Ra As Double
        Dim Rns As Double, Rso As Double, EO As Double
        Dim R1 As Double, R2 As Double
        Dim N() As Single, VELO_Aux As Single
        Dim MI_Lat() As Single, COTP As Single
        Dim sw1 As Boolean, sw2 As Boolean
        Dim NA As Integer, i As Integer, NA1 As Integer
        Dim idia As Integer, Mes As Integer, j As Integer, MesIni As Integer
        Dim dFechaI As Date, NTipoVar As Byte
        NA = TempMax.GetUpperBound(0)
        sw1 = Viento.GetUpperBound(0) = NA
        sw2 = HorasSol.GetUpperBound(0) = NA

        ' G stays 0, so soil heat flux never enters the result.
        G = 0
        dFechaI = redondeaFecha(fecha, Tipo_Trata, True)
        COTP = deg2rad(nLat)
        'recogemos los vectores que no dependen del tiempo
        MI_Lat = RDEXTR(Tipo_Trata, dFechaI, COTP)
        N = NHSOL(Tipo_Trata, dFechaI, COTP, False)

        EPres = 101.3 * (((293 - 0.0065 * COTA) / 293) ^ (5.26))
        'Son los parámetros invariables con el tiempo. Psicrometrica
        EPSICRO = 0.000665 * EPres
        'según Sigma de Stefan-Boltzman
        SSBoltz = 0.000000004903

        'seleccionamos el tipo de cálculo dependiendo de las variables disponibles.
        If Humedad.GetUpperBound(0) = NA Then
            If Rocio.GetUpperBound(0) = NA Then
                NTipoVar = 1
            Else
                NTipoVar = 2
            End If
        ElseIf Rocio.GetUpperBound(0) = NA Then
            NTipoVar = 3
        Else
            NTipoVar = 4
        End If


        j = dFechaI.Day
        MesIni = dFechaI.Month
        'dimensionamos el vector dode almacenaremos los datos de ETR0
        ReDim vET0(NA)
        NA1 = 1
        For i = 1 To NA
            DeltaT = TempMax(i) - TempMin(i)
            If DeltaT < 0 Then
                ReDim vET0(0)
                MsgBox(funDeclara.APLI_TRASERO_AVISO201 & ". " & funDeclara.APLI_TRASERO_AVISO204 & ".", MsgBoxStyle.Exclamation)
                Exit For
            End If
            Tmomedio = (TempMax(i) + TempMin(i)) / 2
            Deltavp = 4098 * PVAPOR(Tmomedio) / ((237.3 + Tmomedio) ^ 2)

            'Presión de vapor en punt de ROCI
            R1 = PVAPOR(TempMin(i))
            R2 = PVAPOR(TempMax(i))
            ESAT = (R1 + R2) / 2
            Select Case NTipoVar
                Case 1
                    'Con humedades y roci
                    EAct = (R1 * Humedad(i) + (R2 * Rocio(i))) / 200
                Case 2
                    EAct = ESAT * Humedad(i) / 100
                Case 3
                    EAct = PVAPOR(Rocio(i))
                Case Else
                    EAct = PVAPOR(TempMin(i) - 2.5)
            End Select
            If sw1 Then
                VELO_Aux = Viento(i)
            Else
                VELO_Aux = VELO_Cte
            End If


            If sw2 Then
                Ra = MI_Lat(NA1) * (0.25 + 0.5 * (HorasSol(i) / N(NA1)))
            Else
                If KT = -9999 Then
                    vKT = 0.00185 * DeltaT ^ 2 - 0.0433 * DeltaT + 0.4023
                Else
                    vKT = KT
                End If
                Ra = MI_Lat(NA1) * vKT * DeltaT ^ 0.5
            End If
            Rns = (1 - ALBEDO) * Ra
            Rso = MI_Lat(NA1) * (0.75 + 0.00002 * COTA)
            RNL = SSBoltz * ((((TempMin(i) + 273) ^ 4) + ((TempMax(i) + 273) ^ 4)) / 2) * (0.34 - 0.14 * EAct ^ 0.5) * ((1.35 * Ra / Rso) - 0.35)
            EO = Rns - RNL
            ' This is the reference form with 0.408, 900 and 0.34. Worked example: Deltavp 0.145,
            ' EPSICRO 0.0674, EO 10, Tmomedio 20, wind 2 and es - ea 1 give (0.592 + 0.414)/0.258
            ' = 3.90.
            vET0(i) = (0.408 * Deltavp * (EO - G) + EPSICRO * 900 * VELO_Aux * (ESAT - EAct) / (Tmomedio + 273)) / (Deltavp + EPSICRO * (1 + 0.34 * VELO_Aux))
            NA1 = NA1 + 1
            vET0(i) = Math.Round(vET0(i), 2)
            dFechaI = fechaMas1(Tipo_Trata, dFechaI)
            idia = dFechaI.Day
            Mes = dFechaI.Month

            If idia = j And Mes = MesIni Then NA1 = 1

        Next

        Return vET0

    End Function

    ''' <summary>
    ''' Thornthwaite ETP. NA is the number of whole years, and each year gets its own heat index and
    ''' exponent.
    ''' </summary>
    Private Function EVTP(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal nLat As Single, ByVal fecha As Date, ByVal TEM As Single(), _
    ByVal NA As Integer) As Single()

        'descripcion
        'funion que calcula los valores de la evapotranspiración potencial
        'atendiendo al método de Thornwaite siendo el intervalo de cálculo el
        'año medio
        Dim ETPB As Single(), ETPC As Single(), COTP As Single, IA() As Single
        Dim j As Integer, ANSER As Single, idia As Integer
        Dim MI_LAT() As Single, i As Integer, mes As Integer
        Dim dFechai As Date, icont As Integer, icon2 As Integer, mesAct As Integer

        'calculamos los valores del calendario del lugar
        'nos vale los valores del resto de valores válidos

        ReDim ETPB(UBound(TEM))
        dFechai = redondeaFecha(fecha, Tipo_Trata, True)
        COTP = deg2rad(nLat)

        j = dFechai.Day
        mes = dFechai.Month

        '**********************************************************************************************
        'obtenemos dos calculos el primero el de intervalo anual
        'el segundo de intervalo media de todos los montlos o días para esto recalculamos el valor
        'teniendo base la carga anual de los datos
        'de la serie de temperaturas 
        IA = INCAN(Tipo_Trata, dFechai, TEM, NA)
        ' IA and ETPC hold one heat index and one exponent per year of the series, and idia
        ' selects the year. For example, I = 50 gives an exponent of 1.28 and I = 100 gives 2.19.
        ETPC = CONSTAB(NA, IA)

        'vector de información de factores de posición
        MI_LAT = FACTOR(Tipo_Trata, COTP, dFechai)

        idia = 1
        icon2 = 1


        For i = 1 To UBound(TEM)
            ' Temperatures below 0 give zero ETP.
            If TEM(i) < 0 Then
                ETPB(i) = 0
            Else
                ' Above 26.5 °C the fixed curve VALETP replaces the power law, so the heat index
                ' no longer matters.
                If TEM(i) > 26.5 Then
                    ANSER = VALETP(TEM(i))
                Else
                    ' Worked example: T = 20 and I = 50 give 16*4^1.28, about 94 mm for the month.
                    ANSER = 16 * ((10 * TEM(i) / IA(idia)) ^ ETPC(idia))
                End If
                ' Daily mode divides the monthly-scale rate by 30 to get a per-day amount.
                If Tipo_Trata = funDeclara.Tratamiento_Temporal.diario Then
                    'calculamos el factor según la intensidad solar
                    ANSER = ANSER / 30
                End If

                ' MI_LAT corrects for day length and, in monthly mode, month length. A 31-day
                ' month with 14 hours of daylight scales by 1.206.
                ETPB(i) = Math.Round(ANSER * MI_LAT(icon2), 2)
            End If
            icon2 = icon2 + 1


            dFechai = fechaMas1(Tipo_Trata, dFechai)
            icont = dFechai.Day
            mesAct = dFechai.Month

            ' idia moves to the next year's index each time the date returns to the starting day
            ' and month.
            If icont = j And mesAct = mes Then
                idia = idia + 1
                icon2 = 1

            End If
        Next

        Return ETPB

    End Function

    ''' <summary>
    ''' Returns a one-element array if any Tmax is below Tmin. Callers treat a length of 1 or less
    ''' as failure.
    ''' </summary>
    Private Function EVTPHAR(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal nLat As Single, ByVal fecha As Date, _
    ByVal TemMin() As Single, ByVal TemMax() As Single, _
    ByVal KT As Single, ByVal HorasSol As Single()) As Single()

        'Realiza el cálculo de la Evapotranspiración potencial utilizando el método
        'de Turc-Ivanov (1960). Está concebido para utilizar como intervalo de base el
        ''MEDIO' o 'DIARIO'
        'Las variables intermedias que se utilizan en este método son:
        'Ra: Variable que hace referencia a la radiación extraterrestre expresada en mm Equiv
        'evaporación/día
        'Nota: Las temperaturas máximas y mínimas no puede ser nunca iguales salvo que la temperatura
        'Miníma sean negativa.
        'KT: Valor del coeficiente que variará en función de la DeltarT.
        'Donde DeltarT = Tmáx-Tmín
        'Ra: = MI_LAT *.kt*DeltarT?.Expresado en mm Equiv evap/día


        Dim ETPA() As Single, ETPMEDI() As Single
        Dim i As Integer, mes As Integer
        Dim icont2 As Integer, idia As Integer, j As Integer, jAct As Integer
        Dim MI_LAT() As Single, Ra As Double
        Dim TTT As Single, SW As Boolean, vKT As Single
        Dim NA As Integer, COTP As Single, N() As Single
        Dim dFechai As Date


        NA = UBound(TemMax)
        dFechai = redondeaFecha(fecha, Tipo_Trata, True)
        COTP = deg2rad(nLat)
        SW = HorasSol.GetUpperBound(0) = NA

        j = dFechai.Day
        mes = dFechai.Month

        'vector de información de factores de posición en funcón de la fecha
        MI_LAT = RDEXTR(Tipo_Trata, dFechai, COTP)
        N = NHSOL(Tipo_Trata, dFechai, COTP, False)

        ReDim ETPMEDI(NA)
        idia = 1

        For i = 1 To NA
            TTT = TemMax(i) - TemMin(i)
            If TTT < 0 Then
                ReDim ETPMEDI(0)
                MsgBox(funDeclara.APLI_TRASERO_AVISO201 & ". " & funDeclara.APLI_TRASERO_AVISO204 & ".", MsgBoxStyle.Exclamation)
                Exit For
            End If
            ' The 0.408 factor turns radiation into equivalent evaporation. It is applied at index
            ' i rather than idia. During the first year i equals idia, so each entry is scaled
            ' once, just before its first use. Indexes past the end of MI_LAT are never scaled
            ' again in later years.
            If i <= UBound(MI_LAT) Then MI_LAT(i) *= 0.408F
            'obtenemos el coeficiente Rs.Que depende de SL
            If SW Then
                'se ha dado
                Ra = MI_LAT(idia) * (0.25 + 0.5 * (HorasSol(i) / N(idia)))
            Else
                If KT = -9999 Then
                    'vamos estimando el coeficiente KT a partir de una ecuación ergódica experimental
                    vKT = 0.00185 * TTT ^ 2 - 0.0433 * TTT + 0.4023
                Else
                    vKT = KT
                End If
                Ra = CSng(MI_LAT(idia) * vKT * TTT ^ 0.5)
            End If

            ' Worked example: mean temperature 20 °C and Ra 8 give 0.0135*37.78*8 = 4.08.
            ETPMEDI(i) = 0.0135 * ((TemMax(i) + TemMin(i)) / 2 + 17.78) * Ra
            idia = idia + 1

            ETPMEDI(i) = Math.Round(ETPMEDI(i), 2)


            dFechai = fechaMas1(Tipo_Trata, dFechai)
            jAct = dFechai.Day
            icont2 = dFechai.Month

            If jAct = j And icont2 = mes Then
                idia = 1
            End If

        Next
        Return ETPMEDI


    End Function

    ''' <summary>
    ''' Blaney-Criddle with N as each period's percentage of the year's daylight hours, so results
    ''' are totals per period.
    ''' </summary>
    Private Function EVTPBL0(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal nLat As Single, ByVal fecha As Date, _
    ByVal TEM As Single(), ByVal PHELAN As Boolean) As Single()

        'Ecuacion original de Blaney, está basada en la temperatura media la cual recoge todo el
        'periodo para el cálculo

        'N: "VAR"
        'Numero medio de horas de sol posibles

        'PHELAN: "FIJO"
        'Flag que permite pasar un método a otro:
        'PHELAN=true calculo modificado de Blaney
        'PHELAN=false calculo el original
        'VAR: "VAR"
        'Son los datos calculados de temperaturas medias mensuales.


        Dim MI_LAT() As Single, TEMETP() As Single
        Dim i As Integer, icon2 As Integer, j As Integer
        Dim icont As Integer, idi As Integer, imes As Integer
        Dim dFechai As Date
        Dim N As Single(), COTP As Single
        Dim NA As Integer



        NA = UBound(TEM)
        ReDim TEMETP(NA)
        dFechai = redondeaFecha(fecha, Tipo_Trata, True)

        COTP = deg2rad(nLat)

        N = NHSOL(Tipo_Trata, dFechai, COTP, True)
        j = dFechai.Day
        idi = dFechai.Month

        icon2 = 1
        For i = 1 To NA
            ' Worked example: T = 20 and a monthly share of 9 give (9.144 + 8.128)*9 = 155.4.
            TEMETP(i) = (0.4572 * TEM(i) + 8.128) * N(icon2)
            ' The Phelan factor 0.031144*T + 0.2396 is 0.86 at 20 °C and reaches 1 near 24.4 °C.
            If PHELAN Then
                'corrección de Phelan
                TEMETP(i) = TEMETP(i) * (0.031144 * TEM(i) + 0.2396)

            End If

            icon2 = icon2 + 1
            TEMETP(i) = Math.Round(TEMETP(i), 2)

            dFechai = fechaMas1(Tipo_Trata, dFechai)
            icont = dFechai.Day
            imes = dFechai.Month


            If icont = j And imes = idi Then
                icon2 = 1
            End If

        Next
        Return TEMETP


    End Function

    Private Function EVTPBL(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal nLat As Single, ByVal fecha As Date, _
    ByVal TEM As Single(), ByVal PHELAN As Boolean, _
    ByVal ECRE As Integer(), ByVal KC As Single(), _
    ByVal fechaSb As Date) As Single()

        'Ecuacion de Blaney modificada con coeficientes de cultivo, está basada en la
        'temperatura media la cual recoge todo el periodo para el cálculo

        'N: "VAR"
        'Numero medio de horas de sol posibles

        'PHELAN: "FIJO"
        'Flag que permite pasar un método a otro:
        'PHELAN=true calculo modificado de Blaney
        'PHELAN=false calculo el original
        'VAR: "VAR"
        'Son los datos calculados de temperaturas medias mensuales.


        Dim MI_LAT() As Single, TEMETP() As Single
        Dim i As Integer, icon2 As Integer, j As Integer
        Dim icont As Integer, idi As Integer, imes As Integer
        Dim coef() As Single, idecre As Integer
        Dim dFechai As Date
        Dim N As Single(), NA As Integer, I1 As Integer, COTP As Single


        NA = UBound(TEM)
        ReDim TEMETP(NA)
        dFechai = redondeaFecha(fecha, Tipo_Trata, True)

        COTP = deg2rad(nLat)

        N = NHSOL(Tipo_Trata, dFechai, COTP, True)
        j = dFechai.Day
        idi = dFechai.Month

        'calculamos los coeficientes.
        coef = COEFCUL(Tipo_Trata, dFechai, ECRE, KC, fechaSb)

        'calculamos aquí los coeficientes de cultivo
        If Tipo_Trata = funDeclara.Tratamiento_Temporal.diario Then
            idecre = 366
        Else
            idecre = 12
        End If
        ' N and coef both begin at the series start date, so multiplying index by index pairs the
        ' same calendar period.
        For I1 = 1 To idecre
            N(I1) = N(I1) * coef(I1)
        Next

        icon2 = 1
        For i = 1 To NA
            TEMETP(i) = (0.4572 * TEM(i) + 8.128) * N(icon2)
            If PHELAN Then
                'corrección de Phelan
                TEMETP(i) = TEMETP(i) * (0.031144 * TEM(i) + 0.2396)

            End If

            icon2 = icon2 + 1
            TEMETP(i) = Math.Round(TEMETP(i), 2)

            dFechai = fechaMas1(Tipo_Trata, dFechai)
            icont = dFechai.Day
            imes = dFechai.Month


            If icont = j And imes = idi Then
                icon2 = 1
            End If

        Next
        Return TEMETP


    End Function

    ''' <summary>
    ''' Soil-reserve balance. Only the part of rain that lifts the reserve above RMAX overflows
    ''' fully. The part that fills the band between RMIN and RMAX becomes effective rain in
    ''' proportion to how full the band already is. When RMAX &lt;= RMIN only the overflow counts.
    ''' ER is capped by the water present, so with non-negative rain and RINI the reserve never
    ''' falls below zero. PP and ETP are read from index 1, and ETP needs at least as many entries
    ''' as PP.
    ''' </summary>
    Private Sub EVTR(ByVal RMAX As Single, ByVal RMIN As Single, _
    ByVal RINI As Single, ByVal PP As Single(), ByVal ETP As Single(), _
    ByRef vETR As Single(), ByRef vLLU As Single(), ByRef vRU As Single())

        'Este elemento propio establece el cálculo del valor de la
        ' Evapotranspiración a partir de la precipitación efectiva utilizando
        'un modelo de reserva máxima de agua del suelo.

        'Entradas:

        'RMAX,RMIN,RINI--->Variables características del suelo que ofrecen las diferentes reservas
        'máximas, mínimas i inicial de agua posibles al mismo que son en definitiva el equilibrio
        'entre la capacidad físico-química del suelo. Variables de entrada del tipo fijo.
        'RMAX-->Reserva máxima-situación de saturación del agua del suelo o sea capacidad
        'del campo máxima.
        'Rmin-->Reserva mínima -situación correspondiente a la pérdida del agua del suelo-punto
        ' de marchitamiento permanente.
        'RINI-->Reserva inicial de agua
        'PP-->Datos de Precipitaciones en la base temporal de cálculo
        'ETP-->Datos de Evapotranspiración Potencial en la base temporal de cálculo
        'Nos centramos en que NA (Numero de datos de las series PP y ETP) sea el mismo!!!
        'Salidas:
        'VETR-->Evapotranspiración Real
        'VLLU-->Datos de Lluvia eficaz o real
        'VRU-->Datos de Reserva de Agua del suelo

        Dim NA As Integer, i As Integer, ER As Single
        Dim rci As Single, ru As Single, llu As Single
        Dim DR As Single, x1 As Single, X2 As Single, x3 As Single
        Dim rmind As Single, rmaxd As Single

        NA = UBound(PP)

        'amplitud de reserva
        rmaxd = Math.Round(RMAX - RMIN, 2)
        'cota inicial de reserva de agua del suelo
        ru = Math.Round(RINI, 2)
        ' Each step splits the rain DR into effective rain llu, actual evapotranspiration ER and a
        ' change of reserve, so that DR = llu + ER + (new ru - old ru) before rounding. Worked
        ' example with RMIN 0, RMAX 100, ru 40, DR 20 and ETP 30: x1 = 40, X2 = 60, x3 = 20, llu =
        ' 20*(80+20)/200 = 10, ER = min(50, 30) = 30, and the new ru is 20.
        For i = 1 To NA
            'agua infiltrada-cota inicial + precipitación
            DR = Math.Round(PP(i), 2)
            'situación inicial de reserva del suelo
            x1 = fMax(Of Single)(RMIN, ru) - RMIN
            'situación final de reserva del suelo
            X2 = fMin(Of Single)(ru + DR, RMAX) - RMIN
            'calculamos la contribución residual hasta 
            x3 = fMax(Of Single)(0, X2 - x1)

            'queda como sigue:
            llu = fMax(Of Single)(ru + DR - RMAX, 0)

            'La variación de lluvia creo que hace reducir la reserva que tuviera de modo que
            ' x3 sería lo que le queda de precipitación para generar lluvia eficaz en ell cálculo.
            'Esta situaciñn se daríaa CONDICIÓN-De ETP es muy importante y la
            'precipitación pequeña.
            If rmaxd > 0 Then llu += CSng(Math.Round(x3 * (2 * x1 + x3) / (2 * rmaxd), 2))
            'evapotranspiración real
            ER = fMin(Of Single)(ru + DR - llu, ETP(i))
            'reserva final de agua del suelo.siempre haciendo cálculos sin ltrar situaciones.
            'Estas dendrán lugar en 
            'una fase nueva de procesos sucesivos dela cuenca.
            ru += DR - llu - ER

            'filtramos resultados
            If llu < 0.01 Then llu = 0
            ' ru keeps full precision between steps. Only the stored outputs are rounded to 2
            ' decimals, so rounding does not build up in the reserve.
            vETR(i) = Math.Round(ER, 2)
            vLLU(i) = Math.Round(llu, 2)
            vRU(i) = Math.Round(ru, 2)

        Next


    End Sub

    ''' <summary>
    ''' SCS runoff with Po as the initial abstraction, in the form (P - Po)^2/(P + 4*Po). INF + Esc
    ''' equals the rain before rounding.
    ''' </summary>
    Private Sub InfEsc(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal PO As Single, ByVal vLLU() As Single, _
    ByRef vINF() As Single, ByRef vESC() As Single)

        'esta funcion permite calcular la escorrentía y la infiltración sabido
        'cual es la capacidad umbral de generación de escorrentía del terreno
        'en canvais dada por el suelo y el socupTambién le hemos dado la función de
        'cálcular el parámetro CN como un elemento altamente vculado a Po y a la función
        ' se sese parámetro en el análisis de la precipitación máxima retencionista que como sigue
        'más en próximas.

        'Se parte de la siguiente ecuación SCS
        'PMAX (máxima precipitación caida sobre el suelo de la cuenca) y Po (máxima retención potencial)
        '
        '            (PMAX - Po)^2
        'ESC = ----------------------
        '            PMAX + 4 * Po
        '
        'INFILTRACIÓN = PMAX - ESC

        'po es máxima retención de agua del suelo parámetro fundamental en la generación de escorrentrna Po
        'Empírica mente está directamente relacionada con NC que se situa
        ' en la tabla del SCS estableciéndose la relación mediante una expresión al efecto

        ' Po = 5080/CN - 50.8

        'Escorrentía-SUELO o ABSORBE o RECHAZA la precipitación incidente en la cuenca
        'SUELEN RECHAZAR LAS PRECIPITACIONES COMO MÁXIMO IGUAL/DIF PMAX Po
        'cuando esa diferencia es nula toda lluvia genera escorrentía y

        'Caso-2 -> El suelo puede superar en exceso la situación P>Po=0
        ' En estu situación la ecuación degenera en infiltración=0 y p = Esc NOTA-> Suelos saturados
        'Quiere decir que el suele no tiene asignado un valor máximo de retención...i por tanto toda 
        'la tormenta genera escorrentia.

        'Variables utilizadas:
        'vLLU-> Los valores de precipitación de las series
        'PO-> Umbral de escorrentía, se traduce en un determinando valor
        'de Curva -> CN
        'INF -> Infiltradión, como infiltración bruta

        Dim NA As Integer, i As Integer, Esc As Single, INF As Single


        ' Worked example: Po 20 and P 50 give Esc = 900/130 = 6.92 and INF = 43.08. Rain at or
        ' below Po infiltrates entirely. With Po 0 all positive rain runs off, and the strict >
        ' keeps P = 0 away from 0/0.
        NA = UBound(vLLU)
        'tratamiento de los períodos
        For i = 1 To NA
            'calculamos la escorrentía
            If vLLU(i) > PO Then
                'por SCS
                Esc = Math.Round(((vLLU(i) - PO) ^ 2) / (vLLU(i) + 4 * PO), 2)
            Else
                Esc = 0
            End If
            'caudal infiltrado
            INF = vLLU(i) - Esc
            vINF(i) = Math.Round(INF, 2)
            vESC(i) = Math.Round(Esc, 2)

        Next

    End Sub

    ''' <summary>
    ''' Thornthwaite exponent as a cubic in the annual heat index, filled for years 1 to NA.
    ''' </summary>
    Private Function CONSTAB(ByVal NA As Integer, ByVal IA As Single()) As Single()
        'PROPOSTO:
        'Función que calcula el valor de la constante b que se utiliza para calcular
        'la ETP a partir de temperaturas por el método de Thornthwaite
        'esta se calcula a partir de los datos IA y el número de años de la serie de 
        'temperaturas que hacemos servir

        'nos vale perfectamente con los datos de la temperatura media mensual para
        'ambas variantes.
        Dim i As Integer
        Dim coef() As Single

        ReDim coef(NA + 1)

        For i = 1 To NA
            coef(i) = 0.000000675001 * (IA(i) ^ 3) - 0.0000771 * (IA(i) ^ 2) + 0.01792 * IA(i) + 0.49239
        Next
        coef(NA + 1) = coef(NA)

        Return coef


    End Function

    ''' <summary>
    ''' Daylight factor for Thornthwaite. Daily values are daylength/12. Monthly values are
    ''' (days/30)*(daylength/12), and the month lengths always come from 2009, so February is always
    ''' 28.
    ''' </summary>
    Private Function FACTOR(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, ByVal LATR As Single, _
    ByVal fecha As Date) As Single()

        'Es el cálculo del factor I (l) para Thornthwaite 1956.
        'En esta variante se ha tenido en cuenta la cuestión de anchos variables
        'de los meses.
        Dim du As Integer, CDA As Single, tmmax() As Single, i As Integer
        Dim AN As Integer, dias As Integer
        Dim g As Single, COSEN As Single
        Dim fechai As Date = fecha


        'Reorganizamos los datos de fecha arrancada para el proceso
        du = fecha.DayOfYear
        'damos valor día 1 enero a dias fuera de año bisiesto
        If du > 365 Then du = 1

        If Tipo_Trata = funDeclara.Tratamiento_Temporal.diario Then
            'estamos en diario
            du = fecha.DayOfYear
            AN = 366
        Else
            'pasamos al 15 del mes extraido
            'tomamos calendarios vecino 2009 es normal!!!!
            du += 14
            AN = 12
        End If

        'dimensionamos el vector de datos del intervalo
        ReDim tmmax(AN)
        'recorremos la serie
        For i = 1 To AN
            'declinación angular-Calculo astronómico aproximado
            g = 0.40927971 * Sin((0.017214182) * (284 + du))
            ' Beyond the polar circles the Acos argument can leave [-1, 1] in some seasons. Acos
            ' then returns NaN, which propagates into the factor.
            COSEN = Acos(-(Sin(LATR) * Sin(g) + 0.015148878) / (Cos(LATR) * Cos(g)))
            'En esta fórmula las horasrealespsoibles de sol según latitud de cálculo
            CDA = 7.639434 * COSEN
            'factor de correcion con la duración del día
            If Tipo_Trata = funDeclara.Tratamiento_Temporal.diario Then
                'estamos en intervalo diario
                tmmax(i) = CDA / 12
                du = du + 1
                If du = 366 Then du = 1
            Else
                '2009 es un año en calendario normal!!!!!
                'tomamos 15 *el 15 de cada mes
                'Teniendo en cuenta que non todos los meses tienen los mismos días
                dias = DateTime.DaysInMonth(2009, fechai.Month)
                tmmax(i) = (dias / 30) * (CDA / 12)
                du = du + dias
                If du > 365 Then du = 15
                'incrementamos el mes
                fechai = DateAdd(DateInterval.Month, 1, fechai)

            End If

        Next


        Return tmmax
    End Function

    ''' <summary>
    ''' Adding a month to a day past 28 clamps it to the month's last day, and later steps keep the
    ''' smaller day. In monthly mode, loops that wait for the start day and month again therefore
    ''' only match when the start day exists in every month.
    ''' </summary>
    Private Function fechaMas1(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal fecha As Date) As Date
        '*************************************************************
        'PROPOSITO: Función que devuelve la fecha incrementada en los
        'días o meses según el tipo de tratamiento titemporal

        'PARAMETROS DE LAS PROPIEDADES:
        'ninguno

        'PARAMETROS DE ENTRADA:
        'Tipo_Trata:  Tipo de Tratamiento temporal
        'Fecha, la fecha de refrencia a incrementar

        'PARAMETROS DE SALIDA/ENTRADA:
        'Ninguno

        'PARAMETROS DE SALIDA:
        'la fecha incrementada

        'VARIABLES PRIVADAS:
        'Ninguna

        'RESULTADOS:
        'Ver descripción de parámetros de salida

        If Tipo_Trata = funDeclara.Tratamiento_Temporal.diario Then
            fechaMas1 = DateAdd(DateInterval.Day, 1, fecha)
        Else
            fechaMas1 = DateAdd(DateInterval.Month, 1, fecha)
        End If

    End Function

    ''' <summary>
    ''' Builds one heat index per year as the sum of (T/5)^1.514 over non-negative values; T = 20
    ''' adds 8.16. Daily sums are divided by 30.42 (365/12) so a year of daily terms lands on the
    ''' monthly scale. TEM holds NA years from index 1; the last one ends with TEM, since years
    ''' counted as 365 daily values can leave it short of a 29 February. After the loop CONT2 is
    ''' NA+1, and IMAN(NA+1) is still zero from ReDim, so it always receives the last year's value.
    ''' </summary>
    Private Function INCAN(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal fecha As Date, ByVal TEM As Single(), ByVal NA As Integer) As Single()

        'Purpose: calculamos los datos de un intervalo anual para el calculo de ETP
        'según el método de Thornwaite.
        'La modificación va destinada a poder escoger el intervalo temporal
        'Donde situarnos en el momento de aplicar la formula.
        'Los IR mensuales o medio se expresan en base diaria o media y para sopesar la
        'irradiación de lso meses según el estandard climático se ajustan
        'meses de 30 días y se aplica el nuevo valor resultante dela división entre 30.

        Dim PF As Integer, CONTADOR As Integer, CONT2 As Integer
        Dim IMAN() As Single, fecha1 As Date, i As Integer
        Dim aux As Integer, mesaux As Integer, mesIni As Integer



        'damos valores a los eventos auxiliares
        ReDim IMAN(NA + 1)


        'acabada la primera pasada hacemos la media anual por año y se construye el vector
        'de medias anuales de las 12 medias mensuales
        'Pero aquí cuando trabajamos sobre medios por semana o días debemos ajustar meses
        'de 30 días. Estamos calculando intensidades solares.
        'Inicializamos la fecha inicial del cálculo.


        fecha1 = redondeaFecha(fecha, Tipo_Trata, True)
        CONTADOR = fecha1.Day
        mesIni = fecha1.Month
        PF = 0
        aux = CONTADOR
        mesaux = mesIni
        'y realizamos todo el siguiente proceso dentro del año agrícola
        For CONT2 = 1 To NA

            'acumulador ini
            IMAN(CONT2) = 0
            ' Runs at least once and stops when the date returns to the starting day and month,
            ' which is one year per CONT2, or at the end of TEM.
            Do
                'recorremos j (contadores efectuando la suma de indices)
                PF = PF + 1

                'si son menores que cero no interesan
                If (TEM(PF) >= 0) Then
                    IMAN(CONT2) = IMAN(CONT2) + (TEM(PF) / 5) ^ 1.514

                End If

                'incrementamos a tiempo unitario la fecha
                fecha1 = fechaMas1(Tipo_Trata, fecha1)
                aux = fecha1.Day
                mesaux = fecha1.Month

            Loop Until (aux = CONTADOR And mesaux = mesIni) Or PF = UBound(TEM)
            If Tipo_Trata = funDeclara.Tratamiento_Temporal.diario Then
                'evaporación potencial ajustada al valor normal
                'que se da en calendarios medios
                IMAN(CONT2) = IMAN(CONT2) / 30.42
            End If
        Next

        'tomamos el último dato del año anterior por si acaso no llega la serie
        'de datos terminada en fin de año fecha y no está calculada.
        'Mejora diciembe 2002
        If IMAN(CONT2) = 0 Then IMAN(CONT2) = IMAN(CONT2 - 1)

        Return IMAN

    End Function

    ''' <summary>
    ''' Possible sunshine hours, where 7.639434*COSEN turns the sunset hour angle into hours; an
    ''' angle of pi/2 gives 12 h. Monthly entries are month totals. With bConPorcentaje each period
    ''' becomes its percentage of the yearly sum, so the entries add to 100.
    ''' </summary>
    Private Function NHSOL(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal fecha As Date, ByVal nLATR As Single, ByVal bConPorcentaje As Boolean) As Single()

        'PROPOSITO:
        'En base a la formulación romboidal arranca el cálculo de las horas
        'diurnas teóricas de Sol que tiene una latitud de terminada. 
        'Introduce un ajuste mensual que permite disminuir los errores obtenidos en
        'principio cuando calculamos en base a un día juliano a partir de una
        'latitud constante.

        Dim DU As Integer
        Dim TH() As Single
        Dim COSEN As Double
        Dim fechai As Date = fecha
        Dim FE As Double, mesaux As Integer
        Dim AN As Integer, multiplo As Single, c As Integer, sumaTotal As Single
        Dim j As Integer


        'reorganizamos los datos de fecha arrancada para el proceso
        DU = fecha.DayOfYear
        'damos valor día 1 enero a dias fuera de año bisiesto
        If DU > 365 Then DU = 1

        If Tipo_Trata = funDeclara.Tratamiento_Temporal.diario Then
            'estamos en diario
            AN = 366
        Else
            'pasamos al 15 del mes extraido
            'tomamos calendarios vecino 2009 es normal!!!!
            DU += 14
            AN = 12
        End If

        'dimensionamos el vector de datos del intervalo
        ReDim TH(AN)
        'recorremos la serie
        sumaTotal = 0

        For j = 1 To AN

            'declinación angular-Calculo astronómico aproximado
            FE = 0.40927971 * Sin((0.017214182) * (284 + DU))

            'En esta fórmula las horasrealespsoibles de sol según latitud de cálculo
            COSEN = Acos(-(Sin(nLATR) * Sin(FE) + 0.015148878) / (Cos(nLATR) * Cos(FE)))
            If Tipo_Trata = funDeclara.Tratamiento_Temporal.diario Then

                ' Daily entries are hours of daylight for that day.
                TH(j) = 7.639434 * COSEN
                'cálculo diario suma 1 a la entrada del mes
                DU = DU + 1
                If DU > 365 Then DU = 1
            Else
                'tomamos 15 *el 15 de cada mes
                'Teniendo en cuenta que non todos los meses tienen los mismos días

                c = DateTime.DaysInMonth(fechai.Year, fechai.Month)
                ' Month lengths here come from the actual year, so February follows leap years.
                TH(j) = 7.639434 * COSEN * c
                DU = DU + c
                If DU > 365 Then DU = 15
                fechai = fechai.AddMonths(1)

            End If

            sumaTotal += TH(j)

        Next

        If bConPorcentaje Then
            'el flag bConPorcentaje se habilità para poder obtenr el caclulo
            'del porcentaje de Horas sol que tiene cada periodo respecto al
            'total del año
            For j = 1 To AN

                TH(j) = TH(j) * 100 / sumaTotal

            Next

        End If
        Return TH

    End Function

    ''' <summary>
    ''' Saturation vapour pressure in kPa: 0 °C gives 0.611 and 20 °C gives 2.34.
    ''' </summary>
    Private Function PVAPOR(ByVal TT As Double) As Double
        'propósito:calcula la presión de vapor de saturación en kPa
        Return 0.611 * Exp(17.27 * TT / (TT + 237.3))

    End Function

    ''' <summary>
    ''' Extraterrestrial radiation per day. Monthly entries are multiplied by the days in the month
    ''' and so are month totals.
    ''' </summary>
    Private Function RDEXTR(ByVal Tipo_Trata As funDeclara.Tratamiento_Temporal, _
    ByVal fecha As Date, ByVal nLATR As Single) As Single()
        '*************************************************************
        'PROPOSITO: Definimos la variable radiación extraterrestre.

        'PARAMETROS DE LAS PROPIEDADES:
        'Ninguno

        'PARAMETROS DE ENTRADA:
        'Fecha, cálculos realizados basados en un día juliano
        'Tipo_Trata, tipo de tratamiento temporal
        'nLATR, latitud en radianes

        'PARAMETROS DE SALIDA/ENTRADA:
        'Ninguno

        'PARAMETROS DE SALIDA:
        'Obtenemos el vector de valores calculados

        'RESULTADOS:
        'Calcula unos datos de radiación extraterrestre

        Dim du As Integer
        Dim F0 As Double
        Dim DR As Double
        Dim FE As Double
        Dim TH As Single()
        Dim COSEN As Double
        Dim fechai As Date = fecha
        Dim AN As Integer
        Dim mesaux As Integer, c As Integer
        Dim j As Integer

        'reorganizamos los datos de fecha arrancada para el proceso
        du = fecha.DayOfYear
        'damos valor día 1 enero a dias fuera de año bisiesto
        If du > 365 Then du = 1

        If Tipo_Trata = funDeclara.Tratamiento_Temporal.diario Then
            'estamos en diario
            AN = 366
        Else
            'pasamos al 15 del mes extraido
            'tomamos calendarios vecino 2009 es normal!!!!
            du += 14
            AN = 12
        End If

        'dimensionamos el vector de datos del intervalo
        ReDim TH(AN)
        'recorremos la serie
        For j = 1 To AN
            ' The Earth-Sun distance factor stays between 0.967 and 1.033.
            F0 = 1 + 0.033 * Cos(2 * PI * du / 365)
            FE = 0.40927971 * Sin((0.017214182) * (284 + du))
            COSEN = Acos(-(Sin(nLATR) * Sin(FE) + 0.015148878) / (Cos(nLATR) * Cos(FE)))

            'mantenemos la unidad el día
            TH(j) = 37.59 * F0 * (COSEN * Sin(nLATR) * Sin(FE) + Cos(nLATR) * Cos(FE) * Sin(COSEN))
            'cálculo diario suma 1 a la entrada del mes
            If Tipo_Trata = funDeclara.Tratamiento_Temporal.diario Then
                du = du + 1
                If du > 365 Then du = 1
            Else
                'tomamos 15 *el 15 de cada mes
                'Teniendo en cuenta que non todos los meses tienen los mismos días
                c = DateTime.DaysInMonth(fechai.Year, fechai.Month)
                TH(j) = TH(j) * c
                du = du + c
                If du > 365 Then du = 15
                fechai = fechai.AddMonths(1)
            End If
        Next

        'retornamos los datos al nivel de la función que 
        'nos ha llamado.
        Return TH


    End Function

    ''' <summary>
    ''' Fixed curve for hot months, independent of the heat index. 26.5 °C gives about 134.9 and
    ''' 37.5 °C gives 185.1, which meets the constant 185 used above that.
    ''' </summary>
    Private Function VALETP(ByVal TTT As Single) As Single

        Dim ETP As Single


        '*************************************************************
        'PROPOSITO:Calcula la evapotranspiración potencial pero con
        'llos datos fuera del intervalo estandarizado como normal de
        'las fórmulas de Thornthwaite
        'PARAMETROS DE LAS PROPIEDADES:
        'ninguno

        'PARAMETROS DE ENTRADA:
        'TTT,temperatura base de calculo-DATO

        'PARAMETROS DE SALIDA:
        'Evapotranspiracion potencial de fórmula

        'PARAMETROS DE SALIDA/ENTRADA:
        'Ninguna

        'VARIABLES PRIVADAS:
        ' Ninguna

        'RESULTADOS:
        'El valor de la ETP

        If TTT <= 37.5 Then
            ETP = -0.4325 * (TTT ^ 2) + 32.244 * TTT - 415.85
        Else
            ETP = 185
        End If


        Return ETP


    End Function

#End Region

#End Region

End Module
