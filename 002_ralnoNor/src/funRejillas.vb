' Derives slope and aspect grids from an elevation grid, samples a grid along a straight segment
' into a profile series, and maps numeric class codes to text labels. For each visited cell,
' crearMDT_Pendientes_Orientaciones gathers eight neighbours. get_pendiente turns them into
' gradient components and a percent slope, and get_orientacion turns the same components into an
' angle, so the two calls must run in that order for each cell. get_media averages non-null values
' on its own. perfilTopoComoSerie steps along the segment at the grid spacing and reads the cell
' under each point.
Imports funGene.funTopo
Imports funGene.funMates
Imports funGene.funDeclara
Imports funTrasero.clsSerieDatosXY
Imports System.Drawing

Public Module funRejillas


#Region "Generación MDT"


    ''' <summary>
    ''' Builds a slope grid and an aspect grid cell by cell from aMDE and writes each to its file
    ''' with EscrituraBinaria. It returns True only if both writes report success. Both output grids
    ''' copy the input's extent and spacing but keep their own null value and name.
    ''' </summary>
    Public Function crearMDT_Pendientes_Orientaciones(ByVal aMDE As brimeTec.clsMallaSingle, ByVal nValorNuloP As Single, ByVal sTituloP As String, ByVal oArchiPen As funGene.clsArchivo, _
                                                      ByVal nValorNuloO As Single, ByVal sTituloO As String, ByVal oArchiOri As funGene.clsArchivo) As Boolean

        Dim oMDTpen As brimeTec.clsMallaSingle
        Dim oMDTori As brimeTec.clsMallaSingle

        oMDTpen = New brimeTec.clsMallaSingle(aMDE.xMin, aMDE.yMin, aMDE.xMax, aMDE.yMax, aMDE.PasoMallaX, aMDE.PasoMallaY, nValorNuloP, False)
        oMDTpen.Nombre = sTituloP

        oMDTori = New brimeTec.clsMallaSingle(aMDE.xMin, aMDE.yMin, aMDE.xMax, aMDE.yMax, aMDE.PasoMallaX, aMDE.PasoMallaY, nValorNuloO, False)
        oMDTori.Nombre = sTituloO


        Dim nFila As Integer
        Dim nColu As Integer
        Dim alturas As ArrayList
        Dim gx As Single, gy As Single

        alturas = New ArrayList

        ' Both outputs start at 0 everywhere, so any cell the loops below do not write keeps 0
        ' rather than its null value.
        oMDTpen.iniMatriz(0)
        oMDTori.iniMatriz(0)
        For nFila = 1 To aMDE.Filas
            For nColu = 1 To aMDE.Colus

                ' The eight neighbours are pushed in the fixed order get_pendiente reads them: the
                ' row above from left to right, then the cells left and right of this one, then
                ' the row below. The centre cell itself is never used.
                alturas.Clear()
                alturas.Add(aMDE.valor(nFila - 1, nColu - 1))
                alturas.Add(aMDE.valor(nFila - 1, nColu))
                alturas.Add(aMDE.valor(nFila - 1, nColu + 1))
                alturas.Add(aMDE.valor(nFila, nColu - 1))
                alturas.Add(aMDE.valor(nFila, nColu + 1))
                alturas.Add(aMDE.valor(nFila + 1, nColu - 1))
                alturas.Add(aMDE.valor(nFila + 1, nColu))
                alturas.Add(aMDE.valor(nFila + 1, nColu + 1))

                ' get_pendiente returns the slope and also writes gx and gy by reference. Only
                ' PasoMallaX is passed as the spacing, converted to the Integer parameter, so a
                ' fractional spacing is rounded. The slope is rounded to one decimal.
                oMDTpen.valor(nFila, nColu) = Math.Round(get_pendiente(aMDE.PasoMallaX, alturas, aMDE.ValorNulo, nValorNuloP, gx, gy), 1)

                ' This call must follow get_pendiente for the same cell, because gx and gy hold
                ' that cell's gradient. A neighbourhood containing a null sets both to zero, so
                ' the aspect becomes nValorNuloO as well.
                oMDTori.valor(nFila, nColu) = get_orientacion(gx, gy, nValorNuloO)

            Next
        Next
        ' And, not AndAlso: both grids are written even when the first write fails.
        Return brimeTec.funMDT.EscrituraBinaria(oArchiPen.NombreCompleto, oMDTpen) And
               brimeTec.funMDT.EscrituraBinaria(oArchiOri.NombreCompleto, oMDTori)

    End Function
#End Region

#Region "Rasterizar"


    ''' <summary>
    ''' Averages the entries that differ from nValorNulo. With an empty list or only nulls the
    ''' result stays 0. Example: {10, nValorNulo, 20} gives 30 / 2 = 15.
    ''' </summary>
    Public Function get_media(ByVal alturas As ArrayList, ByVal nValorNulo As Single) As Single
        Dim nPos As Integer
        Dim nAlt As Single
        Dim nCout As Integer = 0
        get_media = 0
        If alturas.Count > 0 Then
            For nPos = 1 To alturas.Count
                nAlt = alturas(nPos - 1)
                If nAlt <> nValorNulo Then
                    nCout += 1
                    get_media += nAlt
                End If
            Next
        End If
        If nCout > 0 Then get_media = get_media / nCout


    End Function

    ''' <summary>
    ''' Converts a gradient (gx, gy) into an angle in degrees, at least 0 and below 360, rounded to
    ''' nDecimal places. It is measured from the +gy direction turning toward +gx. A zero gradient
    ''' returns nValorNulo without rounding.
    ''' </summary>
    Public Function get_orientacion(ByVal gx As Single, ByVal gy As Single, ByVal nValorNulo As Single, Optional ByVal nDecimal As Integer = 0) As Single
        Dim nAlfa As Single

        ' Calculo la orientación de la línea de máxima pendiente
        If (gx = 0 And gy = 0) Then
            ' Cuando la pendieyte nula, no tiene orientación
            nAlfa = nValorNulo
        Else
            ' Atan cannot be used when gy is zero, so the two horizontal directions are set
            ' directly: 90 for positive gx and 270 for negative gx.
            If gy = 0 Then
                If gx > 0 Then
                    nAlfa = 90
                Else
                    nAlfa = 270
                End If
            Else
                ' Las direcciones Sur y oeste irán en negativo
                nAlfa = Math.Atan(gx / gy) * 180 / Math.PI

                ' Ver en que cuadrante está
                If gx < 0 Then
                    ' Atan only yields -90 to 90, so the quadrant is recovered from the signs.
                    ' Example: gx=-1, gy=1 gives -45 + 360 = 315, and gx=-1, gy=-1 gives 45 + 180
                    ' = 225.
                    If gy > 0 Then
                        ' IIº Cuadrante
                        nAlfa = 360 + nAlfa
                    Else
                        ' IIIº Cuadrante
                        nAlfa = 180 + nAlfa
                    End If
                Else
                    ' Example: gx=1, gy=-1 gives -45 + 180 = 135, and gx=0, gy=-1 gives 180. With
                    ' gx>=0 and gy>0 the atan value is kept, so gx=1, gy=1 gives 45.
                    If (gy < 0) Then
                        ' IVº Cuadrante
                        nAlfa = 180 + nAlfa
                    End If
                End If
            End If
            nAlfa = Math.Round(nAlfa, nDecimal)
            ' Rounding can lift a value such as 359.7 to 360 when nDecimal is 0. Mod folds it back
            ' to 0 so the result stays below 360.
            If nAlfa >= 360 Then nAlfa = nAlfa Mod 360
        End If
        Return nAlfa
    End Function


    ''' <summary>
    ''' Reads eight neighbour heights in the order row above, left and right, row below, and returns
    ''' the slope as a percentage. The gradient components go out through ngx and ngy for
    ''' get_orientacion. alturas must hold at least eight items.
    ''' </summary>
    Public Function get_pendiente(ByVal dist As Integer, ByVal alturas As ArrayList, ByVal ValorNuloIn As Single, ByVal ValorNuloOut As Single, ByRef ngx As Single, ByRef ngy As Single) As Single
        Dim nSupIzq As Single
        Dim nSup As Single
        Dim nSupDer As Single
        Dim nIzq As Single
        Dim nDer As Single
        Dim nInfIzq As Single
        Dim nInf As Single
        Dim nInfDer As Single
        Dim nValGx As Single
        Dim nValGy As Single
        Dim nGrad As Single

        nSupIzq = alturas(0)
        nSup = alturas(1)
        nSupDer = alturas(2)
        nIzq = alturas(3)
        nDer = alturas(4)
        nInfIzq = alturas(5)
        nInf = alturas(6)
        nInfDer = alturas(7)


        ' If any neighbour equals ValorNuloIn, both components become 0 and the slope becomes
        ' ValorNuloOut, which also makes get_orientacion return its null.
        If nSupIzq <> ValorNuloIn And nSup <> ValorNuloIn And nSupDer <> ValorNuloIn And nIzq <> ValorNuloIn And nDer <> ValorNuloIn _
            And nInfIzq <> ValorNuloIn And nInf <> ValorNuloIn And nInfDer <> ValorNuloIn Then
            ' The left column minus the right column, with the middle row counted twice, divided
            ' by 8 times the spacing. Example with dist 10, left column 10, middle column 5 and
            ' right column 0: gx = (40 - 0) / 80 = 0.5 and gy = 0. That gives a slope of 50, and
            ' get_orientacion returns 90.
            nValGx = ((nSupIzq + 2 * nIzq + nInfIzq) - (nSupDer + 2 * nDer + nInfDer)) / (8 * dist)

            ' gy=1/8h((g+2h+i)-(a+2b+c))
            nValGy = ((nSupIzq + 2 * nSup + nSupDer) - (nInfIzq + 2 * nInf + nInfDer)) / (8 * dist)
            ' After the sign flip, gy equals the lower row minus the upper row, so gy is positive
            ' when the row below is higher.
            nValGy *= -1

            ' Expresado en porcentaje
            nGrad = Math.Sqrt(nValGx ^ 2 + nValGy ^ 2) * 100
        Else
            nValGx = 0
            nValGy = 0
            nGrad = ValorNuloOut
        End If
        ngx = nValGx
        ngy = nValGy
        get_pendiente = nGrad
    End Function

#End Region
#Region "perfiles"
    ''' <summary>
    ''' Samples aMDT along the segment from (nXini, nYini) to (nXfin, nYfin) in steps of PasoMallaX.
    ''' It returns the values, multiplied by nFactor, as an XY series against an offset along one
    ''' axis. It returns Nothing for a missing grid or a zero-length segment.
    ''' </summary>
    Public Function perfilTopoComoSerie( _
                ByVal aMDT As brimeTec.clsMallaSingle, _
                ByVal nXini As Double, ByVal nYini As Double, _
                ByVal nXfin As Double, ByVal nYfin As Double, _
                ByVal nOrigen As Double, ByVal bEsY As Boolean, Optional ByVal nFactor As Single = 1) As funTrasero.clsSerieDatosXY
        '######################################
        ' En una malla calculada (a priori un MDT) que es división del MDE
        '######################################
        Dim puntos As ArrayList
        Dim vectorAlti As ArrayList

        Dim nPos As Integer
        Dim fila As Integer
        Dim colu As Integer
        Dim alti As Single

        Dim nDx As Double, nDy As Double
        Dim nPasoX As Double

        Dim punDeQuien As punto3DconID

        Dim resto As Double
        Dim paso As Double
        Dim alt() As Single
        Dim dato() As Single

        Dim laSerie As funTrasero.clsSerieDatosXY = Nothing

        puntos = New ArrayList
        vectorAlti = New ArrayList

        If aMDT Is Nothing Then
        Else
            ' Distancia entre los puntos
            resto = distPuntoPunto(nXini, nYini, nXfin, nYfin)

            If resto <= 0 Then
                ' No hay puntos

            Else
                nPasoX = aMDT.PasoMallaX

                ' nDx and nDy form a vector of length PasoMallaX pointing along the segment.
                nDx = nPasoX * (nXfin - nXini) / resto
                nDy = nPasoX * (nYfin - nYini) / resto

                ' El punto origen
                puntos.Add(New Drawing.PointF(nXini, nYini))

                If (nXfin - nXini) <> 0 Or (nYfin - nYini) <> 0 Then
                    ' Calculo los puntos para ser calculados inicialmente
                    Do While resto >= nPasoX
                        ' Stepping continues past points outside the grid; those points are simply
                        ' not stored. The remaining distance is rounded to a whole number before
                        ' the loop test. Example: from (0,0) to (25,0) with step 10, the points
                        ' are 0, 10 and 20, and 25 itself is not sampled.
                        nXini += nDx : nYini += nDy
                        If InterCerrado(aMDT.xMin, nXini, aMDT.xMax) And _
                            InterCerrado(aMDT.yMin, nYini, aMDT.yMax) Then
                            puntos.Add(New Drawing.PointF(nXini, nYini))
                        End If
                        resto = Math.Round(distPuntoPunto(nXini, nYini, nXfin, nYfin))
                    Loop
                End If

                ' Recorro corrigiendo las alturas para dejar copia de la altura
                ' no interpolada sino la más cerca como información de ajuste
                ' desde el espejo del topográfico
                nPos = 0
                ' Each point takes the value of the cell that contains it, found through numFila
                ' and numColu, with no interpolation.
                For Each punto As Drawing.PointF In puntos
                    fila = aMDT.numFila(punto.Y)
                    colu = aMDT.numColu(punto.X)
                    alti = aMDT.valor(fila, colu) * nFactor
                    punDeQuien = New punto3DconID("0", punto.X, punto.Y, alti)
                    vectorAlti.Add(punDeQuien)

                    punDeQuien = Nothing
                    nPos += 1
                Next

                ' Both arrays get Count + 1 slots and are filled from index 1 onward. nPos indexes
                ' them while nPos - 1 indexes puntos.
                ReDim alt(vectorAlti.Count)
                ReDim dato(vectorAlti.Count)

                nPos = 1
                ' The abscissa is nOrigen plus the point's X or Y offset from the first point, not
                ' the distance walked. Example: at 45 degrees with a step of 10, each point adds
                ' about 7.07, and a point dropped outside the grid leaves its gap.
                For Each punDeQuien In vectorAlti
                    If bEsY Then
                        paso = nOrigen + CType(puntos(nPos - 1), Drawing.PointF).Y - CType(puntos(0), Drawing.PointF).Y
                    Else
                        paso = nOrigen + CType(puntos(nPos - 1), Drawing.PointF).X - CType(puntos(0), Drawing.PointF).X
                    End If
                    alt(nPos) = paso
                    dato(nPos) = punDeQuien.z
                    nPos = nPos + 1
                Next

                ' Creo la serie
                laSerie = New funTrasero.clsSerieDatosXY
                laSerie.Nombre = "Perfil MDT"
                laSerie.insertarDatosVector(alt, dato, -1, -1)
            End If

        End If

        ' laSerie stays Nothing on both early exits.
        Return laSerie

    End Function


#End Region

#Region "Convertir"


    ''' <summary>
    ''' Turns a class code into its label from one of two tables chosen by nRejilla: 1 is a
    ''' five-level scale and 2 is a land-cover legend. Any other nRejilla gives an empty string.
    ''' </summary>
    Public Function valor2Texto(ByVal nRejilla As Integer, ByVal nValor As Integer) As String
        Dim sTexto As String = ""
        Try
            Select Case nRejilla
                Case 1
                    Dim titulo() As String = {"MUY BAJA", "BAJA", "MEDIA", "ALTA", "MUY ALTA"}
                    ' Codes 2 to 6 map to MUY BAJA through MUY ALTA; for example, 4 gives
                    ' titulo(2), MEDIA. Any other code raises an index error, which the Catch
                    ' turns into "".
                    sTexto = titulo(nValor - 2)
                Case 2
                    ' Indices 0 to 129 are valid. A code with no label assigned returns Nothing
                    ' rather than "", while a code outside 0 to 129 ends in the Catch.
                    Dim concuerdan(129) As String
                    concuerdan(8) = "MATORRAL SUBARBUSTIVO O ARBUSTIVO POCO DENSO"
                    concuerdan(11) = "CULTIVOS ANUALES ASOCIADOS CON PERMANENTES"
                    concuerdan(15) = "TERRENOS AGRICOLAS CON ESPACIOS DE VEGETACION NATURAL"
                    concuerdan(16) = "ESPACIOS OROFILOS ALTITUDINALES CON VEGETACION ESCASA"
                    concuerdan(18) = "GRANDES FORMACIONES DE MATORRAL DENSO O MEDIANAMENTE DENSO"
                    concuerdan(20) = "ARROZALES"
                    concuerdan(21) = "LAGUNAS COSTERAS"
                    concuerdan(23) = "HUMEDALES Y ZONAS PANTANOSAS"
                    concuerdan(27) = "COMPLEJOS FERROVIARIOS"
                    concuerdan(30) = "ZONAS EN CONSTRUCCION"
                    concuerdan(32) = "ROQUEDO"
                    concuerdan(38) = "ZONAS QUEMADAS"
                    concuerdan(42) = "LAGOS Y LAGUNAS"
                    concuerdan(46) = "SALINAS"
                    concuerdan(49) = "MARISMAS"
                    concuerdan(53) = "EMBALSES"
                    concuerdan(56) = "RIOS Y CAUCES NATURALES"
                    concuerdan(57) = "MARES Y OCEANOS"
                    concuerdan(59) = "OTROS PASTIZALES"
                    concuerdan(60) = "ZONAS VERDES URBANAS"
                    concuerdan(63) = "PERENNIFOLIOS ESCLEROFILOS Y QUEJIGALES"
                    concuerdan(64) = "PINACEAS"
                    concuerdan(66) = "MATORRAL BOSCOSO DE TRANSICION"
                    concuerdan(67) = "CADUCIFOLIAS Y REBOLLARES"
                    concuerdan(69) = "CULTIVOS HERBACEOS EN REGADIO"
                    concuerdan(70) = "OTRAS ZONAS DE IRRIGACION"
                    concuerdan(73) = "PASTIZALES SUPRAFORESTALES"
                    concuerdan(74) = "BOSQUE MIXTO"
                    concuerdan(75) = "OTRAS FRONDOSAS DE PLANTACION"
                    concuerdan(79) = "CITRICOS"
                    concuerdan(80) = "TIERRAS DE LABOR EN SECANO"
                    concuerdan(81) = "PLAYAS, DUNAS Y ARENALES"
                    concuerdan(82) = "MOSAICO DE CULTIVOS ANUALES CON PRADERAS O PASTIZALES"
                    concuerdan(85) = "MOSAICO DE CULTIVOS PERMANENTES"
                    concuerdan(88) = "FRUTALES EN SECANO"
                    concuerdan(92) = "VIÑEDOS"
                    concuerdan(93) = "OLIVARES"
                    concuerdan(96) = "FRUTALES TROPICALES"
                    concuerdan(97) = "OTROS FRUTALES EN REGADIO"
                    concuerdan(99) = "AUTOPISTAS, AUTOVIAS Y TERRENOS ASOCIADOS"
                    concuerdan(101) = "MOSAICO DE CULTIVOS ANUALES CON CULTIVOS PERMANENTES"
                    concuerdan(110) = "TEJIDO URBANO CONTINUO"
                    concuerdan(113) = "URBANIZACIONES EXENTAS O AJARDINADAS"
                    concuerdan(118) = "ZONAS INDUSTRIALES O COMERCIALES"
                    concuerdan(120) = "ESCOMBRERAS Y VERTEDEROS"
                    concuerdan(121) = "ZONAS PORTUARIAS"
                    concuerdan(123) = "ZONAS DE EXTRACCION MINERA"
                    concuerdan(126) = "INSTALACIONES DEPORTIVAS Y RECREATIVAS"
                    concuerdan(128) = "CARCAVAS O ZONAS EN PROCESO DE EROSION"
                    concuerdan(129) = "AEROPUERTOS"
                    sTexto = concuerdan(nValor)

            End Select
        Catch ex As Exception
            ' Any failure, such as an out-of-range code, yields an empty string instead of raising
            ' an exception to the caller.
            sTexto = ""
        End Try


        Return sTexto
    End Function

#End Region

End Module
