' Reads tariff prices through leeArchiTarifas and loads them into a clsTarifas collection.
' cargaTarifas runs first and fills three module-level arrays from TarTotalBaja, TarTotalAlta and
' TarTotalReactiva. It picks one of two index layouts, depending on the count the reader returns.
' cargaTarifasPre_v400 then copies those arrays into the numbered tariff slots, writes each one
' back with sustituyeTarifa, and reports success when the count is positive. The arrays are shared
' state between the two functions, so cargaTarifas must run before any copy.
Imports funGene

Public Module funTarifasPre_400
    ''' <summary>
    ''' Rows are tariff rows 1 to 7 and columns are periods 1 to 6; row 0 and column 0 are never
    ''' used. Each successful load reallocates the array with ReDim, which zeroes every cell before
    ''' it is filled.
    ''' </summary>
    Dim P5_2(,) As Single     ' Term fij potenc  €/kW y año # tipos por num periodo
    ''' <summary>
    ''' Same shape and indexing as P5_2, holding the energy price per tariff row and period.
    ''' </summary>
    Dim P6_2(,) As Single     ' Energia          €/kW por periodos #tipos por num periodo

    ''' <summary>
    ''' Only entries 1 to 4 are used; the copy into each tariff stores them in reverse order.
    ''' </summary>
    Dim PREA_2(4) As Single

    ''' <summary>
    ''' Returns True when the reader reports at least one tariff. When the count is zero the
    ''' function returns False and leaves esasTarifas unchanged.
    ''' </summary>
    Friend Function cargaTarifasPre_v400(ByRef esasTarifas As clsTarifas) As Boolean

        Dim numTar As Integer = cargaTarifas(esasTarifas.Archivo)

        If numTar > 0 Then
            esasTarifas.IDE = 1
            ' The name gets the tariff count in parentheses, so a count of 5 gives the constant
            ' followed by " (5)".
            esasTarifas.Nombre = APLI_IXSAVEL_TARIFA & " (" & numTar.ToString & ")"
            esasTarifas.FechaCreacion = dameLaFecha(esasTarifas.Archivo.NombreCompleto)
            ' CSng raises an InvalidCastException if this text is not numeric, so a malformed
            ' value ends the load here.
            esasTarifas.Impuesto = CSng(aTextoAuxi(0))
            esasTarifas.Observaciones = aTextoAuxi(5)
            ' This runs before the copies below, so every cost cell those copies write ends up
            ' holding the loaded value, whatever this call set.
            cargaValoresDefecto(esasTarifas)

            Dim esTarifa As clsTarifa
            Dim i As Integer

            ' Slot 0 takes row 1 and has a single period. Each of the 12 months receives the same
            ' value.
            esTarifa = esasTarifas.LasTarifas(0)
            For i = 1 To 12
                esTarifa.aCostPot(i, 1) = P5_2(1, 1)
            Next
            For i = 1 To 12
                esTarifa.aCostEne(i, 1) = P6_2(1, 1)
            Next
            For i = 1 To 4
                ' The reverse index maps i=1 to PREA_2(4), i=2 to 3, i=3 to 2 and i=4 to 1. The
                ' same mapping is repeated for every slot.
                esTarifa.aCostRea(i).nDatoS = PREA_2(4 - i + 1)
            Next
            ' The edited tariff is stored back under the same index it was read from.
            esasTarifas.sustituyeTarifa(0, esTarifa)

            ' Slot 1 takes row 2, with one power period and two energy periods.
            esTarifa = esasTarifas.LasTarifas(1)
            For i = 1 To 12
                esTarifa.aCostPot(i, 1) = P5_2(2, 1)
            Next
            For i = 1 To 12
                esTarifa.aCostEne(i, 1) = P6_2(2, 1)
                esTarifa.aCostEne(i, 2) = P6_2(2, 2)
            Next
            For i = 1 To 4
                esTarifa.aCostRea(i).nDatoS = PREA_2(4 - i + 1)
            Next
            esasTarifas.sustituyeTarifa(1, esTarifa)

            ' Slot 3 takes row 3. Slot 2 is skipped, and so is slot 5 further down.
            esTarifa = esasTarifas.LasTarifas(3)
            For i = 1 To 12
                esTarifa.aCostPot(i, 1) = P5_2(3, 1)
            Next
            For i = 1 To 12
                esTarifa.aCostEne(i, 1) = P6_2(3, 1)
            Next
            For i = 1 To 4
                esTarifa.aCostRea(i).nDatoS = PREA_2(4 - i + 1)
            Next
            esasTarifas.sustituyeTarifa(3, esTarifa)

            ' Slot 4 takes row 4, with one power period and two energy periods.
            esTarifa = esasTarifas.LasTarifas(4)
            For i = 1 To 12
                esTarifa.aCostPot(i, 1) = P5_2(4, 1)
            Next
            For i = 1 To 12
                esTarifa.aCostEne(i, 1) = P6_2(4, 1)
                esTarifa.aCostEne(i, 2) = P6_2(4, 2)
            Next
            For i = 1 To 4
                esTarifa.aCostRea(i).nDatoS = PREA_2(4 - i + 1)
            Next
            esasTarifas.sustituyeTarifa(4, esTarifa)

            ' Slot 6 takes row 5, with three periods for both power and energy.
            esTarifa = esasTarifas.LasTarifas(6)
            For i = 1 To 12
                esTarifa.aCostPot(i, 1) = P5_2(5, 1)
                esTarifa.aCostPot(i, 2) = P5_2(5, 2)
                esTarifa.aCostPot(i, 3) = P5_2(5, 3)
            Next
            For i = 1 To 12
                esTarifa.aCostEne(i, 1) = P6_2(5, 1)
                esTarifa.aCostEne(i, 2) = P6_2(5, 2)
                esTarifa.aCostEne(i, 3) = P6_2(5, 3)
            Next
            For i = 1 To 4
                esTarifa.aCostRea(i).nDatoS = PREA_2(4 - i + 1)
            Next
            esasTarifas.sustituyeTarifa(6, esTarifa)

            ' Slot 7 takes row 6, with three periods for both power and energy.
            esTarifa = esasTarifas.LasTarifas(7)
            For i = 1 To 12
                esTarifa.aCostPot(i, 1) = P5_2(6, 1)
                esTarifa.aCostPot(i, 2) = P5_2(6, 2)
                esTarifa.aCostPot(i, 3) = P5_2(6, 3)
            Next
            For i = 1 To 12
                esTarifa.aCostEne(i, 1) = P6_2(6, 1)
                esTarifa.aCostEne(i, 2) = P6_2(6, 2)
                esTarifa.aCostEne(i, 3) = P6_2(6, 3)
            Next
            For i = 1 To 4
                esTarifa.aCostRea(i).nDatoS = PREA_2(4 - i + 1)
            Next
            esasTarifas.sustituyeTarifa(7, esTarifa)

            ' Slot 8 takes row 7, which fills all six periods for power and energy.
            esTarifa = esasTarifas.LasTarifas(8)
            For i = 1 To 12
                esTarifa.aCostPot(i, 1) = P5_2(7, 1)
                esTarifa.aCostPot(i, 2) = P5_2(7, 2)
                esTarifa.aCostPot(i, 3) = P5_2(7, 3)
                esTarifa.aCostPot(i, 4) = P5_2(7, 4)
                esTarifa.aCostPot(i, 5) = P5_2(7, 5)
                esTarifa.aCostPot(i, 6) = P5_2(7, 6)
            Next
            For i = 1 To 12
                esTarifa.aCostEne(i, 1) = P6_2(7, 1)
                esTarifa.aCostEne(i, 2) = P6_2(7, 2)
                esTarifa.aCostEne(i, 3) = P6_2(7, 3)
                esTarifa.aCostEne(i, 4) = P6_2(7, 4)
                esTarifa.aCostEne(i, 5) = P6_2(7, 5)
                esTarifa.aCostEne(i, 6) = P6_2(7, 6)
            Next
            For i = 1 To 4
                esTarifa.aCostRea(i).nDatoS = PREA_2(4 - i + 1)
            Next
            esasTarifas.sustituyeTarifa(8, esTarifa)

        End If
        ' A positive count is the only success signal the caller gets.
        Return numTar > 0
    End Function

    ''' <summary>
    ''' Fills P5_2, P6_2 and PREA_2 from the tables the reader loads, and returns the tariff count.
    ''' </summary>
    Private Function cargaTarifas(ByVal oDirDatos As clsArchivo) As Integer
        Dim numTar As Integer = leeArchiTarifas(oDirDatos)

        ' On zero the arrays keep whatever an earlier call left in them. The caller then skips the
        ' copy, so those old values are not used.
        If numTar = 0 Then Return 0
        ' A count of at least &H140 selects the interleaved layout. Otherwise the block layout in
        ' the Else branch is used.
        If numTar >= &H140 Then

            'Peajes con nuevas tarifas. 

            ReDim P5_2(7, 6)   ' Term fij potenc  €/kW y año # tipos por num periodo

            ' In this layout each power price sits at an even index and its energy price at the
            ' next odd index. For example, row 2 takes power from Baja 2 and energy from Baja 3,
            ' and its second energy period from Baja 11.
            P5_2(1, 1) = CSng(TarTotalBaja(0).ToNumber)
            P5_2(2, 1) = CSng(TarTotalBaja(2).ToNumber)
            ' This cell is already zero after the ReDim, and the copy for slot 1 reads only column
            ' 1 of power.
            P5_2(2, 2) = 0
            P5_2(3, 1) = CSng(TarTotalBaja(4).ToNumber)
            P5_2(4, 1) = CSng(TarTotalBaja(6).ToNumber)
            P5_2(4, 2) = 0
            P5_2(5, 1) = CSng(TarTotalBaja(8).ToNumber)
            P5_2(5, 2) = CSng(TarTotalBaja(14).ToNumber)
            P5_2(5, 3) = CSng(TarTotalBaja(16).ToNumber)
            P5_2(6, 1) = CSng(TarTotalAlta(0).ToNumber)
            P5_2(6, 2) = CSng(TarTotalAlta(4).ToNumber)
            P5_2(6, 3) = CSng(TarTotalAlta(8).ToNumber)
            P5_2(7, 1) = CSng(TarTotalAlta(2).ToNumber)
            P5_2(7, 2) = CSng(TarTotalAlta(6).ToNumber)
            P5_2(7, 3) = CSng(TarTotalAlta(10).ToNumber)
            P5_2(7, 4) = CSng(TarTotalAlta(12).ToNumber)
            P5_2(7, 5) = CSng(TarTotalAlta(14).ToNumber)
            P5_2(7, 6) = CSng(TarTotalAlta(16).ToNumber)

            ReDim P6_2(7, 6)   ' Energia          €/kW por periodos #tipos por num periodo

            P6_2(1, 1) = CSng(TarTotalBaja(1).ToNumber)
            P6_2(2, 1) = CSng(TarTotalBaja(3).ToNumber)
            P6_2(2, 2) = CSng(TarTotalBaja(11).ToNumber)
            P6_2(3, 1) = CSng(TarTotalBaja(5).ToNumber)
            P6_2(4, 1) = CSng(TarTotalBaja(7).ToNumber)
            P6_2(4, 2) = CSng(TarTotalBaja(13).ToNumber)
            P6_2(5, 1) = CSng(TarTotalBaja(9).ToNumber)
            P6_2(5, 2) = CSng(TarTotalBaja(15).ToNumber)
            P6_2(5, 3) = CSng(TarTotalBaja(17).ToNumber)
            P6_2(6, 1) = CSng(TarTotalAlta(1).ToNumber)
            P6_2(6, 2) = CSng(TarTotalAlta(5).ToNumber)
            P6_2(6, 3) = CSng(TarTotalAlta(9).ToNumber)
            P6_2(7, 1) = CSng(TarTotalAlta(3).ToNumber)
            P6_2(7, 2) = CSng(TarTotalAlta(7).ToNumber)
            P6_2(7, 3) = CSng(TarTotalAlta(11).ToNumber)
            P6_2(7, 4) = CSng(TarTotalAlta(13).ToNumber)
            P6_2(7, 5) = CSng(TarTotalAlta(15).ToNumber)
            P6_2(7, 6) = CSng(TarTotalAlta(17).ToNumber)

            ' Both branches fill PREA_2 identically, from TarTotalReactiva entries 0 to 3.
            PREA_2(1) = CSng(TarTotalReactiva(0).ToNumber) ' Peajes para Activa Verano
            PREA_2(2) = CSng(TarTotalReactiva(1).ToNumber) ' Peajes para Reactiva Verano
            PREA_2(3) = CSng(TarTotalReactiva(2).ToNumber) ' Peajes para Activa Invierno
            PREA_2(4) = CSng(TarTotalReactiva(3).ToNumber) ' Peajes para Reactiva Invierno
        Else
            'Peajes con nuevas tarifas. 

            ReDim P5_2(7, 6)   ' Term fij potenc  €/kW y año # tipos por num periodo

            ' In this layout prices are stored in consecutive blocks. Rows 3 and 4 are never
            ' assigned, so they stay zero from the ReDim and slots 3 and 4 receive zero costs.
            P5_2(1, 1) = CSng(TarTotalBaja(0).ToNumber)
            P5_2(2, 1) = CSng(TarTotalBaja(2).ToNumber)
            P5_2(2, 2) = CSng(TarTotalBaja(3).ToNumber)

            P5_2(5, 1) = CSng(TarTotalBaja(6).ToNumber)
            P5_2(5, 2) = CSng(TarTotalBaja(7).ToNumber)
            P5_2(5, 3) = CSng(TarTotalBaja(8).ToNumber)
            ' For Alta, row 6 takes power from 0 to 2 and energy from 3 to 5. Row 7 takes power
            ' from 6 to 11 and energy from 12 to 17.
            P5_2(6, 1) = CSng(TarTotalAlta(0).ToNumber)
            P5_2(6, 2) = CSng(TarTotalAlta(1).ToNumber)
            P5_2(6, 3) = CSng(TarTotalAlta(2).ToNumber)
            P5_2(7, 1) = CSng(TarTotalAlta(6).ToNumber)
            P5_2(7, 2) = CSng(TarTotalAlta(7).ToNumber)
            P5_2(7, 3) = CSng(TarTotalAlta(8).ToNumber)
            P5_2(7, 4) = CSng(TarTotalAlta(9).ToNumber)
            P5_2(7, 5) = CSng(TarTotalAlta(10).ToNumber)
            P5_2(7, 6) = CSng(TarTotalAlta(11).ToNumber)

            ReDim P6_2(7, 6)   ' Energia          €/kW por periodos #tipos por num periodo

            P6_2(1, 1) = CSng(TarTotalBaja(1).ToNumber)
            P6_2(2, 1) = CSng(TarTotalBaja(4).ToNumber)
            P6_2(2, 2) = CSng(TarTotalBaja(5).ToNumber)

            ' For Baja, row 5 takes power from 6 to 8 and energy from 9 to 11.
            P6_2(5, 1) = CSng(TarTotalBaja(9).ToNumber)
            P6_2(5, 2) = CSng(TarTotalBaja(10).ToNumber)
            P6_2(5, 3) = CSng(TarTotalBaja(11).ToNumber)
            P6_2(6, 1) = CSng(TarTotalAlta(3).ToNumber)
            P6_2(6, 2) = CSng(TarTotalAlta(4).ToNumber)
            P6_2(6, 3) = CSng(TarTotalAlta(5).ToNumber)
            P6_2(7, 1) = CSng(TarTotalAlta(12).ToNumber)
            P6_2(7, 2) = CSng(TarTotalAlta(13).ToNumber)
            P6_2(7, 3) = CSng(TarTotalAlta(14).ToNumber)
            P6_2(7, 4) = CSng(TarTotalAlta(15).ToNumber)
            P6_2(7, 5) = CSng(TarTotalAlta(16).ToNumber)
            P6_2(7, 6) = CSng(TarTotalAlta(17).ToNumber)

            PREA_2(1) = CSng(TarTotalReactiva(0).ToNumber) ' Peajes para Activa Verano
            PREA_2(2) = CSng(TarTotalReactiva(1).ToNumber) ' Peajes para Reactiva Verano
            PREA_2(3) = CSng(TarTotalReactiva(2).ToNumber) ' Peajes para Activa Invierno
            PREA_2(4) = CSng(TarTotalReactiva(3).ToNumber) ' Peajes para Reactiva Invierno
        End If
        ' The raw count is returned, and the caller tests it against zero.
        Return numTar
    End Function

End Module
