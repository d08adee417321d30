' Provides the module-level helpers that the rest of the program calls. They cover these areas: a
' holiday calendar and default electricity tariffs with their hourly period and reactive-energy
' tables, and an interactive database connection that is checked against a table-based version
' number. They also include text formatting, pump head and efficiency curve fitting with chart
' building, import of a station telemetry XML export, and sequential parsing of a '|'-separated
' tariff file into shared arrays. The curve code passes results through the curve's misVaris
' slots: the fitting routines write them and the series generators read them back straight after
' calling the fit. The tariff reader must consume fields in exactly the order the version branches
' dictate.
Imports System.Math
Imports funGene.funCadenas
Imports funGene.funMates
Imports funGene.funExtensiones
Imports funTrasero

Public Module belroNor

    ''' <summary>
    ''' RTF prologue that opens the document group and declares a font table and a four-entry colour
    ''' table, so body text can select colours \cf1 to \cf4. The opening brace stays unbalanced
    ''' until FIN_RTF is appended after the body.
    ''' </summary>
    Friend Const INI_RTF As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;}"
    Friend Const FIN_RTF As String = "}"

    ''' <summary>
    ''' Rebuilds esasTarifas.DiasFestivos as a per-day flag array for the tariff's year, with
    ''' weekends and listed holidays set to True. It also rewrites aFestivos so every holiday
    ''' carries that year. Index is the day of the year (1-based); index 0 is never set.
    ''' </summary>
    Public Function cambiaFestivos(ByVal esasTarifas As clsTarifas) As Boolean
        Dim nAño As Integer = esasTarifas.Año
        Dim elDia As Date = New Date(nAño, 1, 1)
        Dim elDiaA As Date
        Dim aFesOrigi As List(Of Date)
        Dim nDays As Integer
        Dim bDiasFestivos() As Boolean
        ' With 366 days in a leap year the array gets indices 0..366, so DayOfYear can index it
        ' directly.
        nDays = If(DateTime.IsLeapYear(nAño), 366, 365)
        ReDim bDiasFestivos(nDays)
        For i As Integer = 1 To nDays
            elDiaA = elDia.AddDays(i - 1)
            ' Day i maps to 1 January plus i-1 days, so the flag at index i matches that date's
            ' DayOfYear.
            If (elDiaA.DayOfWeek = DayOfWeek.Saturday) Or _
                  (elDiaA.DayOfWeek = DayOfWeek.Sunday) Then
                bDiasFestivos(i) = True
            End If
        Next i

        aFesOrigi = New List(Of Date)
        Dim elDiaF As Date
        ' Only month and day are taken from each stored holiday and moved into nAño. A date that
        ' does not exist in that year, such as 29 February in a non-leap year, throws in the Date
        ' constructor. It is silently skipped, so it disappears from aFestivos as well.
        For Each elDiaF In esasTarifas.aFestivos
            Try
                elDiaA = New Date(nAño, elDiaF.Month, elDiaF.Day)
                aFesOrigi.Add(elDiaA)
                ' A holiday that falls on a weekend just sets an already True flag. Duplicate
                ' holidays are kept in the list, but their flag is only set once.
                bDiasFestivos(elDiaA.DayOfYear) = True
            Catch ex As Exception
            End Try
        Next

        ' The target gets the same upper bound as the local array so that Array.Copy can copy all
        ' Length elements, index 0 included.
        ReDim esasTarifas.DiasFestivos(bDiasFestivos.GetUpperBound(0))
        Array.Copy(bDiasFestivos, esasTarifas.DiasFestivos, bDiasFestivos.Length)
        ' The list is replaced only after the loop has finished, because the loop above enumerates
        ' aFestivos itself.
        esasTarifas.aFestivos.Clear()
        For Each elDiaF In aFesOrigi
            esasTarifas.aFestivos.Add(elDiaF)
        Next

        ' There is no failing path; the result is always True.
        Return True
    End Function

    ''' <summary>
    ''' Clears the collection and adds nine default tariffs, IDE 1 to 9. Each tariff receives
    ''' identical prices for all 12 months, filled only for periods 1..numPer, with every other cell
    ''' left at zero.
    ''' </summary>
    Public Sub cargaValoresDefecto(ByRef esasTarifas As clsTarifas)
        esasTarifas.LasTarifas.Clear()
        Dim laTarifa As clsTarifa

        ' Each tariff is built fully, including the period and reactive tables, before addTarifa.
        ' numPer, bEstacion and bFestivos must be set before cargaPeriodosDefecto, because that
        ' routine reads them to choose the hour pattern.
        laTarifa = New clsTarifa(esasTarifas)
        With laTarifa
            .IDE = 1
            .Nombre = "2.0A"
            .nTensionMin = 0
            .nTensionMax = 1
            .nPotenciaMin = 0
            .nPotenciaMax = 10
            .numPer = 1
            .bPotPorPer = False
            .bReactiva = False
            .bFestivos = False
            .bEstacion = False
            ' Cost arrays are (month 1..12, period 1..6); row 0 and column 0 are never used.
            ReDim .aCostPot(12, 6)
            For i As Integer = 1 To 12
                .aCostPot(i, 1) = 38.043426
            Next
            ReDim .aCostEne(12, 6)
            For i As Integer = 1 To 12
                .aCostEne(i, 1) = 0.044027
            Next
            ' With numPer = 1 this falls into Case Else, so aPer stays all zeros for this tariff.
            cargaPeriodosDefecto(laTarifa)
            cargaReactivaDefecto(laTarifa)
        End With
        esasTarifas.addTarifa(laTarifa)
        laTarifa = Nothing

        laTarifa = New clsTarifa(esasTarifas)
        With laTarifa
            .IDE = 2
            .Nombre = "2.0DHA"
            .nTensionMin = 0
            .nTensionMax = 1
            .nPotenciaMin = 0
            .nPotenciaMax = 10
            .numPer = 2
            .bPotPorPer = False
            .bReactiva = False
            .bFestivos = False
            .bEstacion = False
            ReDim .aCostPot(12, 6)
            For i As Integer = 1 To 12
                .aCostPot(i, 1) = 38.043426
            Next
            ReDim .aCostEne(12, 6)
            For i As Integer = 1 To 12
                .aCostEne(i, 1) = 0.062012
                .aCostEne(i, 2) = 0.002215
            Next
            cargaPeriodosDefecto(laTarifa)
            cargaReactivaDefecto(laTarifa)
        End With
        esasTarifas.addTarifa(laTarifa)
        laTarifa = Nothing

        laTarifa = New clsTarifa(esasTarifas)
        With laTarifa
            .IDE = 3
            .Nombre = "2.0DHS"
            .nTensionMin = 0
            .nTensionMax = 1
            .nPotenciaMin = 0
            .nPotenciaMax = 10
            .numPer = 3
            .bPotPorPer = False
            .bReactiva = False
            .bFestivos = False
            .bEstacion = False
            ReDim .aCostPot(12, 6)
            For i As Integer = 1 To 12
                .aCostPot(i, 1) = 38.043426
            Next
            ReDim .aCostEne(12, 6)
            For i As Integer = 1 To 12
                .aCostEne(i, 1) = 0.062012
                .aCostEne(i, 2) = 0.002879
                .aCostEne(i, 3) = 0.000886
            Next
            cargaPeriodosDefecto(laTarifa)
            cargaReactivaDefecto(laTarifa)
        End With
        esasTarifas.addTarifa(laTarifa)
        laTarifa = Nothing

        laTarifa = New clsTarifa(esasTarifas)
        With laTarifa
            .IDE = 4
            .Nombre = "2.1A"
            .nTensionMin = 0
            .nTensionMax = 1
            .nPotenciaMin = 10
            .nPotenciaMax = 15
            .numPer = 1
            .bPotPorPer = False
            .bReactiva = False
            .bFestivos = False
            .bEstacion = False
            ReDim .aCostPot(12, 6)
            For i As Integer = 1 To 12
                .aCostPot(i, 1) = 44.44471
            Next
            ReDim .aCostEne(12, 6)
            For i As Integer = 1 To 12
                .aCostEne(i, 1) = 0.05736
            Next
            cargaPeriodosDefecto(laTarifa)
            cargaReactivaDefecto(laTarifa)
        End With
        esasTarifas.addTarifa(laTarifa)
        laTarifa = Nothing

        laTarifa = New clsTarifa(esasTarifas)
        With laTarifa
            .IDE = 5
            .Nombre = "2.1DHA"
            .nTensionMin = 0
            .nTensionMax = 1
            .nPotenciaMin = 10
            .nPotenciaMax = 15
            .numPer = 2
            .bPotPorPer = False
            .bReactiva = False
            .bFestivos = False
            .bEstacion = False
            ReDim .aCostPot(12, 6)
            For i As Integer = 1 To 12
                .aCostPot(i, 1) = 44.44471
            Next
            ReDim .aCostEne(12, 6)
            For i As Integer = 1 To 12
                .aCostEne(i, 1) = 0.074568
                .aCostEne(i, 2) = 0.013192
            Next
            cargaPeriodosDefecto(laTarifa)
            cargaReactivaDefecto(laTarifa)
        End With
        esasTarifas.addTarifa(laTarifa)
        laTarifa = Nothing

        laTarifa = New clsTarifa(esasTarifas)
        With laTarifa
            .IDE = 6
            .Nombre = "2.1DHS"
            .nTensionMin = 0
            .nTensionMax = 1
            .nPotenciaMin = 10
            .nPotenciaMax = 15
            .numPer = 3
            .bPotPorPer = False
            .bReactiva = False
            .bFestivos = False
            .bEstacion = False
            ReDim .aCostPot(12, 6)
            For i As Integer = 1 To 12
                .aCostPot(i, 1) = 44.44471
            Next
            ReDim .aCostEne(12, 6)
            For i As Integer = 1 To 12
                .aCostEne(i, 1) = 0.074568
                .aCostEne(i, 2) = 0.017809
                .aCostEne(i, 3) = 0.006596
            Next
            cargaPeriodosDefecto(laTarifa)
            cargaReactivaDefecto(laTarifa)
        End With
        esasTarifas.addTarifa(laTarifa)
        laTarifa = Nothing

        laTarifa = New clsTarifa(esasTarifas)
        With laTarifa
            .IDE = 7
            .Nombre = "3.0A"
            .nTensionMin = 0
            .nTensionMax = 1
            .nPotenciaMin = 15
            .nPotenciaMax = 10000
            .numPer = 3
            ' This is the first default that bills power per period and uses reactive energy. With
            ' bEstacion True and bFestivos False it gets the seasonal three-period layout
            ' described in cargaPeriodosDefecto.
            .bPotPorPer = True
            .bReactiva = True
            .bFestivos = False
            .bEstacion = True
            ReDim .aCostPot(12, 6)
            For i As Integer = 1 To 12
                .aCostPot(i, 1) = 40.728885
                .aCostPot(i, 2) = 24.43733
                .aCostPot(i, 3) = 16.291555
            Next
            ReDim .aCostEne(12, 6)
            For i As Integer = 1 To 12
                .aCostEne(i, 1) = 0.018762
                .aCostEne(i, 2) = 0.012575
                .aCostEne(i, 3) = 0.00467
            Next
            cargaPeriodosDefecto(laTarifa)
            cargaReactivaDefecto(laTarifa)
        End With
        esasTarifas.addTarifa(laTarifa)
        laTarifa = Nothing

        laTarifa = New clsTarifa(esasTarifas)
        With laTarifa
            .IDE = 8
            .Nombre = "3.1A"
            .nTensionMin = 1
            .nTensionMax = 36
            .nPotenciaMin = 0
            .nPotenciaMax = 10000
            .numPer = 3
            .bPotPorPer = True
            .bReactiva = True
            ' This is the only default with both bEstacion and bFestivos set, which switches on
            ' the extra hour-11, hour-18 and hour-23 overrides in the three-period hour table.
            .bFestivos = True
            .bEstacion = True
            ReDim .aCostPot(12, 6)
            For i As Integer = 1 To 12
                .aCostPot(i, 1) = 59.173468
                .aCostPot(i, 2) = 36.490688
                .aCostPot(i, 3) = 8.367731
            Next
            ReDim .aCostEne(12, 6)
            For i As Integer = 1 To 12
                .aCostEne(i, 1) = 0.014335
                .aCostEne(i, 2) = 0.012754
                .aCostEne(i, 3) = 0.007805
            Next
            cargaPeriodosDefecto(laTarifa)
            cargaReactivaDefecto(laTarifa)
        End With
        esasTarifas.addTarifa(laTarifa)
        laTarifa = Nothing

        laTarifa = New clsTarifa(esasTarifas)
        With laTarifa
            .IDE = 9
            .Nombre = "6.1"
            .nTensionMin = 1
            .nTensionMax = 36
            .nPotenciaMin = 0
            .nPotenciaMax = 10000
            .numPer = 6
            .bPotPorPer = True
            .bReactiva = True
            .bFestivos = False
            .bEstacion = False
            ReDim .aCostPot(12, 6)
            For i As Integer = 1 To 12
                .aCostPot(i, 1) = 39.1399427
                .aCostPot(i, 2) = 19.586654
                .aCostPot(i, 3) = 14.334178
                .aCostPot(i, 4) = 14.334178
                .aCostPot(i, 5) = 14.334178
                .aCostPot(i, 6) = 6.540177
            Next
            ReDim .aCostEne(12, 6)
            For i As Integer = 1 To 12
                .aCostEne(i, 1) = 0.026674
                .aCostEne(i, 2) = 0.019921
                .aCostEne(i, 3) = 0.010615
                .aCostEne(i, 4) = 0.005283
                .aCostEne(i, 5) = 0.003411
                .aCostEne(i, 6) = 0.002137
            Next
            cargaPeriodosDefecto(laTarifa)
            cargaReactivaDefecto(laTarifa)
        End With
        esasTarifas.addTarifa(laTarifa)
        laTarifa = Nothing

    End Sub

    ''' <summary>
    ''' Fills aPer, four rows of 24 hourly slots, with period numbers according to numPer. For six
    ''' periods it also fills aTempo, one value per month. Any numPer other than 2, 3 or 6 gets an
    ''' all-zero table.
    ''' </summary>
    Public Sub cargaPeriodosDefecto(ByRef laTarifa As clsTarifa)
        With laTarifa
            Select Case .numPer
                ' Two periods affect only rows 1 and 2. Hours 1-12 and 24 are period 2 and hours
                ' 14-22 period 1. Hour 13 is 1 in row 1 but 2 in row 2, and hour 23 is the
                ' reverse. Rows 3 and 4 stay 0.
                Case 2
                    ReDim .aPer(4, 24)
                    For i As Integer = 1 To 12
                        .aPer(1, i) = 2
                        .aPer(2, i) = 2
                    Next
                    .aPer(1, 13) = 1
                    .aPer(2, 13) = 2
                    For i As Integer = 14 To 22
                        .aPer(1, i) = 1
                        .aPer(2, i) = 1
                    Next
                    .aPer(1, 23) = 2
                    .aPer(2, 23) = 1
                    .aPer(1, 24) = 2
                    .aPer(2, 24) = 2
                ' Three periods use bEstacion and bFestivos. Later assignments deliberately
                ' override earlier loops, so reordering these blocks changes the table. Rows 3 and
                ' 4 get a fixed pattern at the end.
                Case 3
                    ReDim .aPer(4, 24)
                    For i As Integer = 1 To 8
                        .aPer(1, i) = 3
                        .aPer(2, i) = 3
                    Next
                    ' Without bEstacion, hours 1 and 8 of row 1 move from period 3 up to period 2.
                    If Not .bEstacion Then
                        .aPer(1, 1) = 2
                        .aPer(1, 8) = 2
                    End If
                    For i As Integer = 9 To 11
                        .aPer(1, i) = 2
                        .aPer(2, i) = 2
                    Next
                    ' Only with both flags does hour 11 of row 2 become period 1, overriding the
                    ' loop just above.
                    If .bEstacion And .bFestivos Then
                        .aPer(2, 11) = 1
                    End If
                    For i As Integer = 12 To 13
                        .aPer(1, i) = 2
                        .aPer(2, i) = 1
                    Next
                    For i As Integer = 14 To 16
                        If .bEstacion Then
                            .aPer(1, i) = 2
                        Else
                            .aPer(1, i) = 1
                        End If
                        .aPer(2, i) = 1
                    Next
                    ' The loop above has just set hour 16 of row 2 to 1. Unless both flags are set
                    ' it is forced back to 2. Trace for 3.0A (bEstacion True, bFestivos False):
                    ' row 2 hours 12-15 are 1 and hour 16 is 2.
                    If .bEstacion And .bFestivos Then
                        .aPer(2, 16) = 1
                    Else
                        .aPer(2, 16) = 2
                    End If
                    ' Seasonal tables keep hour 17 of row 1 in period 2 and move hour 18 to 1 only
                    ' when holidays apply. Non-seasonal tables put both hours in period 1.
                    If .bEstacion Then
                        .aPer(1, 17) = 2
                        .aPer(1, 18) = If(.bFestivos, 1, 2)
                    Else
                        .aPer(1, 17) = 1
                        .aPer(1, 18) = 1
                    End If
                    .aPer(2, 17) = 2
                    .aPer(2, 18) = 2
                    For i As Integer = 19 To 22
                        .aPer(1, i) = 1
                        .aPer(2, i) = 2
                    Next
                    If .bEstacion Then
                        .aPer(1, 23) = If(.bFestivos, 1, 2)
                    Else
                        .aPer(1, 23) = 1
                    End If
                    .aPer(2, 23) = 2
                    .aPer(1, 24) = 2
                    .aPer(2, 24) = 2
                    ' Rows 3 and 4 are identical and independent of the flags: hours 1-18 are
                    ' period 3 and hours 19-24 are period 2.
                    For i As Integer = 1 To 18
                        .aPer(3, i) = 3
                        .aPer(4, i) = 3
                    Next
                    For i As Integer = 19 To 24
                        .aPer(3, i) = 2
                        .aPer(4, i) = 2
                    Next
                ' Six periods: rows 1 to 3 use period 6 for hours 1-8. From hour 9 on, row 1
                ' alternates between periods 1 and 2 while row 2 uses 3 and 4 in the same hours.
                ' Row 3 is 5 and row 4 is 6 throughout.
                Case 6
                    ReDim .aPer(4, 24)
                    For i As Integer = 1 To 8
                        .aPer(1, i) = 6
                        .aPer(2, i) = 6
                        .aPer(3, i) = 6
                    Next
                    .aPer(1, 9) = 2
                    .aPer(2, 9) = 4
                    .aPer(1, 10) = 2
                    .aPer(2, 10) = 4
                    For i As Integer = 11 To 14
                        .aPer(1, i) = 1
                        .aPer(2, i) = 3
                    Next
                    For i As Integer = 15 To 18
                        .aPer(1, i) = 2
                        .aPer(2, i) = 4
                    Next
                    For i As Integer = 19 To 22
                        .aPer(1, i) = 1
                        .aPer(2, i) = 3
                    Next
                    .aPer(1, 23) = 2
                    .aPer(2, 23) = 4
                    .aPer(1, 24) = 2
                    .aPer(2, 24) = 4
                    ' This loop starts at hour 9 so that row 3 keeps the period 6 set for hours
                    ' 1-8.
                    For i As Integer = 9 To 24
                        .aPer(3, i) = 5
                    Next
                    For i As Integer = 1 To 24
                        .aPer(4, i) = 6
                    Next
                Case Else
                    ReDim .aPer(4, 24)
            End Select

            ' aTempo is re-created for every tariff, so its months are zero except for six-period
            ' tariffs. Those get January-March 1, April-May 3, June-October 2 and
            ' November-December 1.
            ReDim .aTempo(12)
            If .numPer = 6 Then
                .aTempo(1) = 1
                .aTempo(2) = 1
                .aTempo(3) = 1
                .aTempo(4) = 3
                .aTempo(5) = 3
                .aTempo(6) = 2
                .aTempo(7) = 2
                .aTempo(8) = 2
                .aTempo(9) = 2
                .aTempo(10) = 2
                .aTempo(11) = 1
                .aTempo(12) = 1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Creates five reactive bands (indices 1..5, index 0 unused) over the range 0 to 1 with
    ''' contiguous limits. Each band's nHasta equals the next band's nDesde.
    ''' </summary>
    Public Sub cargaReactivaDefecto(ByRef laTarifa As clsTarifa)
        With laTarifa
            ReDim .aCostRea(5)
            .aCostRea(1).nDesde = 0.0
            .aCostRea(1).nHasta = 0.8
            .aCostRea(2).nDesde = 0.8
            .aCostRea(2).nHasta = 0.85
            .aCostRea(3).nDesde = 0.85
            .aCostRea(3).nHasta = 0.9
            .aCostRea(4).nDesde = 0.9
            .aCostRea(4).nHasta = 0.95
            .aCostRea(5).nDesde = 0.95
            .aCostRea(5).nHasta = 1.0

            ' Bands 1 to 4, from 0 up to 0.95, share the same nDatoS price; the last band, 0.95 to
            ' 1.0, is priced at zero.
            For i As Integer = 1 To 4
                .aCostRea(i).nDatoS = 0.041554
            Next
            .aCostRea(5).nDatoS = 0
        End With
    End Sub

#Region "Conexion BD"
    ''' <summary>
    ''' Tries the current connection first without forcing the dialog. After a failure it keeps
    ''' reopening the dialog until a valid connection is obtained or the user answers No.
    ''' </summary>
    Public Function conectaBD(ByRef miConexionBDA As funGene.clsConexBD) As Boolean
        'Damos conexión a BD Access central
        Dim bSigue As Boolean = conexionBDA(miConexionBDA, False, True)
        ' Every retry passes bEntrarSioSi = True, so the connection form is always shown again,
        ' even if a connection exists but was rejected by the version check.
        While Not bSigue
            bSigue = conexionBDA(miConexionBDA, True, True)
            If Not bSigue Then
                Dim resp As MsgBoxResult = MsgBox(funGene.funDeclara.APLI_GENE_AVISO75_1 & " " & _
                                                  funGene.funDeclara.APLI_GENE_ITEM_CONJUN_O & " " & _
                                                  funGene.funDeclara.APLI_GENE_AVISO75_2 & "." & vbCrLf & _
                                                  funGene.funDeclara.APLI_GENE_AVISO78 & "." & vbCrLf & _
                                                  funGene.funDeclara.APLI_GENE_AVISO79, _
                                                  MsgBoxStyle.Critical + MsgBoxStyle.YesNo, _
                                                  funGene.funDeclara.APLI_GENE_AVISO74)
                ' Any answer other than No loops back to the forced dialog.
                If resp = MsgBoxResult.No Then Return False
            End If
        End While
        Return bSigue
    End Function

    ''' <summary>
    ''' Returns True only when there is a live connection whose database numVersion reports at least
    ''' 300. A connection that fails the version check is closed before returning False. A cancelled
    ''' dialog returns False without a message.
    ''' </summary>
    Public Function conexionBDA(ByRef miConexionBDA As funGene.clsConexBD, ByVal bEntrarSioSi As Boolean, ByVal bMostrarConexAuto As Boolean) As Boolean
        Dim bSigue As Boolean = False
        Dim nVersion As Int32

        ' An existing live connection is accepted without a dialog unless bEntrarSioSi forces one.
        bSigue = (Not miConexionBDA Is Nothing AndAlso _
                  miConexionBDA.HayConexion)
        If Not bSigue Or bEntrarSioSi Then
            With New braraZo.frmProConexBD(miConexionBDA, bMostrarConexAuto, _
                                                funDeclara.IdiomaDeLaLibreria, False)
                ' The caller's connection variable is replaced only when the dialog ends with OK;
                ' otherwise bSigue is False and the checks below are skipped.
                bSigue = (.ShowDialog() = DialogResult.OK)
                If bSigue Then miConexionBDA = .Conexion
                .Close()
                .Dispose()
            End With
        End If

        If bSigue Then
            bSigue = False
            ' bSigue is reset so that every path through this block must earn True again.
            If Not miConexionBDA.HayConexion Then
                MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO75_1, _
                                funGene.funDeclara.APLI_GENE_AVISO76, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                nVersion = numVersion(miConexionBDA.Conexion)
                ' numVersion yields only 0 or 320, so in practice this test requires the tables
                ' that numVersion looks for to be present.
                If nVersion >= 300 Then
                    bSigue = True
                Else
                    MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO75_2.ToUpperFirst(), _
                                    funGene.funDeclara.APLI_GENE_AVISO76, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    miConexionBDA.closeConex()
                End If
            End If
        End If
        Return bSigue
    End Function
#End Region

#Region "Miscelania"
    ''' <summary>
    ''' Splits off the first '|'-delimited field. It returns the text before the first '|' and
    ''' leaves the remainder, without that '|', in sCadena. For example, "a|b|c" returns "a" and
    ''' leaves "b|c". Without any '|', IndexOf gives -1 and Substring throws.
    ''' </summary>
    Friend Function elTrozo(ByRef sCadena As String) As String
        Dim cursor As Integer = sCadena.IndexOf("|")
        Dim sCad2 As String = sCadena.Substring(0, cursor)

        sCadena = sCadena.Substring(cursor + 1)
        Return sCad2
    End Function

    ''' <summary>
    ''' Formats a numeric string with sFormato and keeps a trailing '*' marker. Blank or non-numeric
    ''' input is returned unchanged, and so is input whose conversion throws.
    ''' </summary>
    Public Function fFormato(ByVal cadena As String, _
                             Optional ByVal sFormato As String = "#,###,##0.00") As String
        Dim sCad As String = cadena
        Dim sAste As String = ""

        If cadena.Trim = "" Then Return cadena
        ' Any '*' in the string triggers removal of the last character, which is assumed to be the
        ' marker. For "1234.5*" the number 1234.5 is formatted and '*' is appended again.
        If (cadena.IndexOf("*") >= 0) Then
            sCad = cadena.Substring(0, cadena.Length - 1)
            sAste = "*"
        End If
        If Not sCad.Trim = "" AndAlso _
                    IsNumeric(sCad) Then
            Try
                ' The value passes through Single before the Double overload is called, so it
                ' carries Single precision.
                Dim Ndato As Single = sCad.ToNumber
                cadena = fFormato(Ndato, sFormato)
                If sAste = "*" Then cadena &= sAste
            Catch ex As Exception
            End Try
        End If
        Return cadena
    End Function

    ''' <summary>
    ''' Formats a number with the VB Format pattern and passes the text through
    ''' funCadenas.MiFormato. If either step throws, the result is an empty string.
    ''' </summary>
    Public Function fFormato(ByVal sValorS As Double, _
                             Optional ByVal sFormato As String = "#,###,##0.00") As String

        Try
            Return funGene.funCadenas.MiFormato(Format(sValorS, sFormato).ToString)
        Catch ex As Exception
        End Try
        Return ""
    End Function
#End Region

#Region "Gráficos"
    ''' <summary>
    ''' Replaces miGrafico with a new XY chart for a pump curve: tipo 1 plots head, tipo 2 plots
    ''' efficiency. The measured points are always drawn as blue markers. When there are few points,
    ''' a fitted curve is generated and drawn as a maroon line; with more points, the points are
    ''' joined by a maroon line instead. Axis ranges come from the points and any fitted curve.
    ''' Every exception is swallowed, which can leave a partially built chart.
    ''' </summary>
    Public Sub generaGraficoCurva(ByRef miGrafico As clsGrafico, ByRef esaCurva As clsCurvaBomba, ByVal tipo As Byte)
        Dim elPunto As PointF
        Dim HH0 As Double
        Dim HHMAX As Double
        Dim QQMAX As Double
        Dim QQ0 As Double
        Dim aSeries As clsSerieDatosXY
        Dim elSerieC As clsSerieDatosXY

        Dim nCursor As Integer
        ' The min trackers start at MaxValue and the max trackers at MinValue, so the first point
        ' sets every extreme.
        Dim nQmin As Single = Single.MaxValue : Dim nQmax As Single = Single.MinValue
        Dim nAlmin As Single = Single.MaxValue : Dim nMRango As Single = Single.MinValue
        Dim nASerieQ() As Single
        Dim nASerieH() As Single

        'Introducimos los datos en sí del gráfico
        nCursor = esaCurva.count()
        'decide acerca del tipo de línea que representará los datos
        miGrafico = New clsGrafico With {.TipoDeSeries = Tipo_Serie.XY, .Nombre = "CurvaGastos"}
        With miGrafico
            .TituloGrafico.Texto = ""
            .RotuloVertical = If(tipo = 1, _
                                 funDeclara.APLI_IXSAVEL_ITEM_ALTURA & " (m)", _
                                 funDeclara.APLI_IXSAVEL_ITEM_RENDIMIENTO & " (%)")
            .RotuloHorizontal = funHidro.funDeclara.APLI_HIDRO_ITEM_CAUDAL.ToUpperFirst & " (m3/h)"
        End With
        miGrafico.RemoveAll()
        Try
            ' The arrays are 1-based, with index 0 unused. They are sized from count(), which must
            ' agree with the number of items in LosPuntos for the indexing below to stay in range.
            ReDim nASerieQ(nCursor)
            ReDim nASerieH(nCursor)
            nCursor = 0
            For Each elPunto In esaCurva.LosPuntos
                nCursor += 1
                nASerieQ(nCursor) = elPunto.X
                nASerieH(nCursor) = elPunto.Y

                nQmin = funGene.funMates.fMin(Of Single)(nQmin, nASerieQ(nCursor))
                nQmax = funGene.funMates.fMax(Of Single)(nQmax, nASerieQ(nCursor))
                nAlmin = funGene.funMates.fMin(Of Single)(nAlmin, nASerieH(nCursor))
                nMRango = funGene.funMates.fMax(Of Single)(nMRango, nASerieH(nCursor))
            Next
            ' With no points, the chart keeps only its titles and labels, and no series or axis
            ' ranges are set.
            If nCursor > 0 Then
                '28/10/2010: realizamos el cambio de puntos Q/H a a/W, para evitar la perdida de los puntos más significativos
                aSeries = New clsSerieDatosXY
                aSeries.Nombre = "Puntos"
                ReDim Preserve nASerieQ(nCursor)
                ReDim Preserve nASerieH(nCursor)
                aSeries.insertarDatosVector(nASerieQ, nASerieH, -1, -1, False)

                Dim laSerieR As clsRepresentaSerie
                ' A fitted curve is only possible with at most 3 head points or at most 2
                ' efficiency points, because those are the cases the fit routines handle.
                If (tipo = 1 And esaCurva.count <= 3) Or _
                        (tipo = 2 And esaCurva.count <= 2) Then
                    ' The names are crossed over on purpose to match the fit routines: HH0 is the
                    ' highest measured value and HHMAX the lowest. All four are passed ByRef, so
                    ' the generators can widen them.
                    QQ0 = nQmin
                    HH0 = nMRango
                    QQMAX = nQmax
                    HHMAX = nAlmin
                    If tipo = 1 Then
                        elSerieC = calculaSerieCurvaCaracteristica(esaCurva, HH0, HHMAX, QQ0, QQMAX)
                    Else
                        elSerieC = calculaSerieCurvaRendimiento(esaCurva, HH0, HHMAX, QQ0, QQMAX)
                    End If

                    ' A fitted series with 5 or fewer usable points is not drawn, and in that case
                    ' no line appears at all, only the markers.
                    If Not (elSerieC Is Nothing) AndAlso elSerieC.NumeroDatosBuenos > 5 Then
                        laSerieR = New clsRepresentaSerie(elSerieC)
                        With laSerieR
                            .TipoRepresentacion = 1
                            .miColor = Color.Maroon
                            .Grosor = 2
                            .Visible = True
                            .Tag = "Lineas"
                        End With
                        miGrafico.AddSerie(laSerieR)
                        laSerieR = Nothing

                        ' The fitted curve usually extends beyond the measured points, so the axis
                        ' extremes are widened to its returned range.
                        nQmin = CType(funGene.funMates.fMin(Of Double)(nQmin, QQ0), Single)
                        nMRango = CType(funGene.funMates.fMax(Of Double)(nMRango, HH0), Single)
                        nQmax = CType(funGene.funMates.fMax(Of Double)(nQmax, QQMAX), Single)
                        nAlmin = CType(funGene.funMates.fMin(Of Double)(nAlmin, HHMAX), Single)
                    End If
                ElseIf tipo = 1 Or tipo = 2 Then
                    laSerieR = New clsRepresentaSerie(aSeries)
                    With laSerieR
                        .TipoRepresentacion = 1
                        .miColor = Color.Maroon
                        .Grosor = 2
                        .Visible = True
                        .Tag = "Lineas"
                    End With
                    miGrafico.AddSerie(laSerieR)

                End If
                'ahora añade los puntos por encima de la serie
                laSerieR = New clsRepresentaSerie(aSeries)
                ' The marker series is added last so that it is drawn over the line.
                With laSerieR
                    .TipoRepresentacion = 3
                    .miColor = Color.Blue
                    .Grosor = 8
                    .Visible = True
                    .bMultiSimbol = False
                    .Tag = "Puntos"
                End With
                miGrafico.AddSerie(laSerieR)
                laSerieR = Nothing

                ' A negative lower value is clamped to 0, so the Y axis never starts below zero.
                nAlmin = funGene.funMates.fMax(Of Single)(0, nAlmin)
                ' The X axis is fixed and starts at 0; its top is passed to ajusta with the
                ' largest flow and a step of 10.
                With miGrafico.EjeX
                    .TopeZoom = False
                    .EscalaFija = True
                    .ZoomMin = 0
                    .ZoomMax = funGene.funMates.ajusta(1, CInt(nQmax), 10)
                End With
                With miGrafico.EjeY
                    .EscalaFija = False
                    .ZoomMin = funGene.funMates.ajusta(2, CInt(nAlmin), 10)
                    .ZoomMax = funGene.funMates.ajusta(1, CInt(nMRango), 10)
                End With
                miGrafico.pintaCuadricula = True
            End If


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fits the head curve with zero starting bounds and discards the bounds; callers read the
    ''' results only from esaCurva.misVaris.
    ''' </summary>
    Public Sub calculaCurvaCaracteristicaBomba(ByRef esaCurva As clsCurvaBomba)
        Dim HH0 As Double
        Dim HHMAX As Double
        Dim QQMAX As Double
        Dim QQ0 As Double

        HH0 = 0 : HHMAX = 0 : QQ0 = 0 : QQMAX = 0
        calculaCurvaCaracteristicaBomba(esaCurva, HH0, HHMAX, QQ0, QQMAX)
    End Sub

    ''' <summary>
    ''' Fits head as H = H0 + K·Q^M, with Q converted from per-hour units to per-second units
    ''' (X/3600), using 1 to 3 points. It returns the anchor values through the ByRef bounds and
    ''' stores H0, K, M, Q0, H0, Qmax and Hmin in misVaris(1..7).
    ''' </summary>
    Public Sub calculaCurvaCaracteristicaBomba(ByRef esaCurva As clsCurvaBomba, ByRef HH0 As Double, ByRef HHMAX As Double, ByRef QQ0 As Double, ByRef QQMAX As Double)
        'si hay 3 puntos, obtenemos la regresión; si hay 2 puntos,añadimos un punto al inicio y suponemos Hmax y Qmax
        Dim elPunto As PointF
        Dim Hmax As Double
        Dim KK As Double
        Dim MM As Double
        Dim Qaux As Double
        Dim nHH0 As Double

        KK = 0 : MM = 0
        nHH0 = 0
        ' Counts 1 to 3 take the fitting path; count 3 uses all three points. Counts 1 and 2 use
        ' only the first point, so a second point is ignored.
        If Not (esaCurva.count = 0 Or esaCurva.count > 3) Then
            If esaCurva.count = 3 Then
                'primer punto = ao y Wo
                elPunto = esaCurva.LosPuntos(0)
                QQ0 = elPunto.X / 3600
                HH0 = elPunto.Y
                'segundo punto = a y W intermedios
                elPunto = esaCurva.LosPuntos(1)
                Qaux = elPunto.X / 3600
                Hmax = elPunto.Y
                'tercer punto = a máx y W mín
                elPunto = esaCurva.LosPuntos(2)
                QQMAX = elPunto.X / 3600
                HHMAX = elPunto.Y
            Else
                'primer punto = puntos de diseño
                elPunto = esaCurva.LosPuntos(0)
                Qaux = elPunto.X / 3600
                Hmax = elPunto.Y
                'segundo punto = a y W intermedios
                QQ0 = 0
                HH0 = 1.33 * Hmax
                'tercer punto = a máx y W mín
                QQMAX = 2 * Qaux
                HHMAX = 0
            End If
            ' M is chosen so that the curve passes exactly through (Qaux, Hmax) and (QQMAX,
            ' HHMAX), and it equals H0 at Q = 0. For the example above, M = ln(39.9/9.9)/ln 2 ≈
            ' 2.01 and K = -9.9/0.01^2.01 ≈ -1.04e5. A zero Qaux or coinciding points give
            ' non-finite results rather than an exception.
            nHH0 = HH0
            '2a. Paso
            MM = (Log((HHMAX - HH0) / (Hmax - HH0))) / (Log(QQMAX / Qaux))
            '3r. Paso
            KK = (Hmax - HH0) / (Qaux ^ MM)
        ElseIf esaCurva.count = 0 Then
            ' With no points all bounds are zero; misVaris then holds only zeros.
            QQ0 = 0 : HH0 = 0 : QQMAX = 0 : HHMAX = 0
        ElseIf esaCurva.count > 3 And QQMAX = 0 And HH0 = 0 Then
            QQ0 = Single.MaxValue : HH0 = Single.MinValue
            QQMAX = Single.MinValue : HHMAX = Single.MaxValue
            For Each elPuntoL As PointF In esaCurva.LosPuntos
                QQ0 = funGene.funMates.fMin(Of Double)(QQ0, elPuntoL.X)
                HH0 = funGene.funMates.fMax(Of Double)(HH0, elPuntoL.Y)
                QQMAX = funGene.funMates.fMax(Of Double)(QQMAX, elPuntoL.X)
                HHMAX = funGene.funMates.fMin(Of Double)(HHMAX, elPuntoL.Y)
            Next
        End If


        ' misVaris(1) receives H0 only from the fitting path and 0 otherwise, while misVaris(5)
        ' receives whatever HH0 ended as in any branch.
        esaCurva.misVaris(1) = nHH0
        esaCurva.misVaris(2) = KK
        esaCurva.misVaris(3) = MM
        esaCurva.misVaris(4) = QQ0
        esaCurva.misVaris(5) = HH0
        esaCurva.misVaris(6) = QQMAX
        esaCurva.misVaris(7) = HHMAX
    End Sub

    ''' <summary>
    ''' Fits efficiency as y = A1·Q² + A2·Q, a parabola through the origin and exactly two points.
    ''' It stores A1 and A2 in misVaris(1) and misVaris(2). Any other point count stores zeros.
    ''' </summary>
    Public Sub calculaCurvaRendimientoBomba(ByRef esaCurva As clsCurvaBomba)
        'si hay 2 puntos, obtenemos la regresión; 
        Dim A1, A2 As Double
        Dim Q1, Y1 As Double, Q2, Y2 As Double

        A1 = 0 : A2 = 0
        If esaCurva.count = 2 Then
            Q1 = esaCurva.LosPuntos(0).X
            Y1 = esaCurva.LosPuntos(0).Y
            Q2 = esaCurva.LosPuntos(1).X
            Y2 = esaCurva.LosPuntos(1).Y

            ' This solves the two equations y1 = A1·Q1² + A2·Q1 and y2 = A1·Q2² + A2·Q2. For (10,
            ' 50) and (20, 80): A1 = (800 - 1000)/(4000 - 2000) = -0.1 and A2 = (50 + 10)/10 = 6.
            ' Equal Q values or a zero Q give a zero denominator, and Double division then yields
            ' Infinity or NaN rather than throwing.
            A1 = (Q1 * Y2 - Q2 * Y1) / (Q1 * (Q2 ^ 2) - Q2 * (Q1 ^ 2))
            A2 = (Y1 - A1 * (Q1 ^ 2)) / Q1
        End If
        esaCurva.misVaris(1) = A1
        esaCurva.misVaris(2) = A2
    End Sub

    ''' <summary>
    ''' Derives the parabola coefficients from a single flow nQm; A1 scales with 1/nQm² and A2 with
    ''' 1/nQm. A zero or negative nQm yields zero coefficients instead of dividing.
    ''' </summary>
    Public Sub calculaCurvaRendimientoBomba(ByVal nQm As Double, ByRef nA1 As Double, ByRef nA2 As Double)
        If nQm > 0 Then
            nA1 = 133.33 / (nQm ^ 2)
            nA2 = 193.33 / nQm
        Else
            nA1 = 0 : nA2 = 0
        End If
    End Sub

    ''' <summary>
    ''' Samples the fitted head curve at 1001 evenly spaced flows from 0 upward. It stops at the
    ''' first negative head and returns the samples as a series. The ByRef bounds come back
    ''' overwritten by the fit and then widened by the samples. More than 3 points, or any
    ''' exception, returns Nothing.
    ''' </summary>
    Public Function calculaSerieCurvaCaracteristica(ByRef esaCurva As clsCurvaBomba, ByRef HH0 As Double, ByRef HHMAX As Double, ByRef QQ0 As Double, ByRef QQMAX As Double) As clsSerieDatosXY
        Dim aSerieC As clsSerieDatosXY
        Dim nCursor As Integer
        Dim nHH0 As Double
        Dim KK As Double
        Dim MM As Double
        Dim nCifras As Integer
        Dim Qmin, HMAXaux As Single

        If esaCurva.count <= 3 Then
            aSerieC = New clsSerieDatosXY
            With aSerieC
                .Nombre = "Curva"
            End With
            nHH0 = 0 : KK = 0 : MM = 0
            ' HMAXaux is seeded with the incoming QQMAX, which is in per-hour units, before the
            ' fit call overwrites QQMAX.
            Qmin = QQ0
            HMAXaux = QQMAX

            Try
                Dim nASerieQ(1001), nASerieH(1001) As Single
                ' This call overwrites all four ByRef bounds and refreshes misVaris, so K and M
                ' are read only after it.
                calculaCurvaCaracteristicaBomba(esaCurva, HH0, HHMAX, QQ0, QQMAX)
                nHH0 = esaCurva.misVaris(1)
                KK = esaCurva.misVaris(2)
                MM = esaCurva.misVaris(3)
                ' The fitted run-out flow is converted back to per-hour units (×3600), and the
                ' larger of it and the caller's value sets the sampling range.
                HMAXaux = funGene.funMates.fMax(Of Single)(HMAXaux, CSng(QQMAX * 3600))
                nCifras = CInt(HMAXaux).ToString.Length
                ' The step for ajusta is 10^(digits-1) of the range. For example, 72 has 2 digits,
                ' giving ajusta(1, 73, 10).
                HMAXaux = funGene.funMates.ajusta(1, CInt(HMAXaux + 1), CInt(10 ^ (nCifras - 1)))

                Qmin = 0
                nCursor = 1
                Dim varQ, varH As Single
                Do
                    ' Sample n sits at (n-1)/1000 of the range, so samples 1 and 1001 are the two
                    ' ends.
                    nASerieQ(nCursor) = Qmin + (nCursor - 1) * (HMAXaux - Qmin) / (1000)
                    varQ = nASerieQ(nCursor) / 3600
                    varH = nHH0 + KK * (varQ ^ MM)
                    ' Values that funMates.isNaN flags are stored as head 0 so that they do not
                    ' end the loop.
                    If funGene.funMates.isNaN(varH) Then nASerieH(nCursor) = 0 _
                        Else nASerieH(nCursor) = varH

                    ' The first negative head is dropped and sampling stops. For example, a head
                    ' that turns negative at sample 500 leaves samples 1..499.
                    If nASerieH(nCursor) < 0 Then
                        nCursor -= 1
                        Exit Do
                    End If
                    nCursor += 1
                Loop While nCursor <= 1001

                ' A full run exits with nCursor at 1002 and keeps all 1001 samples. Otherwise the
                ' arrays are trimmed so that the upper bound is the last kept sample. If sample 1
                ' is already negative, the bound becomes 0, nASerieH(1) then throws, and Nothing
                ' is returned.
                If nCursor < 1001 Then
                    ReDim Preserve nASerieQ(nCursor)
                    ReDim Preserve nASerieH(nCursor)
                End If
                nCursor = nASerieQ.GetUpperBound(0)
                ' The bounds widen to include the first and last samples. Because sampling starts
                ' at flow 0, QQ0 ends at or below 0.
                HH0 = funGene.funMates.fMin(Of Double)(HH0, nASerieH(1))
                HHMAX = funGene.funMates.fMax(Of Double)(HHMAX, nASerieH(nCursor))
                QQ0 = funGene.funMates.fMin(Of Double)(QQ0, nASerieQ(1))
                QQMAX = funGene.funMates.fMax(Of Double)(QQMAX, nASerieQ(nCursor))

                aSerieC.insertarDatosVector(nASerieQ, nASerieH, -1, -1, False)

            Catch ex As Exception
                calculaSerieCurvaCaracteristica = Nothing
                Exit Function
            End Try
            calculaSerieCurvaCaracteristica = aSerieC
        Else
            calculaSerieCurvaCaracteristica = Nothing
        End If
    End Function

    ''' <summary>
    ''' Samples the two-point efficiency parabola over 1001 flows from 0 to a rounded maximum. It
    ''' stops at the first negative value and widens the ByRef bounds. Any point count other than
    ''' exactly two, or any exception, returns Nothing.
    ''' </summary>
    Public Function calculaSerieCurvaRendimiento(ByRef esaCurva As clsCurvaBomba, ByRef HH0 As Double, ByRef HHMAX As Double, ByRef QQ0 As Double, ByRef QQMAX As Double) As clsSerieDatosXY
        Dim aSerieC As clsSerieDatosXY
        Dim nCursor As Integer
        Dim KK As Double
        Dim MM As Double
        If esaCurva.count = 2 Then
            aSerieC = New clsSerieDatosXY
            With aSerieC
                .Nombre = "Curva"
            End With
            Dim Qmin, Qmax As Single
            ' Qmax is taken from the caller's QQMAX, which generaGraficoCurva sets to the largest
            ' measured flow. This routine does not overwrite the bounds before sampling.
            Qmin = QQ0 : Qmax = QQMAX
            KK = 0 : MM = 0
            Try


                Dim nASerieQ(1001), nASerieH(1001) As Single
                ' KK and MM here hold A1 and A2 of the parabola, not the head-curve K and M.
                calculaCurvaRendimientoBomba(esaCurva)

                KK = esaCurva.misVaris(1)
                MM = esaCurva.misVaris(2)
                ' The range top is passed to ajusta with step 10. Flows are used as given, with no
                ' /3600 conversion, unlike the head curve.
                Qmax = funGene.funMates.ajusta(1, CInt(Qmax + 1), 10)
                Qmin = 0
                nCursor = 1
                Dim varQ, varH As Single
                Do
                    nASerieQ(nCursor) = Qmin + (nCursor - 1) * (Qmax - Qmin) / (1000)
                    varQ = nASerieQ(nCursor)
                    ' With A1 = -0.1 and A2 = 6 the value is 0 at Q = 60 and negative beyond, so
                    ' sampling stops around Q = 60.
                    varH = KK * (varQ ^ 2) + MM * varQ
                    If funGene.funMates.isNaN(varH) Then nASerieH(nCursor) = 0 _
                        Else nASerieH(nCursor) = varH
                    If nASerieH(nCursor) < 0 Then
                        nCursor = nCursor - 1
                        Exit Do
                    End If
                    nCursor += 1
                Loop While nCursor <= 1001

                ' Trimming works as in calculaSerieCurvaCaracteristica: a full run keeps 1001
                ' samples, and a negative first sample leads to an exception and Nothing.
                If nCursor < 1001 Then
                    ReDim Preserve nASerieQ(nCursor)
                    ReDim Preserve nASerieH(nCursor)
                End If
                nCursor = nASerieQ.GetUpperBound(0)
                HH0 = funGene.funMates.fMin(Of Double)(HH0, nASerieH(1))
                HHMAX = funGene.funMates.fMax(Of Double)(HHMAX, nASerieH(nCursor))
                QQ0 = funGene.funMates.fMin(Of Double)(QQ0, nASerieQ(1))
                QQMAX = funGene.funMates.fMax(Of Double)(QQMAX, nASerieQ(nCursor))

                aSerieC.insertarDatosVector(nASerieQ, nASerieH, -1, -1, False)

            Catch ex As Exception
                calculaSerieCurvaRendimiento = Nothing
                Exit Function
            End Try
            calculaSerieCurvaRendimiento = aSerieC
        Else
            calculaSerieCurvaRendimiento = Nothing
        End If
    End Function
#End Region

    ''' <summary>
    ''' Lets the user pick a file and imports it; only the "xml" extension is handled, and any other
    ''' extension returns Nothing before any dialog. It returns Nothing when no file is chosen or
    ''' the import fails. It remembers the last successful folder across calls.
    ''' </summary>
    Public Function importaDatos(ByVal sExt As String, ByVal numID As Int32) As clsDatosIxsavel
        Dim elDatoImportado As clsDatosIxsavel = Nothing
        Dim resulFicheros As ArrayList
        Dim eseArchi As funGene.clsArchivo
        Dim sTitulo As String = funGene.funDeclara.APLI_GENE_AVISO202 & "..."
        Dim miFiltrosEx As String
        Dim miExtensio As String
        Dim sDirActual As String

        miFiltrosEx = funDeclara.APLI_IXSAVEL_FILTRO
        miExtensio = funDeclara.APLI_IXSAVEL_EXT
        sDirActual = funGene.funGene.dirActual()
        ' A Static variable is initialised only once per process, with the directory current on
        ' the first call. After that it changes only after a successful import.
        Static sDirActualEstatico As String = sDirActual

        Select Case sExt.ToLower
            Case "xml"
                sTitulo &= " SISCONW"
                miFiltrosEx = "Ficheros de exportación SISCONW (*.xml)|*.xml"
                miExtensio = "xml"
            Case Else
                Return Nothing
        End Select

        resulFicheros = New ArrayList
        ' The first element of the returned list is taken as the chosen file; a blank
        ' NombreCompleto means nothing was picked.
        resulFicheros = funGene.funGene.buscaArchivo(True, sTitulo, _
                                                     sDirActualEstatico, _
                                                     "", _
                                                     miExtensio, miFiltrosEx, 0, _
                                                     False)
        eseArchi = resulFicheros(0)
        If eseArchi.NombreCompleto <> "" Then

            Select Case sExt.ToLower
                Case "xml"
                    elDatoImportado = importaArchiSISCONW(eseArchi, numID)
                Case Else
                    elDatoImportado = Nothing
            End Select

            ' The remembered folder moves only on success, so a failed import reopens the dialog
            ' where it was before.
            If Not (elDatoImportado Is Nothing) Then _
                sDirActualEstatico = eseArchi.PathBarra

        End If
        ' The working directory captured on entry is restored on every path, whatever the file
        ' dialog did.
        ChDir(sDirActual)

        Return elDatoImportado
    End Function

    ''' <summary>
    ''' Builds a clsDatosIxsavel from a telemetry XML export under /DatosTelecontrol/. It reads the
    ''' station identity, monthly volume and operating hours as per-day averages, and period values
    ''' for static level, maximum dynamic level, voltage, current, power factor, pressure and flow.
    ''' Any exception, including Err.Raise for a missing required node, makes it return Nothing.
    ''' </summary>
    Private Function importaArchiSISCONW(ByVal eseArchi As funGene.clsArchivo, _
                                         ByVal numID As Int32) As clsDatosIxsavel
        Dim elDato As New clsDatosIxsavel(numID)
        Dim miDoc As New Xml.XmlDocument
        Dim raiz6 As String
        Dim sCadena As String

        Dim miFech1 As Date
        Dim miFech2 As Date
        Dim laFech As Date

        Dim nRaizNodo As Xml.XmlNode
        Dim nSubNodo As Xml.XmlNode
        Dim nValor As Single

        Dim miReader As Xml.XmlTextReader = Nothing

        Dim unidades As String

        ' Every XPath below is built on this absolute root, so a document with another root
        ' element fails at the first required node.
        raiz6 = "/DatosTelecontrol/"

        Dim numEstació As String = ""
        Dim sTexto3 As String = funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_DATOS) & ": " & numID.ToString
        Dim sTexto4 As String = ""

        Dim aMes(12) As Single
        Dim aNumMes(12) As Int32
        Dim nI As Integer

        Dim nRegistros As Integer = 0

        miReader = New Xml.XmlTextReader(eseArchi.NombreCompleto)
        ' With no resolver, external resources referenced by the document are not fetched while it
        ' loads.
        miReader.XmlResolver = Nothing
        Try
            miDoc.Load(miReader)

            'raíz 6
            nRaizNodo = miDoc.SelectSingleNode(raiz6 & "Fecha_inicio")
            If Not (nRaizNodo Is Nothing) Then
                sCadena = nRaizNodo.InnerXml
                ' Dates are read by position: characters 0-1 are the day, 3-4 the month and 6-9
                ' the year. A shorter or non-numeric text throws and aborts the import.
                miFech1 = New Date(CInt(sCadena.Substring(6, 4)), _
                                   CInt(sCadena.Substring(3, 2)), _
                                   CInt(sCadena.Substring(0, 2)))
            Else
                ' Err.Raise jumps to the outer Catch, so the start date, end date, Estacion and
                ' both monthly data blocks are required nodes.
                Err.Raise(513)
            End If

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & "Fecha_fin")
            If Not (nRaizNodo Is Nothing) Then
                sCadena = nRaizNodo.InnerXml
                miFech2 = New Date(CInt(sCadena.Substring(6, 4)), _
                                   CInt(sCadena.Substring(3, 2)), _
                                   CInt(sCadena.Substring(0, 2)))
            Else
                Err.Raise(513)
            End If

            'Empezamos con los datos de Equipo-Estación
            'Equipo-Estación
            nRaizNodo = miDoc.SelectSingleNode(raiz6 & "Estacion")
            If Not (nRaizNodo Is Nothing) Then
                With nRaizNodo
                    Try
                        ' The three attributes are read in order. A missing one raises a
                        ' NullReferenceException, which blanks Texto but keeps whatever sTexto3
                        ' already held.
                        numEstació = nRaizNodo.Attributes("Codigo").Value.Trim
                        sTexto3 = nRaizNodo.Attributes("Nombre").Value.Trim
                        sTexto4 = nRaizNodo.Attributes("Municipio").Value.Trim
                        elDato.Texto = numEstació & ", " & sTexto3 & ", " & sTexto4 & "."

                    Catch ex As Exception
                        elDato.Texto = ""
                    End Try
                    ' Nombre is the station's Nombre attribute when present; otherwise it keeps
                    ' the default label built from APLI_GENE_ITEM_DATOS and numID.
                    elDato.Nombre = sTexto3
                End With
            Else
                Err.Raise(513)
            End If

            'Ahora con el volumen mensual
            nRaizNodo = miDoc.SelectSingleNode(raiz6 & "Estacion/Volumen_total_mensual/unidades")
            If Not (nRaizNodo Is Nothing) Then
                unidades = nRaizNodo.InnerXml
            End If

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & "Estacion/Volumen_total_mensual/datos")
            If Not (nRaizNodo Is Nothing) Then
                ' nRegistros counts child nodes, including ones that fail to parse, and later
                ' decides whether the per-month results are written.
                nRegistros = nRaizNodo.ChildNodes.Count

                For Each nSubNodo In nRaizNodo.ChildNodes
                    Try
                        ' Each record's first child is month then year (characters 0-1 month, 3-6
                        ' year), and its second child is the value. A malformed record is skipped
                        ' silently.
                        sCadena = nSubNodo.ChildNodes(0).InnerXml
                        laFech = New Date(CInt(sCadena.Substring(3, 4)), _
                                          CInt(sCadena.Substring(0, 2)), 1)
                        nI = laFech.Month
                        nValor = nSubNodo.ChildNodes(1).InnerXml.ToString.ToNumber
                        ' The monthly total becomes a daily average. For example, 3100 in a 31-day
                        ' month gives 100.0, which is rounded to one decimal.
                        nValor /= Date.DaysInMonth(laFech.Year, laFech.Month)
                        nValor = Math.Round(nValor, 1)
                        aNumMes(nI) += 1
                        aMes(nI) += nValor
                    Catch ex As Exception

                    End Try
                Next
            Else
                Err.Raise(513)
            End If

            If nRegistros > 0 Then
                For nI = 1 To 12
                    If aNumMes(nI) > 0 Then
                        ' Records of the same month from different years are averaged. For
                        ' example, two values of 100 and 110 give 105. Months without records
                        ' leave aDemandas untouched.
                        If aNumMes(nI) > 1 Then aMes(nI) = aMes(nI) / aNumMes(nI)
                        aMes(nI) = CSng(Math.Round(aMes(nI), 2))
                        elDato.aDemandas(nI) = aMes(nI).ToString
                    End If
                Next
            End If

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & "Estacion/NivelEstatico_medio_periodo/unidades")
            If Not (nRaizNodo Is Nothing) Then
                unidades = nRaizNodo.InnerXml
            End If

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & "Estacion/NivelEstatico_medio_periodo/valor")
            If Not (nRaizNodo Is Nothing) Then
                nValor = nRaizNodo.InnerXml.ToString.ToNumber
                elDato.nPne = nValor.ToString
            End If

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & "Estacion/NivelDinamico_medio_mensual/unidades")
            If Not (nRaizNodo Is Nothing) Then
                unidades = nRaizNodo.InnerXml
            End If

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & "Estacion/NivelDinamico_medio_mensual/datos")
            If Not (nRaizNodo Is Nothing) Then

                ' Starts at 0, so the stored maximum is never negative, and a block with no
                ' parsable records stores 0.
                nValor = 0
                For Each nSubNodo In nRaizNodo.ChildNodes
                    Try
                        nValor = fMax(Of Single)(nValor, _
                                      CSng(nSubNodo.ChildNodes(1).InnerXml.ToString.ToNumber))
                    Catch ex As Exception

                    End Try
                Next
                elDato.nPmax = nValor.ToString

            End If

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & _
                                               "Estacion/Tension_media_periodo/unidades")
            If Not (nRaizNodo Is Nothing) Then
                unidades = nRaizNodo.InnerXml
            End If
            nRaizNodo = miDoc.SelectSingleNode(raiz6 & _
                                               "Estacion/Tension_media_periodo/valor")
            If Not (nRaizNodo Is Nothing) Then
                nValor = nRaizNodo.InnerXml.ToString.ToNumber
                elDato.nTen = nValor.ToString
            End If

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & _
                                               "Estacion/Intensidad_media_periodo/unidades")
            If Not (nRaizNodo Is Nothing) Then
                unidades = nRaizNodo.InnerXml
            End If
            nRaizNodo = miDoc.SelectSingleNode(raiz6 & _
                                               "Estacion/Intensidad_media_periodo/valor")
            If Not (nRaizNodo Is Nothing) Then
                nValor = nRaizNodo.InnerXml.ToString.ToNumber
                elDato.nInt = nValor.ToString
            End If

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & _
                                               "Estacion/FactorPotencia_medio_periodo/valor")
            If Not (nRaizNodo Is Nothing) Then
                nValor = nRaizNodo.InnerXml.ToString.ToNumber
                elDato.nCos_1 = nValor.ToString
            End If

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & _
                                               "Estacion/Presion_media_periodo/unidades")
            If Not (nRaizNodo Is Nothing) Then
                unidades = nRaizNodo.InnerXml
            Else
                ' Units are reset when absent, so the units from an earlier section cannot trigger
                ' the conversion below.
                unidades = ""
            End If
            nRaizNodo = miDoc.SelectSingleNode(raiz6 & _
                                               "Estacion/Presion_media_periodo/valor")
            If Not (nRaizNodo Is Nothing) Then
                nValor = nRaizNodo.InnerXml.ToString.ToNumber
                ' Only a unit of exactly "bares", in any case, scales the value by 10.197. Any
                ' other unit is only rounded to 3 decimals.
                If unidades.ToLower = "bares" Then
                    nValor = Math.Round(nValor * 10.197, 3)
                Else
                    nValor = Math.Round(nValor, 3)
                End If
                elDato.nHm = nValor.ToString
            End If

            'Ahora con las "Horas" de funcionamiento        
            For nI = 0 To 12
                ' The accumulators still hold the volume sums, so they must be cleared before the
                ' hours pass reuses them.
                aNumMes(nI) = 0
                aMes(nI) = 0
            Next

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & "Estacion/Funcionamiento_mensual/unidades")
            If Not (nRaizNodo Is Nothing) Then
                unidades = nRaizNodo.InnerXml
            End If

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & "Estacion/Funcionamiento_mensual/datos")
            If Not (nRaizNodo Is Nothing) Then
                nRegistros = nRaizNodo.ChildNodes.Count
                For Each nSubNodo In nRaizNodo.ChildNodes
                    Try
                        sCadena = nSubNodo.ChildNodes(0).InnerXml
                        laFech = New Date(CInt(sCadena.Substring(3, 4)), _
                                          CInt(sCadena.Substring(0, 2)), 1)
                        nI = laFech.Month
                        nValor = nSubNodo.ChildNodes(1).InnerXml.ToString.ToNumber
                        ' Hours are averaged per day and per month in the same way as the volumes,
                        ' and stored in aHoras.
                        nValor /= Date.DaysInMonth(laFech.Year, nI)
                        nValor = Math.Round(nValor, 1)
                        aNumMes(nI) += 1
                        aMes(nI) += nValor
                    Catch ex As Exception

                    End Try
                Next
            Else
                Err.Raise(513)
            End If

            If nRegistros > 0 Then
                For nI = 1 To 12
                    If aNumMes(nI) > 0 Then
                        If aNumMes(nI) > 1 Then aMes(nI) = aMes(nI) / aNumMes(nI)
                        aMes(nI) = CSng(Math.Round(aMes(nI), 2))
                        elDato.aHoras(nI) = aMes(nI).ToString
                    End If
                Next
            End If

            nRaizNodo = miDoc.SelectSingleNode(raiz6 & _
                                               "Estacion/Caudal_medio_periodo/unidades")
            If Not (nRaizNodo Is Nothing) Then
                unidades = nRaizNodo.InnerXml
            End If
            nRaizNodo = miDoc.SelectSingleNode(raiz6 & _
                                               "Estacion/Caudal_medio_periodo/valor")
            If Not (nRaizNodo Is Nothing) Then
                nValor = nRaizNodo.InnerXml.ToString.ToNumber
                elDato.nCaudal = nValor.ToString
            End If

        Catch ex As Exception
            ' Any failure discards the partly filled object, so the caller never receives
            ' half-imported data.
            elDato = Nothing
        Finally
            ' The reader is closed on both success and failure.
            miReader.Close()
        End Try
        Return elDato
    End Function

#Region "Acceso a ficheros tarifarios"
    ''' <summary>
    ''' Reads the tariff file and fills the shared Tar* arrays and aTextoAuxi slots in a fixed,
    ''' version-dependent order. It returns the file version, or 0 when the file is absent, invalid
    ''' or shorter than expected; failures also show a message. Arrays filled before a failure keep
    ''' their new contents.
    ''' </summary>
    Public Function leeArchiTarifas(ByVal oDirTarifas As funGene.clsArchivo) As Int32
        Dim miVersTarifas As Int32 = 0
        Dim nI As Integer = 0
        Dim esAccesoOk As Boolean = False
        Dim sCadena As String

        ' A missing file returns 0 silently, without the warning shown for other failures.
        If funGene.funGene.buscaDir(oDirTarifas.NombreCompleto, FileAttribute.Normal) = "" Then Return miVersTarifas
        Try
            Dim fileREADER As New IO.StreamReader(oDirTarifas.NombreCompleto, _
                                                  System.Text.Encoding.Default)
            Dim stringReader As String
            stringReader = fileREADER.ReadToEnd()
            fileREADER.Close()


            ' The whole text is transformed with funGene.funGene.EncryptString using the given key
            ' and mode 2 before parsing. The transformed text must start with an 11-character
            ' header that contains "version".
            stringReader = funGene.funGene.EncryptString("CLAVE_TARIFAS", stringReader, 2)

            sCadena = stringReader.Substring(0, 11)
            If Not sCadena.Contains("version") Then Err.Raise(666)

            ' Header characters 8-10 with dots removed, plus "0", form the version. For example, a
            ' header ending "3.3" gives "33" and then 330.
            sCadena = sCadena.Substring(8, 3).Replace(".", "") & "0"
            miVersTarifas = CInt(sCadena.ToNumber)
            ' Versions below 300 are rejected through the Catch. The 11-character header is
            ' removed so that elTrozo starts at the first field.
            If miVersTarifas >= 300 Then
                esAccesoOk = True
                stringReader = stringReader.Substring(11)
            Else
                esAccesoOk = False
                Err.Raise(666)
            End If

            ' Versión 5.4
            If miVersTarifas >= 310 Then
                ' From 310 the first field is a value read from the file. Older files get a fixed
                ' default and consume no field.
                aTextoAuxi(0) = CambiaComita2(elTrozo(stringReader))
            Else
                aTextoAuxi(0) = (4.864).ToString
            End If

            '-------------------------------------
            'Cambios en las tarifas de electricidad
            '01-01-2008
            '-------------------------------------
            If miVersTarifas < 330 Then
                ' Files below 330 carry separate access and contract tables before the totals. The
                ' low-voltage table has 18 fields from 320 and 12 below that; every block ends
                ' with one text field.
                If miVersTarifas >= 320 Then
                    ReDim TarAccesoBaja(17)
                    For nI = 0 To 17
                        TarAccesoBaja(nI) = CambiaComita2(elTrozo(stringReader))
                    Next

                    ReDim TarAccesoAlta(17)
                    For nI = 0 To 17
                        TarAccesoAlta(nI) = CambiaComita2(elTrozo(stringReader))
                    Next

                    ReDim TarAccesoReactiva(3)
                    For nI = 0 To 3
                        TarAccesoReactiva(nI) = CambiaComita2(elTrozo(stringReader))
                    Next
                    aTextoAuxi(3) = elTrozo(stringReader)
                Else
                    ReDim TarAccesoBaja(11)
                    For nI = 0 To 11
                        TarAccesoBaja(nI) = CambiaComita2(elTrozo(stringReader))
                    Next

                    ReDim TarAccesoAlta(17)
                    For nI = 0 To 17
                        TarAccesoAlta(nI) = CambiaComita2(elTrozo(stringReader))
                    Next

                    ReDim TarAccesoReactiva(3)
                    For nI = 0 To 3
                        TarAccesoReactiva(nI) = CambiaComita2(elTrozo(stringReader))
                    Next
                    aTextoAuxi(3) = elTrozo(stringReader)
                End If

                ' Contract tables mirror the access layout; their trailing text goes to
                ' aTextoAuxi(4).
                If miVersTarifas >= 320 Then
                    ReDim TarContratoBaja(17)
                    For nI = 0 To 17
                        TarContratoBaja(nI) = CambiaComita2(elTrozo(stringReader))
                    Next

                    ReDim TarContratoAlta(17)
                    For nI = 0 To 17
                        TarContratoAlta(nI) = CambiaComita2(elTrozo(stringReader))
                    Next

                    ReDim TarContratoReactiva(3)
                    For nI = 0 To 3
                        TarContratoReactiva(nI) = CambiaComita2(elTrozo(stringReader))
                    Next
                    aTextoAuxi(4) = elTrozo(stringReader)
                Else
                    ReDim TarContratoBaja(11)
                    For nI = 0 To 11
                        TarContratoBaja(nI) = CambiaComita2(elTrozo(stringReader))
                    Next

                    ReDim TarContratoAlta(17)
                    For nI = 0 To 17
                        TarContratoAlta(nI) = CambiaComita2(elTrozo(stringReader))
                    Next

                    ReDim TarContratoReactiva(3)
                    For nI = 0 To 3
                        TarContratoReactiva(nI) = CambiaComita2(elTrozo(stringReader))
                    Next
                    aTextoAuxi(4) = elTrozo(stringReader)
                End If
            End If

            'versión actual (a partir de la 6.0) mod. 18/01/2010
            If miVersTarifas >= 320 Then

                ' Files from 320 have totals of 18, 18 and 4 fields plus one text. So a 330+ file
                ' needs 42 fields after the header and a 320-329 file needs 124.
                ReDim TarTotalBaja(17)
                For nI = 0 To 17
                    TarTotalBaja(nI) = CambiaComita2(elTrozo(stringReader))
                Next

                ReDim TarTotalAlta(17)
                For nI = 0 To 17
                    TarTotalAlta(nI) = CambiaComita2(elTrozo(stringReader))
                Next

                ReDim TarTotalReactiva(3)
                For nI = 0 To 3
                    TarTotalReactiva(nI) = CambiaComita2(elTrozo(stringReader))
                Next
                aTextoAuxi(5) = elTrozo(stringReader)
            Else
                ' Files below 320 have totals of 12, 18 and 4 fields followed by three texts.
                ' Fields run out in sequence, so a 300-309 file needs 107 and a 310-319 file needs
                ' 108.
                ReDim TarTotalBaja(11)
                For nI = 0 To 11
                    TarTotalBaja(nI) = CambiaComita2(elTrozo(stringReader))
                Next

                ReDim TarTotalAlta(17)
                For nI = 0 To 17
                    TarTotalAlta(nI) = CambiaComita2(elTrozo(stringReader))
                Next

                ReDim TarTotalReactiva(3)
                For nI = 0 To 3
                    TarTotalReactiva(nI) = CambiaComita2(elTrozo(stringReader))
                Next

                ' These overwrite the aTextoAuxi(3) and (4) values read in the access and contract
                ' blocks, so for these versions the last fields win.
                aTextoAuxi(3) = elTrozo(stringReader)
                aTextoAuxi(4) = elTrozo(stringReader)
                aTextoAuxi(5) = elTrozo(stringReader)
            End If
            esAccesoOk = True

        Catch ex As Exception
            ' On any parse error, including a missing '|' in elTrozo, the version is reported as
            ' 0.
            miVersTarifas = 0
            MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO31 & ": " & _
                            oDirTarifas.NombreArchivoExtension, _
                            funGene.funDeclara.APLI_GENE_AVISO34, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return miVersTarifas
    End Function
#End Region

#Region "Tabla semanas"
    ''' <summary>
    ''' Reports 320 when funADO.existeTabla accepts the list of ten material table names for this
    ''' connection, and 0 otherwise. No other value is returned.
    ''' </summary>
    Public Function numVersion(ByVal miConex As System.Data.OleDb.OleDbConnection) As Int32
        'sabe la version actual según las tablas presentes en la BD
        'Función de retorno entero
        Dim miVersion As Int32 = 0
        Dim miConexion As System.Data.OleDb.OleDbConnection = miConex
        Dim tablasVers320(9) As String
        tablasVers320(0) = "Materiales"
        tablasVers320(1) = "E_Singulares"
        tablasVers320(2) = "Acero"
        tablasVers320(3) = "Fibrocemento"
        tablasVers320(4) = "Fundicion"
        tablasVers320(5) = "Polietileno_AD"
        tablasVers320(6) = "PRFV_10000"
        tablasVers320(7) = "PRFV_5000"
        tablasVers320(8) = "PVC"
        tablasVers320(9) = "PVC_Ori"
        If funGene.funADO.existeTabla(miConexion, tablasVers320) Then _
            miVersion = 320

        Return miVersion
    End Function

    ''' <summary>
    ''' Maps a tariff number to its display label. Numbers outside 1-7 give an empty string, and so
    ''' does every number when bVersionAct is False. This numbering is its own: here 3 is "Tarifa
    ''' 2.1A", while in cargaValoresDefecto IDE 3 is 2.0DHS.
    ''' </summary>
    Public Function _textoTarifa(ByVal bVersionAct As Boolean, _
                               ByVal numTarifa As Int32) As String
        _textoTarifa = ""
        If bVersionAct Then
            Select Case numTarifa
                Case 1 : _textoTarifa = "Tarifa 2.0A"
                Case 2 : _textoTarifa = "Tarifa 2.0.DHA"
                Case 3 : _textoTarifa = "Tarifa 2.1A"
                Case 4 : _textoTarifa = "Tarifa 2.1.DHA"
                Case 5 : _textoTarifa = "Tarifa 3.0A"
                Case 6 : _textoTarifa = "Tarifa 3.1A"
                Case 7 : _textoTarifa = "Tarifa 6.1"
            End Select
        Else
            ' Every case returns the same empty label, so with bVersionAct False the result never
            ' depends on numTarifa.
            Select Case numTarifa
                Case 1 : _textoTarifa = ""
                Case 2 : _textoTarifa = ""
                Case 3 : _textoTarifa = ""
                Case 4 : _textoTarifa = ""
                Case 5 : _textoTarifa = ""
                Case 6 : _textoTarifa = ""
                Case 7 : _textoTarifa = ""
            End Select
        End If
    End Function
#End Region

End Module
