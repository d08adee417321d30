' Manages well sketches. It builds title choices and title text, and works out casing and filter
' geometry from tube lists: it groups tubes into casings, numbers them from the inside out, splits
' filters by the tube inside them, and checks that tubes fit the borehole and do not cross. It
' stores each sketch in an Access database as one TP_CROQUIS row plus child rows in the TS_*
' tables, keyed by IDP. Each save deletes those child rows and inserts them again, and each load
' reads them back. Database versions 100 and 200 keep their data in TP_PUNTOS, and numVersion
' tells the formats apart, which decides the read and import paths. Imports remap catalogue
' references by description into the inventory's TAC_* tables. Loading must run chequeoTubos
' before chequeoFiltros, because the filter split relies on the nInterior numbers chequeoTubos
' assigns.
Imports funGDI.funGDI
Imports funGDI.funGDI.funDeclara

Imports funHidro.funDeclara
Imports funHidro.funInventario

Imports funGene.funExtensiones

Public Module funCroquis

#Region " Declaraciones Generales "
    ''' <summary>
    ''' Labels offered for the first title line. Their position plus one is the numItemSel value
    ''' that tituloCroquis expects, because cargaComboEntorno puts an empty item at index 0.
    ''' </summary>
    Private aTitulo_1() As String = {"[NOMBRE]", "[TOPONIMIA]", "[PROVINCIA]"}
    ''' <summary>
    ''' Labels for any other title line. Items 4 to 6 produce bracketed or combined text in
    ''' tituloCroquis, so their order must stay in step with its Select Case.
    ''' </summary>
    Private aTitulo_2() As String = {"[NOMBRE]", "[TOPONIMIA]", "[PROVINCIA]", "( [PROVINCIA] )", "( [MUNICIPIO] )", "[MUNICIPIO]  ( [PROVINCIA] )"}

    ''' <summary>
    ''' The order matters. borraCroquisBD starts at index 2 to skip CONFIG and the main table when
    ''' deleting child rows, and copiaTodasLasTablas copies every entry into a new database.
    ''' </summary>
    Private aTablasCroquis() As String = {"CONFIG", "TP_CROQUIS", "TS_ANU0",
                                          "TS_ANU1", "TS_EDAD", "TS_LITO",
                                          "TS_OBSE", "TS_PERF", "TS_TUBO"}
    ''' <summary>
    ''' Main table: one row per sketch, identified by ID. Every child table points back to it
    ''' through IDP.
    ''' </summary>
    Private sTablaPrincipalCroquis As String = "TP_CROQUIS"

    ''' <summary>
    ''' File name proposed by conexionBDCroquis when the project has no sketch database yet.
    ''' </summary>
    Public Const NOMBRE_MDB_CROQUIS As String = "Croquis_3_0.mdb"
    ''' <summary>
    ''' Current database format. Values of 300 and above use the TP_CROQUIS layout with numeric TIPO
    ''' and NATU columns. The lower values 200 and 100 come from numVersion's table checks on the
    ''' older TP_PUNTOS layout.
    ''' </summary>
    Private Const N_VERSION As Integer = 300
    ''' <summary>
    ''' Marker for a missing number. Legacy imports store it as the piezometric level when PNP is
    ''' not numeric, and controlValorCampo leaves field 124 unformatted when it holds this value.
    ''' </summary>
    Public Const VALOR_NULO As Integer = 999999
    ''' <summary>
    ''' Offset between a filter catalogue IDE and a tube nTipo. A filter whose catalogue IDE is 3 is
    ''' stored as nTipo 103, and the import subtracts and re-adds this value.
    ''' </summary>
    Public Const ES_UN_FILTRO As Byte = 100
#End Region

#Region " Croquis "

#Region " Croquis General "

#Region " Croquis General - Acciones "
    ''' <summary>
    ''' Combo con titulos
    ''' </summary>
    ''' <param name="elCombo">Combo que contendra los items</param>
    ''' <param name="lineaTitulo">titulo becesitado</param>
    ''' <returns>verdadero o falso</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function cargaComboEntorno(ByRef elCombo As Windows.Forms.ComboBox, _
                                      ByVal lineaTitulo As Byte) As Boolean
        Dim vTitulo() As String

        ' A lineaTitulo of 1 chooses the three-label list; any other value, including 0, chooses
        ' the six-label list.
        If lineaTitulo = 1 Then
            vTitulo = aTitulo_1
        Else
            vTitulo = aTitulo_2
        End If

        elCombo.Items.Clear()

        ' The blank first item lets index 0 mean "no title", so the selected index can be passed
        ' straight to tituloCroquis as numItemSel.
        elCombo.Items.Add("")

        For Each item As String In vTitulo
            elCombo.Items.Add(item)
        Next

        ' Always returns True; nothing here can report failure apart from an exception from the
        ' combo itself.
        Return True
    End Function

    ''' <summary>
    ''' Titulo del croquis segun el item elegido
    ''' </summary>
    ''' <param name="lineaTitulo">linea de titulo</param>
    ''' <param name="numItemSel">item seleccionado</param>
    ''' <returns>el titulo</returns>
    ''' <remarks></remarks>
    Public Function tituloCroquis(ByVal lineaTitulo As Byte, ByVal numItemSel As Short, _
                                  ByVal elCroquis As clsPozoCroquis, ByVal elProyecto As clsProyectoCroquis) As String
        ' Stays empty when numItemSel is 0 or outside the cases of the chosen line, so the blank
        ' combo item yields an empty title.
        Dim sTitulo As String = ""

        ' The first line supports only name, place and province. Choices 4 to 6 give an empty
        ' title there even if a caller passes them.
        If lineaTitulo = 1 Then
            Select Case numItemSel
                Case 1
                    sTitulo = elCroquis.NombreCroquis
                Case 2
                    sTitulo = elCroquis.Paraje
                Case 3
                    sTitulo = buscaNombreProv(elProyecto, elCroquis.Provincia)
            End Select
        Else
            Select Case numItemSel
                Case 1
                    sTitulo = elCroquis.NombreCroquis
                Case 2
                    sTitulo = elCroquis.Paraje
                Case 3
                    sTitulo = buscaNombreProv(elProyecto, elCroquis.Provincia)
                Case 4
                    ' The province name is wrapped without padding, for example a province name P
                    ' gives "(P)".
                    sTitulo = "(" & buscaNombreProv(elProyecto, elCroquis.Provincia) & ")"
                Case 5
                    sTitulo = "(" & buscaNombreMuni(elProyecto, elCroquis.Provincia, elCroquis.Municipio) & ")"
                Case 6
                    ' Gives the municipality followed by the province in brackets, separated by
                    ' one space: municipality M in province P gives "M (P)".
                    sTitulo = buscaNombreMuni(elProyecto, elCroquis.Provincia, elCroquis.Municipio) & _
                              " (" & buscaNombreProv(elProyecto, elCroquis.Provincia) & ")"
            End Select
        End If

        Return sTitulo
    End Function
#End Region

#Region " Croquis General - Tuberias "
    ''' <summary>
    ''' Diametro de perforacion a una profundidad
    ''' </summary>
    Public Function buscaDiametroPerforacion(ByVal nProfundidad As Single, _
                                             ByVal laListaDiametrosPerfo As List(Of vDatosCroquis)) As Single
        ' Stays 0 when no perforation segment contains the depth, so callers such as
        ' entranTubosEnSondeos see a zero-width hole there.
        Dim nDiametro As Single = 0

        ' The first matching segment in list order wins. Since both ends count, a depth on a
        ' shared boundary takes the upper segment's diameter: with 0–50 at 300 and 50–120 at 250,
        ' depth 50 gives 300.
        For Each reglilla As vDatosCroquis In laListaDiametrosPerfo
            If funGene.funMates.InterCerrado(Of Single)(reglilla.nDesde, nProfundidad, reglilla.nHasta) Then
                nDiametro = reglilla.nDato
                Exit For
            End If
        Next

        Return nDiametro
    End Function

    ''' <summary>
    ''' Diametro del tubo interior mas cercano a una profundidad
    ''' </summary>
    Public Function buscaTuboInt(ByVal nProfundidad As Single, ByVal nInterior As Byte, _
                                 ByVal laListaTubos As List(Of vTubo)) As Single
        ' Tracks the highest nInterior found so far below the requested one, so the result is the
        ' next tube inward at that depth.
        Dim nInteriorMax As Byte
        Dim nDiametro As Single = 0

        nInteriorMax = 0

        Dim unTubo As vTubo

        ' A tube numbered 0 has not been through chequeoTubos and gets no inner diameter. The same
        ' happens when no smaller tube covers the depth; both return 0. Example: tubes numbered 1
        ' (100), 2 (150) and 3 (200) all covering 30 m; asking at 30 m for tube 3 keeps numbers 1
        ' and 2, ends on 2, and returns 150.
        If nInterior > 0 Then
            For Each unTubo In laListaTubos
                If funGene.funMates.InterCerrado(Of Single)(unTubo.nDesde, nProfundidad, unTubo.nHasta) And _
                   unTubo.nInterior < nInterior AndAlso unTubo.nInterior > nInteriorMax Then
                    nDiametro = unTubo.nDiam
                    nInteriorMax = unTubo.nInterior
                End If
            Next
        End If

        Return nDiametro
    End Function

    ''' <summary>
    ''' Tramos de los filtros segun el tubo interior
    ''' </summary>
    Public Function chequeoFiltros(ByVal laListaTubos As List(Of vTubo)) As List(Of vEntubo)
        ' For each filter row, walks its depth range in 0.1 m steps and starts a new piece
        ' whenever the diameter of the tube just inside it changes. Each vEntubo carries the
        ' filter's Id, the piece's depths, the filter diameter as nDiamMax and the inner diameter
        ' as nDiamMin. Needs nInterior set by chequeoTubos first.
        Dim unEntubo As vEntubo
        Dim laLista As New List(Of vEntubo)
        Dim nDesde As Single
        Dim nDiamInt As Single
        Dim nDiamAux As Single
        Dim nHasta As Single
        Dim nInicio As Single
        Dim nProf As Single
        Dim unTubo As vTubo

        If laListaTubos.Count > 0 Then
            For Each unTubo In laListaTubos
                ' Only rows with nTipo above 100 and a positive end depth are split; all other
                ' tubes are skipped.
                If unTubo.nTipo > 100 And unTubo.nHasta > 0 Then
                    nDesde = unTubo.nDesde
                    nHasta = unTubo.nHasta
                    nInicio = nDesde
                    nProf = nInicio

                    ' Probes 0.1 m below the piece start. An inner tube that ends exactly at the
                    ' start would otherwise still match, because buscaTuboInt includes segment
                    ' ends.
                    nDiamInt = buscaTuboInt(nInicio + 0.1!, unTubo.nInterior, laListaTubos)

                    ' Rounding to one decimal each step keeps the probe on a 0.1 m grid even
                    ' though repeatedly adding 0.1 to a Single drifts.
                    While Math.Round(nProf, 1) + 0.1 < nHasta
                        nProf = CSng(Math.Round(nProf, 1) + 0.1)
                        nDiamAux = buscaTuboInt(nProf, unTubo.nInterior, laListaTubos)

                        ' Closes a piece when the inner diameter changes or when the next step
                        ' would reach the filter bottom. Example: filter 20–25 with an inner tube
                        ' of 100 from 0 to 22.5: at 22.6 the probe returns 0, so the piece 20–22.6
                        ' with minimum 100 is recorded and a new one starts at 22.6.
                        If nDiamInt <> nDiamAux Or Math.Round(nProf, 1) + 0.1 >= nHasta Then
                            unEntubo = New vEntubo
                            unEntubo.nNumTubos = unTubo.Id
                            unEntubo.nDesde = nInicio
                            ' Caps the piece end at the filter bottom so no piece extends past it.
                            unEntubo.nHasta = funGene.funMates.fMin(Of Single)(nProf, nHasta)
                            unEntubo.nDiamMax = unTubo.nDiam
                            unEntubo.nDiamMin = nDiamInt
                            laLista.Add(unEntubo)
                            unEntubo = New vEntubo

                            ' The next piece starts where this one ended, and its inner diameter
                            ' is probed 0.1 m below, as for the first piece.
                            nInicio = nProf
                            nDiamInt = buscaTuboInt(nInicio + 0.1!, unTubo.nInterior, laListaTubos)
                        End If
                    End While
                End If
            Next
        End If

        Return laLista
    End Function

    ''' <summary>
    ''' Agrupa los tubos en entubados y numera los interiores
    ''' </summary>
    Public Function chequeoTubos(ByRef laListaTubos As List(Of vTubo)) As List(Of vEntubo)
        ' Rebuilds casing numbering from scratch. First it clears nEntubo and nInterior and finds
        ' the integer range of diameters. Then it chains touching tubes of equal diameter into
        ' casings. Last it numbers tubes and casings from the smallest diameter up. The caller's
        ' list is cleared and refilled with the numbered tubes only when at least one casing was
        ' formed.
        Dim unEntubo As vEntubo
        Dim i As Integer
        Dim j As Integer
        Dim laLista As New List(Of vEntubo)

        If laListaTubos.Count > 0 Then
            Dim nInferior As Integer
            Dim nSuperior As Integer
            Dim aTubos() As vTubo = laListaTubos.ToArray
            Dim bSeguido As Boolean
            Dim nDesde As Single
            Dim nDiam As Single
            Dim nDiamMax As Integer
            Dim nDiamMin As Integer
            Dim nHasta As Single
            Dim nTubos As Integer = laListaTubos.Count
            Dim nEntubo As Byte = 0

            ' Start the extremes at opposite ends so the first tube sets both.
            nDiamMin = Integer.MaxValue
            nDiamMax = 0

            Dim nOrden As Byte

            For i = 0 To nTubos - 1
                aTubos(i).nEntubo = 0
                aTubos(i).nInterior = 0

                ' Floor and ceiling make the integer range cover every rounded diameter used in
                ' the numbering pass. Example: 152.4 and 300 give a range of 152 to 300, and
                ' Math.Round(152.4)=152 falls inside it.
                nInferior = CInt(Math.Floor(aTubos(i).nDiam))
                nSuperior = CInt(Math.Ceiling(aTubos(i).nDiam))

                nDiamMin = funGene.funMates.fMin(Of Integer)(nInferior, nDiamMin)
                nDiamMax = funGene.funMates.fMax(Of Integer)(nSuperior, nDiamMax)
            Next

            nEntubo = 0

            For i = 0 To nTubos - 1
                ' Only unassigned tubes of type 1 or above 10 start a casing. Other types join a
                ' chain only through the inner loop, or stay at nEntubo 0.
                If aTubos(i).nEntubo = 0 And (aTubos(i).nTipo = 1 Or aTubos(i).nTipo > 10) Then
                    nEntubo = CByte(nEntubo + 1)
                    nOrden = 1

                    aTubos(i).nEntubo = nEntubo
                    aTubos(i).nOrdenTubo = nOrden

                    nDesde = aTubos(i).nDesde
                    nHasta = aTubos(i).nHasta
                    nDiam = aTubos(i).nDiam

                    unEntubo = New vEntubo
                    unEntubo.nDiamMax = nDiam
                    unEntubo.nDiamMin = nDiam

                    ' The scan runs once in list order while the chain end moves. A piece joins
                    ' only if it comes later in the list than the piece it continues. For A(0–10),
                    ' C(20–30), B(10–20), B joins A but C is not reached.
                    For j = 0 To nTubos - 1
                        ' Exact Single equality: a piece joins only when its start equals the
                        ' chain's current end precisely.
                        If aTubos(j).nDesde = nHasta And aTubos(j).nEntubo = 0 Then
                            bSeguido = False

                            Select Case aTubos(j).nTipo
                                ' A casing-type piece with the same diameter joins and extends the
                                ' chain. With a different diameter it is skipped and the scan
                                ' continues.
                                Case 1, Is > 10
                                    If aTubos(j).nDiam = nDiam Then
                                        nOrden = CByte(nOrden + 1)
                                        aTubos(j).nEntubo = nEntubo
                                        aTubos(j).nOrdenTubo = nOrden
                                        bSeguido = True
                                    End If
                                ' A type 5 piece of the same diameter is numbered into the casing
                                ' without extending its end. Any type 5 piece, or any other type,
                                ' touching the end stops the scan for this casing.
                                Case 5
                                    If aTubos(j).nDiam = nDiam Then
                                        nOrden = CByte(nOrden + 1)
                                        aTubos(j).nEntubo = nEntubo
                                        aTubos(j).nOrdenTubo = nOrden
                                    End If
                                    Exit For
                                Case Else
                                    Exit For
                            End Select

                            If bSeguido Then
                                nHasta = aTubos(j).nHasta
                                nDiam = aTubos(j).nDiam
                                unEntubo.nDiamMax = funGene.funMates.fMax(Of Single)(nDiam, unEntubo.nDiamMax)
                                unEntubo.nDiamMin = funGene.funMates.fMin(Of Single)(nDiam, unEntubo.nDiamMin)
                            End If
                        End If
                    Next

                    unEntubo.nDesde = nDesde
                    unEntubo.nHasta = nHasta
                    ' nNumTubos counts every piece given an order in this casing, including a
                    ' closing type 5 piece.
                    unEntubo.nNumTubos = nOrden

                    laLista.Add(unEntubo)
                    unEntubo = New vEntubo
                End If
            Next

            ' Without any casing there is nothing to number, and the caller's list is left
            ' untouched.
            If nEntubo > 0 Then
                nInferior = 0
                nSuperior = 0

                ' Walks diameters from small to large. Each unnumbered casing-type tube whose
                ' rounded diameter equals i gets the next nInterior, so the narrowest tube is 1.
                ' Each casing gets its own number once, when a member tube is visited at its
                ' rounded maximum diameter.
                For i = nDiamMin To nDiamMax
                    For j = 0 To nTubos - 1
                        If Math.Round(aTubos(j).nDiam) = i And (aTubos(j).nTipo = 1 Or aTubos(j).nTipo > 10) And aTubos(j).nInterior = 0 Then
                            nSuperior += 1
                            aTubos(j).nInterior = CByte(nSuperior)
                        End If

                        If aTubos(j).nEntubo > 0 Then
                            nEntubo = aTubos(j).nEntubo
                            ' Casing numbers start at 1 and match their position in laLista, so
                            ' nEntubo - 1 is the index. The entry is copied out, changed and
                            ' stored back.
                            unEntubo = laLista(nEntubo - 1)

                            If Math.Round(unEntubo.nDiamMax) = i And (aTubos(j).nTipo = 1 Or aTubos(j).nTipo > 10) And unEntubo.nInterior = 0 Then
                                nInferior += 1
                                unEntubo.nInterior = CByte(nInferior)
                            End If

                            laLista(nEntubo - 1) = unEntubo
                        End If
                    Next
                Next

                ' Replaces the caller's list contents with the renumbered array. The list is ByRef
                ' and this is the only place the new values reach it.
                laListaTubos.Clear()
                laListaTubos.AddRange(aTubos)
            End If
        End If

        Return laLista
    End Function

    ''' <summary>
    ''' Comprueba que los tubos entran en la perforacion
    ''' </summary>
    Public Function entranTubosEnSondeos(ByVal laPerforacion As List(Of vDatosCroquis), _
                                         ByVal laListaTubos As List(Of vTubo), _
                                         ByVal elProyecto As clsProyectoCroquis) As Boolean
        ' Stays True for an empty tube list.
        Dim bEntran As Boolean = True

        For Each unTubo As vTubo In laListaTubos
            Dim nDiamPerfo As Single
            Dim nDiamTubo As Single

            ' Takes the hole diameter at each tube's bottom depth. If no perforation segment
            ' covers it, the result is 0 and any tube fails.
            nDiamPerfo = buscaDiametroPerforacion(unTubo.nHasta, laPerforacion)
            nDiamTubo = unTubo.nDiam

            ' A tube fits when its diameter plus the project's minimum separation does not exceed
            ' the hole. Example: tube 200, separation 20, hole 250 → 220 ≤ 250 fits; a hole of 210
            ' fails and stops the check.
            If nDiamTubo + elProyecto.SeparacionMinima > nDiamPerfo Then
                bEntran = False
                Exit For
            End If
        Next

        Return bEntran
    End Function

    ''' <summary>
    ''' Comprueba si una tuberia se cruza con las de la lista
    ''' </summary>
    Public Function seCruzanTuberias(ByVal tuberia As vTubo, ByVal laListaTubos As List(Of vTubo), _
                                     ByVal elProyecto As clsProyectoCroquis) As Boolean
        ' Compares one tube with every tube in the list and returns True at the first conflict.
        ' Each pair of tube kinds uses its own rule. Types 1 and above 10 form one group and type
        ' 5 another. Any other overlapping pair is compared as two line segments in a
        ' depth–diameter plane.
        Dim otroTubo As vTubo
        Dim i As Integer
        Dim nDy1 As Single
        Dim nDy2 As Single
        Dim nDx1 As Single
        Dim nDx2 As Single
        Dim nC1 As Single
        Dim nC2 As Single
        Dim nDiamIni2 As Single
        Dim nDiam2 As Single
        Dim nDesde2 As Single
        Dim nHasta2 As Single
        Dim nUltimo As Integer = laListaTubos.Count - 1
        Dim nCorteX As Single
        Dim nDiamIni1 As Single
        Dim nDiam1 As Single
        Dim nCorteY As Single
        Dim nDesde1 As Single
        Dim nHasta1 As Single

        For i = 0 To nUltimo
            otroTubo = laListaTubos(i)

            ' Two casing-type tubes conflict when their depth ranges overlap and their diameters
            ' differ by no more than the minimum separation. Example: 0–50 at 200 and 40–80 at 210
            ' with separation 15 overlap, and |200−210| = 10 ≤ 15, so True.
            If (tuberia.nTipo = 1 Or tuberia.nTipo > 10) And (otroTubo.nTipo = 1 Or otroTubo.nTipo > 10) Then
                If (funGene.funMates.InterAbiertoMax(Of Single)(tuberia.nDesde, otroTubo.nDesde, tuberia.nHasta) Or _
                    funGene.funMates.InterAbiertoMin(Of Single)(tuberia.nDesde, otroTubo.nHasta, tuberia.nHasta) Or _
                    funGene.funMates.InterAbiertoMax(Of Single)(otroTubo.nDesde, tuberia.nDesde, otroTubo.nHasta)) And _
                   Math.Abs(tuberia.nDiam - otroTubo.nDiam) <= elProyecto.SeparacionMinima Then
                    Return True
                End If

            ElseIf (tuberia.nTipo = 1 Or tuberia.nTipo > 10) And otroTubo.nTipo = 5 Then
                ' A casing-type tube conflicts with a type 5 tube when the type 5 start lies
                ' inside the casing's depth range and its diameter is at least the casing's.
                If funGene.funMates.InterAbierto(Of Single)(tuberia.nDesde, otroTubo.nDesde, tuberia.nHasta) And _
                   otroTubo.nDiam >= tuberia.nDiam Then
                    Return True
                End If

            ElseIf tuberia.nTipo = 5 And (otroTubo.nTipo = 1 Or otroTubo.nTipo > 10) Then
                ' The same test as the previous branch with the roles swapped: the type 5 tube is
                ' the one passed in.
                If funGene.funMates.InterAbierto(Of Single)(otroTubo.nDesde, tuberia.nDesde, otroTubo.nHasta) And _
                   tuberia.nDiam >= otroTubo.nDiam Then
                    Return True
                End If

            ElseIf tuberia.nTipo = 5 And otroTubo.nTipo = 5 Then
                ' Two type 5 tubes conflict when their start depths are within the minimum
                ' separation. Here the separation is compared against depths, not diameters.
                If Math.Abs(tuberia.nDesde - otroTubo.nDesde) <= elProyecto.SeparacionMinima Then
                    Return True
                End If

            ElseIf funGene.funMates.InterAbiertoMax(Of Single)(tuberia.nDesde, otroTubo.nDesde, tuberia.nHasta) Or _
                   funGene.funMates.InterAbiertoMin(Of Single)(tuberia.nDesde, otroTubo.nHasta, tuberia.nHasta) Or _
                   funGene.funMates.InterAbiertoMax(Of Single)(otroTubo.nDesde, tuberia.nDesde, otroTubo.nHasta) Then

                ' Each tube becomes a segment from (desde, starting diameter) to (hasta, nDiam).
                ' Casing types and type 3 start at their own diameter when they are the tube
                ' passed in. Type 4 takes the last list entry's diameter, and type 5 starts at 0.
                Select Case tuberia.nTipo
                    Case 1, Is > 10
                        nDiamIni1 = tuberia.nDiam
                    Case 3
                        nDiamIni1 = tuberia.nDiam
                    Case 4
                        nDiamIni1 = laListaTubos(nUltimo).nDiam
                    Case 5
                        nDiamIni1 = 0
                End Select

                nDesde1 = tuberia.nDesde
                nDiam1 = tuberia.nDiam
                nHasta1 = tuberia.nHasta

                Select Case otroTubo.nTipo
                    Case 1, Is > 10
                        nDiamIni2 = otroTubo.nDiam
                    Case 3
                        ' For a listed type 3 tube the start diameter comes from the next list
                        ' entry, so such a tube cannot be the last entry. Type 4 reads the
                        ' previous entry, so it cannot be the first.
                        nDiamIni2 = laListaTubos(i + 1).nDiam
                    Case 4
                        nDiamIni2 = laListaTubos(i - 1).nDiam
                    Case 5
                        nDiamIni2 = 0
                End Select

                nDesde2 = otroTubo.nDesde
                nDiam2 = otroTubo.nDiam
                nHasta2 = otroTubo.nHasta

                ' Line through both end points written as nDy·diameter + nDx·depth + nC = 0.
                ' Checking the start point: nDx·desde + nDy·diamIni − nDx·desde − nDy·diamIni = 0.
                nDy1 = nHasta1 - nDesde1
                nDx1 = nDiamIni1 - nDiam1
                nC1 = -nDx1 * nDesde1 - nDy1 * nDiamIni1

                nDy2 = nHasta2 - nDesde2
                nDx2 = nDiamIni2 - nDiam2
                nC2 = -nDx2 * nDesde2 - nDy2 * nDiamIni2

                ' Equal ratios of all three coefficients mean both segments lie on the same line,
                ' which counts as a crossing. The product test keeps every divisor non-zero.
                If Math.Abs(nDy1 * nDy2 * nDx1 * nDx2) > 0 AndAlso nDy1 / nDy2 = nDx1 / nDx2 AndAlso nDy1 / nDy2 = nC1 / nC2 Then
                    Return True
                End If

                ' Cramer's rule gives the meeting point of the two lines: nCorteX is a diameter
                ' and nCorteY a depth. A zero determinant leaves the point at (0, 0).
                If nDy1 * nDx2 - nDy2 * nDx1 <> 0 Then
                    nCorteX = (nDx1 * nC2 - nDx2 * nC1) / (nDy1 * nDx2 - nDy2 * nDx1)
                    nCorteY = (nC1 * nDy2 - nC2 * nDy1) / (nDy1 * nDx2 - nDy2 * nDx1)
                Else
                    nCorteX = 0
                    nCorteY = 0
                End If

                ' The meeting point counts when it lies inside both diameter spans or inside both
                ' depth spans. Example: a type 3 tube from 10 to 20 m narrowing from 200 to 150
                ' and a casing from 12 to 30 m at 180 meet at diameter 180, depth 14. Depth 14
                ' lies inside both ranges, so True.
                If (funGene.funMates.InterAbierto(Of Single)(nDiamIni1, nCorteX, nDiam1) And _
                    funGene.funMates.InterAbierto(Of Single)(nDiamIni2, nCorteX, nDiam2)) Or _
                   (funGene.funMates.InterAbierto(Of Single)(nDesde1, nCorteY, nHasta1) And _
                    funGene.funMates.InterAbierto(Of Single)(nDesde2, nCorteY, nHasta2)) Then
                    Return True
                End If
            End If
        Next

        ' No pair conflicted, which includes an empty list.
        Return False
    End Function

    ''' <summary>
    ''' Ajusta los tramos desde/hasta para que sean consecutivos
    ''' </summary>
    Public Sub validaDesdeHasta(ByRef laListaDatos As List(Of vDatosCroquis))
        ' Makes a list of segments continuous from the top. Each start becomes the smallest of the
        ' previous end, its own start and its own end. Each end becomes at least its start plus
        ' 0.01. Gaps close by pulling a start up to the previous end, while overlaps are kept.
        ' Example: (0,10),(12,20) becomes (0,10),(10,20); (5,5) becomes (5,5.01).
        Dim i As Integer
        Dim nDesde As Single = 0
        Dim nHasta As Single
        Dim nMinimo As Single = 0.01!
        Dim unDato As vDatosCroquis

        For i = 0 To laListaDatos.Count - 1
            unDato = laListaDatos(i)

            ' For the first segment the previous end is 0, so lists with non-negative depths
            ' always start at 0.
            nDesde = funGene.funMates.fMinAll(Of Single)(New Single() {nDesde, unDato.nDesde, unDato.nHasta})
            nHasta = funGene.funMates.fMax(Of Single)(unDato.nDesde + nMinimo, unDato.nHasta)

            unDato.nDesde = nDesde
            unDato.nHasta = nHasta

            laListaDatos(i) = unDato

            ' This end feeds the next segment's start, which is what closes the gaps.
            nDesde = nHasta
        Next
    End Sub
#End Region

#End Region

#Region " Croquis BD "

#Region " Croquis BD - Acciones "

    ''' <summary>
    ''' Inserta una fila con los datos del croquis solo con el ID redl
    ''' </summary>
    ''' <param name="numVersion">numvesion bd croquis</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function compruebaEscrituraBDCroquis(ByVal oArchiBD As funGene.clsArchivo, ByVal numVersion As Integer) As Boolean
        ' Any exception, including one from opening the file, leaves the result False.
        Dim bCheckeado As Boolean = False

        Try
            Dim miConexionTemp As funGene.clsConexBD = New funGene.clsConexBD(oArchiBD, "admin", "")
            ' Delegates the insert-and-delete probe to the connection overload.
            bCheckeado = compruebaEscrituraBDCroquis(miConexionTemp, numVersion)
            miConexionTemp.closeConex()
            miConexionTemp = Nothing
        Catch ex As Exception

        End Try

        Return bCheckeado

    End Function

    ''' <summary>
    ''' Inserta una fila con los datos del croquis solo con el ID redl
    ''' </summary>
    ''' <param name="numVersion">numvesion bd croquis</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function compruebaEscrituraBDCroquis(ByVal miConexion As funGene.clsConexBD, ByVal numVersion As Integer) As Boolean
        Dim sComando As String
        Dim sBorrado As String
        Dim nomCampo As String

        Dim nomTabla As String = ""

        nomCampo = ""
        sComando = ""
        sBorrado = ""

        ' Only the current format (main table TP_CROQUIS, name field NOMBRE_CROQUIS) and −1 (table
        ' PUNTO_AGUA, field NOMBRE) build probe commands. Any other version passes empty commands
        ' to compruebaEscrituraBD.
        If numVersion = N_VERSION Or numVersion = -1 Then

            nomTabla = If(numVersion = N_VERSION, sTablaPrincipalCroquis, "PUNTO_AGUA")
            nomCampo = If(numVersion = N_VERSION, "NOMBRE_CROQUIS", "NOMBRE")

            ' Writes a marker row with ID 0 and name '__BORRAR__'; the delete removes exactly that
            ' row, so an existing row with ID 0 but another name is untouched.
            sComando = "INSERT INTO [" & nomTabla & "]" & _
                         " (ID, C_HOJA, C_OCT, C_TOMA, " & nomCampo & ")" & _
                         " VALUES (0,'0000','0','0000','__BORRAR__');"
            sBorrado = "DELETE FROM [" & nomTabla & "]" & _
                        " WHERE [ID] = 0" & _
                        " AND [" & nomCampo & "] = '__BORRAR__';"

        End If

        Return funGene.funADO.compruebaEscrituraBD(miConexion, sComando, sBorrado)
    End Function

    ''' <summary>
    ''' bora el croquis en la base de datos
    ''' </summary>
    ''' <param name="elCroquis">Instancia del croquis</param>
    ''' <returns>True o false</returns>
    ''' <remarks>problemas relaciondos con el funcionamiento de la base</remarks>
    Friend Function borraCroquisBD(ByVal elProyecto As clsProyectoCroquis, ByVal elCroquis As clsPozoCroquis) As Boolean
        ' Deletes a sketch by its IDE: child rows first, then the main row. Versions below
        ' N_VERSION fall through the Select and return False without touching the database. A
        ' failed child delete stops at once and leaves the main row in place.
        Dim numVersion As Integer = elProyecto.NumeroVersionBDCroquis
        Dim nIDP As Integer = elCroquis.IDE
        Dim laConexion As funGene.clsConexBD

        Dim sComando As String
        Dim i As Integer

        borraCroquisBD = False

        Select Case numVersion
            Case Is >= N_VERSION

                laConexion = New funGene.clsConexBD(elProyecto.ArchiBDCroquis, "admin", "")

                ' Index 2 skips CONFIG and TP_CROQUIS, so only tables with an IDP column are
                ' cleared here.
                For i = 2 To aTablasCroquis.GetUpperBound(0)
                    sComando = "DELETE FROM " & aTablasCroquis(i) & _
                                " WHERE [IDP] = " & nIDP.ToString & _
                                ";"

                    If funGene.funADO.ejecutaComando(laConexion, sComando) = False Then Exit Function
                Next

                ' The main row goes last, after its children, so a failure part-way still leaves
                ' it in place to retry the delete.
                sComando = "DELETE FROM [" & sTablaPrincipalCroquis & "]" & _
                            " WHERE [ID] = " & nIDP.ToString & _
                            ";"

                borraCroquisBD = funGene.funADO.ejecutaComando(laConexion, sComando)

        End Select

        Return borraCroquisBD

    End Function

    ''' <summary>
    ''' guarda el croquis en la base de datos
    ''' </summary>
    ''' <param name="elCroquis">Instancia del croquis</param>
    ''' <returns>True o false</returns>
    ''' <remarks>problemas relaciondos con el funcionamiento de la base</remarks>
    Friend Function meteCroquisBD(ByVal elProyecto As clsProyectoCroquis, ByVal elCroquis As clsPozoCroquis, _
                                  ByVal bSoyAlta As Boolean) As Boolean
        Dim miConexion As funGene.clsConexBD
        Dim lab As Boolean

        ' Opens the project's sketch database and hands the write to the connection overload.
        miConexion = New funGene.clsConexBD(elProyecto.ArchiBDCroquis, "admin", "")

        ' A new sketch gets one more than buscaUltimoId before writing. The caller's object keeps
        ' that IDE even if the write then fails.
        If bSoyAlta Then elCroquis.IDE = elProyecto.buscaUltimoId + 1
        lab = meteCroquisBD(miConexion, elCroquis, bSoyAlta)

        Return lab
    End Function

    ''' <summary>
    ''' guarda el croquis en la base de datos
    ''' </summary>
    ''' <param name="elCroquis">Instancia del croquis</param>
    ''' <returns>True o false</returns>
    ''' <remarks>problemas relaciondos con el funcionamiento de la base</remarks>
    Friend Function meteCroquisBD(ByVal laConexionCroquis As funGene.clsConexBD, ByVal elCroquis As clsPozoCroquis, _
                                  ByVal bSoyAlta As Boolean) As Boolean

        ' Saves one sketch. It inserts or updates the main row, then rewrites each child table the
        ' same way: delete this IDP's rows, read the table's highest ID, and insert the list with
        ' IDs continuing from it. Each command runs on its own. It returns False at the first
        ' failure, and the tables already rewritten keep their new rows.
        Dim laConexion As OleDb.OleDbConnection
        Dim elComando As OleDb.OleDbCommand
        Dim laOperacionSql As String

        Dim sComando As String

        Dim bHayError As Boolean
        Dim laTablaTves As String = ""

        Dim nIDP As Integer = elCroquis.IDE

        Dim reglilla As vDatosCroquis
        Dim reglillaFil As vDatosCroquis
        Dim reglillaTub As vTubo
        Dim reglillaAnu As vAnulares
        Dim reglillaAno As vAnular

        meteCroquisBD = False
        bHayError = False

        Dim nTuberias As Integer
        Dim nOrden As Integer

        If bSoyAlta = True Then
            ' Text values have single quotes doubled. Numbers use the invariant culture so the
            ' decimal separator is always a point. The date is stored as yyyyMMdd text, which
            ' sacaCroquisBD splits back by position.
            sComando = "INSERT INTO [" & sTablaPrincipalCroquis & "]" & _
                            " (ID,C_HOJA,C_OCT,C_TOMA,NOMBRE,NOMBRE_CROQUIS,PROF_PERFO,PROF_NIVEL,OBSERVACIONES,FECHA_CROQUIS)" & _
                            " VALUES (" & nIDP.ToString & _
                                    ",'" & Replace(elCroquis.Hoja, "'", "''") & _
                                    "','" & Replace(elCroquis.Octante, "'", "''") & _
                                    "','" & Replace(elCroquis.Punto, "'", "''") & _
                                    "','" & Replace(elCroquis.Nombre, "'", "''") & _
                                    "','" & Replace(elCroquis.NombreCroquis, "'", "''") & _
                                    "'," & elCroquis.ProfundidadPozo.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                                     "," & elCroquis.NivelPiezometrico.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                                    ",'" & Replace(elCroquis.ObservacionesCroquis, "'", "''") & _
                                    "','" & Format(elCroquis.FechaCroquis, "yyyyMMdd") & _
                                    "');"

        Else
            ' Updates by ID; a sketch with no matching row changes nothing here and still goes on
            ' to rewrite its child rows.
            sComando = "UPDATE [" & sTablaPrincipalCroquis & "]" & _
                            " SET [ID]     =  " & nIDP.ToString & _
                            ",[C_HOJA] = '" & Replace(elCroquis.Hoja, "'", "''") & _
                            "',[C_OCT]  = '" & Replace(elCroquis.Octante, "'", "''") & _
                            "',[C_TOMA] = '" & Replace(elCroquis.Punto, "'", "''") & _
                            "',[NOMBRE] = '" & Replace(elCroquis.Nombre, "'", "''") & _
                            "',[NOMBRE_CROQUIS] = '" & Replace(elCroquis.NombreCroquis, "'", "''") & _
                            "',[PROF_PERFO]  =  " & elCroquis.ProfundidadPozo.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                            ",[PROF_NIVEL]  =  " & elCroquis.NivelPiezometrico.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                            ",[OBSERVACIONES] = '" & Replace(elCroquis.ObservacionesCroquis, "'", "''") & _
                            "',[FECHA_CROQUIS] = '" & Format(elCroquis.FechaCroquis, "yyyyMMdd") & "'" & _
                        " WHERE [ID]      = " & nIDP.ToString & _
                        " ;"
        End If

        ' The main row is written before any child table, so child rows never refer to an IDP that
        ' was not saved first.
        If funGene.funADO.ejecutaComando(laConexionCroquis, sComando) = False Then Exit Function

        ' Inserts use the raw OleDb connection with parameters. Each table's block opens it if
        ' needed and closes it in Finally, so it is closed again before the next delete.
        laConexion = laConexionCroquis.Conexion

        laTablaTves = "TS_LITO"

        sComando = "DELETE FROM " & laTablaTves & _
                        " WHERE [IDP] = " & nIDP.ToString & _
                        ";"

        If funGene.funADO.ejecutaComando(laConexionCroquis, sComando) = False Then Exit Function

        ' New child IDs continue from the table's highest ID after this sketch's rows were
        ' removed. Example: max 40 and three layers give IDs 41, 42 and 43.
        nTuberias = funGene.funADO.buscaMaximoValorCampo(laConexionCroquis, laTablaTves, "ID")

        ' OleDb binds ? placeholders by position, so the parameters must be added in the same
        ' order as the column list; their names are only labels.
        laOperacionSql = "INSERT INTO " & laTablaTves & " (ID,IDP,DESDE,HASTA,TRAMA,LITOL) VALUES (?,?,?,?,?,?);"

        Try
            If laConexion.State <> ConnectionState.Open Then laConexion.Open()

            For Each reglilla In elCroquis.ListaColumnaLitologica
                nTuberias += 1

                elComando = laConexion.CreateCommand()
                elComando.CommandText = laOperacionSql

                elComando.Parameters.Add(New OleDb.OleDbParameter("ID", nTuberias))
                elComando.Parameters.Add(New OleDb.OleDbParameter("IDP", nIDP))

                elComando.Parameters.Add(New OleDb.OleDbParameter("DESDE", reglilla.nDesde))
                elComando.Parameters.Add(New OleDb.OleDbParameter("HASTA", reglilla.nHasta))
                elComando.Parameters.Add(New OleDb.OleDbParameter("TRAMA", reglilla.nTrama))
                elComando.Parameters.Add(New OleDb.OleDbParameter("LITOL", reglilla.sDescri))

                elComando.ExecuteNonQuery()

                elComando = Nothing
            Next
        Catch ex As Exception
            bHayError = True
        Finally
            If laConexion IsNot Nothing Then
                If laConexion.State = ConnectionState.Open Then laConexion.Close()
            End If
        End Try
        ' A failed insert stops the save here, leaving the earlier tables written.
        If bHayError = True Then Exit Function

        ''Tubos de perforacion
        laTablaTves = "TS_PERF"

        sComando = "DELETE FROM " & laTablaTves & _
                        " WHERE [IDP] = " & nIDP.ToString & _
                        ";"

        If funGene.funADO.ejecutaComando(laConexionCroquis, sComando) = False Then Exit Function

        nTuberias = funGene.funADO.buscaMaximoValorCampo(laConexionCroquis, laTablaTves, "ID")

        laOperacionSql = "INSERT INTO " & laTablaTves & " (ID,IDP,DESDE,HASTA,DIAME) VALUES (?,?,?,?,?);"

        Try
            If laConexion.State <> ConnectionState.Open Then laConexion.Open()

            For Each reglillaFil In elCroquis.ListaDiametrosPerforacion
                nTuberias += 1

                elComando = laConexion.CreateCommand()
                elComando.CommandText = laOperacionSql

                elComando.Parameters.Add(New OleDb.OleDbParameter("ID", nTuberias))
                elComando.Parameters.Add(New OleDb.OleDbParameter("IDP", nIDP))

                elComando.Parameters.Add(New OleDb.OleDbParameter("DESDE", reglillaFil.nDesde))
                elComando.Parameters.Add(New OleDb.OleDbParameter("HASTA", reglillaFil.nHasta))
                elComando.Parameters.Add(New OleDb.OleDbParameter("DIAME", reglillaFil.nDato))

                elComando.ExecuteNonQuery()

                elComando = Nothing
            Next

        Catch ex As Exception
            bHayError = True
        Finally
            If laConexion IsNot Nothing Then
                If laConexion.State = ConnectionState.Open Then laConexion.Close()
            End If
        End Try
        If bHayError = True Then Exit Function

        ''Tuberias
        laTablaTves = "TS_TUBO"

        ' Stores the tube rows with the numbering fields set by chequeoTubos, so a reload reads
        ' them back unchanged.
        sComando = "DELETE FROM " & laTablaTves & _
                        " WHERE [IDP] = " & nIDP.ToString & _
                        ";"

        If funGene.funADO.ejecutaComando(laConexionCroquis, sComando) = False Then Exit Function

        nTuberias = funGene.funADO.buscaMaximoValorCampo(laConexionCroquis, laTablaTves, "ID")

        laOperacionSql = "INSERT INTO " & laTablaTves & " (ID,IDP,DESDE,HASTA,TIPO,DIAM,NATU,ESPE,ENTUBO,ORDENTUBO,INTERIOR) VALUES (?,?,?,?,?,?,?,?,?,?,?);"

        Try
            If laConexion.State <> ConnectionState.Open Then laConexion.Open()

            For Each reglillaTub In elCroquis.ListaDiametrosEntubacion

                nTuberias += 1

                elComando = laConexion.CreateCommand()
                elComando.CommandText = laOperacionSql

                elComando.Parameters.Add(New OleDb.OleDbParameter("ID", nTuberias))
                elComando.Parameters.Add(New OleDb.OleDbParameter("IDP", nIDP))

                elComando.Parameters.Add(New OleDb.OleDbParameter("DESDE", reglillaTub.nDesde))
                elComando.Parameters.Add(New OleDb.OleDbParameter("HASTA", reglillaTub.nHasta))
                elComando.Parameters.Add(New OleDb.OleDbParameter("TIPO", reglillaTub.nTipo))
                elComando.Parameters.Add(New OleDb.OleDbParameter("DIAM", reglillaTub.nDiam))
                elComando.Parameters.Add(New OleDb.OleDbParameter("NATU", reglillaTub.nNatu))
                elComando.Parameters.Add(New OleDb.OleDbParameter("ESPE", reglillaTub.nEspe))
                elComando.Parameters.Add(New OleDb.OleDbParameter("ENTUBO", reglillaTub.nEntubo))
                elComando.Parameters.Add(New OleDb.OleDbParameter("ORDENTUBO", reglillaTub.nOrdenTubo))
                elComando.Parameters.Add(New OleDb.OleDbParameter("INTERIOR", reglillaTub.nInterior))

                elComando.ExecuteNonQuery()
                elComando = Nothing

            Next

        Catch ex As Exception
            bHayError = True
        Finally
            If laConexion IsNot Nothing Then
                If laConexion.State = ConnectionState.Open Then laConexion.Close()
            End If
        End Try

        If bHayError = True Then Exit Function

        ''Acondicionamiento
        laTablaTves = "TS_ANU0"

        sComando = "DELETE FROM " & laTablaTves & _
                        " WHERE [IDP] = " & nIDP.ToString & _
                        ";"

        If funGene.funADO.ejecutaComando(laConexionCroquis, sComando) = False Then Exit Function

        ' Parent IDs for TS_ANU0 continue from its highest ID; each parent's ID is also written
        ' into its children as IDA.
        nTuberias = funGene.funADO.buscaMaximoValorCampo(laConexionCroquis, laTablaTves, "ID")

        laOperacionSql = "INSERT INTO " & laTablaTves & " (ID,IDP,DESDE,HASTA,NUMANU,ISOTRA) VALUES (?,?,?,?,?,?);"

        'PRIMERO LA HIJA
        laTablaTves = "TS_ANU1"

        sComando = "DELETE FROM " & laTablaTves & _
                        " WHERE [IDP] = " & nIDP.ToString & _
                        ";"

        If funGene.funADO.ejecutaComando(laConexionCroquis, sComando) = False Then Exit Function

        nOrden = funGene.funADO.buscaMaximoValorCampo(laConexionCroquis, laTablaTves, "ID")

        ' sComando now holds the TS_ANU1 insert, used by the inner loop, while laOperacionSql
        ' keeps the TS_ANU0 insert.
        sComando = "INSERT INTO " & laTablaTves & " (ID,IDA,IDP,ORDEN,DIMEXT,DIMINT,TRAMA,FLAG)" & _
                    " VALUES (?,?,?,?,?,?,?,?);"

        Try
            If laConexion.State <> ConnectionState.Open Then laConexion.Open()

            For Each reglillaAnu In elCroquis.ListaAcondicionamiento

                ' One counter numbers the parent rows, and nOrden separately numbers the child
                ' rows across all parents of this sketch.
                nTuberias += 1

                elComando = laConexion.CreateCommand()
                elComando.CommandText = laOperacionSql

                elComando.Parameters.Add(New OleDb.OleDbParameter("ID", nTuberias))
                elComando.Parameters.Add(New OleDb.OleDbParameter("IDP", nIDP))

                elComando.Parameters.Add(New OleDb.OleDbParameter("DESDE", reglillaAnu.nDesde))
                elComando.Parameters.Add(New OleDb.OleDbParameter("HASTA", reglillaAnu.nHasta))
                elComando.Parameters.Add(New OleDb.OleDbParameter("NUMANU", reglillaAnu.nNumAnu))
                elComando.Parameters.Add(New OleDb.OleDbParameter("ISOTRA", reglillaAnu.bIsoTra))

                elComando.ExecuteNonQuery()
                elComando = Nothing

                For Each reglillaAno In reglillaAnu.aAnu

                    nOrden += 1

                    elComando = laConexion.CreateCommand()
                    elComando.CommandText = sComando

                    elComando.Parameters.Add(New OleDb.OleDbParameter("ID", nOrden))
                    ' IDA links each child to the parent just inserted;
                    ' sacaCroquisTablasSecundarias reads the children back through this column.
                    elComando.Parameters.Add(New OleDb.OleDbParameter("IDA", nTuberias))
                    elComando.Parameters.Add(New OleDb.OleDbParameter("IDP", nIDP))

                    elComando.Parameters.Add(New OleDb.OleDbParameter("ORDEN", reglillaAno.nOrden))
                    elComando.Parameters.Add(New OleDb.OleDbParameter("DIMEXT", reglillaAno.nDimExt))
                    elComando.Parameters.Add(New OleDb.OleDbParameter("DIMINT", reglillaAno.nDimInt))
                    elComando.Parameters.Add(New OleDb.OleDbParameter("TRAMA", reglillaAno.nTrama))
                    elComando.Parameters.Add(New OleDb.OleDbParameter("FLAG", reglillaAno.bFlag))

                    elComando.ExecuteNonQuery()
                    elComando = Nothing
                Next
            Next
        Catch ex As Exception
            bHayError = True
        Finally
            If laConexion IsNot Nothing Then
                If laConexion.State = ConnectionState.Open Then laConexion.Close()
            End If
        End Try
        If bHayError = True Then Exit Function


        ''Observaciones
        laTablaTves = "TS_OBSE"

        sComando = "DELETE FROM " & laTablaTves & _
                        " WHERE [IDP] = " & nIDP.ToString & _
                        ";"

        If funGene.funADO.ejecutaComando(laConexionCroquis, sComando) = False Then Exit Function

        nTuberias = funGene.funADO.buscaMaximoValorCampo(laConexionCroquis, laTablaTves, "ID")

        laOperacionSql = "INSERT INTO " & laTablaTves & _
                            " (ID,IDP,PROFU,OBSER) VALUES (?,?,?,?);"

        Try
            If laConexion.State <> ConnectionState.Open Then laConexion.Open()

            For Each reglilla In elCroquis.ListaObservaciones
                nTuberias += 1

                elComando = laConexion.CreateCommand()
                elComando.CommandText = laOperacionSql

                elComando.Parameters.Add(New OleDb.OleDbParameter("ID", nTuberias))
                elComando.Parameters.Add(New OleDb.OleDbParameter("IDP", nIDP))

                ' Observations keep only a depth; on reading, nHasta is set equal to it.
                elComando.Parameters.Add(New OleDb.OleDbParameter("PROFU", reglilla.nDesde))
                elComando.Parameters.Add(New OleDb.OleDbParameter("OBSER", reglilla.sDescri))

                elComando.ExecuteNonQuery()

                elComando = Nothing
            Next
        Catch ex As Exception
            bHayError = True
        Finally
            If laConexion IsNot Nothing Then
                If laConexion.State = ConnectionState.Open Then laConexion.Close()
            End If
        End Try
        If bHayError = True Then Exit Function

        ''Cronoestartrafiaio
        laTablaTves = "TS_EDAD"

        sComando = "DELETE FROM " & laTablaTves & _
                        " WHERE [IDP] = " & nIDP.ToString & _
                        ";"

        If funGene.funADO.ejecutaComando(laConexionCroquis, sComando) = False Then Exit Function

        nTuberias = funGene.funADO.buscaMaximoValorCampo(laConexionCroquis, laTablaTves, "ID")

        laOperacionSql = "INSERT INTO " & laTablaTves & _
                            " (ID,IDP,DESDE,HASTA,EDAD) VALUES (?,?,?,?,?);"

        Try
            If laConexion.State <> ConnectionState.Open Then laConexion.Open()

            For Each reglilla In elCroquis.ListaEdadesGeologicas

                nTuberias += 1

                elComando = laConexion.CreateCommand()
                elComando.CommandText = laOperacionSql

                elComando.Parameters.Add(New OleDb.OleDbParameter("ID", nTuberias))
                elComando.Parameters.Add(New OleDb.OleDbParameter("IDP", nIDP))

                elComando.Parameters.Add(New OleDb.OleDbParameter("DESDE", reglilla.nDesde))
                elComando.Parameters.Add(New OleDb.OleDbParameter("HASTA", reglilla.nHasta))
                elComando.Parameters.Add(New OleDb.OleDbParameter("EDAD", reglilla.sDescri))

                elComando.ExecuteNonQuery()
                elComando = Nothing

            Next
        Catch ex As Exception
            bHayError = True
        Finally
            If laConexion IsNot Nothing Then
                If laConexion.State = ConnectionState.Open Then laConexion.Close()
            End If
        End Try
        If bHayError = True Then Exit Function

        ' True only when the main row and every child table were written.
        meteCroquisBD = True

    End Function

#Region " Lectura croquis BD "
    ''' <summary>
    ''' Carga la lista de croquis del proyecto
    ''' </summary>
    Private Function sacaListaCroquis(ByRef elProyecto As clsProyectoCroquis) As Boolean
        ' Reloads every sketch of the project from the current database, ordered by ID, showing a
        ' notice and wait cursor meanwhile. Rows that give no sketch are skipped. An exception
        ' makes the result False, but sketches added before it stay in the list. The notice and
        ' cursor are restored in every case.
        Dim bCorrecto As Boolean = False
        Dim elCroquis As clsPozoCroquis
        Dim miFrmAviso As braraZo.frmAviso
        Dim CursorAnterior As Cursor
        Dim rotuloFrmAviso As String = funGene.funDeclara.APLI_GENE_AVISO83

        CursorAnterior = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        miFrmAviso = New braraZo.frmAviso(rotuloFrmAviso)
        miFrmAviso.Rotulo = rotuloFrmAviso

        miFrmAviso.Show()
        ' Lets the notice paint before the blocking database read starts.
        Application.DoEvents()

        Dim laConexion As OleDb.OleDbConnection
        Dim sComando As String
        Dim laTabla As DataTable

        Try
            ' Clearing first means a reload replaces the list instead of appending duplicates.
            elProyecto.LosCroquis.Clear()

            laConexion = funGene.funADO.ConectaAccessDB(elProyecto.ArchiBDCroquis)

            sComando = "SELECT * FROM [" & sTablaPrincipalCroquis & "] ORDER BY [ID];"

            laTabla = funGene.funADO.SacaTabla(laConexion, sComando)

            If laTabla IsNot Nothing AndAlso laTabla.Rows.Count > 0 Then
                For Each miFila As DataRow In laTabla.Rows
                    ' Passes the open connection so each sketch can read its child rows without
                    ' reconnecting.
                    elCroquis = sacaCroquisBD(elProyecto, laConexion, laTabla, miFila)

                    If elCroquis IsNot Nothing Then
                        elProyecto.AddCroquis(elCroquis)
                    End If

                    elCroquis = Nothing
                Next
            End If

            bCorrecto = True
        Catch ex As Exception

        End Try

        miFrmAviso.cerrarMe()
        miFrmAviso = Nothing

        Cursor.Current = CursorAnterior

        Return bCorrecto
    End Function

    ''' <summary>
    ''' Saca el croquis de una fila de la tabla principal
    ''' </summary>
    Private Function sacaCroquisBD(ByVal elProyecto As clsProyectoCroquis, _
                                   ByVal cnn As OleDb.OleDbConnection, _
                                   ByVal laTablaCroquis As DataTable, _
                                   ByVal miFilaInfoCroquis As DataRow) As clsPozoCroquis
        ' Builds a sketch from a main-table row that has already been read. Unlike the ID
        ' overload, it always returns the sketch, even when loading the child tables fails.
        Dim elCroquis As New clsPozoCroquis(elProyecto)
        Dim nIDP As Integer
        Dim sHoja As String = CStr(funGene.funADO.chequeaValorNulo(laTablaCroquis, miFilaInfoCroquis, "C_HOJA"))
        Dim sFecha As String
        Dim sNombre As String
        Dim sOctante As String = CStr(funGene.funADO.chequeaValorNulo(laTablaCroquis, miFilaInfoCroquis, "C_OCT"))
        Dim sPunto As String = CStr(funGene.funADO.chequeaValorNulo(laTablaCroquis, miFilaInfoCroquis, "C_TOMA"))

        sNombre = CStr(funGene.funADO.chequeaValorNulo(laTablaCroquis, miFilaInfoCroquis, "NOMBRE"))

        elCroquis.Hoja = sHoja
        elCroquis.Octante = sOctante
        elCroquis.Punto = sPunto
        elCroquis.Nombre = sNombre
        elCroquis.Tipo = funHidro.funDeclara.tipo_captacion.Sondeo

        ' Point data from the project's inventory is filled in before the sketch fields below.
        ' Later assignments override anything written to the same properties.
        sacaDatosPunto(elProyecto, sHoja, sOctante, sPunto, sNombre, elCroquis)

        nIDP = CInt(miFilaInfoCroquis("ID"))
        elCroquis.IDE = nIDP

        elCroquis.NombreCroquis = CStr(funGene.funADO.chequeaValorNulo(laTablaCroquis, miFilaInfoCroquis, "NOMBRE_CROQUIS"))
        elCroquis.ProfundidadPozo = CSng(funGene.funADO.chequeaValorNulo(laTablaCroquis, miFilaInfoCroquis, "PROF_PERFO"))
        elCroquis.NivelPiezometrico = CSng(funGene.funADO.chequeaValorNulo(laTablaCroquis, miFilaInfoCroquis, "PROF_NIVEL"))
        elCroquis.ObservacionesCroquis = CStr(funGene.funADO.chequeaValorNulo(laTablaCroquis, miFilaInfoCroquis, "OBSERVACIONES"))

        sFecha = CStr(funGene.funADO.chequeaValorNulo(laTablaCroquis, miFilaInfoCroquis, "FECHA_CROQUIS"))
        ' Only an eight-character value is parsed, as four digits of year, two of month and two of
        ' day. Anything else leaves FechaCroquis as it was.
        If sFecha.Trim.Length = 8 Then
            elCroquis.FechaCroquis = New DateTime(CInt(sFecha.Substring(0, 4)), CInt(sFecha.Substring(4, 2)), CInt(sFecha.Substring(6, 2)))
        End If

        ' Passes the current version, so tube type and nature are read as stored numbers.
        sacaCroquisTablasSecundarias(cnn, N_VERSION, elCroquis)

        Return elCroquis
    End Function

    ''' <summary>
    ''' Saca el croquis de la BD por su ID
    ''' </summary>
    Private Function sacaCroquisBD(ByVal elProyecto As clsProyectoCroquis, _
                                   ByVal cnn As OleDb.OleDbConnection, _
                                   ByVal cnnInventario As OleDb.OleDbConnection, _
                                   ByVal dirFotosConPath As String, _
                                   ByVal nIDP As Integer, _
                                   ByVal bImportar As Boolean) As clsPozoCroquis
        ' Loads one sketch by main-table ID. When importing, point data comes from the given
        ' inventory connection and photo folder; otherwise it comes from the project. Returns
        ' Nothing when the row is missing, an exception occurs or the child tables fail.
        Dim bCorrecto As Boolean
        Dim sComando As String
        Dim elCroquis As New clsPozoCroquis(elProyecto)
        Dim sFecha As String
        Dim laTabla As DataTable
        Dim miFila As DataRow
        Dim sHoja As String
        Dim sNombre As String
        Dim sOctante As String
        Dim sPunto As String

        sComando = "SELECT * FROM [" & sTablaPrincipalCroquis & "] WHERE [ID] = " & nIDP & ";"

        bCorrecto = False

        Try
            laTabla = funGene.funADO.SacaTabla(cnn, sComando)

            If laTabla IsNot Nothing AndAlso laTabla.Rows.Count > 0 Then
                miFila = laTabla.Rows(0)

                sHoja = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "C_HOJA"))
                sOctante = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "C_OCT"))
                sPunto = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "C_TOMA"))
                sNombre = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "NOMBRE"))

                elCroquis.Hoja = sHoja
                elCroquis.Octante = sOctante
                elCroquis.Punto = sPunto
                elCroquis.Nombre = sNombre
                elCroquis.Tipo = funHidro.funDeclara.tipo_captacion.Sondeo

                If bImportar Then
                    sacaDatosPunto(cnnInventario, dirFotosConPath, sHoja, sOctante, sPunto, sNombre, elCroquis)
                Else
                    sacaDatosPunto(elProyecto, sHoja, sOctante, sPunto, sNombre, elCroquis)
                End If

                elCroquis.IDE = nIDP

                elCroquis.NombreCroquis = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "NOMBRE_CROQUIS"))
                elCroquis.ProfundidadPozo = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "PROF_PERFO"))
                elCroquis.NivelPiezometrico = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "PROF_NIVEL"))
                elCroquis.ObservacionesCroquis = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "OBSERVACIONES"))

                sFecha = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "FECHA_CROQUIS"))
                If sFecha.Trim.Length = 8 Then
                    elCroquis.FechaCroquis = New DateTime(CInt(sFecha.Substring(0, 4)), CInt(sFecha.Substring(4, 2)), CInt(sFecha.Substring(6, 2)))
                End If

                bCorrecto = sacaCroquisTablasSecundarias(cnn, N_VERSION, elCroquis)
            End If

        Catch ex As Exception

        End Try

        ' A sketch whose child tables did not load is discarded rather than returned half filled.
        If Not bCorrecto Then elCroquis = Nothing

        Return elCroquis
    End Function

    ''' <summary>
    ''' Saca el croquis de una BD de version 1 o 2
    ''' </summary>
    Private Function sacaCroquisBD_v1y2(ByVal elProyecto As clsProyectoCroquis, _
                                        ByVal cnn As OleDb.OleDbConnection, _
                                        ByVal cnnInventario As OleDb.OleDbConnection, _
                                        ByVal dirFotosConPath As String, _
                                        ByVal nVersion As Integer, _
                                        ByVal nIDP As Integer) As clsPozoCroquis
        ' Reads a version 100 or 200 row from TP_PUNTOS, which holds point and sketch data
        ' together, and maps it onto the current sketch fields. Point data from the inventory,
        ' when the point exists there, is applied afterwards. Returns Nothing if the row is
        ' missing, anything throws, or the child tables fail.
        Dim bCorrecto As Boolean
        Dim sComando As String
        Dim elCroquis As New clsPozoCroquis(elProyecto)

        bCorrecto = False

        Dim sCadena As String
        Dim laTabla As DataTable
        Dim miFila As DataRow
        Dim sHoja As String
        Dim sNombre As String
        Dim sOctante As String
        Dim sPunto As String
        Dim oArchiFoto As funGene.clsArchivo
        Dim unaFoto As funGene.funDeclara.vFoto

        Try
            sComando = "SELECT * FROM [TP_PUNTOS] WHERE [ID] = " & nIDP & ";"

            laTabla = funGene.funADO.SacaTabla(cnn, sComando)

            If laTabla IsNot Nothing AndAlso laTabla.Rows.Count > 0 Then
                miFila = laTabla.Rows(0)

                sHoja = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "C_HOJA"))
                sOctante = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "C_OCT"))
                sPunto = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "C_TOMA"))

                elCroquis.Hoja = sHoja
                elCroquis.Octante = sOctante
                elCroquis.Punto = sPunto
                elCroquis.Provincia = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "C_PROV"))
                elCroquis.Municipio = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "C_TM"))
                elCroquis.Nombre = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "NOMBRE"))
                ' Older rows have no separate sketch name, so the point name is used for both.
                elCroquis.NombreCroquis = elCroquis.Nombre

                ' TOPONIMIA and AUTOR are read only from version 200 and later; for version 100
                ' they are set empty.
                If nVersion >= 200 Then
                    elCroquis.Localidad = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "TOPONIMIA"))
                Else
                    elCroquis.Localidad = ""
                End If

                ' HUSO is converted through its text with ToNumber before CByte, so a value
                ' outside 0 to 255 throws and the sketch is discarded.
                elCroquis.Huso = CByte(funGene.funADO.chequeaValorNulo(laTabla, miFila, "HUSO").ToString.ToNumber)
                elCroquis.X_UTM = CInt(funGene.funADO.chequeaValorNulo(laTabla, miFila, "X_UTM"))
                elCroquis.Y_UTM = CInt(funGene.funADO.chequeaValorNulo(laTabla, miFila, "Y_UTM"))
                elCroquis.Cota = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "Z"))

                elCroquis.Profundidad = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "PROF"))
                elCroquis.ProfundidadPozo = elCroquis.Profundidad

                sCadena = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "MPERFO"))
                ' The drilling method is kept as free text in these rows and mapped to the
                ' enumeration by keyword.
                elCroquis.MetodoPerforacion = queTipoTengo(sCadena)

                elCroquis.Contratista = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "REALIZADO"))

                sCadena = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "FECHA"))
                If sCadena.Trim.Length = 8 Then
                    elCroquis.FechaCroquis = New DateTime(CInt(sCadena.Substring(0, 4)), CInt(sCadena.Substring(4, 2)), CInt(sCadena.Substring(6, 2)))
                End If

                elCroquis.Nivel = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "PNP"))
                ' A numeric PNP text becomes the level. Anything else stores VALOR_NULO, while
                ' Nivel keeps the original text.
                If IsNumeric(elCroquis.Nivel) Then
                    elCroquis.NivelPiezometrico = CSng(elCroquis.Nivel.ToNumber)
                Else
                    elCroquis.NivelPiezometrico = VALOR_NULO
                End If

                elCroquis.Fotos.Clear()

                sCadena = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "FOTO"))
                If sCadena <> "" Then
                    ' The single photo named in FOTO is searched for in the given folder. It is
                    ' added only when found, as photo 1 with the sketch date.
                    oArchiFoto = funGene.funGene.buscaArchivoEnDirectorio(dirFotosConPath, New funGene.clsArchivo(sCadena, "", "", ""))

                    If oArchiFoto.NombreCompleto <> "" Then
                        unaFoto = New funGene.funDeclara.vFoto
                        unaFoto.Id = 1
                        unaFoto.nOrden = 1
                        unaFoto.sArchi = oArchiFoto.NombreArchivoExtension
                        unaFoto.oArchiOri = oArchiFoto

                        sCadena = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "TITULO"))
                        unaFoto.sTitulo = sCadena
                        unaFoto.laFecha = elCroquis.FechaCroquis
                        unaFoto.sObserva = ""

                        elCroquis.Fotos.Add(unaFoto)
                        unaFoto = New funGene.funDeclara.vFoto
                    End If
                End If

                If nVersion >= 200 Then
                    elCroquis.Autor = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "AUTOR"))
                Else
                    elCroquis.Autor = ""
                End If

                sCadena = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "FECHA_DATOS"))
                If sCadena.Trim.Length = 8 Then
                    elCroquis.FechaDatos = New DateTime(CInt(sCadena.Substring(0, 4)), CInt(sCadena.Substring(4, 2)), CInt(sCadena.Substring(6, 2)))
                End If

                elCroquis.Tipo = funHidro.funDeclara.tipo_captacion.Sondeo

                sNombre = elCroquis.Nombre

                ' When the point is also in the inventory, its inventory data is applied with the
                ' project's inventory photo folder, after the row's own values.
                If existePunto(cnnInventario, sHoja, sOctante, sPunto, sNombre) Then
                    sacaDatosPunto(cnnInventario, elProyecto.DirectorioFotosInventario, sHoja, sOctante, sPunto, sNombre, elCroquis)
                End If

                elCroquis.IDE = nIDP

                ' Passes the source version so the child reader knows which tube columns and
                ' nature texts to expect.
                bCorrecto = sacaCroquisTablasSecundarias(cnn, nVersion, elCroquis)
            End If
        Catch ex As Exception

        End Try

        If Not bCorrecto Then elCroquis = Nothing

        Return elCroquis
    End Function

    ''' <summary>
    ''' Metodo de perforacion segun el texto
    ''' </summary>
    Private Function queTipoTengo(ByVal sCadena As String) As funHidro.funDeclara.metodo_perforacion
        ' Texts shorter than five characters stay Desconocido.
        Dim sTexto As String
        Dim elMetodo As funHidro.funDeclara.metodo_perforacion = funHidro.funDeclara.metodo_perforacion.Desconocido

        sTexto = sCadena.ToLower.Trim

        If sTexto.Length >= 5 Then
            ' The order of the tests matters. "rotopercu" is checked before "percu" because the
            ' longer word contains the shorter. Example: "Rotopercusión" gives Rotopercusion and
            ' "Percusión" gives Percusion. A text with "circula" counts as Rotacion even without
            ' "rota".
            If sTexto.Contains("circula") Then
                elMetodo = funHidro.funDeclara.metodo_perforacion.Rotacion
            ElseIf sTexto.Contains("rotopercu") Then
                elMetodo = funHidro.funDeclara.metodo_perforacion.Rotopercusion
            ElseIf sTexto.Contains("percu") Then
                elMetodo = funHidro.funDeclara.metodo_perforacion.Percusion
            ElseIf sTexto.Contains("rota") Then
                elMetodo = funHidro.funDeclara.metodo_perforacion.Rotacion
            ElseIf sTexto.Contains("excava") Then
                elMetodo = funHidro.funDeclara.metodo_perforacion.Excavacion
            End If
        End If

        Return elMetodo
    End Function

    ''' <summary>
    ''' Carga las tablas secundarias del croquis
    ''' </summary>
    Private Function sacaCroquisTablasSecundarias(ByVal cnn As OleDb.OleDbConnection, _
                                                  ByVal nVersion As Integer, _
                                                  ByRef elCroquis As clsPozoCroquis) As Boolean
        ' Clears and reloads every child list of the sketch from its IDP. Layers, perforation and
        ' ages are ordered by DESDE and made continuous; tubes and fill sections keep table order.
        ' Each item's Id is renumbered from 1 in reading order. The derived casing and filter
        ' lists are then rebuilt. Any exception gives False with the lists partly loaded.
        Dim bCorrecto As Boolean = False
        Dim sComando As String
        Dim unAnular As vAnular
        Dim unDato As vDatosCroquis
        Dim unTubo As vTubo
        Dim laTabla As DataTable
        Dim laTablaAnu As DataTable
        Dim unosAnulares As vAnulares
        Dim nIDA As Integer
        Dim nIDP As Integer
        Dim nCuenta As Integer
        Dim nTipo As Integer
        Dim sNatu As String

        Try
            nIDP = elCroquis.IDE

            ''Litologia
            elCroquis.ListaColumnaLitologica.Clear()

            sComando = "SELECT * FROM TS_LITO WHERE [IDP] = " & nIDP & " ORDER BY [DESDE];"
            laTabla = funGene.funADO.SacaTabla(cnn, sComando)

            If laTabla IsNot Nothing AndAlso laTabla.Rows.Count > 0 Then
                nCuenta = 0
                For Each miFila As DataRow In laTabla.Rows
                    nCuenta += 1

                    unDato = New vDatosCroquis
                    unDato.Id = nCuenta
                    unDato.nDesde = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "DESDE"))
                    unDato.nHasta = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "HASTA"))
                    unDato.nTrama = CInt(funGene.funADO.chequeaValorNulo(laTabla, miFila, "TRAMA"))
                    unDato.sDescri = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "LITOL")).Trim

                    elCroquis.ListaColumnaLitologica.Add(unDato)
                    unDato = New vDatosCroquis
                Next

                ' Run after the rows are sorted by DESDE, because validaDesdeHasta works in list
                ' order.
                validaDesdeHasta(elCroquis.ListaColumnaLitologica)
            End If

            ''Perforacion
            elCroquis.ListaDiametrosPerforacion.Clear()

            sComando = "SELECT * FROM TS_PERF WHERE [IDP] = " & nIDP & " ORDER BY [DESDE];"
            laTabla = funGene.funADO.SacaTabla(cnn, sComando)

            If laTabla IsNot Nothing AndAlso laTabla.Rows.Count > 0 Then
                nCuenta = 0
                For Each miFila As DataRow In laTabla.Rows
                    nCuenta += 1

                    unDato = New vDatosCroquis
                    unDato.Id = nCuenta
                    unDato.nDesde = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "DESDE"))
                    unDato.nHasta = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "HASTA"))
                    unDato.nDato = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "DIAME"))

                    elCroquis.ListaDiametrosPerforacion.Add(unDato)
                    unDato = New vDatosCroquis
                Next

                validaDesdeHasta(elCroquis.ListaDiametrosPerforacion)
            End If

            ''Tuberias
            elCroquis.ListaDiametrosEntubacion.Clear()

            sComando = "SELECT * FROM TS_TUBO WHERE [IDP] = " & nIDP & ";"
            laTabla = funGene.funADO.SacaTabla(cnn, sComando)

            If laTabla IsNot Nothing AndAlso laTabla.Rows.Count > 0 Then
                nCuenta = 0
                For Each miFila As DataRow In laTabla.Rows
                    nCuenta += 1

                    unTubo = New vTubo
                    unTubo.Id = nCuenta
                    unTubo.nDesde = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "DESDE"))
                    unTubo.nHasta = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "HASTA"))

                    ' Older versions keep the type in NTIPO. Codes above 10 are moved into the
                    ' filter range as 100 plus their last digit: 13 becomes 103.
                    If nVersion >= N_VERSION Then
                        nTipo = CInt(funGene.funADO.chequeaValorNulo(laTabla, miFila, "TIPO"))
                    Else
                        nTipo = CInt(funGene.funADO.chequeaValorNulo(laTabla, miFila, "NTIPO"))
                        If nTipo > 10 Then
                            nTipo = nTipo Mod 10 + 100
                        End If
                    End If

                    ' Types outside 1 to 200 are stored as 0, which keeps the CByte conversion in
                    ' range.
                    If funGene.funMates.InterCerrado(Of Integer)(1, nTipo, 200) Then
                        unTubo.nTipo = CByte(nTipo)
                    Else
                        unTubo.nTipo = 0
                    End If

                    unTubo.nDiam = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "DIAM"))

                    If nVersion >= N_VERSION Then
                        unTubo.nNatu = CByte(funGene.funADO.chequeaValorNulo(laTabla, miFila, "NATU"))
                    Else
                        sNatu = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "NATU")).Trim
                        ' Older tables store nature as text. Exactly "METÁLICA" gives 4, PVC gives
                        ' 3 and OBRA gives 2, with PVC and OBRA compared in upper case. Anything
                        ' else gives 1.
                        If sNatu = "METÁLICA" Then
                            unTubo.nNatu = 4
                        ElseIf sNatu.ToUpper = "PVC" Then
                            unTubo.nNatu = 3
                        ElseIf sNatu.ToUpper = "OBRA" Then
                            unTubo.nNatu = 2
                        Else
                            unTubo.nNatu = 1
                        End If
                    End If

                    unTubo.nEspe = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "ESPE"))
                    unTubo.nEntubo = CByte(funGene.funADO.chequeaValorNulo(laTabla, miFila, "ENTUBO"))
                    unTubo.nOrdenTubo = CByte(funGene.funADO.chequeaValorNulo(laTabla, miFila, "ORDENTUBO"))
                    unTubo.nInterior = CByte(funGene.funADO.chequeaValorNulo(laTabla, miFila, "INTERIOR"))

                    elCroquis.ListaDiametrosEntubacion.Add(unTubo)
                    unTubo = New vTubo
                Next
            End If

            ''Acondicionamiento
            elCroquis.ListaAcondicionamiento.Clear()

            sComando = "SELECT * FROM TS_ANU0 WHERE [IDP] = " & nIDP & ";"
            laTabla = funGene.funADO.SacaTabla(cnn, sComando)

            If laTabla IsNot Nothing AndAlso laTabla.Rows.Count > 0 Then
                For Each miFila As DataRow In laTabla.Rows
                    unosAnulares = New vAnulares

                    ' The parent row's ID is the key its children carry in IDA.
                    nIDA = CInt(miFila("ID"))
                    unosAnulares.Id = nIDA
                    unosAnulares.nDesde = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "DESDE"))
                    unosAnulares.nHasta = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "HASTA"))
                    unosAnulares.nNumAnu = CByte(funGene.funADO.chequeaValorNulo(laTabla, miFila, "NUMANU"))
                    unosAnulares.bIsoTra = CBool(funGene.funADO.chequeaValorNulo(laTabla, miFila, "ISOTRA"))
                    unosAnulares.aAnu = New List(Of vAnular)

                    ' Children are read per parent by IDA alone, without IDP, in table order.
                    sComando = "SELECT * FROM TS_ANU1 WHERE [IDA] = " & nIDA & ";"
                    laTablaAnu = funGene.funADO.SacaTabla(cnn, sComando)

                    nCuenta = 0
                    For Each miFilaAnu As DataRow In laTablaAnu.Rows
                        nCuenta += 1

                        unAnular = New vAnular
                        unAnular.nOrden = CByte(funGene.funADO.chequeaValorNulo(laTablaAnu, miFilaAnu, "ORDEN"))
                        unAnular.nDimExt = CSng(funGene.funADO.chequeaValorNulo(laTablaAnu, miFilaAnu, "DIMEXT"))
                        unAnular.nDimInt = CSng(funGene.funADO.chequeaValorNulo(laTablaAnu, miFilaAnu, "DIMINT"))
                        unAnular.nTrama = CInt(funGene.funADO.chequeaValorNulo(laTablaAnu, miFilaAnu, "TRAMA"))
                        unAnular.bFlag = CBool(funGene.funADO.chequeaValorNulo(laTablaAnu, miFilaAnu, "FLAG"))

                        unosAnulares.aAnu.Add(unAnular)
                        unAnular = New vAnular
                    Next

                    elCroquis.ListaAcondicionamiento.Add(unosAnulares)
                    unosAnulares = New vAnulares
                Next
            End If

            ''Observaciones
            elCroquis.ListaObservaciones.Clear()

            sComando = "SELECT * FROM TS_OBSE WHERE [IDP] = " & nIDP & " ORDER BY [PROFU];"
            laTabla = funGene.funADO.SacaTabla(cnn, sComando)

            If laTabla IsNot Nothing AndAlso laTabla.Rows.Count > 0 Then
                nCuenta = 0
                For Each miFila As DataRow In laTabla.Rows
                    nCuenta += 1

                    unDato = New vDatosCroquis
                    unDato.Id = nCuenta
                    unDato.nDesde = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "PROFU"))
                    ' Observations are single depths, so start and end are the same.
                    unDato.nHasta = unDato.nDesde
                    unDato.sDescri = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "OBSER")).Trim

                    elCroquis.ListaObservaciones.Add(unDato)
                    unDato = New vDatosCroquis
                Next
            End If

            ''Edades geologicas
            elCroquis.ListaEdadesGeologicas.Clear()

            sComando = "SELECT * FROM TS_EDAD WHERE [IDP] = " & nIDP & " ORDER BY [DESDE];"
            laTabla = funGene.funADO.SacaTabla(cnn, sComando)

            If laTabla IsNot Nothing AndAlso laTabla.Rows.Count > 0 Then
                nCuenta = 0
                For Each miFila As DataRow In laTabla.Rows
                    nCuenta += 1

                    unDato = New vDatosCroquis
                    unDato.Id = nCuenta
                    unDato.nDesde = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "DESDE"))
                    unDato.nHasta = CSng(funGene.funADO.chequeaValorNulo(laTabla, miFila, "HASTA"))
                    unDato.sDescri = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "EDAD")).Trim

                    elCroquis.ListaEdadesGeologicas.Add(unDato)
                    unDato = New vDatosCroquis
                Next

                validaDesdeHasta(elCroquis.ListaEdadesGeologicas)
            End If

            ' chequeoTubos must run first: it numbers nInterior in ListaDiametrosEntubacion, which
            ' chequeoFiltros relies on through buscaTuboInt.
            elCroquis.ListaAuxiliarEntubado = chequeoTubos(elCroquis.ListaDiametrosEntubacion)
            elCroquis.ListaAuxiliarFiltros = chequeoFiltros(elCroquis.ListaDiametrosEntubacion)

            bCorrecto = True
        Catch ex As Exception

        End Try

        Return bCorrecto
    End Function
#End Region

#Region " Importa croquis BD "

    ''' <summary>
    ''' importa un croquis de otra BD CROQUIS a la actual
    ''' </summary>
    ''' <param name="oArchiBDImportar">archivo bd a importar</param>
    ''' <returns>El croquis con el IDE de la Base de Datos original. Se crea en este momento.</returns>
    ''' <remarks></remarks>
    Public Function importaCroquis(ByRef eseProyecto As clsProyectoCroquis, _
                                   ByVal oArchiBDImportar As funGene.clsArchivo) As clsPozoCroquis

        ' Lets the user pick sketches from another database and imports them. Source version 300
        ' and above reads its CONFIG for inventory and photos. Version 200 keeps catalogues in the
        ' same file. Version 100 keeps them in Auxiliar.mdb in the same folder. With several rows
        ' chosen, each imported sketch is added to the project and the result is Nothing. With one
        ' row, that sketch is returned without being added.
        Dim laConexionImportar As New funGene.clsConexBD(oArchiBDImportar, "admin", "")
        Dim laConexionCroquis As New funGene.clsConexBD(eseProyecto.ArchiBDCroquis, "admin", "")
        Dim miConexionInventario As New funGene.clsConexBD(eseProyecto.ArchiBDInventario, "admin", "")
        Dim cnnInventario As OleDb.OleDbConnection
        cnnInventario = miConexionInventario.Conexion

        Dim cnnTablasAuxiliares As OleDb.OleDbConnection = Nothing
        Dim sDirFotosConPath As String

        Dim oArchiBDInventario As New funGene.clsArchivo
        Dim elCroquis As clsPozoCroquis = Nothing

        Dim sSeleccionados As String
        Dim nIDPImport As Integer
        Dim numeroVersion As Integer

        sDirFotosConPath = ""
        sSeleccionados = ""

        Dim CursorAnterior As Cursor = Cursor.Current

        ' The source version decides the selection query, where catalogues and photos come from,
        ' and which reader importaCroquis uses.
        numeroVersion = numVersion(laConexionImportar.Conexion)

        Dim ofrmFilaDesdeTabla As braraZo.frmFilaDesdeTabla
        Dim bVariosPuntos As Boolean

        Dim unaFila As DataGridViewRow

        Select Case numeroVersion
            Case Is >= N_VERSION
                sSeleccionados = "SELECT ID, C_HOJA, C_OCT, C_TOMA, NOMBRE_CROQUIS, PROF_PERFO, FECHA_CROQUIS" & _
                                    " FROM TP_CROQUIS" & _
                                    " ORDER BY [C_HOJA] + [C_OCT] + [C_TOMA];"

                ' When the source names an existing inventory, it supplies both point data and
                ' catalogues. Otherwise catalogues stay Nothing, so no catalogue remapping
                ' happens, and photos come from the project.
                If sacaConfigBDCroquis(oArchiBDImportar, oArchiBDInventario, sDirFotosConPath) Then
                    cnnInventario = funGene.funADO.ConectaAccessDB(oArchiBDInventario)
                    cnnTablasAuxiliares = cnnInventario
                Else
                    sDirFotosConPath = eseProyecto.DirectorioFotosInventario
                End If

            Case Is >= 200
                sSeleccionados = "SELECT ID, C_HOJA, C_OCT, C_TOMA, NOMBRE, PROF, FECHA" & _
                                    " FROM TP_PUNTOS" & _
                                    " ORDER BY [C_HOJA] + [C_OCT] + [C_TOMA];"

                cnnTablasAuxiliares = laConexionImportar.Conexion
                sDirFotosConPath = oArchiBDImportar.PathBarra

            Case Is >= 100
                sSeleccionados = "SELECT ID, C_HOJA, C_OCT, C_TOMA, NOMBRE, PROF, FECHA" & _
                                    " FROM TP_PUNTOS" & _
                                    " ORDER BY [C_HOJA] + [C_OCT] + [C_TOMA];"

                cnnTablasAuxiliares = funGene.funADO.ConectaAccessDB( _
                                            New funGene.clsArchivo( _
                                                    oArchiBDImportar.PathBarra & "Auxiliar.mdb", _
                                                    "", "", ""))

                sDirFotosConPath = oArchiBDImportar.PathBarra
            Case Else
                sSeleccionados = ""
        End Select
        ' An unknown version leaves the query empty; no dialog is shown and Nothing is returned.
        If sSeleccionados <> "" Then

            ofrmFilaDesdeTabla = New braraZo.frmFilaDesdeTabla(laConexionImportar, sSeleccionados, funDeclara.APLI_CROQUIS_IMPORTACROQUIS & ": " & oArchiBDImportar.NombreArchivoExtension, 20)


            If ofrmFilaDesdeTabla.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso ofrmFilaDesdeTabla.FilasSel.Count > 0 Then

                bVariosPuntos = CBool(ofrmFilaDesdeTabla.FilasSel.Count > 1)

                Cursor.Current = Cursors.WaitCursor
                ' Opened once for the whole loop: the per-sketch import creates commands straight
                ' on this connection.
                miConexionInventario.openConex()

                For Each unaFila In ofrmFilaDesdeTabla.FilasSel
                    nIDPImport = CInt(unaFila.Cells("ID").Value)

                    elCroquis = importaCroquis(eseProyecto, numeroVersion, laConexionImportar, laConexionCroquis, _
                                               miConexionInventario, cnnInventario, cnnTablasAuxiliares, _
                                               sDirFotosConPath, nIDPImport)

                    ' Only a multiple selection adds sketches to the project here. A single
                    ' imported sketch is returned for the caller to handle.
                    If elCroquis IsNot Nothing And bVariosPuntos Then
                        eseProyecto.AddCroquis(elCroquis)

                        elCroquis = Nothing
                    End If

                Next

                miConexionInventario.closeConex()

                Cursor.Current = CursorAnterior
            End If
            ofrmFilaDesdeTabla.Close()
            ofrmFilaDesdeTabla.Dispose()

        End If

        Return elCroquis

    End Function

    Private Function importaCroquis(ByVal eseProyecto As clsProyectoCroquis, ByVal numeroVersion As Integer, ByVal laConexionCroquisImport As funGene.clsConexBD, ByVal laConexionCroquis As funGene.clsConexBD, ByVal laConexionInventario As funGene.clsConexBD, ByVal cnnInventario As OleDb.OleDbConnection, ByVal cnnTablasAuxiliares As OleDb.OleDbConnection, ByVal dirFotosConPath As String, ByVal nIDP As Integer) As clsPozoCroquis
        ' Imports one sketch. It reads it with the reader for its version and registers its point
        ' in the target inventory if missing. It then replaces each catalogue reference (layer
        ' pattern, tube or filter type, nature, fill) with the target's TAC_* ID that has the same
        ' DESCRIPCION. A description the target lacks is inserted, and a reference that cannot be
        ' resolved becomes 0. IDE ends at 0 so the caller assigns one.
        Dim elCroquis As clsPozoCroquis = Nothing
        Dim bEnBD As Boolean
        Dim bNatu As Boolean
        Dim nLito As Integer
        Dim nNatu As Integer
        Dim sComando As String = ""
        Dim laOperacionSql As System.Data.OleDb.OleDbCommand
        Dim miFilaConsultaAux As DataRow
        Dim tablaConsultaAux As DataTable
        Dim miFilaConsulta As DataRow
        Dim tablaConsulta As DataTable
        Dim reglilla As vDatosCroquis
        Dim miTubo As vTubo
        Dim miDiametroAnulares As vAnulares
        Dim miDiametroAnular As vAnular
        Dim nFila As Integer
        Dim nDesc As Integer
        Dim nTram As Integer
        Dim sDescTub As String = ""
        Dim sDescri As String = ""
        Dim sTablaAux As String = ""
        Dim sDescriAux As String
        Dim sTramaAux As String
        Dim sHoja As String
        Dim sOctante As String
        Dim sPunto As String

        Try
            If numeroVersion >= N_VERSION Then
                elCroquis = sacaCroquisBD(eseProyecto, laConexionCroquisImport.Conexion, cnnInventario, dirFotosConPath, nIDP, True)
            Else
                elCroquis = sacaCroquisBD_v1y2(eseProyecto, laConexionCroquisImport.Conexion, cnnInventario, dirFotosConPath, numeroVersion, nIDP)
            End If

            If elCroquis IsNot Nothing Then
                sHoja = elCroquis.Hoja
                sOctante = elCroquis.Octante
                sPunto = elCroquis.Punto
                sDescri = elCroquis.Nombre
                bEnBD = existePunto(laConexionInventario, sHoja, sOctante, sPunto, sDescri)
                If bEnBD = False Then
                    altaPunto(laConexionInventario, elCroquis)
                    elCroquis.IDE = nIDP 'asignar siempre el idp del original
                End If

                ' Without a catalogue connection, references keep their source values.
                If cnnTablasAuxiliares IsNot Nothing Then
                    Select Case numeroVersion
                        Case Is >= N_VERSION
                            sTablaAux = "TAC_LITO"
                        Case Is >= 200
                            sTablaAux = "TA_LITO"
                        Case Else
                            sTablaAux = "LITO"
                    End Select

                    ' Each list item is copied out, changed and written back by index; the loop
                    ' runs from the end.
                    For nLito = elCroquis.ListaColumnaLitologica.Count - 1 To 0 Step -1
                        nTram = 0
                        reglilla = elCroquis.ListaColumnaLitologica(nLito)
                        Try
                            sComando = "SELECT * FROM [" & sTablaAux & "]" &
                                            " WHERE [IDE] = " & reglilla.nTrama &
                                            ";"
                            tablaConsultaAux = funGene.funADO.SacaTabla(cnnTablasAuxiliares, sComando)

                            If tablaConsultaAux IsNot Nothing AndAlso tablaConsultaAux.Rows.Count > 0 Then
                                miFilaConsultaAux = tablaConsultaAux.Rows(0)

                                sDescriAux = CStr(funGene.funADO.chequeaValorNulo(tablaConsultaAux, miFilaConsultaAux, "DESCRIPCION"))

                                sComando = "SELECT * FROM [TAC_LITO]" & _
                                                " WHERE [DESCRIPCION] = '" & Replace(sDescriAux, "'", "''") & _
                                                "';"
                                tablaConsulta = funGene.funADO.SacaTabla(laConexionInventario.Conexion, sComando)
                                If tablaConsulta IsNot Nothing AndAlso tablaConsulta.Rows.Count > 0 Then
                                    miFilaConsulta = tablaConsulta.Rows(0)

                                    nTram = CInt(funGene.funADO.chequeaValorNulo(tablaConsulta, miFilaConsulta, "IDE"))
                                Else

                                    ' A missing description is inserted with ID and IDE both one
                                    ' above the highest ID. Example: max 37 gives a row 38/38, and
                                    ' the layer's pattern becomes 38.
                                    nTram = funGene.funADO.buscaMaximoValorCampo(laConexionInventario, "TAC_LITO", "ID")
                                    sComando = "INSERT INTO TAC_LITO (ID,IDE,TRAMA,DESCRIPCION)" & _
                                                " VALUES (?,?,?,?);"
                                    nTram += 1
                                    laOperacionSql = laConexionInventario.Conexion.CreateCommand()
                                    laOperacionSql.CommandText = sComando

                                    laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("ID", nTram))
                                    laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("IDE", nTram))

                                    sTramaAux = CStr(funGene.funADO.chequeaValorNulo(tablaConsultaAux, miFilaConsultaAux, "TRAMA"))

                                    laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("TRAMA", sTramaAux))
                                    laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("DESCRIPCION", sDescriAux))

                                    laOperacionSql.ExecuteNonQuery()
                                    laOperacionSql = Nothing

                                End If

                            End If
                        Catch ex As Exception
                            ' Any failure for this item leaves the reference at 0, and the loop
                            ' moves on.
                            nTram = 0
                        End Try
                        reglilla.nTrama = nTram
                        elCroquis.ListaColumnaLitologica(nLito) = reglilla
                    Next

                    Select Case numeroVersion
                        Case Is >= N_VERSION
                            sTablaAux = "TAC_"
                        Case Is >= 200
                            sTablaAux = "TA_"
                        Case Else
                            sTablaAux = ""
                    End Select


                    For nLito = elCroquis.ListaDiametrosEntubacion.Count - 1 To 0 Step -1
                        nTram = 0
                        miTubo = elCroquis.ListaDiametrosEntubacion(nLito)

                        Try
                            ' Types under 100 are looked up in the TUBO catalogue by their own
                            ' value. Higher types go to FILT after removing the offset: 103 looks
                            ' up FILT IDE 3.
                            If miTubo.nTipo < 100 Then
                                sDescTub = "TUBO"
                                nTram = miTubo.nTipo
                            Else
                                sDescTub = "FILT"
                                nTram = If(miTubo.nTipo <> VALOR_NULO, miTubo.nTipo - ES_UN_FILTRO, VALOR_NULO)
                            End If
                            sComando = "SELECT * FROM [" & sTablaAux & _
                                            sDescTub & "]" & _
                                            " WHERE [IDE] = " & nTram & _
                                            ";"
                            ' Reset so that a lookup miss leaves the type at 0.
                            nTram = 0
                            tablaConsultaAux = funGene.funADO.SacaTabla(cnnTablasAuxiliares, sComando)

                            If tablaConsultaAux IsNot Nothing AndAlso tablaConsultaAux.Rows.Count > 0 Then
                                miFilaConsultaAux = tablaConsultaAux.Rows(0)

                                sDescriAux = CStr(funGene.funADO.chequeaValorNulo(tablaConsultaAux, miFilaConsultaAux, "DESCRIPCION"))

                                sComando = "SELECT * FROM [TAC_" & sDescTub & "]" & _
                                                " WHERE [DESCRIPCION] = '" & Replace(sDescriAux, "'", "''") & _
                                                "';"
                                tablaConsulta = funGene.funADO.SacaTabla(laConexionInventario.Conexion, sComando)
                                If tablaConsulta IsNot Nothing AndAlso tablaConsulta.Rows.Count > 0 Then
                                    miFilaConsulta = tablaConsulta.Rows(0)

                                    nTram = CInt(funGene.funADO.chequeaValorNulo(tablaConsulta, miFilaConsulta, "IDE"))
                                Else

                                    nTram = funGene.funADO.buscaMaximoValorCampo(laConexionInventario, "TAC_" & sDescTub, "ID")
                                    If sDescTub = "TUBO" Then
                                        sComando = "INSERT INTO TAC_" & sDescTub & _
                                                        " (ID,IDE,DESCRIPCION)" & _
                                                        " VALUES (?,?,?);"
                                    Else
                                        sComando = "INSERT INTO TAC_" & sDescTub & _
                                                        " (ID,IDE,TRAMA,DESCRIPCION)" & _
                                                        " VALUES (?,?,?,?);"
                                    End If

                                    nTram += 1
                                    laOperacionSql = laConexionInventario.Conexion.CreateCommand()
                                    laOperacionSql.CommandText = sComando

                                    laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("ID", nTram))
                                    laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("IDE", nTram))

                                    If sDescTub = "FILT" Then
                                        sTramaAux = CStr(funGene.funADO.chequeaValorNulo(tablaConsultaAux, miFilaConsultaAux, "TRAMA"))
                                        laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("TRAMA", sTramaAux))
                                    End If
                                    laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("DESCRIPCION", sDescriAux))

                                    laOperacionSql.ExecuteNonQuery()
                                    laOperacionSql = Nothing

                                End If

                            End If
                        Catch ex As Exception
                            nTram = 0
                        End Try
                        If nTram > 0 Then
                            ' Filter types get the offset back so they stay above 100: target FILT
                            ' IDE 5 gives nTipo 105.
                            nTram += If(sDescTub = "FILT", ES_UN_FILTRO, 0)
                        End If
                        If nTram = VALOR_NULO Then nTram = 0
                        ' nTipo is a Byte. A mapped value above 255 makes CByte throw outside the
                        ' inner handler, and the outer handler then discards the whole sketch.
                        miTubo.nTipo = CByte(nTram)
                        elCroquis.ListaDiametrosEntubacion(nLito) = miTubo
                    Next

                    Select Case numeroVersion
                        Case Is >= N_VERSION
                            sTablaAux = "TAC_NATU"
                        Case Is >= 200
                            sTablaAux = "TA_NATU"
                        Case Else
                            sTablaAux = "NATU"
                    End Select

                    For nLito = elCroquis.ListaDiametrosEntubacion.Count - 1 To 0 Step -1
                        nTram = 0
                        miTubo = elCroquis.ListaDiametrosEntubacion(nLito)

                        Try
                            Select Case numeroVersion
                                Case Is >= N_VERSION
                                    nNatu = miTubo.nNatu
                                Case Is >= 200
                                    nNatu = miTubo.nNatu
                                Case Else
                                    ' Version 100 sketches had nature mapped on reading; 4 is
                                    ' looked up as IDE 1 in the old NATU table, any other value as
                                    ' IDE 0.
                                    nNatu = If(miTubo.nNatu = 4, 1, 0)
                            End Select

                            sComando = "SELECT * FROM [" & sTablaAux & _
                                            "] WHERE [IDE] = " & nNatu & _
                                            ";"
                            tablaConsultaAux = funGene.funADO.SacaTabla(cnnTablasAuxiliares, sComando)

                            If tablaConsultaAux IsNot Nothing AndAlso tablaConsultaAux.Rows.Count > 0 Then
                                miFilaConsultaAux = tablaConsultaAux.Rows(0)

                                sDescriAux = CStr(funGene.funADO.chequeaValorNulo(tablaConsultaAux, miFilaConsultaAux, "DESCRIPCION"))

                                sComando = "SELECT * FROM [TAC_NATU]" & _
                                                " WHERE [DESCRIPCION] = '" & Replace(sDescriAux, "'", "''") & _
                                                "';"
                                tablaConsulta = funGene.funADO.SacaTabla(laConexionInventario.Conexion, sComando)
                                If tablaConsulta IsNot Nothing AndAlso tablaConsulta.Rows.Count > 0 Then
                                    miFilaConsulta = tablaConsulta.Rows(0)

                                    nTram = CInt(funGene.funADO.chequeaValorNulo(tablaConsulta, miFilaConsulta, "IDE"))
                                Else

                                    nTram = funGene.funADO.buscaMaximoValorCampo(laConexionInventario, "TAC_NATU", "ID")
                                    sComando = "INSERT INTO TAC_NATU" & _
                                                    " (ID,IDE,DESCRIPCION,PORDEFECTO)" & _
                                                    " VALUES (?,?,?,?);"
                                    nTram += 1
                                    laOperacionSql = laConexionInventario.Conexion.CreateCommand()
                                    laOperacionSql.CommandText = sComando

                                    laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("ID", nTram))
                                    laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("IDE", nTram))
                                    laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("DESCRIPCION", sDescriAux))

                                    ' For version 100 exactly, the default flag is not read from
                                    ' the source and is stored as False.
                                    If numeroVersion = 100 Then
                                        bNatu = False
                                    Else
                                        bNatu = CBool(funGene.funADO.chequeaValorNulo(tablaConsultaAux, miFilaConsultaAux, "PORDEFECTO"))
                                    End If

                                    laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("PORDEFECTO", bNatu))

                                    laOperacionSql.ExecuteNonQuery()
                                    laOperacionSql = Nothing

                                End If

                            End If
                        Catch ex As Exception
                            nTram = 0
                        End Try
                        ' Like the type, a nature IDE above 255 throws here and discards the
                        ' sketch.
                        miTubo.nNatu = CByte(nTram)
                        elCroquis.ListaDiametrosEntubacion(nLito) = miTubo
                    Next


                    Select Case numeroVersion
                        Case Is >= N_VERSION
                            sTablaAux = "TAC_RELL"
                        Case Is >= 200
                            sTablaAux = "TA_RELL"
                        Case Else
                            sTablaAux = "RELL"
                    End Select

                    For nFila = elCroquis.ListaAcondicionamiento.Count - 1 To 0 Step -1
                        miDiametroAnulares = elCroquis.ListaAcondicionamiento(nFila)
                        For nDesc = miDiametroAnulares.aAnu.Count - 1 To 0 Step -1
                            nTram = 0
                            miDiametroAnular = miDiametroAnulares.aAnu(nDesc)
                            Try
                                sComando = "SELECT * FROM [" & sTablaAux & _
                                                "] WHERE [IDE] = " & miDiametroAnular.nTrama & _
                                                ";"
                                tablaConsultaAux = funGene.funADO.SacaTabla(cnnTablasAuxiliares, sComando)

                                ' A pattern of 99999 needs no source lookup: its description and
                                ' pattern come from the literals below, then go through the same
                                ' match-or-insert step.
                                If miDiametroAnular.nTrama = 99999 OrElse (tablaConsultaAux IsNot Nothing AndAlso tablaConsultaAux.Rows.Count > 0) Then

                                    If miDiametroAnular.nTrama = 99999 Then
                                        'Aquí es cuando lo creo
                                        sDescriAux = "Tubo auxiliar para grava"
                                        sTramaAux = "a000000000000000000000000000000000000"
                                    Else
                                        miFilaConsultaAux = tablaConsultaAux.Rows(0)

                                        sDescriAux = CStr(funGene.funADO.chequeaValorNulo(tablaConsultaAux, miFilaConsultaAux, "DESCRIPCION"))
                                        sTramaAux = CStr(funGene.funADO.chequeaValorNulo(tablaConsultaAux, miFilaConsultaAux, "TRAMA"))
                                    End If

                                    sComando = "SELECT * FROM [TAC_RELL]" & _
                                                    " WHERE [DESCRIPCION] = '" & Replace(sDescriAux, "'", "''") & _
                                                    "';"
                                    tablaConsulta = funGene.funADO.SacaTabla(laConexionInventario.Conexion, sComando)
                                    If tablaConsulta IsNot Nothing AndAlso tablaConsulta.Rows.Count > 0 Then
                                        miFilaConsulta = tablaConsulta.Rows(0)

                                        nTram = CInt(funGene.funADO.chequeaValorNulo(tablaConsulta, miFilaConsulta, "IDE"))
                                    Else

                                        nTram = funGene.funADO.buscaMaximoValorCampo(laConexionInventario, "TAC_RELL", "ID")
                                        sComando = "INSERT INTO TAC_RELL (ID,IDE,TRAMA,DESCRIPCION)" & _
                                                        " VALUES (?,?,?,?);"
                                        nTram += 1
                                        laOperacionSql = laConexionInventario.Conexion.CreateCommand()
                                        laOperacionSql.CommandText = sComando

                                        laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("ID", nTram))
                                        laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("IDE", nTram))
                                        laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("TRAMA", sTramaAux))
                                        laOperacionSql.Parameters.Add(New OleDb.OleDbParameter("DESCRIPCION", sDescriAux))

                                        laOperacionSql.ExecuteNonQuery()
                                        laOperacionSql = Nothing

                                    End If

                                End If

                            Catch ex As Exception
                                nTram = 0
                            End Try
                            miDiametroAnular.nTrama = nTram
                            miDiametroAnulares.aAnu(nDesc) = miDiametroAnular
                        Next
                        elCroquis.ListaAcondicionamiento(nFila) = miDiametroAnulares
                    Next

                End If

                ' Zero marks the sketch as not yet stored in the project; importaTodosCroquis
                ' overwrites it with its own sequence.
                elCroquis.IDE = 0

            End If

        Catch ex As Exception
            elCroquis = Nothing
        End Try

        Return elCroquis
    End Function

    ''' <summary>
    ''' importa TODOS los croquis de otra BD CROQUIS a la actual
    ''' </summary>
    ''' <param name="oArchiBDImportar">archivo bd a importar</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function importaTodosCroquis(ByVal eseProyecto As clsProyectoCroquis, ByVal oArchiBDImportar As funGene.clsArchivo) As funGene.clsArchivo
        ' Writes every sketch of another database into a new file chosen by the user, not into the
        ' project database. The new file gets the project's table structure and CONFIG row, and
        ' sketches are numbered 1, 2, 3… in source ID order. Returns Nothing when the file is not
        ' created or an exception or a failed write interrupts the copy.
        Dim laConexionImportar As New funGene.clsConexBD(oArchiBDImportar, "admin", "")
        Dim laConexionProyecto As New funGene.clsConexBD(eseProyecto.ArchiBDCroquis, "admin", "")
        Dim miConexionInventario As New funGene.clsConexBD(eseProyecto.ArchiBDInventario, "admin", "")
        Dim cnnInventario As OleDb.OleDbConnection
        cnnInventario = miConexionInventario.Conexion

        Dim cnnTablasAuxiliares As OleDb.OleDbConnection = Nothing
        Dim sTablaProyecto As String

        Dim sDirFotosConPath As String

        Dim oArchiBDCroquis As funGene.clsArchivo
        Dim oArchiBDInventario As New funGene.clsArchivo
        Dim miFilaInfoCroquis As DataRow
        Dim elCroquis As clsPozoCroquis
        Dim sSeleccionados As String
        Dim tablaInfoCroquis As DataTable

        Dim laConexionBDCroquis As funGene.clsConexBD

        Dim nVersion As Integer
        Dim nId As Integer
        Dim laConta As Integer
        Dim CursorAnterior As Cursor

        Dim miFrmAviso As braraZo.frmAviso
        Dim rotuloFrmAviso As String

        oArchiBDCroquis = Nothing

        sTablaProyecto = ""
        sDirFotosConPath = ""

        laConta = 0

        rotuloFrmAviso = funGene.funDeclara.APLI_GENE_AVISO83
        CursorAnterior = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        miFrmAviso = New braraZo.frmAviso(rotuloFrmAviso)
        miFrmAviso.Rotulo = rotuloFrmAviso

        miFrmAviso.Show()
        Application.DoEvents()

        ' The proposed file name comes from the source database, while the table structure and
        ' CONFIG row come from the project database.
        oArchiBDCroquis = copiaTodasLasTablas(laConexionImportar, laConexionProyecto, False, False)

        If oArchiBDCroquis IsNot Nothing Then
            nVersion = numVersion(laConexionImportar.Conexion)

            Select Case nVersion
                Case Is >= N_VERSION
                    sTablaProyecto = sTablaPrincipalCroquis
                    If sacaConfigBDCroquis(oArchiBDImportar, oArchiBDInventario, sDirFotosConPath) Then
                        cnnInventario = funGene.funADO.ConectaAccessDB(oArchiBDInventario)
                        cnnTablasAuxiliares = cnnInventario
                    Else
                        sDirFotosConPath = eseProyecto.DirectorioFotosInventario
                    End If

                Case Is >= 200
                    sTablaProyecto = "TP_PUNTOS"
                    cnnTablasAuxiliares = laConexionImportar.Conexion
                    sDirFotosConPath = oArchiBDImportar.PathBarra

                Case Is >= 100
                    sTablaProyecto = "TP_PUNTOS"
                    cnnTablasAuxiliares = funGene.funADO.ConectaAccessDB( _
                                                       New funGene.clsArchivo( _
                                                               oArchiBDImportar.PathBarra & "Auxiliar.mdb", _
                                                               "", "", ""))
                    sDirFotosConPath = oArchiBDImportar.PathBarra

                Case Else
                    sTablaProyecto = ""

            End Select

            ' Every main row of the source is read in ID order; the chosen table depends on the
            ' version found above.
            sSeleccionados = "SELECT * FROM [" & sTablaProyecto & _
                            "]" & _
                            " ORDER BY [ID];"

            tablaInfoCroquis = funGene.funADO.SacaTabla(laConexionImportar.Conexion, sSeleccionados)

            ' The inventory connection stays open across all sketches because importaCroquis
            ' issues commands on it directly.
            miConexionInventario.openConex()

            Try
                If tablaInfoCroquis IsNot Nothing AndAlso tablaInfoCroquis.Rows.Count > 0 Then

                    ' A separate connection to the new file; every converted sketch is written
                    ' there, not to the project database.
                    laConexionBDCroquis = New funGene.clsConexBD(oArchiBDCroquis, "admin", "")

                    For Each miFilaInfoCroquis In tablaInfoCroquis.Rows
                        nId = CInt(miFilaInfoCroquis("ID"))

                        elCroquis = importaCroquis(eseProyecto, nVersion, laConexionImportar, laConexionProyecto, miConexionInventario, cnnInventario, cnnTablasAuxiliares, sDirFotosConPath, nId)
                        If elCroquis IsNot Nothing Then
                            laConta += 1
                            elCroquis.IDE = laConta
                            ' The first failed write abandons the copy and returns Nothing,
                            ' although the file and the sketches already written remain on disk.
                            If meteCroquisBD(laConexionBDCroquis, elCroquis, True) = False Then
                                oArchiBDCroquis = Nothing
                                Exit For
                            End If
                        End If
                    Next

                End If
            Catch ex As Exception
                oArchiBDCroquis = Nothing
            End Try

            miConexionInventario.closeConex()

        End If

        miFrmAviso.cerrarMe()
        miFrmAviso = Nothing

        Cursor.Current = CursorAnterior

        Return oArchiBDCroquis
    End Function
#End Region

#Region " Nueva BD "

#Region " Nueva BD - Acciones "
    ''' <summary>
    ''' Nueva BD vacia
    ''' </summary>
    ''' <returns>Objeto clase </returns>
    ''' <remarks>En la app se actualiza conexión</remarks>
    Public Function nuevaBDCroquis(ByVal eseProyecto As clsProyectoCroquis, ByVal tambienDatos As Boolean) As funGene.clsArchivo

        ' Uses the project's sketch database as both the source of structure and the basis of the
        ' proposed name.
        Return nuevaBDCroquis(eseProyecto.ArchiBDCroquis, tambienDatos)

    End Function

    ''' <summary>
    ''' Nueva BD vacia
    ''' </summary>
    ''' <returns>Objeto clase </returns>
    ''' <remarks>En la app se actualiza conexión</remarks>
    Public Function nuevaBDCroquis(ByVal archiBDCroquis As funGene.clsArchivo, _
                                   ByVal tambienDatos As Boolean) As funGene.clsArchivo
        Dim laConexion As New funGene.clsConexBD(archiBDCroquis, "admin", "")

        ' With data, every table is copied with its rows. Without data, only the structure and the
        ' CONFIG row are copied, and the proposed name gets an extra suffix.
        Return copiaTodasLasTablas(laConexion, laConexion, tambienDatos, Not tambienDatos)

    End Function
#End Region

#End Region

#End Region

#End Region

#End Region

#Region " Proyecto Croquis BD - Acciones "

    ''' <summary>
    ''' Pide el numero de croquis que hay
    ''' </summary>
    ''' <param name="elProyecto"></param>
    ''' <returns>el numero de croquis que hay. -1 si hay error</returns>
    ''' <remarks></remarks>
    Public Function numCroquis(ByRef elProyecto As clsProyectoCroquis, _
                               ByVal bLaUltima As Boolean) As Integer
        ' Counts sketches in the project database, or returns −1 on error or an unsupported
        ' version.
        Dim sComando As String
        Dim laTabla As DataTable
        Dim elNumero As Integer

        sComando = ""

        Try

            ' When the latest format is required and the project is not on it, the connection
            ' routine runs first and may ask the user for a file.
            If bLaUltima And elProyecto.NumeroVersionBDCroquis <> N_VERSION Then
                conexionesBDProyecto(elProyecto, False, False)
            End If

            ' Only databases at N_VERSION or above are counted; older ones leave the query empty
            ' and reach −1.
            Select Case elProyecto.NumeroVersionBDCroquis
                Case Is >= N_VERSION
                    sComando = "SELECT * FROM [" & sTablaPrincipalCroquis & "];"

            End Select

            If sComando <> "" Then
                laTabla = funGene.funADO.SacaTabla(sComando, elProyecto.ArchiBDCroquis.NombreCompleto, 0, "")

                If laTabla IsNot Nothing Then
                    elNumero = laTabla.Rows.Count

                    Return elNumero

                End If
            End If

        Catch ex As Exception

        End Try

        Return -1

    End Function
#End Region

#Region " Datos Croquis"
    ''' <summary>
    ''' Always re-runs the connection check, which may prompt for a file, then loads the list only
    ''' for exactly version 300. Any other version or an exception gives False.
    ''' </summary>
    Friend Function sacaDatosBD(ByRef elProyecto As clsProyectoCroquis) As Boolean

        Try
            conexionesBDProyecto(elProyecto, False, False)

            Select Case elProyecto.NumeroVersionBDCroquis
                Case Is = N_VERSION
                    Return sacaListaCroquis(elProyecto)

                Case Else
                    Return False

            End Select

        Catch ex As Exception
            Return False
        End Try


    End Function
#End Region

#Region " Numero de version de BD de Croquis "
    ''' <summary>
    ''' Gives 0 when the file cannot be opened or the version cannot be read.
    ''' </summary>
    Private Function numVersion(ByVal oArchiBD As funGene.clsArchivo) As Integer
        Dim nVersion As Integer = 0

        Try
            Dim laConexion As OleDb.OleDbConnection = funGene.funADO.ConectaAccessDB(oArchiBD)
            If laConexion IsNot Nothing Then
                nVersion = numVersion(laConexion)
            End If
        Catch ex As Exception

        End Try

        Return nVersion

    End Function

    ''' <summary>
    ''' With a CONFIG table, the version is parsed from its first VERSION value. Without it, the
    ''' older sketch tables plus the TA_* catalogue tables give 200, the sketch tables alone give
    ''' 100, and anything else gives 0.
    ''' </summary>
    Private Function numVersion(ByVal miConex As OleDb.OleDbConnection) As Integer
        Dim sComando As String
        Dim laTabla As DataTable
        Dim nVersion As Integer = 0
        Dim sVersion As String

        ' An empty CONFIG table or an unreadable VERSION leaves 0 rather than falling back to the
        ' table checks.
        If funGene.funADO.existeTabla(miConex, "CONFIG") = True Then
            sComando = "SELECT VERSION FROM CONFIG;"

            laTabla = funGene.funADO.SacaTabla(miConex, sComando)

            If laTabla IsNot Nothing AndAlso laTabla.Rows.Count > 0 Then
                Try
                    sVersion = CStr(laTabla.Rows(0).Item("VERSION"))
                    nVersion = funGene.funMisce.numVersion(sVersion)

                Catch ex As Exception

                End Try
            End If
        Else

            If funGene.funADO.existeTabla(miConex, "TP_PUNTOS", "TS_ANU0",
                                                   "TS_ANU1", "TS_EDAD", "TS_LITO",
                                                   "TS_OBSE", "TS_PERF", "TS_TUBO") = True Then

                If funGene.funADO.existeTabla(miConex, "FOTO", "TA_FILT", "TA_LITO", "TA_MUN", _
                                              "TA_NATU", "TA_PRO", "TA_RELL", "TA_TRAM", "TA_TUBO", _
                                              "TA_TUBO2") = True Then
                    nVersion = 200
                Else
                    ''Existe solo la croquis
                    nVersion = 100
                End If
            End If
        End If

        Return nVersion

    End Function
#End Region

#Region " Configuracion BD de Croquis "
    ''' <summary>
    ''' Lee la configuracion de la BD de croquis
    ''' </summary>
    ''' <param name="oArchiBD">archivo de la BD de croquis</param>
    ''' <param name="oArchiBDInventario">devuelve el archivo del inventario de puntos</param>
    ''' <param name="dirFotosConPath">devuelve el directorio de las fotos</param>
    ''' <returns>verdadero si existe el inventario</returns>
    ''' <remarks></remarks>
    Public Function sacaConfigBDCroquis(ByVal oArchiBD As funGene.clsArchivo, _
                                        ByRef oArchiBDInventario As funGene.clsArchivo, _
                                        ByRef dirFotosConPath As String) As Boolean
        ' Reads the first CONFIG row: TABLAS is the inventory file path and IMAGENES the photo
        ' folder. The photo folder is returned even when the inventory file is missing.
        ' oArchiBDInventario must already be an object, because its property is set.
        Dim sComando As String = "SELECT VERSION, TABLAS, IMAGENES, VISTA, OBSERVA FROM [CONFIG] ;"
        Dim bHayInventario As Boolean

        bHayInventario = False

        Try
            Dim sArchiInventario As String
            Dim laConexion As OleDb.OleDbConnection = funGene.funADO.ConectaAccessDB(oArchiBD)
            Dim laTabla As DataTable = funGene.funADO.SacaTabla(laConexion, sComando)

            If laTabla IsNot Nothing AndAlso laTabla.Rows.Count > 0 Then
                Dim miFila As DataRow = laTabla.Rows(0)

                sArchiInventario = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "TABLAS"))
                oArchiBDInventario.NombreCompleto = sArchiInventario

                dirFotosConPath = CStr(funGene.funADO.chequeaValorNulo(laTabla, miFila, "IMAGENES"))

                ' True only when the inventory file named in CONFIG exists on disk.
                bHayInventario = funGene.funGene.buscaDir(oArchiBDInventario.NombreCompleto, FileAttribute.Normal) <> ""
            End If
        Catch ex As Exception

        End Try

        Return bHayInventario
    End Function
#End Region

#Region " Conexion BD de Croquis "
    ''' <summary>
    ''' comprueba la conexión con la BD
    ''' </summary>
    ''' <param name="oArchiBDCroquisOriginal">archivo original</param>
    ''' <param name="nVer">número de versión de la BD.Si ha de cambiar por una con versión mayor o igual debe venir con el número actual. 
    '''                    Irá devuelto la versión de la BD en caso de ser correcta
    ''' </param>
    ''' <param name="bLaUltima">Quiero que salga la ultima elegible o solo la especificada</param>
    ''' <param name="bEntrarSioSi">no pedir la base croquis</param>
    ''' <returns>verdadero o falso</returns>
    ''' <remarks>False no hay conexión</remarks>
    Public Function conexionBDCroquis(ByRef oArchiBDCroquisOriginal As funGene.clsArchivo, _
                                      ByRef nVer As Integer, _
                                      ByVal bLaUltima As Boolean, _
                                      ByVal bEntrarSioSi As Boolean, _
                                      ByRef bComprobarEscritura As Boolean) As Boolean

        ' Works on a copy, so the caller's file object and version change only when a database is
        ' accepted. With bEntrarSioSi, the user is asked even when the current file is acceptable.
        ' The loop keeps offering the file dialog until a usable file is chosen or the user
        ' answers No.
        Dim sDirectorio As String
        Dim oArchiClone As funGene.clsArchivo
        Dim warningString As String
        Dim loIntento As DialogResult
        Dim sNombreBDCroquis As String

        oArchiClone = oArchiBDCroquisOriginal.clonaClase

        conexionBDCroquis = False

        sDirectorio = oArchiClone.PathArchivo

        ' With no file yet, the dialog proposes the default name; otherwise the current file name.
        sNombreBDCroquis = If(oArchiBDCroquisOriginal.NombreCompleto = "", NOMBRE_MDB_CROQUIS, oArchiBDCroquisOriginal.NombreArchivoExtension)

        nVer = numVersion(oArchiClone)

        ' Not binds tighter than And, and And tighter than Or, so this is version ≥ 300, or any
        ' known version when bLaUltima is False. Example: version 200 is rejected with bLaUltima
        ' True and accepted with False.
        conexionBDCroquis = nVer >= N_VERSION Or Not bLaUltima And nVer > 0

        If conexionBDCroquis = False Or bEntrarSioSi = True Then
            ''No está o no tiene ya la versión actual o anterior
            conexionBDCroquis = False
            While conexionBDCroquis = False
                sDirectorio = oArchiClone.PathArchivo
                oArchiClone = funGene.funGene.buscaArchivo(True, funDeclara.APLI_CROQUIS_AVISO003, sDirectorio, sNombreBDCroquis, "mdb", "Access (*.mdb)|*.mdb", 1, False)(0)

                ' The chosen path must be non-empty and exist before its version is read.
                If oArchiClone.NombreCompleto <> "" And funGene.funGene.buscaDir(oArchiClone.NombreCompleto, FileAttribute.Normal) <> "" Then
                    nVer = numVersion(oArchiClone)
                    conexionBDCroquis = nVer >= N_VERSION Or Not bLaUltima And nVer > 0
                Else
                    conexionBDCroquis = False
                End If

                If conexionBDCroquis = False Then
                    warningString = funGene.funDeclara.APLI_GENE_AVISO75_1 & " "
                    If oArchiClone.NombreCompleto <> "" Then
                        warningString = warningString & "[" & oArchiClone.NombreArchivoExtension & "] "
                    End If

                    warningString = warningString & funGene.funDeclara.APLI_GENE_ITEM_CONJUN_O & " " & funGene.funDeclara.APLI_GENE_AVISO75_2 & "." & vbNewLine

                    If bLaUltima Then
                        warningString = warningString & funGene.funDeclara.APLI_GENE_AVISO78 & "." & vbNewLine
                    End If
                    warningString = warningString & funGene.funDeclara.APLI_GENE_AVISO79

                    loIntento = MessageBox.Show(warningString, funGene.funDeclara.APLI_GENE_AVISO74, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    ' Answering No ends with False; nVer keeps the last version detected.
                    If loIntento = DialogResult.No Then
                        Exit While
                    End If

                End If
            End While
        End If

        If conexionBDCroquis Then
            'aquí tenemos que comprobar que el archivo donde meter croquis y la carpta puedan ser escritaso
            If nVer = N_VERSION AndAlso bLaUltima AndAlso bComprobarEscritura Then
                If compruebaEscrituraBDCroquis(oArchiClone, nVer) = False Then
                    MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO95.ToUpperFirst & ".", funGene.funDeclara.APLI_GENE_AVISO_SOLO_LECTURA.ToUpperFirst, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    bComprobarEscritura = False
                End If
            End If

            oArchiBDCroquisOriginal = oArchiClone
        End If


    End Function

#End Region

#Region " Conexion proyecto de BD "
    ''' <summary>
    ''' Conexion proyecto de BD 
    ''' </summary>
    ''' <param name="elProyecto"></param>
    ''' <param name="bEntrarSioSiCroquis">Entra automaticamente sin lanzar aviso</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function conexionesBDProyecto(ByRef elProyecto As clsProyectoCroquis, _
                                         ByVal bEntrarSioSiCroquis As Boolean, _
                                         ByVal bEntrarSioSiInventa As Boolean) As Boolean
        ' Connects the project to a sketch database and stores the outcome in the project. On
        ' success, the file, version and writability come from conexionBDCroquis. On failure, the
        ' file name is cleared, the version set to 0 and writing disabled.
        Dim archiBDCroquis As funGene.clsArchivo
        Dim nVerCroquis As Integer
        Dim bComprobarEscritura As Boolean

        Dim bConexCroquis As Boolean
        Dim bConexInventaPuntos As Boolean

        archiBDCroquis = elProyecto.ArchiBDCroquis.clonaClase
        bComprobarEscritura = True

        nVerCroquis = elProyecto.NumeroVersionBDCroquis

        ' Requires the latest format and asks for the write test; bComprobarEscritura comes back
        ' False if writing failed.
        bConexCroquis = conexionBDCroquis(archiBDCroquis, nVerCroquis, True, bEntrarSioSiCroquis, bComprobarEscritura)

        If bConexCroquis Then
            elProyecto.ArchiBDCroquis = archiBDCroquis
            elProyecto.NumeroVersionBDCroquis = nVerCroquis
            elProyecto.SePuedeEscribirBDCroquis = bComprobarEscritura

        Else
            elProyecto.ArchiBDCroquis.NombreCompleto = ""
            elProyecto.NumeroVersionBDCroquis = 0
            elProyecto.SePuedeEscribirBDCroquis = False
        End If

        ' activaInventarioPuntos runs only when the sketch database connected; the If and CBool
        ' simply turn that result into a Boolean.
        bConexInventaPuntos = CBool(If(bConexCroquis AndAlso elProyecto.activaInventarioPuntos(), 1, 0))

        Return bConexCroquis And bConexInventaPuntos
    End Function
#End Region

#Region " Salvar Proyecto "
    ''' <summary>
    ''' A project still carrying the new-project name, or with no file name, goes through save-as;
    ''' otherwise it is written to its current file.
    ''' </summary>
    Public Function guardaProyecto(ByRef eseProyecto As clsProyectoCroquis) As Boolean

        If InStr(eseProyecto.Archivo.NombreArchivo, APLI_CROQUIS_NUEVOPROYECTO) > 0 Then
            Return guardaProyectoComo(eseProyecto)

        ElseIf eseProyecto.Archivo.NombreArchivo = "" Then
            Return guardaProyectoComo(eseProyecto)

        Else
            Return eseProyecto.ficheroEscribe
        End If

    End Function

    ''' <summary>
    ''' Asks where to save the project and writes it there. The Static sDestino remembers the folder
    ''' of the last successful save between calls. A project without an existing folder is offered
    ''' that folder, or the working directory the first time, with its name and the default
    ''' extension. Otherwise its own location is proposed.
    ''' </summary>
    Public Function guardaProyectoComo(ByRef eseProyecto As clsProyectoCroquis) As Boolean
        Dim oArchiProyecto As funGene.clsArchivo

        Dim miDirectorio As String

        Dim sNombre As String
        Dim sExtension As String

        Static sDestino As String = ""

        ''Es guardar como
        miDirectorio = funGene.funGene.dirActual
        oArchiProyecto = New funGene.clsArchivo
        guardaProyectoComo = False

        Dim sFiltros As String = funDeclara.APLI_CROQUIS_FILTROPROYECTO

        If funGene.funGene.buscaDir(eseProyecto.Archivo.PathArchivo, FileAttribute.Directory) = "" Or _
           eseProyecto.Archivo.PathArchivo = "" Then
            If sDestino = "" Then sDestino = funGene.funGene.dirActual
            sNombre = eseProyecto.Nombre
            sExtension = funDeclara.EXTENSION_PROYECTO
        Else
            sDestino = eseProyecto.Archivo.PathArchivo
            sNombre = eseProyecto.Archivo.NombreArchivo
            sExtension = eseProyecto.Archivo.ExtensionArchivo
        End If

        Dim itemSelFi As Boolean = False
        oArchiProyecto = funGene.funGene.buscaArchivo(itemSelFi, funGene.funDeclara.APLI_GENE_ITEM_GUARDAR & " " & funDeclara.APLI_CROQUIS_PROYECTO & " " & funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_COMO & "...", sDestino, sNombre, sExtension, sFiltros, 1, False)(0)

        ' An empty name means the dialog was cancelled; the result stays False.
        If oArchiProyecto.NombreCompleto <> "" Then
            If eseProyecto.ficheroEscribe(oArchiProyecto) Then
                sDestino = oArchiProyecto.PathArchivo
                guardaProyectoComo = True
            End If
        End If

        ' Restores the working directory captured at the start, whatever the file dialog did to
        ' it.
        ChDir(miDirectorio)

    End Function

#End Region

#Region " Auxiliares nulo de campos de BD "

    ''' <summary>
    ''' Controla el valor del campo para no dar error al meterlo en la bd
    ''' </summary>
    ''' <param name="nFormu">formulario</param>
    ''' <param name="nVari">numero del campo</param>
    ''' <param name="sValor">valor del campo</param>
    ''' <returns>Valor revisado a meter</returns>
    ''' <remarks></remarks>
    Public Function controlValorCampo(ByVal nFormu As Integer, ByVal nVari As Integer, _
                                      ByVal sValor As String) As String
        ' The key is the form number times 100 plus the field number: form 4, field 6 gives 406.
        ' Each listed key clamps the number to a range and formats it with fFormatoLimitado.
        ' Unlisted keys and empty text come back unchanged.
        Dim nTotal As Integer

        nTotal = nFormu * 100 + nVari

        Dim laReg As Double = sValor.ToNumber
        Dim laEntery As Integer
        Dim laRealo As Single = CSng(sValor.ToNumber)
        Dim sSingle As String

        laEntery = CInt(sValor.ToNumber)

        sSingle = sValor

        If sValor = "" Then Return sSingle

        Select Case nTotal
            Case 122
                ' Clamped to 1–1000: "0" becomes 1 and "2500" becomes 1000 before formatting.
                sSingle = funGene.funCadenas.fFormatoLimitado(funGene.funMates.fMax(1.0!, funGene.funMates.fMin(laRealo, 1000.0!)), 5, True)
            Case 124
                ' A value equal to VALOR_NULO is left as typed, so the missing-value marker
                ' survives; others are clamped to 0–1000.
                If sSingle <> "" And laRealo <> VALOR_NULO Then
                    sSingle = funGene.funCadenas.fFormatoLimitado(funGene.funMates.fMax(0.0!, funGene.funMates.fMin(laRealo, 1000.0!)), 5, True)
                End If

            Case 202, 302, 401, 402, 501, 502, 602, 701
                sSingle = funGene.funCadenas.fFormatoLimitado(funGene.funMates.fMax(0.0!, funGene.funMates.fMin(laRealo, 1000.0!)), 5, True)
            Case 303, 404
                ' These fields are clamped to 10–100000.
                sSingle = funGene.funCadenas.fFormatoLimitado(funGene.funMates.fMax(10.0!, funGene.funMates.fMin(laRealo, 100000.0!)), 5, True)
            Case 406
                sSingle = funGene.funCadenas.fFormatoLimitado(funGene.funMates.fMax(0.0!, funGene.funMates.fMin(laRealo, 5000.0!)), 5, True)
        End Select

        Return sSingle
    End Function
#End Region

#Region " Importaciones de croquis "

    ''' <summary>
    ''' Copia todas las tablas de una para ser meteas en el propio proyecto 
    ''' o dar un SAV aparatoso de una bd anterior
    ''' </summary>
    ''' <param name="laConexionDirNom"></param>
    ''' <param name="laConexionOri"></param>
    ''' <param name="bConDatos">indica si copio los datos o no</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function copiaTodasLasTablas(ByVal laConexionDirNom As funGene.clsConexBD, _
                                         ByVal laConexionOri As funGene.clsConexBD, _
                                         ByVal bConDatos As Boolean, _
                                         ByVal bMeterTextoSD As Boolean) As funGene.clsArchivo

        ' Proposes a file name built from the source database name, or the SQL database name, or
        ' the application default. An optional suffix, "_", today's date as yyyyMMdd and ".mdb"
        ' are added. An existing file at the chosen path is deleted, a new Access file is created
        ' and the tables are copied. Returns Nothing on cancel or any failure.
        Dim oArchiAcces As New funGene.clsArchivo
        Dim oArchiSalida As funGene.clsArchivo = Nothing

        Dim sTitulo As String
        Dim sDirectorio As String
        Dim sFiltros As String

        Dim sNombre As String = ""
        Dim sExtension As String


        ''Es guardar como
        sFiltros = "Access (*.mdb)|*.mdb"
        sDirectorio = funGene.funGene.dirActual
        sExtension = "mdb"
        sTitulo = funGene.funDeclara.APLI_GENE_ITEM_GUARDARCOMO & "..."

        ' A Static initialiser runs only on the first call; for file databases it is overwritten
        ' below with the source file's folder anyway.
        Static sDestino As String = sDirectorio

        If laConexionDirNom.SoySQL Then
            sNombre = laConexionDirNom.NombreBD
        Else
            sDestino = laConexionDirNom.FicheroMDB.PathArchivo
            sNombre = laConexionDirNom.FicheroMDB.NombreArchivo
        End If

        If sNombre = "" Then sNombre = funDeclara.APLI_CROQUIS_NOMBRE
        If bMeterTextoSD Then sNombre = sNombre & "(" & funGene.funDeclara.APLI_GENE_AVISO88 & ")"
        sNombre = sNombre & "_"
        sNombre = sNombre & Format(Now, "yyyyMMdd") & ".mdb"

        oArchiAcces = funGene.funGene.buscaArchivo(False, sTitulo, sDestino, sNombre, sExtension, sFiltros, 1, False)(0)

        If oArchiAcces.NombreCompleto <> "" Then
            ' The chosen file is replaced. If it cannot be deleted, for example because it is open
            ' elsewhere, the routine returns Nothing.
            If funGene.funGene.buscaDir(oArchiAcces.NombreCompleto, FileAttribute.Normal) <> "" Then
                Try
                    Kill(oArchiAcces.NombreCompleto)
                Catch ex As Exception
                    GoTo salir
                End Try
            End If

            If funGene.funADO.CreaAccessDB(oArchiAcces.NombreCompleto, 2000) Then
                If bConDatos Then
                    ' With data, every listed table is copied with its rows, CONFIG included.
                    If funGene.funADO.copiaTablaCompletaAccess(laConexionOri, oArchiAcces, aTablasCroquis, True) = False Then GoTo salir
                Else
                    ' Structure only, then CONFIG with its row. Without that row numVersion would
                    ' read the new file as version 0, since it has CONFIG but no VERSION value.
                    If funGene.funADO.copiaTablaCompletaAccess(laConexionOri, oArchiAcces, aTablasCroquis, False) = False Then GoTo salir
                    If funGene.funADO.copiaTablaCompletaAccess(laConexionOri, oArchiAcces, "CONFIG", True) = False Then GoTo salir
                End If

                ' Remembers the folder for the next proposal within this session.
                sDestino = oArchiAcces.PathArchivo
                oArchiSalida = oArchiAcces
            End If
        End If

salir:
        ' Every path, including failures reached by GoTo, restores the working directory before
        ' returning.
        ChDir(sDirectorio)

        Return oArchiSalida

    End Function
#End Region

End Module
