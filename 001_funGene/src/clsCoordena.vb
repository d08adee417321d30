''' <summary>
''' Holds one reference ellipsoid. Only the constructors recompute the derived fields, so assigning
''' the axis fields directly leaves them stale.
''' </summary>
Public Class clsCoordena
    Public nSemiejeMayor As Double
    Public nSemiejeMenor As Double
    Public nExcentricidad As Double
    Public nExcentricidad2 As Double
    Public nEPrima2 As Double
    Public nRadioPolar As Double
    Public nPi As Double
    ''' <summary>
    ''' Option 9 (Hayford, a = 6378388) is the default and also what any unlisted number falls back
    ''' to. Options 12 and 13 give the same axes.
    ''' </summary>
    Sub New(Optional nOpcion As Integer = 9)
        Select Case nOpcion
            Case 1 : nSemiejeMayor = 6377563.396 : nSemiejeMenor = 6356256.91                       'Airy 1830
            Case 2 : nSemiejeMayor = 6377340.189 : nSemiejeMenor = 6356034.4479                     'Airy modificado
            Case 3 : nSemiejeMayor = 6377397.155 : nSemiejeMenor = 6356078.96284                    'Bessel 1841
            Case 4 : nSemiejeMayor = 6378206.4 : nSemiejeMenor = 6356583.8                          'WAU / Clarke 1866
            Case 5 : nSemiejeMayor = 6378249.145 : nSemiejeMenor = 6356514.86955                    'Clarke 1880 / Army Map Services    
            Case 6 : nSemiejeMayor = 6378166! : nSemiejeMenor = 6356784.28                          'Fischer 1960 (Mercury)
            Case 7 : nSemiejeMayor = 6378150! : nSemiejeMenor = 6356768.33                          'Fischer 1968
            Case 8 : nSemiejeMayor = 6378137! : nSemiejeMenor = 6356752.31414                       'WGS84/GRS80    
            Case 9 : nSemiejeMayor = 6378388! : nSemiejeMenor = 6356911.94613                       'Hayford     
            Case 10 : nSemiejeMayor = 6378200! : nSemiejeMenor = 6356818.17                         'HELMERT 1906
            Case 11 : nSemiejeMayor = 6378270! : nSemiejeMenor = 6356794.343479                     'HOUGH 1960
            Case 12 : nSemiejeMayor = 6378388! : nSemiejeMenor = 6356911.94613                      'INTERNACIONAL 1924  
            Case 13 : nSemiejeMayor = 6378388! : nSemiejeMenor = 6356911.94613                      'HAYFORD 1909 y 1924    
            Case 14 : nSemiejeMayor = 6378245! : nSemiejeMenor = 6356863.0188                       'KRASSOVSKY 1940
            Case 15 : nSemiejeMayor = 6378166! : nSemiejeMenor = 6356784.283666                     'FISCHER 1960 (MERCURY)
            Case 16 : nSemiejeMayor = 6378150! : nSemiejeMenor = 6356768.337303                     'FISCHER 1968
            Case 17 : nSemiejeMayor = 6378157.5 : nSemiejeMenor = 6356772.2                         'IAU 1976  
            Case 18 : nSemiejeMayor = 6378160! : nSemiejeMenor = 6356774.72                         'AUSTRALIAN NATIONAL 
            Case 19 : nSemiejeMayor = 6376896! : nSemiejeMenor = 6355834.8467                       'Blaker
            Case 20 : nSemiejeMayor = 6378145! : nSemiejeMenor = 6356759.769356                     'WGS66 / NWL-9D
            Case 21 : nSemiejeMayor = 6378135! : nSemiejeMenor = 6356750.519915                     'WGS72
            Case 22 : nSemiejeMayor = 6378137! : nSemiejeMenor = 6356752.314245                     'International WGS 21984
            Case Else : nSemiejeMayor = 6378388! : nSemiejeMenor = 6356911.94613                    'Hayford     
        End Select
        IniciaVar()
    End Sub
    ''' <summary>
    ''' nSemiMin must be positive and not larger than nSemiMax. Otherwise the square root in
    ''' IniciaVar gives NaN or the division by it gives Infinity.
    ''' </summary>
    Sub New(nSemiMax As Double, nSemiMin As Double)
        nSemiejeMayor = nSemiMax
        nSemiejeMenor = nSemiMin
        IniciaVar()
    End Sub
    Private Sub IniciaVar()
        'Excentricidad  
        nExcentricidad = Math.Sqrt(Math.Pow(nSemiejeMayor, 2) - Math.Pow(nSemiejeMenor, 2)) / nSemiejeMayor
        ' Second eccentricity e' = sqrt(a²−b²)/b. Its square feeds every series term, and for
        ' WGS84 e'² ≈ 0.006739. nRadioPolar is the polar radius of curvature a²/b.
        nExcentricidad2 = Math.Sqrt(Math.Pow(nSemiejeMayor, 2) - Math.Pow(nSemiejeMenor, 2)) / nSemiejeMenor
        'Segunda Excentricidad
        nEPrima2 = Math.Pow(nExcentricidad2, 2)
        'Radio Polar de Curvatura
        nRadioPolar = Math.Pow(nSemiejeMayor, 2) / nSemiejeMenor
        nPi = 4 * Math.Atan(1)   'Para Pi
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------------------------------
    ' ***Conversion UTM A UTM*** *
    '-----------------------------------------------------------------------------------------------------------------------------

    Public Sub Utm2Utm(nHuso1 As Integer, nXX1 As Double, nYY1 As Double,
                       nHuso2 As Integer, ByRef nXX2 As Double, ByRef nYY2 As Double, Optional sHemisferio As String = "N")

        Dim nLong As Double, nLati As Double

        ' The point is unprojected from zone nHuso1 and reprojected into zone nHuso2, using the
        ' same hemisphere letter for both steps.
        Utm2Grados(nXX1, nYY1, nHuso1, sHemisferio, nLong, nLati)
        Grados2Utm(nLong, nLati, nXX2, nYY2, nHuso2, sHemisferio)

    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------------------------------
    ' ***Conversion de Grados-Minutos-Segundos A UTM*** *
    '-----------------------------------------------------------------------------------------------------------------------------
    Public Sub Grados2Utm(nLong As Double, nLati As Double, ByRef nXX As Double, ByRef nYY As Double, Optional nHuso As Integer = 0, Optional sHemisferio As String = "N")
        'NOTES:
        'Conversion de Grados-Minutos-Segundos A UTM
        'Inputs grados in decimales (like: 33,432)
        'Outputs in metres
        'Usage: Call Grados2Utm(-90.3384000000, 43.0778333333, XX, YY)
        '----------------------------------------------------------------------

        Dim nDeltaLong As Double
        Dim nHuso_ As Integer
        Dim nGrados As Double, nGrados2 As Double, nGrados4 As Double, nGrados6 As Double, nGrados8 As Double
        Dim nRadioCurv As Double
        Dim A1 As Double, A2 As Double, A3 As Double, J2 As Double, J4 As Double, J6 As Double, U1 As Double, U2 As Double
        '---
        Dim nLongRad As Double, nLatiRad As Double

        nLongRad = nLong * nPi / 180.0#
        nLatiRad = nLati * nPi / 180.0#

        If nHuso = 0 Then
            ' Int rounds down. For example, -90.3384/6 + 31 = 15.94 gives zone 15, and a longitude
            ' of 180 gives 61.
            nHuso_ = CInt(Int(nLong / 6 + 31))
        Else
            nHuso_ = nHuso
        End If
        ' The central meridian of zone n is 6n−183 degrees (zone 15 → −87°). nDeltaLong is the
        ' offset from it in radians.
        nDeltaLong = nLongRad - ((6 * nHuso_) - 183) * nPi / 180.0#
        'Operaciones Intermedias
        A1 = Math.Cos(nLatiRad) * Math.Sin(nDeltaLong)
        ' This is atanh(A1). A1 reaches ±1 only on the equator 90° from the central meridian,
        ' where the ratio divides by zero and X becomes infinite.
        U1 = 0.5 * Math.Log((1 + A1) / (1 - A1))
        U2 = Math.Atan((Math.Tan(nLatiRad)) / (Math.Cos(nDeltaLong))) - nLatiRad
        ' Includes the 0.9996 UTM scale factor. A3 carries the same factor, so both terms of Y
        ' stay on one scale.
        nRadioCurv = (nRadioPolar / (Math.Pow(1 + (nEPrima2 * Math.Pow(Math.Cos(nLatiRad), 2)), 0.5))) * 0.9996
        A2 = (nEPrima2 / 2) * Math.Pow((U1), 2) * Math.Pow(Math.Cos(nLatiRad), 2)
        'Arco de meridiano
        nGrados = Math.Sin(2 * nLatiRad)
        nGrados2 = nGrados * Math.Pow(Math.Cos(nLatiRad), 2)
        nGrados4 = nLatiRad + (nGrados / 2)
        nGrados6 = ((3 * nGrados4) + nGrados2) / 4
        nGrados8 = ((5 * nGrados6) + (nGrados2 * Math.Pow(Math.Cos(nLatiRad), 2))) / 3
        ' In VB, / always divides in floating point, so 3 / 4 is 0.75; with \ it would be 0. With
        ' WGS84, J2 ≈ 0.005055 and J4 ≈ 4.26e-5.
        J2 = (3 / 4) * nEPrima2
        J4 = (5 / 3) * Math.Pow(J2, 2)
        J6 = (35 / 27) * Math.Pow(J2, 3)
        'Arco de Meridiano
        A3 = 0.9996 * nRadioPolar * (nLatiRad - (J2 * nGrados4) + (J4 * nGrados6) - (J6 * nGrados8))
        'UTM X
        nXX = ((U1) * nRadioCurv * (1 + (A2 / 3))) + 500000.0#
        'UTM Y
        nYY = ((U2) * nRadioCurv * (1 + (A2))) + A3
        If (sHemisferio = "S") Then
            nYY = nYY + 10000000.0#
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------------------------------
    ' ***Conversion de UTM A Grados-Minutos-Segundos*** *
    '-----------------------------------------------------------------------------------------------------------------------------

    Public Sub Utm2Grados(nXX As Double, nYY As Double, nHuso As Integer, sHemisferio As String, ByRef nLong As Double, ByRef nLati As Double)
        'NOTES:
        'Conversion de UTM A Grados-Minutos-Segundos-Etc
        'Inputs in metres
        'Outputs grados like: 33,432 (decimales)
        'Usage( example): Call Utm2Grados(XX, YY, 15, "N", Long, Lat)
        '-------------------------------------------------------------------------

        Dim nPhi1 As Double, nM1 As Double, nC1 As Double, nT1 As Double, nRadioCurv As Double
        Dim nD As Double, nM2 As Double, nP2 As Double, nJ2 As Double, nJ4 As Double, nJ6 As Double
        Dim nDeltaLong As Double

        Dim nHuso_ As Integer
        Dim nPrimeraParte As Double
        Dim nPhi2 As Double
        Dim nArgPrimeraParte As Double, nArgSegundaParte As Double, nArgTotal As Double
        Dim nDeltaLong1 As Double

        ' Despite its name, nHuso_ holds the central meridian in degrees, e.g. zone 30 → −3.
        nHuso_ = 6 * nHuso - 183

        If (sHemisferio = "S") Then
            nYY = (nYY - 10000000.0#)
        End If

        'Convert UTM coord to UTM dec degrees


        nPhi1 = nYY / (6363651.2449104#)
        ' 6363651.2449104 = 6366197.724*0.9996
        nRadioCurv = (nRadioPolar / (Math.Pow(1 + (nEPrima2 * Math.Pow(Math.Cos(nPhi1), 2)), 0.5))) * 0.9996
        ' Later terms are evaluated at nPhi1, the first latitude estimate in radians. For example,
        ' 1,000,000 m of northing gives 0.157 rad (about 9.0°).
        nM1 = ((nXX) - 500000.0#) / (nRadioCurv)
        nC1 = Math.Sin(2 * nPhi1)
        nT1 = nC1 * Math.Pow(Math.Cos(nPhi1), 2)
        ' nD is reassigned further down for a different term. The meridian terms that read it must
        ' stay before that point.
        nD = nPhi1 + (nC1 / 2)
        nM2 = ((3 * nD) + nT1) / 4
        nP2 = ((5 * nM2) + (nT1 * Math.Pow(Math.Cos(nPhi1), 2))) / 3
        nJ2 = (3 / 4) * nEPrima2
        nJ4 = (5 / 3) * Math.Pow(nJ2, 2)
        nJ6 = (35 / 27) * Math.Pow(nJ2, 3)
        ' Meridian arc at nPhi1, using the same series as Grados2Utm. nPhi2 is the remaining
        ' northing in radius units.
        nM1 = 0.9996 * nRadioPolar * (nPhi1 - (nJ2 * nD) + (nJ4 * nM2) - (nJ6 * nP2))
        nPhi2 = (nYY - nM1) / (nRadioCurv)
        nD = nEPrima2 * Math.Pow((nXX - 500000.0#) / (nRadioCurv), 2) / 2 * Math.Pow(Math.Cos(nPhi1), 2)
        nArgPrimeraParte = (nXX - 500000.0#) / (nRadioCurv) * (1 - (nD / 3))
        nArgSegundaParte = nPhi2 * (1 - (nD)) + nPhi1
        ' Hyperbolic sine written out with Math.Exp.
        nPrimeraParte = (Math.Exp(nArgPrimeraParte) - Math.Exp(-nArgPrimeraParte)) / 2
        ' Longitude offset from the central meridian in radians. It is converted to degrees and
        ' added to nHuso_.
        nDeltaLong = Math.Atan(nPrimeraParte / Math.Cos(nArgSegundaParte))
        nArgTotal = Math.Atan(Math.Cos(nDeltaLong) * Math.Tan(nArgSegundaParte))

        'Convert final Long to Radians & degress min secs
        nLong = (nDeltaLong / nPi * 180.0#) + nHuso_
        nDeltaLong1 = nLong * nPi / 180.0#




        'Convert final Lat to Radians & degress min secs
        nLati = nPhi1 + (1 + nEPrima2 * Math.Pow(Math.Cos(nPhi1), 2) - 3 / 2 * nEPrima2 * Math.Sin(nPhi1) * Math.Cos(nPhi1) * (nArgTotal - nPhi1)) * (nArgTotal - nPhi1)
        ' Latitude is built in radians from nPhi1 plus a correction on (nArgTotal − nPhi1), then
        ' converted to degrees here.
        nLati = (nLati / nPi * 180.0#)


    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------------------------------
    ' ***DISTANCIA ENTRE 2 PUNTOS CON LATITUDES Y LONGITUDES*** *
    '-----------------------------------------------------------------------------------------------------------------------------
    Public Function distance(ByVal lat1 As Double, ByVal lon1 As Double, ByVal lat2 As Double, ByVal lon2 As Double, ByVal unit As Char) As Double
        '' Esta función toma como parámetros las latitudes y longitudes de los dos puntos (lat1, lon1), (lat2, lon2) 
        '' y unit, el sistema de medida  
        '' <unit> = 'M' por millas  
        '' <unit> = 'K' por kilómetros  
        '' <unit> = 'N' por millas náuticas 
        Dim theta As Double
        Dim dist As Double
        theta = lon1 - lon2

        ' Spherical law of cosines on degree inputs. This gives the cosine of the central angle
        ' between the points. Rounding can take it just past 1 for equal points (or past -1 for
        ' opposite ones), so it is held within -1 to 1 before the arc cosine.
        dist = Math.Sin(deg2rad(lat1)) * Math.Sin(deg2rad(lat2)) + Math.Cos(deg2rad(lat1)) * Math.Cos(deg2rad(lat2)) * Math.Cos(deg2rad(theta))

        dist = Math.Acos(fMax(-1.0#, fMin(dist, 1.0#)))

        dist = rad2deg(dist)


        ' One degree of arc is 60 nautical miles at 1.1515 statute miles each, so the value is now
        ' in statute miles: 1° gives 69.09.
        dist = dist * 60 * 1.1515

        ' The match is case-sensitive, and any code other than K or N keeps statute miles. For 1°,
        ' K gives 111.19 and N gives 60.00.
        Select Case unit.ToString
            Case "M"


            Case "K"
                dist = dist * 1.609344
            Case "N"
                dist = dist * 0.8684
        End Select

        Return (dist)

    End Function
    '' Esta función limita la coordenada X UTM al rango 100000 - 999999.  
    Public Shared Function restriccionX_UTM(nValor As Double) As Double
        restriccionX_UTM = fMax(1.0E+05, fMin(nValor, 999999.0#))
    End Function
    '' Esta función limita la coordenada Y UTM al rango 0 - 9999999.  
    Public Shared Function restriccionY_UTM(nValor As Double) As Double
        restriccionY_UTM = fMax(0.0#, fMin(nValor, 9999999.0#))
    End Function
End Class
