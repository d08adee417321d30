' Fills Word templates through COM automation to produce printable sheets for a pumping test: a
' data sheet, a drawing sheet with two images, and a measurement sheet. Each imprimePagina routine
' attaches to or starts Word and stores it in the module-level oWord. It then creates a document
' from a language-specific .dot template, finds the %%Inicio%% marker and walks the template's
' table with relative cell moves, typing values as it goes. BuscaPalabra, EscribeTexto,
' InsertaPalabra, PasaCadenaLarga and imprimeCabezaPie all act on oWord's current selection, so
' they only work after a page routine has set oWord and opened its document. Header and footer
' images are pasted last, through the clipboard.
Imports Microsoft.Office.Interop

Public Module funSalidas
#Region "IMPRIMIR_DEFINITIVO"

    ''' <summary>
    ''' Word instance shared by every routine here; each imprimePagina assigns it before any helper
    ''' touches oWord.Selection, and it keeps pointing at that instance after the page is built.
    ''' </summary>
    Dim oWord As Word.Application
    ''' <summary>
    ''' Base names of the three templates; the page routines append "_eng.dot" when the library
    ''' language is en-US and ".dot" otherwise, so for example the measurement sheet opens
    ''' "Estadillo_eng.dot" in English.
    ''' </summary>
    Dim sPlanti1 As String = "Datos del ensayo" ' Plantilla que se va a usar
    Dim sPlanti2 As String = "Dibujo" ' Plantilla que se va a usar
    Dim sPlanti3 As String = "Estadillo" ' Plantilla que se va a usar

    ''' <summary>
    ''' Produces the measurement sheet by handing the test, the interpretation and the lapse and
    ''' all-rows flags to imprimePagina3; nLapso defaults to 10 rows between repeated date and time
    ''' labels.
    ''' </summary>
    Public Sub imprimeFicha(ByVal nOpc As Byte, _
                            ByVal oDirDatos As funGene.clsArchivo, _
                            ByVal eseEnsayo As clsEnsayoBombeo, _
                            ByVal esaInterpreta As clsInterpreta, _
                            ByVal miImagen As Image, _
                            Optional ByVal nLapso As Integer = 10, _
                            Optional ByVal bTodos As Boolean = False)


        imprimePagina3(oDirDatos, eseEnsayo, esaInterpreta, nLapso, bTodos)

    End Sub

    ''' <summary>
    ''' Pastes the embedded footer image at the current cursor and then the header image at the
    ''' %%Inicio%% marker, each as an inline bitmap through the clipboard, whose previous contents
    ''' are cleared. The footer goes first because the header search moves the selection; swapping
    ''' them would put the footer beside the header. Any exception is raised to the calling page
    ''' routine's Try.
    ''' </summary>
    Private Sub imprimeCabezaPie(Optional ByVal bCabeza As Boolean = True, _
                                 Optional ByVal bPie As Boolean = True)
        ' Resources are looked up in this library's own assembly by their manifest names, which
        ' carry the "funPibe." prefix; an unmatched name yields no stream and Image.FromStream
        ' then throws.
        Dim miAssem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        ' Pie
        If bPie Then
            Clipboard.Clear()
            Dim miStream As System.IO.Stream = miAssem.GetManifestResourceStream("funPibe." & "EscudoAljibe2.bmp")
            Dim miImagen As Image = Image.FromStream(miStream)
            Clipboard.SetData(DataFormats.Bitmap, miImagen)

            ' Pasting as wdPasteBitmap with wdInLine places the image as an inline picture at the
            ' selection rather than as a floating shape.
            oWord.Selection.PasteSpecial(, , Microsoft.Office.Interop.Word.WdOLEPlacement.wdInLine, , Microsoft.Office.Interop.Word.WdPasteDataType.wdPasteBitmap)
            ' The clipboard lets go of the pasted image before it is disposed.
            Clipboard.Clear()
            miImagen.Dispose()
            miStream.Dispose()
        End If

        ' Cabeza
        If bCabeza Then
            ' The marker text is still in the document, because the page routines moved away from
            ' it without deleting it, so this search finds the header's spot again.
            BuscaPalabra("%%Inicio%%")
            Clipboard.Clear()
            Dim miStream2 As System.IO.Stream = miAssem.GetManifestResourceStream("funPibe." & "EscudoCicloHidrico2.PNG")
            Dim miImagen2 As Image = Image.FromStream(miStream2)
            Clipboard.SetData(DataFormats.Bitmap, miImagen2)

            oWord.Selection.PasteSpecial(, , Microsoft.Office.Interop.Word.WdOLEPlacement.wdInLine, , Microsoft.Office.Interop.Word.WdPasteDataType.wdPasteBitmap)
            ' The clipboard lets go of the pasted image before it is disposed.
            Clipboard.Clear()
            miImagen2.Dispose()
            miStream2.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Fills the test-data template: well identity and location, test dates and equipment, the
    ''' pumping regime (cyclic monthly hours or up to 12 pumping intervals), the interpretation
    ''' parameters for the chosen method and barrier layout, up to 12 extra pumping points and up to
    ''' 5 strata, then header and footer. An error while filling is shown in a message box and the
    ''' partly filled document is still displayed.
    ''' </summary>
    Public Sub imprimePagina1(ByVal oDirDatos As funGene.clsArchivo, _
                              ByVal eseEnsayo As clsEnsayoBombeo, _
                              ByVal esaInterpreta As clsInterpreta)
        Dim i As Integer
        Dim eseEstrato As clsAcuiEstra
        Dim esVDatos As funGene.funDeclara.vDatos
        Dim esePunto As clsPuntoObserva
        Dim sArg As String
        Dim oEstadoRaton As System.Windows.Forms.Cursor
        Dim objDoc As Microsoft.Office.Interop.Word.Document
        Dim esCon As funGene.clsConexBD
        Dim sPlantilla As String

        esCon = eseEnsayo.Conexion
        esePunto = eseEnsayo.PozoBombeo
        oEstadoRaton = Cursor.Current
        ' The previous cursor is restored at the end; both Try blocks below catch their
        ' exceptions, so a failure while filling still reaches that restore.
        Cursor.Current = Cursors.WaitCursor

        Try
            ' GetObject with no path attaches to a running Word; it throws when none is running,
            ' and the Catch then starts a new instance.
            oWord =
                CType(GetObject(, "Word.Application"),
                      Microsoft.Office.Interop.Word.Application)
        Catch ex As Exception
            oWord = CType(CreateObject("Word.Application"),
                          Microsoft.Office.Interop.Word.Application)
        End Try

        objDoc = Nothing

        Select Case funGene.funDeclara.IdiomaDeLaLibreria
            Case "en-US"
                sPlantilla = String.Concat(sPlanti1, "_eng.dot")
            Case Else
                sPlantilla = String.Concat(sPlanti1, ".dot")
        End Select

        Try
            ' PathBarra is joined to the template name with no separator added, so it must already
            ' end with one for the path to resolve.
            objDoc =
                oWord.Documents.Add(oDirDatos.PathBarra & sPlantilla)
            ' Everything below uses relative cell moves from this marker: in EscribeTexto("dcha",
            ' n, text), n is the number of cells to step right before typing, so these offsets are
            ' tied to the template's table layout and must change with it.
            If (BuscaPalabra("%%Inicio%%")) Then

                ' Hoja is typed 21 cells right of the marker and each following value the given
                ' count of cells after the previous one; province and municipality names are
                ' looked up through the test's database connection.
                EscribeTexto("dcha", 21, esePunto.Hoja)
                EscribeTexto("dcha", 1, esePunto.Octante)
                EscribeTexto("dcha", 1, esePunto.Punto)
                EscribeTexto("dcha", 2, esePunto.Nombre)
                EscribeTexto("dcha", 5, funHidro.funInventario.buscaNombreProv(esCon, esePunto.Provincia))
                EscribeTexto("dcha", 3, funHidro.funInventario.buscaNombreMuni(esCon, esePunto.Provincia, esePunto.Municipio))

                EscribeTexto("dcha", 15, eseEnsayo.Nombre)
                EscribeTexto("dcha", 4, Format(eseEnsayo.FechaInicio, "dd/MM/yyyy HH:mm"))
                EscribeTexto("dcha", 4, Format(eseEnsayo.FechaFin, "dd/MM/yyyy HH:mm"))
                EscribeTexto("dcha", 8, eseEnsayo.sPaga)
                EscribeTexto("dcha", 2, eseEnsayo.sRealiza)
                EscribeTexto("dcha", 7, eseEnsayo.sControla)
                EscribeTexto("dcha", 14, eseEnsayo.sGrupo)
                EscribeTexto("dcha", 2, eseEnsayo.nGrupo)
                EscribeTexto("dcha", 5, eseEnsayo.nDiam)
                EscribeTexto("dcha", 14, eseEnsayo.sBomba)
                EscribeTexto("dcha", 2, eseEnsayo.nBomba)
                EscribeTexto("dcha", 5, eseEnsayo.nAspira)
                ' Skips 7 cells to the observations cell; PasaCadenaLarga types the multi-line
                ' text there with paragraph breaks, which stay inside the cell, so the 5-cell move
                ' that follows still starts from that cell.
                oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 7, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                PasaCadenaLarga(eseEnsayo.sObserva, "", 255)
                EscribeTexto("dcha", 5, eseEnsayo.sProye)

                ' The two branches end at different cells; that does not matter because each later
                ' section first relocates the cursor with a placeholder search.
                If eseEnsayo.bCICLO Then
                    EscribeTexto("dcha", 9, funDeclara.APLI_PIBE_ITEM_CICLICO)
                    EscribeTexto("dcha", 31, funGene.funCadenas.fFormatoLimitado(eseEnsayo.numAgnus, 5, True))
                    EscribeTexto("dcha", 17, funGene.funCadenas.fFormatoLimitado(eseEnsayo.caudalCiclico, 5, True))
                    oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 3, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    ' aHoraMes is read at indices 1 through 12, one per month cell, each one cell
                    ' to the right of the last.
                    For i = 1 To 12
                        EscribeTexto("dcha", 1, funGene.funCadenas.fFormatoLimitado(eseEnsayo.aHoraMes(i), 5, True))
                    Next i

                Else
                    EscribeTexto("dcha", 9, funDeclara.APLI_PIBE_ITEM_NOCICLICO)
                End If

                ' Trim turns i into text, so rows are marked %%1%% to %%12%%. Each found marker is
                ' cut, and only non-cyclic tests with an interval at that position get values, so
                ' extra rows and every row of a cyclic test stay empty. Row i takes aBombeo item
                ' i-1.
                For i = 1 To 12
                    If BuscaPalabra("%%" & Trim(i) & "%%") Then
                        oWord.Selection.Cut()
                        If Not eseEnsayo.bCICLO And i <= eseEnsayo.aBombeo.Count Then
                            esVDatos = eseEnsayo.aBombeo.Item(i - 1)
                            EscribeTexto("dcha", 0, funGene.funCadenas.fFormatoLimitado(esVDatos.nDesde, 5, True))
                            ' An interval without an end still moves one cell so its value lands
                            ' in its own column; a missing value writes nothing, which is harmless
                            ' because the next row starts from a fresh search.
                            If esVDatos.nHasta.HasValue Then EscribeTexto("dcha", 1, funGene.funCadenas.fFormatoLimitado(esVDatos.nHasta, 5, True)) Else oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 1, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                            If esVDatos.nDatoS.HasValue Then EscribeTexto("dcha", 1, funGene.funCadenas.fFormatoLimitado(esVDatos.nDatoS, 5, True))
                        End If

                    End If
                Next i

                ' In each option block below, the skip path moves as many cells as the fill path
                ' (Neuman types at 0 and 2 cells while other methods move 2), so every later fixed
                ' move lands on the same column whichever options are set.
                If BuscaPalabra("%%ensayo%%") Then

                    If esaInterpreta.PuntoObserva.SoyPozoBombeo Then
                        sArg = funDeclara.APLI_PIBE_AVISO212
                    Else
                        sArg = funDeclara.APLI_PIBE_AVISO213
                    End If

                    EscribeTexto("dcha", 0, sArg)
                    EscribeTexto("dcha", 18, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nTT, 4, True))

                    ' Pumping-well and observation-point rows both advance 2+9+1+1 = 13 cells; the
                    ' well shows nREF and its radius, the observation point a blank cell and its
                    ' distance to the well.
                    If esaInterpreta.PuntoObserva.SoyPozoBombeo Then
                        EscribeTexto("dcha", 2, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nREF, 4, True))
                        EscribeTexto("dcha", 9, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nSS, 5, True))
                        EscribeTexto("dcha", 1, "Rad. Pozo (m)")
                        EscribeTexto("dcha", 1, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nRp, 2, True))
                    Else
                        EscribeTexto("dcha", 2, "")
                        EscribeTexto("dcha", 9, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nSS, 5, True))
                        EscribeTexto("dcha", 1, "Dist. Pozo (m)")
                        EscribeTexto("dcha", 1, funGene.funCadenas.fFormatoLimitado(esaInterpreta.PuntoObserva.Distancia, 1, True))
                    End If

                    oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 17, Microsoft.Office.Interop.Word.WdMovementType.wdMove)

                    ' Each method-specific value sits at a fixed offset; the fixed moves between
                    ' blocks step over the cells that separate one value block from the next.
                    If esaInterpreta.MODO = funDeclara.metodo_interpreta.Hantush Then
                        EscribeTexto("dcha", 0, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nBH, 5, True))
                    End If

                    oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 20, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    If esaInterpreta.MODO = funDeclara.metodo_interpreta.Neuman Then
                        EscribeTexto("dcha", 0, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nINSIG, 5, True))
                        EscribeTexto("dcha", 2, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nBETA, 5, True))
                    Else
                        oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 2, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    End If

                    oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 11, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    ' nBB and nNN are written only when the interpreted point is the pumping well
                    ' and bPECA is set.
                    If esaInterpreta.PuntoObserva.SoyPozoBombeo And esaInterpreta.bPECA Then
                        EscribeTexto("dcha", 0, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nBB, 5, True))
                        EscribeTexto("dcha", 2, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nNN, 4, True))
                    Else
                        oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 2, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    End If

                    oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 11, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    ' nH0 is written when bDUPUIT is set and the method is anything but Hantush.
                    If esaInterpreta.bDUPUIT And Not esaInterpreta.MODO = funDeclara.metodo_interpreta.Hantush Then
                        EscribeTexto("dcha", 0, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nH0, 2, True))
                    End If

                    oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 16, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    If esaInterpreta.PuntoObserva.SoyPozoBombeo And esaInterpreta.bALMA Then
                        EscribeTexto("dcha", 0, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nVCAP, 2, True))
                    End If

                    oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 29, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    ' nBARRA selects one barrier block (tested in the order 5, 1, 2, 3, 4); every
                    ' other block is stepped over with a move of the same width as its filled
                    ' form.
                    If esaInterpreta.nBARRA = 5 Then
                        EscribeTexto("dcha", 0, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nR2, 3, True))
                        EscribeTexto("dcha", 1, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nT2, 4, True))
                    Else
                        oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 1, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    End If

                    oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 10, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    If esaInterpreta.nBARRA = 1 Then
                        If esaInterpreta.bSITBAR1 Then sArg = "I" Else sArg = "R"
                        EscribeTexto("dcha", 0, sArg)
                        EscribeTexto("dcha", 2, funGene.funCadenas.fFormatoLimitado(esaInterpreta.nR2, 3, True))
                    Else
                        oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 2, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    End If

                    oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 24, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    If esaInterpreta.nBARRA = 2 Then
                        If esaInterpreta.bSITBAR1 Then sArg = "I" Else sArg = "R"
                        EscribeTexto("dcha", 0, sArg)
                        ' Coordinates go through Math.Round, which rounds halves to the even
                        ' integer: 1234.5 prints as 1234 and 1235.5 as 1236.
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.XX11)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.YY11)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.XX21)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.YY21)))
                        If esaInterpreta.bSITBAR2 Then sArg = "I" Else sArg = "R"
                        EscribeTexto("dcha", 10, sArg)
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.XX12)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.YY12)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.XX22)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.YY22)))
                    Else
                        oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 18, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    End If

                    oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 10, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    If esaInterpreta.nBARRA = 3 Then
                        If esaInterpreta.bSITBAR1 Then sArg = "I" Else sArg = "R"
                        ' With three barriers the flags are joined by hyphens, e.g. bSITBAR1 true,
                        ' bSITBAR2 false, bSITBAR3 true gives "I-R-I"; the four-barrier block
                        ' below concatenates without hyphens, giving e.g. "IRRI".
                        If esaInterpreta.bSITBAR2 Then sArg = sArg & "-I" Else sArg = sArg & "-R"
                        If esaInterpreta.bSITBAR3 Then sArg = sArg & "-I" Else sArg = sArg & "-R"
                        EscribeTexto("dcha", 0, sArg)
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.XX11)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.YY11)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.XX21)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.YY21)))
                    Else
                        oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 4, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    End If

                    oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 11, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    If esaInterpreta.nBARRA = 4 Then
                        If esaInterpreta.bSITBAR1 Then sArg = "I" Else sArg = "R"
                        If esaInterpreta.bSITBAR2 Then sArg = sArg & "I" Else sArg = sArg & "R"
                        If esaInterpreta.bSITBAR3 Then sArg = sArg & "I" Else sArg = sArg & "R"
                        If esaInterpreta.bSITBAR4 Then sArg = sArg & "I" Else sArg = sArg & "R"
                        EscribeTexto("dcha", 0, sArg)
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.XX11)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.YY11)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.XX21)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.YY21)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.XX31)))
                        EscribeTexto("dcha", 1, CStr(Math.Round(esaInterpreta.YY31)))
                    Else
                        oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 6, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                    End If
                End If

                ' Point rows use markers %1%%% to %12%%% and strata rows %%%1% to %%%5%, so the
                ' three row families differ in where the percent signs sit. esePunto is reused
                ' here for each extra point, its pumping-well value no longer being needed.
                For i = 1 To 12
                    If BuscaPalabra("%" & Trim(i) & "%%%") Then
                        oWord.Selection.Cut()
                        ' Points are filled only when bCAMPO is set and a point exists at that
                        ' position; otherwise the cut leaves the row blank.
                        If esaInterpreta.bCAMPO And i <= eseEnsayo.misPuntos.Count Then
                            esePunto = eseEnsayo.misPuntos.Item(i - 1)
                            EscribeTexto("dcha", 0, funGene.funCadenas.fFormatoLimitado(esePunto.X_UTM, 5, True))
                            EscribeTexto("dcha", 1, funGene.funCadenas.fFormatoLimitado(esePunto.Y_UTM, 5, True))
                            EscribeTexto("dcha", 1, funGene.funCadenas.fFormatoLimitado(esePunto.Caudal, 5, True))
                            EscribeTexto("dcha", 1, funGene.funCadenas.fFormatoLimitado(esePunto.InicioBombeo, 5, True))
                        End If
                    End If
                Next i

                For i = 1 To 5
                    If BuscaPalabra("%%%" & Trim(i) & "%") Then
                        oWord.Selection.Cut()
                        If esaInterpreta.bESTRA And i <= eseEnsayo.misEstratos.Count Then
                            eseEstrato = eseEnsayo.misEstratos.Item(i - 1)
                            EscribeTexto("dcha", 0, funGene.funCadenas.fFormatoLimitado(eseEstrato.Transmisividad, 5, True))
                            EscribeTexto("dcha", 1, funGene.funCadenas.fFormatoLimitado(eseEstrato.CoefAlmacena, 5, True))
                            EscribeTexto("dcha", 1, funGene.funCadenas.fFormatoLimitado(eseEstrato.ProfMuro, 5, True))
                        Else
                            ' A skipped stratum still moves 2 cells, matching the 0+1+1 moves of a
                            ' filled one.
                            oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 2, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                        End If
                    End If
                Next i

                ' This final 41-cell move places the cursor where imprimeCabezaPie pastes the
                ' footer image.
                oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 41, Microsoft.Office.Interop.Word.WdMovementType.wdMove)

                ' Poner la cabecera y el pie
                imprimeCabezaPie()

            End If


        Catch e As Exception
            ' Filling stops at the first error; the message is shown and execution falls through
            ' to display whatever was written.
            MsgBox(e.Message, MsgBoxStyle.Exclamation)
        End Try
        ' Kept in its own Try: if Documents.Add failed, objDoc is still Nothing and Activate
        ' throws, which is swallowed here so the cursor is still restored. Otherwise the document
        ' is activated, the selection sent to the first heading and Word made visible.
        Try
            objDoc.Activate()
            oWord.Selection.GoTo(Microsoft.Office.Interop.Word.WdGoToItem.wdGoToHeading, Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToFirst)
            oWord.Visible = True

        Catch ex As Exception
        End Try

        Cursor.Current = oEstadoRaton

    End Sub

    ''' <summary>
    ''' Builds the drawing sheet: a title line, then two images in separate cells, each pasted as an
    ''' inline bitmap or, when the image is Nothing, replaced by cutting its placeholder. The images
    ''' are only placed on the clipboard, not disposed, so the caller keeps ownership of them.
    ''' </summary>
    Public Sub imprimePagina2(ByVal oDirDatos As funGene.clsArchivo, _
                              ByVal eseEnsayo As clsEnsayoBombeo, _
                              ByVal esaInterpreta As clsInterpreta, _
                              ByVal miImagen_1 As Image, ByVal miImagen_2 As Image)
        Dim esePunto As clsPuntoObserva
        Dim sPlantilla As String
        Dim oEstadoRaton As System.Windows.Forms.Cursor
        Dim objDoc As Microsoft.Office.Interop.Word.Document

        esePunto = eseEnsayo.PozoBombeo
        oEstadoRaton = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Try
            oWord =
                CType(GetObject(, "Word.Application"),
                      Microsoft.Office.Interop.Word.Application)
        Catch ex As Exception
            oWord = CType(CreateObject("Word.Application"),
                          Microsoft.Office.Interop.Word.Application)
        End Try

        objDoc = Nothing

        Select Case funGene.funDeclara.IdiomaDeLaLibreria
            Case "en-US"
                sPlantilla = String.Concat(sPlanti2, "_eng.dot")
            Case Else
                sPlantilla = String.Concat(sPlanti2, ".dot")
        End Select

        Try
            objDoc =
                oWord.Documents.Add(oDirDatos.PathBarra & sPlantilla)
            If (BuscaPalabra("%%Inicio%%")) Then

                ' The title joins Hoja, Octante and Punto with hyphens and adds a tab before the
                ' test name, e.g. "0123-4-0005", a tab, then the name.
                EscribeTexto("dcha", 4, esePunto.Hoja & "-" & esePunto.Octante & "-" & esePunto.Punto & vbTab & eseEnsayo.Nombre)
                oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 5, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                ' The row holding the first image is made 400 points high and vertically centred
                ' so the pasted bitmap fits; the row of the next cell is then shrunk to 10 points.
                oWord.Selection.SelectRow()
                oWord.Selection.Cells.Height = 400
                oWord.Selection.Cells.VerticalAlignment = Microsoft.Office.Interop.Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter

                ' The search selects the marker, so a missing image is handled by cutting the
                ' marker text itself.
                BuscaPalabra("%%Ima_1%%")
                If Not miImagen_1 Is Nothing Then
                    Clipboard.Clear()
                    Clipboard.SetData(DataFormats.Bitmap, miImagen_1)

                    oWord.Selection.PasteSpecial(, , Microsoft.Office.Interop.Word.WdOLEPlacement.wdInLine, , Microsoft.Office.Interop.Word.WdPasteDataType.wdPasteBitmap)
                Else
                    oWord.Selection.Cut()
                End If

                oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 1, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                oWord.Selection.Cells.Height = 10

                BuscaPalabra("%%Ima_2%%")
                If Not miImagen_2 Is Nothing Then
                    Clipboard.Clear()
                    Clipboard.SetData(DataFormats.Bitmap, miImagen_2)

                    oWord.Selection.PasteSpecial(, , Microsoft.Office.Interop.Word.WdOLEPlacement.wdInLine, , Microsoft.Office.Interop.Word.WdPasteDataType.wdPasteBitmap)
                Else
                    oWord.Selection.Cut()
                End If
                oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 1, Microsoft.Office.Interop.Word.WdMovementType.wdMove)

                ' Poner la cabecera y el pie
                imprimeCabezaPie()
            End If

        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Exclamation)
        End Try

        ' As on the data sheet, kept separate so a failed document creation cannot skip restoring
        ' the cursor.
        Try
            objDoc.Activate()
            oWord.Selection.GoTo(Microsoft.Office.Interop.Word.WdGoToItem.wdGoToHeading, Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToFirst)
            oWord.Visible = True

        Catch ex As Exception
        End Try

        Cursor.Current = oEstadoRaton

    End Sub

    ''' <summary>
    ''' Builds the measurement sheet: one inserted table row per reading, listing date, time,
    ''' elapsed minutes, level, drawdown, the value of the pumping interval in force and the
    ''' reading's remark. Date and time cells are printed only when they change, every nLapso rows,
    ''' on the last row, or on every row when bTodos is set.
    ''' </summary>
    Public Sub imprimePagina3(ByVal oDirDatos As funGene.clsArchivo, _
                                  ByVal eseEnsayo As clsEnsayoBombeo, _
                                  ByVal esaInterpreta As clsInterpreta, _
                                  ByVal nLapso As Integer, _
                                  ByVal bTodos As Boolean)
        Dim nArg As Object
        Dim az As funDeclara.oMedida
        Dim bOK As Boolean
        Dim esePunto_Bombeo As clsPuntoObserva
        Dim esePunto_Observa As clsPuntoObserva
        Dim dHoraMedidaAnt As DateTime
        Dim dHoraMedidaAhr As DateTime
        Dim z As Integer
        Dim p As Integer
        Dim nCau As Single
        Dim nNX As Single, nNN As Single
        Dim nQ As Single, nS As Single, sObserva As String
        Dim oEstadoRaton As System.Windows.Forms.Cursor
        Dim objDoc As Microsoft.Office.Interop.Word.Document
        Dim sPlantilla As String

        esePunto_Bombeo = eseEnsayo.PozoBombeo
        esePunto_Observa = esaInterpreta.PuntoObserva
        p = 0
        oEstadoRaton = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Try
            oWord =
                CType(GetObject(, "Word.Application"),
                      Microsoft.Office.Interop.Word.Application)
        Catch ex As Exception
            oWord = CType(CreateObject("Word.Application"),
                          Microsoft.Office.Interop.Word.Application)
        End Try

        objDoc = Nothing

        Select Case funGene.funDeclara.IdiomaDeLaLibreria
            Case "en-US"
                sPlantilla = String.Concat(sPlanti3, "_eng.dot")
            Case Else
                sPlantilla = String.Concat(sPlanti3, ".dot")
        End Select

        Try
            objDoc =
                oWord.Documents.Add(oDirDatos.PathBarra & sPlantilla)

            If (BuscaPalabra("%%Inicio%%")) Then

                EscribeTexto("dcha", 4, esePunto_Bombeo.Hoja & "-" & esePunto_Bombeo.Octante & "-" & esePunto_Bombeo.Punto & vbTab & eseEnsayo.Nombre)
                oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, 13, Microsoft.Office.Interop.Word.WdMovementType.wdMove)

                ' Mirar si tiene medidas
                Dim ArrayM As ArrayList
                ' Readings are copied from the interpreted point, or taken from
                ' funPibe.medidasPorDefecto when it has none; the list goes through preparaMatriz
                ' before the rows are counted, so the table size follows the list as it stands
                ' after that call.
                If esePunto_Observa.LasMedidas.Count > 0 Then
                    ArrayM = New ArrayList
                    For Each az In esePunto_Observa.LasMedidas
                        ArrayM.Add(az)
                    Next az
                Else
                    ArrayM = funPibe.medidasPorDefecto()
                End If

                ' Formatear 
                preparaMatriz(eseEnsayo, ArrayM)

                nArg = ArrayM.Count
                If nArg > 0 Then
                    ' InsertRows adds one table row per reading at the selection.
                    oWord.Selection.InsertRows(nArg)
                Else
                    oWord.Selection.SelectRow()
                End If

                ' Sentinel previous time. Only its Day and Hour parts are compared below, so the
                ' first row gets its date unless the first reading falls on the 1st of a month,
                ' and its time unless it falls in hour 0; otherwise the counters or the last-row
                ' rule decide.
                dHoraMedidaAnt = #1/1/1900#

                Dim nPas As Integer, nAntPas As Integer
                nPas = 0
                nAntPas = 0

                Dim oMedidaIni As funDeclara.oMedida = CType(ArrayM.Item(0), funDeclara.oMedida)
                ' The first reading's level is the baseline for drawdown. A level of 12.345
                ' against a first level of 10.000 is listed with a drawdown of 2.345. A first
                ' reading with no level counts as 0, as in the measurement sheet.
                nNX = oMedidaIni.Nivel.GetValueOrDefault()
                ' p indexes aBombeo, which must hold at least one interval: nHasta is the
                ' interval's end minute, an open end becoming Single.MaxValue, and nDatoS is the
                ' value printed beside each reading, 0 when missing.
                nQ = CType(eseEnsayo.aBombeo.Item(p), funGene.funDeclara.vDatos).nDesde
                nCau = CType(eseEnsayo.aBombeo.Item(p), funGene.funDeclara.vDatos).nHasta.GetValueOrDefault(Single.MaxValue)
                nS = CType(eseEnsayo.aBombeo.Item(p), funGene.funDeclara.vDatos).nDatoS.GetValueOrDefault()

                For z = 0 To ArrayM.Count - 1

                    Dim oMedida As funDeclara.oMedida = CType(ArrayM.Item(z), funDeclara.oMedida)
                    ' A reading's clock time is the test start plus its elapsed minutes, e.g. a
                    ' start at 08:00 and Minu 90 give 09:30.
                    dHoraMedidaAhr = eseEnsayo.FechaInicio.AddMinutes(oMedida.Minu)

                    ' El lapso o los intervalos de bombeo
                    Do While oMedida.Minu > nCau
                        p += 1
                        If p <= eseEnsayo.aBombeo.Count - 1 Then
                            nQ = CType(eseEnsayo.aBombeo.Item(p), funGene.funDeclara.vDatos).nDesde
                            nCau = CType(eseEnsayo.aBombeo.Item(p), funGene.funDeclara.vDatos).nHasta.GetValueOrDefault(Single.MaxValue)
                            nS = CType(eseEnsayo.aBombeo.Item(p), funGene.funDeclara.vDatos).nDatoS.GetValueOrDefault()
                        Else
                            nS = 0
                            Exit Do
                        End If
                    Loop

                    bOK = (oMedida.Nivel.HasValue)
                    '----------------------------------------------------------------------
                    '¿El siguiente?
                    '----------------------------------------------------------------------
                    If bTodos OrElse (nAntPas >= nLapso OrElse dHoraMedidaAnt.Day <> dHoraMedidaAhr.Day OrElse z = ArrayM.Count - 1) Then
                        sObserva = Format(dHoraMedidaAhr, "dd/MM/yy")
                        nAntPas = 0
                    Else
                        sObserva = ""
                    End If
                    ' Each EscribeTexto steps one cell right before typing, so a row's seven
                    ' values fill seven consecutive cells; an empty string is typed as a single
                    ' space.
                    EscribeTexto("dcha", 1, sObserva)

                    If bTodos OrElse nPas >= nLapso OrElse dHoraMedidaAnt.Hour <> dHoraMedidaAhr.Hour OrElse z = ArrayM.Count - 1 Then
                        sObserva = Format(dHoraMedidaAhr, "HH:mm")
                        nPas = 0
                    Else
                        sObserva = ""
                    End If
                    EscribeTexto("dcha", 1, sObserva)

                    EscribeTexto("dcha", 1, funGene.funCadenas.CambiaComita2(oMedida.Minu))
                    If bOK Then
                        ' nNN first holds the level and is then reused for the drawdown.
                        nNN = oMedida.Nivel
                        EscribeTexto("dcha", 1, funGene.funCadenas.CambiaComita2(nNN.ToString))
                        nNN = CSng(Math.Round(nNN - nNX, 3))
                        EscribeTexto("dcha", 1, funGene.funCadenas.CambiaComita2(nNN.ToString))
                    Else
                        ' A reading without a level leaves both level and drawdown cells blank but
                        ' still steps over them, keeping the columns aligned.
                        EscribeTexto("dcha", 1, "")
                        EscribeTexto("dcha", 1, "")
                    End If
                    EscribeTexto("dcha", 1, funGene.funCadenas.CambiaComita2(nS.ToString))
                    EscribeTexto("dcha", 1, oMedida.Observa)
                    ' The current time becomes the reference for the next row's day and hour
                    ' comparisons.
                    dHoraMedidaAnt = dHoraMedidaAhr
                    nAntPas += 1
                    nPas += 1
                Next z

                ' Only the header is pasted on this sheet; the footer is skipped.
                imprimeCabezaPie(True, False)

            End If

        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Exclamation)
        End Try

        Try
            ' Kept in its own Try so a missing document cannot skip restoring the cursor.
            objDoc.Activate()
            oWord.Selection.GoTo(Microsoft.Office.Interop.Word.WdGoToItem.wdGoToHeading, Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToFirst)
            oWord.Visible = True
        Catch ex As Exception

        End Try

        Cursor.Current = oEstadoRaton

    End Sub

    ''' <summary>
    ''' Searches forward for sArg1 as a whole word, ignoring case and wrapping to the document
    ''' start, so a marker is found wherever the cursor is. On success the match becomes the
    ''' selection, which callers then cut or move away from; the result is False when the text is
    ''' absent.
    ''' </summary>
    Private Function BuscaPalabra(ByVal sArg1 As Object) As Boolean
        With oWord.Selection.Find
            .Forward = True
            .ClearFormatting()
            .MatchWholeWord = True
            .MatchCase = False
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
        End With
        BuscaPalabra = oWord.Selection.Find.Execute(sArg1)
    End Function

    ''' <summary>
    ''' Steps nNum cells right when nNum is positive and sDir is "dcha", then types the text; with
    ''' nNum 0, or any other sDir, it types at the current selection. nNum is an Object converted
    ''' with CInt, so a non-numeric value throws.
    ''' </summary>
    Private Sub EscribeTexto(ByVal sDir As String, ByVal nNum As Object, ByVal sTexto As String)
        If CInt(nNum) > 0 Then
            If sDir = "dcha" Then _
                oWord.Selection.MoveRight(Microsoft.Office.Interop.Word.WdUnits.wdCell, nNum, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
        End If

        InsertaPalabra(sTexto)
    End Sub

    Private Sub InsertaPalabra(ByVal sArg1 As String)
        ' An empty value is typed as one space, so TypeText always receives text.
        If sArg1.Length = 0 Then sArg1 = " "
        oWord.Selection.TypeText(sArg1)
    End Sub

    ''' <summary>
    ''' Types sArg1 at the selection as paragraphs: it splits on CR LF, passes each line to
    ''' CortaCadena with width nTrozo, types the resulting pieces, then ends the line with a
    ''' paragraph mark. When sArg2 is not empty, that marker is first searched and cut so the text
    ''' takes its place.
    ''' </summary>
    Private Sub PasaCadenaLarga(ByVal sArg1 As String, ByVal sArg2 As String, Optional ByVal nTrozo As Integer = 150)
        Dim nPos As Integer, sTexto As String
        Dim nPtr As Integer, nCnt As String, nCnt2 As Integer

        If Len(sArg2) > 0 Then
            BuscaPalabra(sArg2)
            oWord.Selection.Cut()
        End If
        Do While Len(sArg1) > 0
            nPos = InStr(sArg1, vbCrLf)
            If nPos = 0 Then nPos = Len(sArg1) + 1
            '--------------------------------------------------------------------
            sTexto = funGene.funCadenas.CortaCadena(Mid(sArg1, 1, nPos - 1), nTrozo, nTrozo)
            nPtr = 0
            Do While True
                nCnt2 = InStr(sTexto, vbCr)
                If nCnt2 = 0 Then nCnt2 = nTrozo + 2
                nCnt = Mid(sTexto, 1, nCnt2 - 1)
                If Len(nCnt) > 0 Then
                    InsertaPalabra(nCnt)
                    If nCnt2 <> nTrozo + 2 Then
                        sTexto = Mid(sTexto, nCnt2 + 1)
                        nPtr = nPtr + 1
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop
            InsertaPalabra(vbCr)
            ' When the line ended within the last two characters, with no CR LF left or CR LF at
            ' the very end, the whole text counts as consumed.
            If nPos > Len(sArg1) - 2 Then
                sArg1 = ""
            End If
            ' Skips the CR LF and any following control characters, turning each extra CR into an
            ' empty paragraph. For "ab" CR LF CR LF "cd" it types "ab" and a break, sees CR and
            ' types a second break, sets nPos to 0 so the next pass drops one character (the LF),
            ' and resumes at "cd".
            Do While Len(sArg1) > 0
                sArg1 = Mid(sArg1, nPos + 2)
                If Asc(Left(sArg1, 1)) >= 32 Then
                    Exit Do
                End If
                '----------------------------------------------------------------------
                If Asc(Left(sArg1, 1)) = 13 Then InsertaPalabra(vbCr)
                If Len(sArg1) = 1 Then sArg1 = ""
                nPos = 0
            Loop
        Loop
    End Sub
#End Region

End Module
