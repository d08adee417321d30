Imports System.Math
Imports funGene

Public Module funHidro

    ' Para hacer el cambio de coordendenas
    Private miCambioCoor As New funGene.clsCoordena(9)

    Public Function pasaUTMaGEO(sTxt1 As String, sTxt2 As String, sTxt3 As String) As String
        Dim sRet As String = ""

        Try
            If sTxt1 <> "" And sTxt2 <> "" And sTxt3 <> "" Then
                ' Any empty or non-numeric argument skips the conversion, so the result stays "".
                If IsNumeric(sTxt1) And IsNumeric(sTxt2) And IsNumeric(sTxt3) Then
                    sRet = pasaUTMaGEO(sTxt1.ToNumber,
                                       sTxt2.ToNumber,
                                       CInt(sTxt3.ToNumber),
                                       "N")
                End If
            End If

        Catch ex As Exception
            sRet = ""
        End Try

        Return sRet
    End Function

    Public Function pasaUTMaGEO(nValX As Double, nValY As Double, nHuso As Integer, Optional sHemisferio As String = "N") As String
        Dim sRet As String = ""
        Dim nLat As Double, nLon As Double
        Dim grado As Integer, minuto As Integer
        Dim segundo As Single, sSigno As String

        sSigno = ""

        Try
            ' Before conversion, X is bounded to 100000 to 999999 and Y to 1000000 to 9999999
            ' through fMax and fMin.
            nValX = fMax(100000.0, fMin(nValX, 999999.0))
            nValY = fMax(1000000.0, fMin(nValY, 9999999.0))

            miCambioCoor.Utm2Grados(nValX, nValY, nHuso, sHemisferio.ToUpper, nLon, nLat)
            GradoMinutoSegundo(nLon, sSigno, grado, minuto, segundo, 0)
            ' Seconds use Math.Round's default to-even rounding, so 29.5 becomes 30 and 30.5 also
            ' becomes 30. A "-" sign selects W, otherwise E.
            sRet = grado.ToString & "º" &
                minuto.ToString & "'" &
                Round(CDbl(segundo)).ToString & If(sSigno = "-", " W ", " E ")
            GradoMinutoSegundo(nLat, sSigno, grado, minuto, segundo, 0)
            sRet = sRet & grado.ToString & "º" &
                minuto.ToString & "'" &
                Round(CDbl(segundo)).ToString & If(sSigno = "-", " S ", " N ")

        Catch ex As Exception
            sRet = ""
        End Try

        Return sRet

    End Function

End Module
