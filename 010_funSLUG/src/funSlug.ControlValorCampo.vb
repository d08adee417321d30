' Validates a value typed into a form field: the form and variable numbers pick a per-field rule,
' and the text is parsed, bounded to that field's range and returned reformatted. Integer fields
' are clamped and printed plainly, real fields go through fFormatoLimitado, and three fields
' become zero-padded codes. An empty input, or a field with no rule, comes back unchanged.
Imports funGene
Imports funHidro.funDeclaraSlug
Imports funGene.funGene
Imports funGene.funDeclara

Partial Module funSlug

    Function controlValorCampo(ByVal nFormu As Integer, ByVal nVari As Integer, ByVal sValor As String) As String
        Dim nAnoActual As Integer
        Dim nIndi As Integer
        Dim nValor As Single
        Dim nEntero As Integer
        Dim sValorOut As String = sValor

        ' Combines both numbers into one key, form times 100 plus variable, so form 2 variable 20
        ' gives 220; the key stays unique only while nVari is below 100.
        nIndi = (nFormu * 100) + nVari
        nValor = ToNumber(sValor)
        ' The parsed number is bounded to the Integer range before CInt, because CInt throws on
        ' overflow; the same input gives both the real reading and this integer reading.
        nEntero = CInt(Math.Max(Integer.MinValue, Math.Min(Integer.MaxValue, ToNumber(sValor))))
        nAnoActual = Now.Year
        If sValor <> "" Then
            Select Case nIndi
                Case 1
                    ' Example: input 250 is reduced to 100, and input 3 is raised to 10.
                    sValorOut = fMax(10, fMin(nEntero, 100)).ToString

                Case 2
                    sValorOut = fFormatoLimitado(CSng(fMax(0.00001, fMin(nValor, 0.1))), 5, True)

                Case 3
                    sValorOut = fFormatoLimitado(CSng(fMax(0.00001, fMin(nValor, 0.1))), 5, True)

                Case 116
                    sValorOut = fMax(1, fMin(nEntero, 12)).ToString

                Case 117
                    ' Years are kept between 1980 and the current year, so a future year falls
                    ' back to the current one.
                    sValorOut = fMax(1980, fMin(nEntero, nAnoActual)).ToString

                Case 201
                    sValorOut = fFormatoLimitado(fMax(0, fMin(nValor, 1000)), 5, True) ' mm

                Case 202
                    sValorOut = fMax(-1000000, fMin(nEntero, 999999)).ToString

                Case 203
                    sValorOut = fMax(-1000000, fMin(nEntero, 9999999)).ToString

                Case 204
                    sValorOut = fFormatoLimitado(fMax(-2000, fMin(nValor, 10000)), 5, True) ' mm

                Case 205
                    sValorOut = fMax(1, fMin(nEntero, 60)).ToString ' segundos

                Case 206, 207, 208, 209
                    sValorOut = fMax(0, fMin(nEntero, 50000)).ToString ' mm

                Case 220  'String!
                    nEntero = fMax(0, fMin(nEntero, 9999))
                    ' Prefixing four zeros and keeping the last four characters pads to width 4:
                    ' 37 becomes "000037" and then "0037".
                    sValor = "0000" & nEntero.ToString
                    sValorOut = sValor.Substring(sValor.Length - 4, 4)

                Case 221  'String!
                    nEntero = fMax(0, fMin(nEntero, 9))
                    sValor = "0" & nEntero.ToString
                    ' Same padding at width 1, which leaves the single clamped digit: 7 gives
                    ' "07", then "7".
                    sValorOut = sValor.Substring(sValor.Length - 1, 1)

                Case 222  'String!
                    nEntero = fMax(0, fMin(nEntero, 9999))
                    sValor = "0000" & nEntero.ToString
                    sValorOut = sValor.Substring(sValor.Length - 4, 4)

                Case 314, 325, 402
                    sValorOut = fFormatoLimitado(fMax(0.001F, fMin(nValor, 1000)), 5, True) ' en metros

                Case 315, 316
                    sValorOut = fFormatoLimitado(fMax(0, fMin(nValor, 1000)), 5, True) ' mm

                Case 317, 318
                    sValorOut = fFormatoLimitado(fMax(0.01F, fMin(nValor, 1000)), 5, True) 'milisiemens

                Case 319, 324, 507, 711
                    sValorOut = fFormatoLimitado(fMax(0.1F, fMin(nValor, 1000)), 5, True) ' en unidades de acidez

                Case 322
                    sValorOut = fFormatoLimitado(fMax(0.000001F, fMin(nValor, 100)), 4, True) 'UNIDADES

                Case 323
                    sValorOut = fFormatoLimitado(fMax(-1000, fMin(nValor, 1000)), 5, True) 'mm (es relativo al TMAX, puede ser + o -)

                Case 401  'String!
                    sValorOut = fMax(0, fMin(nEntero, 10000)).ToString

                Case 501, 700 'las conductividades
                    ' The lower bound keeps these conductivities strictly positive, and 6 is
                    ' passed to fFormatoLimitado here instead of the 5 used by most fields.
                    sValorOut = fFormatoLimitado(fMax(0.00000000000001F, fMin(nValor, 100)), 6, True)  'siemens/metro

                Case 502, 701
                    sValorOut = fFormatoLimitado(fMax(0.00000001F, fMin(nValor, 1)), 6, True)  'darcy

                Case 503, 710
                    sValorOut = fFormatoLimitado(fMax(0, fMin(nValor, 100)), 4, True)  '%

                Case 504
                    sValorOut = fFormatoLimitado(fMax(0.001F, fMin(nValor, 1000)), 4, True)  '%

                Case 506, 702
                    sValorOut = fFormatoLimitado(fMax(0, fMin(nValor, 5)), 5, True)  '%

                Case 508, 703
                    sValorOut = fFormatoLimitado(fMax(-5, fMin(nValor, 1000000)), 4, True)

                Case 801
                    sValorOut = fMax(60, fMin(nEntero, 1000000)).ToString  'segundos

                Case 802
                    sValorOut = fMax(10, fMin(nEntero, 1000)).ToString  'mm

            End Select
        End If
        ' Returns the original text when sValor is empty or when no case matches nIndi.
        Return sValorOut
    End Function
End Module
