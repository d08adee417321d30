' Fills Word templates with a slug test's well data, readings and interpretation through Office
' Interop, driving one shared Word selection. Each public print method starts its own Word
' instance in the field oWord and adds a document from a language-dependent .dot template in the
' data folder. It then alternates two helpers: BuscaPalabra jumps to a %%...%% placeholder, and
' EscribeTexto moves a given number of table cells right and types a value. Because every write is
' a relative cell move, the counts must match the template's table layout and the order of writes
' is fixed. Images go through the system clipboard and PasteSpecial, so the clipboard's previous
' content is replaced; imprimeFicha leaves Word visible, while imprimePagina1 and imprimePagina2
' save the document.
Imports Microsoft.Office.Interop
Imports funGene.funCadenas
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene


Public Module funSalidas
    ''' <summary>
    ''' Shared by every helper below; each print method assigns a new Word instance here before any
    ''' helper runs, so the helpers act on the selection of the most recently opened instance.
    ''' </summary>
    Private oWord As Word.Application


    ''' <summary>
    ''' Base names of the .dot templates; an en-US library language appends _eng before the
    ''' extension, for example Datos del ensayo_eng.dot.
    ''' </summary>
    Private sPlanti1 As String = "Datos del ensayo"
    Private sPlanti2 As String = "Dibujo"
    Private sPlanti3 As String = "Estadillo"

    ''' <summary>
    ''' Builds the full single document: well and test header at %%Inicio%%, readings table at
    ''' %%Medidas%%, interpretation at %%Interpreta%%, and up to two images at %%Ima_1%% and
    ''' %%Ima_2%%, then shows Word. Any exception stops the filling without a message, leaving the
    ''' document as filled so far.
    ''' </summary>
    Public Sub imprimeFicha(nOpc As Byte, oDirDatos As clsArchivo, sNombreBD As String,
                            esaInterpreta As clsInterpretaSlug,
                            miImagen_1 As Image, miImagen_2 As Image)
        ' Missing.Value fills the optional COM arguments of Documents.Add and PasteSpecial so Word
        ' uses its defaults for them.
        Dim oOmision As Object = System.Reflection.Missing.Value
        Dim oMedida As funPibe.funDeclara.oMedida

        Dim miEnsayo As clsEnsayoSlug = esaInterpreta.MiEnsayo
        Dim bNivel As Boolean
        Dim miPozo As clsPozoEnsayo = miEnsayo.PozoEnsayo
        Dim nNive0 As Single = miEnsayo.NivelIni
        Dim nDeci As Integer
        Dim nMult As Integer
        Dim nLineas As Object
        Dim nNivel, nMinu As Single


        Dim miRaton As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' Minu is divided by 10 to the number of time decimals, clamped here to 0..5; with
        ' decimales_tiempo 2, nMult is 100 and a Minu of 1250 prints as 12.5, while a value of 7
        ' is clamped to 5, giving 100000.
        nDeci = fMax(0, fMin(miEnsayo.decimales_tiempo, 5))
        nMult = 10 ^ (nDeci)

        Try
            oWord = New Word.Application()
            Dim oDoc As Word.Document
            oDoc = New Word.Document()

            Dim sTemplate As String
            Select Case IdiomaDeLaLibreria
                Case "en-US"
                    sTemplate = sPlanti1 & "_eng.dot"
                Case Else
                    sTemplate = sPlanti1 & ".dot"
            End Select
            ' The template is taken from the folder given by oDirDatos with no existence check, so
            ' a missing file makes Documents.Add throw into the outer Catch.
            Dim oFileTemplate As Object = oDirDatos.PathBarra & sTemplate

            ' Add a new document.
            oDoc = oWord.Documents.Add(oFileTemplate, oOmision, oOmision, oOmision)

            'Cabecera Anagrafica del ensayo
            '--------------------------------
            BuscaPalabra("%%Inicio%%")
            ' Find leaves the placeholder selected; cutting it removes the marker text and leaves
            ' the cursor where the first cell move starts. The offsets below count cells from that
            ' point in the template's table, so adding or removing a template cell shifts every
            ' later value.
            oWord.Selection.Cut()
            EscribeTexto("dcha", 8, miPozo.Hoja)
            EscribeTexto("dcha", 1, miPozo.Octante)
            EscribeTexto("dcha", 1, miPozo.Punto)
            EscribeTexto("dcha", 2, miPozo.Nombre)
            EscribeTexto("dcha", 11, miPozo.X_UTM.ToString)
            EscribeTexto("dcha", 1, miPozo.Y_UTM.ToString)
            EscribeTexto("dcha", 2, miPozo.Cota.ToString)
            EscribeTexto("dcha", 2, miPozo.Paraje)
            ' Province and municipality codes are turned into names by lookups in the database
            ' named by sNombreBD.
            EscribeTexto("dcha", 5, funHidro.funInventario.buscaNombreProv(sNombreBD, miPozo.Provincia))
            EscribeTexto("dcha", 2, funHidro.funInventario.buscaNombreMuni(sNombreBD, miPozo.Provincia, miPozo.Municipio))

            EscribeTexto("dcha", 15, miEnsayo.Nombre)
            EscribeTexto("dcha", 3, Format(miEnsayo.FechaInicio, "dd/MM/yyyy HH:mm"))
            EscribeTexto("dcha", 5, funDeclara.EnumToString(miEnsayo.TipoEnsayo))
            EscribeTexto("dcha", 3, miEnsayo.NivelIni.ToString)

            EscribeTexto("dcha", 6, miEnsayo.nIniTramo.ToString)
            EscribeTexto("dcha", 3, miEnsayo.nFinTramo.ToString)

            EscribeTexto("dcha", 6, miEnsayo.NUEMP.ToString)
            EscribeTexto("dcha", 3, miEnsayo.QQ.ToString)

            EscribeTexto("dcha", 8, miEnsayo.H.ToString)
            EscribeTexto("dcha", 3, miEnsayo.H0.ToString)

            EscribeTexto("dcha", 8, miEnsayo.RC.ToString)
            EscribeTexto("dcha", 3, miEnsayo.RW.ToString)

            EscribeTexto("dcha", 8, miEnsayo.LI.ToString)
            EscribeTexto("dcha", 3, miEnsayo.LW.ToString)

            ' Eleven cells on is the observations cell; PasaCadenaLarga types the test notes
            ' there, line by line, with 255 as the piece length.
            oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=11, Extend:=Word.WdMovementType.wdMove)
            PasaCadenaLarga(miEnsayo.sObserva, "", 255)

            BuscaPalabra("%%Medidas%%")
            oWord.Selection.Cut()
            ' The readings table starts one cell after the cut placeholder.
            oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=1, Extend:=Word.WdMovementType.wdMove)

            ' The row count comes from fMax of 10 and the number of readings, and the rows are
            ' inserted before the loop so each reading has cells to move into.
            nLineas = fMax(10, miEnsayo.LasMedidas.Count)
            If CInt(nLineas) > 0 Then
                'Corrección BUG Microsoft MSDN
                'http://support.microsoft.com/kb/218089/es
                oWord.Selection.InsertRows(nLineas)
            Else
                oWord.Selection.SelectRow()
            End If

            ' Only a variable-head test has readings (the panel offers them for it alone); a
            ' constant-head test holds just the time-0 row the panels index, which is not printed.
            For i As Integer = 0 To If(miEnsayo.TipoEnsayo = funDeclara.tipo_ensayo.NivelVar, miEnsayo.LasMedidas.Count, 0) - 1
                ' Each reading fills four cells in order: time, level, drawdown from the initial
                ' level, observation; a reading without a level leaves a space in both level
                ' cells, so the column order is kept.
                oMedida = miEnsayo.LasMedidas.Item(i)
                nMinu = oMedida.Minu / nMult

                bNivel = oMedida.Nivel.HasValue
                EscribeTexto("dcha", 1, CambiaComita2(nMinu.ToString))
                If bNivel Then
                    nNivel = CSng(oMedida.Nivel)
                    EscribeTexto("dcha", 1, CambiaComita2(nNivel.ToString))
                    ' Drawdown is the sign-reversed difference from the initial level, rounded to
                    ' 3 decimals: with NivelIni 10.0 and a level of 12.3456 it prints -2.346.
                    nNivel = -Math.Round(nNivel - nNive0, 3)
                    EscribeTexto("dcha", 1, CambiaComita2(nNivel.ToString))
                Else
                    EscribeTexto("dcha", 1, "")
                    EscribeTexto("dcha", 1, "")
                End If

                EscribeTexto("dcha", 1, oMedida.Observa)

            Next
            'Fin del cuadro de medidas

            'Cabecera de la interpretación
            '--------------------------------
            BuscaPalabra("%%Interpreta%%")
            ' The interpretation block has its own placeholder, so its position does not depend on
            ' how many reading rows were written above.
            oWord.Selection.Cut()
            EscribeTexto("dcha", 9, esaInterpreta.Nombre)
            EscribeTexto("dcha", 3, funDeclara.EnumToString(esaInterpreta.MODO))
            ' Cooper writes T and S and blanks the next two cells; every other method blanks two
            ' cells, writes K, skips two cells and types a label naming the extra value, LE for
            ' AltaConduc and BB otherwise. Both branches move 16 cells in total, so the later
            ' offsets start from the same cell.
            If esaInterpreta.MODO = funDeclara.metodo_interpreta.Cooper Then
                EscribeTexto("dcha", 5, fFormatoLimitado(esaInterpreta.nTT, 5))
                EscribeTexto("dcha", 3, fFormatoLimitado(esaInterpreta.nSS, 5))
                EscribeTexto("dcha", 5, "")
                EscribeTexto("dcha", 3, "")
            Else
                EscribeTexto("dcha", 5, "")
                EscribeTexto("dcha", 3, "")
                EscribeTexto("dcha", 5, fFormatoLimitado(esaInterpreta.nKK, 5))
                oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=2, Extend:=Word.WdMovementType.wdMove)
                If esaInterpreta.MODO = funDeclara.metodo_interpreta.AltaConduc Then
                    InsertaPalabra("Long. efectiva col.agua")
                    EscribeTexto("dcha", 1, fFormatoLimitado(esaInterpreta.LE, 5))
                Else
                    InsertaPalabra("Punto de corte en H/H0")
                    EscribeTexto("dcha", 1, fFormatoLimitado(esaInterpreta.BB, 5))
                End If

            End If

            ' Flags print as X or a blank space, one cell each, so every option keeps its place
            ' whether set or not.
            If esaInterpreta.bBouwer Then
                EscribeTexto("dcha", 6, "X")
            Else
                EscribeTexto("dcha", 6, "")
            End If

            EscribeTexto("dcha", 3, fFormatoLimitado(esaInterpreta.KHKV, 5))

            ' Chapuis is marked only for methods other than Cooper and AltaConduc, even when
            ' bChapuis is set.
            If esaInterpreta.bChapuis And Not esaInterpreta.MODO = metodo_interpreta.Cooper And Not esaInterpreta.MODO = metodo_interpreta.AltaConduc Then
                EscribeTexto("dcha", 5, "X")
            Else
                EscribeTexto("dcha", 5, "")
            End If

            ' Here FF is printed for Hvorslev only; imprimePagina1 prints it for every method
            ' other than Cooper and AltaConduc.
            If esaInterpreta.MODO = funDeclara.metodo_interpreta.Hvorslev Then
                EscribeTexto("dcha", 3, esaInterpreta.FF.ToString())
            Else
                EscribeTexto("dcha", 3, "")
            End If


            ' bPiel controls both its own mark and whether the nSigma cell is filled.
            If esaInterpreta.bPiel Then
                EscribeTexto("dcha", 5, "X")
            Else
                EscribeTexto("dcha", 5, "")
            End If
            If esaInterpreta.bPiel Then
                EscribeTexto("dcha", 3, esaInterpreta.nSigma.ToString())
            Else
                EscribeTexto("dcha", 3, "")
            End If


            ' Eight cells past the last value is the interpretation notes cell.
            oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=8, Extend:=Word.WdMovementType.wdMove)
            PasaCadenaLarga(esaInterpreta.sObserva, "", 255)

            'Imágenes
            '--------------------------------
            BuscaPalabra("%%Imagenes%%")
            oWord.Selection.Cut()
            ' Moves to the row holding the image placeholders and makes it 400 points high and
            ' vertically centred before the images are placed.
            oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=6, Extend:=Word.WdMovementType.wdMove)

            oWord.Selection.SelectRow()
            oWord.Selection.Cells.Height = 400
            oWord.Selection.Cells.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter

            ' Each image goes through the clipboard: it is cleared, loaded with the bitmap and
            ' pasted inline over the selected placeholder, which replaces the marker; with no
            ' image the marker is cut instead so no placeholder text remains.
            BuscaPalabra("%%Ima_1%%")
            If miImagen_1 IsNot Nothing Then
                Clipboard.Clear()
                Clipboard.SetData(DataFormats.Bitmap, miImagen_1)
                oWord.Selection.PasteSpecial(oOmision, oOmision, Word.WdOLEPlacement.wdInLine, oOmision, Word.WdPasteDataType.wdPasteBitmap, oOmision, oOmision)
            Else
                oWord.Selection.Cut()
            End If
            ' The cell three to the right is shrunk to 10 points before the second placeholder is
            ' searched.
            oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=3, Extend:=Word.WdMovementType.wdMove)
            oWord.Selection.Cells.Height = 10

            BuscaPalabra("%%Ima_2%%")
            If miImagen_2 IsNot Nothing Then
                Clipboard.Clear()
                Clipboard.SetData(DataFormats.Bitmap, miImagen_2)
                oWord.Selection.PasteSpecial(oOmision, oOmision, Word.WdOLEPlacement.wdInLine, oOmision, Word.WdPasteDataType.wdPasteBitmap, oOmision, oOmision)
            Else
                oWord.Selection.Cut()
            End If

            ' Showing Word is tried separately; if activating, jumping to the first heading or
            ' making Word visible fails, the document is saved instead, and a failing save is
            ' ignored.
            Try
                oDoc.Activate()
                oWord.Selection.GoTo(What:=Word.WdGoToItem.wdGoToHeading, Which:=Word.WdGoToDirection.wdGoToFirst)
                oWord.Visible = True
            Catch ex As Exception
                Try
                    oDoc.Save()
                Catch ex2 As Exception

                End Try
            End Try

        Catch ex As Exception

        End Try

        ' Restored after the outer Try, so the wait cursor is cleared also when an exception
        ' stopped the filling.
        Cursor.Current = miRaton
    End Sub

    ''' <summary>
    ''' Pastes an embedded footer bitmap wherever the selection currently is, then searches
    ''' %%Inicio%% and pastes an embedded header bitmap over it. The caller must place the selection
    ''' on the footer spot first, and the header needs the %%Inicio%% marker still in the document.
    ''' </summary>
    Private Sub imprimeCabezaPie(Optional bCabeza As Boolean = True, Optional bPie As Boolean = True)

        Dim oOmision As Object = System.Reflection.Missing.Value

        Dim miAsamblea As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim miImagenPiel, miImagenCabe As Image

        'Pie de página
        '----------------
        If bPie Then
            Clipboard.Clear()
            Dim miStream As System.IO.Stream

            ' GetManifestResourceStream returns Nothing for a name that is not embedded, and
            ' FromStream then fails, ending the calling method's Try.
            miStream = miAsamblea.GetManifestResourceStream("funSLUG.EscudoAljibe2.bmp")
            miImagenPiel = Bitmap.FromStream(miStream)
            Clipboard.SetData(DataFormats.Bitmap, miImagenPiel)

            oWord.Selection.PasteSpecial(oOmision, oOmision, Word.WdOLEPlacement.wdInLine, oOmision, Word.WdPasteDataType.wdPasteBitmap, oOmision, oOmision)
            ' The clipboard lets go of the pasted image before it is disposed.
            Clipboard.Clear()
            miImagenPiel.Dispose()
            miStream.Dispose()
        End If


        'Cabecera
        '--------------
        If bCabeza Then
            ' The wrapping search finds the marker even though the selection is far below it by
            ' now.
            BuscaPalabra("%%Inicio%%")
            Clipboard.Clear()
            Dim miStream As System.IO.Stream

            miStream = miAsamblea.GetManifestResourceStream("funSLUG.EscudoDalronia_790x836.jpg")
            miImagenCabe = Bitmap.FromStream(miStream)
            Clipboard.SetData(DataFormats.Bitmap, miImagenCabe)

            oWord.Selection.PasteSpecial(oOmision, oOmision, Word.WdOLEPlacement.wdInLine, oOmision, Word.WdPasteDataType.wdPasteBitmap, oOmision, oOmision)
            ' The clipboard lets go of the pasted image before it is disposed.
            Clipboard.Clear()
            miImagenCabe.Dispose()
            miStream.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Fills the same data template as imprimeFicha, adds header and footer images and saves
    ''' without showing Word. Unlike imprimeFicha, it keeps %%Inicio%%, reaches the readings table
    ''' by cell count rather than a marker, writes every reading whatever the test type, and prints
    ''' no skin-effect cells.
    ''' </summary>
    Public Sub imprimePagina1(oDirDatos As clsArchivo, sNombreBD As String,
                              esaInterpreta As clsInterpretaSlug)
        Dim oOmision As Object = System.Reflection.Missing.Value
        Dim oMedida As funPibe.funDeclara.oMedida

        Dim miEnsayo As clsEnsayoSlug = esaInterpreta.MiEnsayo
        Dim bNivel As Boolean
        Dim miPozo As clsPozoEnsayo = miEnsayo.PozoEnsayo
        Dim nNive0 As Single = miEnsayo.NivelIni
        Dim nDeci As Integer
        Dim nMult As Integer
        Dim nLineas As Object
        Dim nNivel, nMinu As Single

        Dim miRaton As Cursor = Cursor.Current

        nDeci = fMax(0, fMin(miEnsayo.decimales_tiempo, 5))
        nMult = 10 ^ (nDeci)

        Cursor.Current = Cursors.WaitCursor

        oWord = New Word.Application()
        Dim oDoc As Word.Document
        oDoc = New Word.Document()

        Dim sTemplate As String
        Select Case IdiomaDeLaLibreria
            Case "en-US"
                sTemplate = sPlanti1 & "_eng.dot"
            Case Else
                sTemplate = sPlanti1 & ".dot"
        End Select
        ' Documents.Add runs outside any Try here, so an error opening the template reaches the
        ' caller.
        Dim oFileTemplate As Object = oDirDatos.PathBarra & sTemplate

        ' Add a new document.
        oDoc = oWord.Documents.Add(oFileTemplate, oOmision, oOmision, oOmision)

        'Cabecera Anagrafica del ensayo
        '--------------------------------
        Try
            ' Everything is written only when the marker is found; the marker is not cut, so the
            ' first move of 21 cells starts from the selected marker, and the marker stays for
            ' imprimeCabezaPie to replace with the header image.
            If BuscaPalabra("%%Inicio%%") Then
                EscribeTexto("dcha", 21, miPozo.Hoja)
                EscribeTexto("dcha", 1, miPozo.Octante)
                EscribeTexto("dcha", 1, miPozo.Punto)
                EscribeTexto("dcha", 2, miPozo.Nombre)
                EscribeTexto("dcha", 11, miPozo.X_UTM.ToString)
                EscribeTexto("dcha", 1, miPozo.Y_UTM.ToString)
                EscribeTexto("dcha", 2, miPozo.Cota.ToString)
                EscribeTexto("dcha", 2, miPozo.Paraje)
                EscribeTexto("dcha", 5, funHidro.funInventario.buscaNombreProv(sNombreBD, miPozo.Provincia))
                EscribeTexto("dcha", 2, funHidro.funInventario.buscaNombreMuni(sNombreBD, miPozo.Provincia, miPozo.Municipio))

                EscribeTexto("dcha", 15, miEnsayo.Nombre)
                EscribeTexto("dcha", 3, Format(miEnsayo.FechaInicio, "dd/MM/yyyy HH:mm"))
                EscribeTexto("dcha", 5, funDeclara.EnumToString(miEnsayo.TipoEnsayo))
                EscribeTexto("dcha", 3, miEnsayo.NivelIni.ToString)

                EscribeTexto("dcha", 6, miEnsayo.nIniTramo.ToString)
                EscribeTexto("dcha", 3, miEnsayo.nFinTramo.ToString)

                EscribeTexto("dcha", 6, miEnsayo.NUEMP.ToString)
                EscribeTexto("dcha", 3, miEnsayo.QQ.ToString)

                EscribeTexto("dcha", 8, miEnsayo.H.ToString)
                EscribeTexto("dcha", 3, miEnsayo.H0.ToString)

                EscribeTexto("dcha", 8, miEnsayo.RC.ToString)
                EscribeTexto("dcha", 3, miEnsayo.RW.ToString)

                EscribeTexto("dcha", 8, miEnsayo.LI.ToString)
                EscribeTexto("dcha", 3, miEnsayo.LW.ToString)

                oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=11, Extend:=Word.WdMovementType.wdMove)
                PasaCadenaLarga(miEnsayo.sObserva, "", 255)

                ' The readings table is reached by moving 12 cells past the notes cell, so this
                ' count depends on the template layout between the notes and the table.
                oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=12, Extend:=Word.WdMovementType.wdMove)

                nLineas = fMax(10, miEnsayo.LasMedidas.Count)
                If CInt(nLineas) > 0 Then
                    'Corrección BUG Microsoft MSDN
                    'http://support.microsoft.com/kb/218089/es
                    oWord.Selection.InsertRows(nLineas)
                Else
                    oWord.Selection.SelectRow()
                End If

                ' All readings are written here, whatever the test type, each taking four cells as
                ' in imprimeFicha.
                For i As Integer = 0 To miEnsayo.LasMedidas.Count - 1
                    oMedida = miEnsayo.LasMedidas.Item(i)
                    nMinu = oMedida.Minu / nMult

                    bNivel = oMedida.Nivel.HasValue
                    EscribeTexto("dcha", 1, CambiaComita2(nMinu.ToString))
                    If bNivel Then
                        nNivel = CSng(oMedida.Nivel)
                        EscribeTexto("dcha", 1, CambiaComita2(nNivel.ToString))
                        nNivel = -Math.Round(nNivel - nNive0, 3)
                        EscribeTexto("dcha", 1, CambiaComita2(nNivel.ToString))
                    Else
                        EscribeTexto("dcha", 1, "")
                        EscribeTexto("dcha", 1, "")
                    End If

                    EscribeTexto("dcha", 1, oMedida.Observa)

                Next
                'Fin del cuadro de medidas

                'Cabecera de la interpretación
                '--------------------------------
                BuscaPalabra("%%Interpreta%%")
                oWord.Selection.Cut()
                EscribeTexto("dcha", 9, esaInterpreta.Nombre)
                EscribeTexto("dcha", 3, funDeclara.EnumToString(esaInterpreta.MODO))
                If esaInterpreta.MODO = funDeclara.metodo_interpreta.Cooper Then
                    EscribeTexto("dcha", 5, fFormatoLimitado(esaInterpreta.nTT, 5))
                    EscribeTexto("dcha", 3, fFormatoLimitado(esaInterpreta.nSS, 5))
                    EscribeTexto("dcha", 5, "")
                    EscribeTexto("dcha", 3, "")
                Else
                    EscribeTexto("dcha", 5, "")
                    EscribeTexto("dcha", 3, "")
                    EscribeTexto("dcha", 5, fFormatoLimitado(esaInterpreta.nKK, 5))
                    oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=2, Extend:=Word.WdMovementType.wdMove)
                    If esaInterpreta.MODO = funDeclara.metodo_interpreta.AltaConduc Then
                        InsertaPalabra("Long. efectiva col.agua")
                        EscribeTexto("dcha", 1, fFormatoLimitado(esaInterpreta.LE, 5))
                    Else
                        InsertaPalabra("Punto de corte en H/H0")
                        EscribeTexto("dcha", 1, fFormatoLimitado(esaInterpreta.BB, 5))
                    End If

                End If

                If esaInterpreta.bBouwer Then
                    EscribeTexto("dcha", 6, "X")
                Else
                    EscribeTexto("dcha", 6, "")
                End If

                EscribeTexto("dcha", 3, fFormatoLimitado(esaInterpreta.KHKV, 5))

                If esaInterpreta.bChapuis And Not esaInterpreta.MODO = metodo_interpreta.Cooper And Not esaInterpreta.MODO = metodo_interpreta.AltaConduc Then
                    EscribeTexto("dcha", 5, "X")
                Else
                    EscribeTexto("dcha", 5, "")
                End If

                ' FF is printed for every method except Cooper and AltaConduc.
                If Not esaInterpreta.MODO = metodo_interpreta.Cooper And Not esaInterpreta.MODO = metodo_interpreta.AltaConduc Then
                    EscribeTexto("dcha", 3, esaInterpreta.FF.ToString())
                Else
                    EscribeTexto("dcha", 3, "")
                End If

                oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=8, Extend:=Word.WdMovementType.wdMove)
                PasaCadenaLarga(esaInterpreta.sObserva, "", 255)

                ' The selection ends three cells past the notes, which is where imprimeCabezaPie
                ' pastes the footer image.
                oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=3, Extend:=Word.WdMovementType.wdMove)
                imprimeCabezaPie()

            End If

        Catch ex As Exception

        End Try


        ' The document is saved whether or not the filling finished; a failing save is ignored.
        Try
            'Salvamos y salimos del documento
            oDoc.Save()
        Catch ex As Exception

        End Try


        Cursor.Current = miRaton

    End Sub

    ''' <summary>
    ''' Fills the drawing template with a one-line title and a single image, removes the second
    ''' image marker, adds header and footer, and saves without showing Word.
    ''' </summary>
    Public Sub imprimePagina2(oDirDatos As clsArchivo, sNombreBD As String,
                              esaInterpreta As clsInterpretaSlug, miImagen As Image)
        Dim oOmision As Object = System.Reflection.Missing.Value
        Dim miEnsayo As clsEnsayoSlug = esaInterpreta.MiEnsayo
        Dim miPozo As clsPozoEnsayo = miEnsayo.PozoEnsayo

        Dim miRaton As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        oWord = New Word.Application()
        Dim oDoc As Word.Document
        oDoc = New Word.Document()
        Dim sTemplate As String
        Select Case IdiomaDeLaLibreria
            Case "en-US"
                sTemplate = sPlanti2 & "_eng.dot"
            Case Else
                sTemplate = sPlanti2 & ".dot"
        End Select
        Dim oFileTemplate As Object = oDirDatos.PathBarra & sTemplate

        ' Add a new document.
        oDoc = oWord.Documents.Add(oFileTemplate, oOmision, oOmision, oOmision)
        Try
            If BuscaPalabra("%%Inicio%%") Then
                ' The title joins sheet, octant and point with hyphens, then a tab and the test
                ' name, four cells on from the selected marker.
                EscribeTexto("dcha", 4, miPozo.Hoja & "-" & miPozo.Octante & "-" & miPozo.Punto & vbTab & miEnsayo.Nombre)

                oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=5, Extend:=Word.WdMovementType.wdMove)

                oWord.Selection.SelectRow()
                oWord.Selection.Cells.Height = 400
                oWord.Selection.Cells.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter

                ' Unlike imprimeFicha, no Nothing check is made on the image, so callers must pass
                ' one.
                Clipboard.Clear()
                Clipboard.SetData(DataFormats.Bitmap, miImagen)
                BuscaPalabra("%%Ima_1%%")
                oWord.Selection.PasteSpecial(oOmision, oOmision, Word.WdOLEPlacement.wdInLine, oOmision, Word.WdPasteDataType.wdPasteBitmap, oOmision, oOmision)
                oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=1, Extend:=Word.WdMovementType.wdMove)
                oWord.Selection.Cells.Height = 10
                BuscaPalabra("%%Ima_2%%")
                ' The second placeholder is cut so no marker text is left, and the selection moves
                ' one cell on for the footer image.
                oWord.Selection.Cut()
                oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=1, Extend:=Word.WdMovementType.wdMove)

                imprimeCabezaPie()

            End If
        Catch ex As Exception

        End Try

        Try
            'Salvamos y salimos del documento
            oDoc.Save()
        Catch ex As Exception

        End Try

        Cursor.Current = miRaton

    End Sub


    ''' <summary>
    ''' Searches forward for the text as a whole word, ignoring case, wrapping to the start of the
    ''' document; on success the match becomes the selection, which callers then cut or overwrite.
    ''' Returns whether it was found; where the result is ignored, later writes go to wherever the
    ''' selection already was.
    ''' </summary>
    Private Function BuscaPalabra(ByVal sArg1 As Object) As Boolean
        With oWord.Selection.Find
            .Forward = True
            .ClearFormatting()
            .MatchWholeWord = True
            .MatchCase = False
            .Wrap = Word.WdFindWrap.wdFindContinue

        End With
        BuscaPalabra = oWord.Selection.Find.Execute(FindText:=sArg1)
    End Function

    ''' <summary>
    ''' Moves nNum cells right only when sDir is dcha and nNum is positive, then types the text;
    ''' with any other direction or a count of 0 the text goes at the current spot. Cell moves carry
    ''' on across row ends, so offsets count cells row by row.
    ''' </summary>
    Private Sub EscribeTexto(ByVal sDir As String, ByVal nNum As Object, sTexto As String)
        If CInt(nNum) > 0 Then
            Select Case sDir
                Case "dcha"
                    oWord.Selection.MoveRight(Unit:=Word.WdUnits.wdCell, Count:=nNum, Extend:=Word.WdMovementType.wdMove)
            End Select
        End If
        InsertaPalabra(sTexto)

    End Sub

    Private Sub InsertaPalabra(ByVal sArg1 As String)
        ' An empty value is typed as one space, so TypeText always receives text and the cell is
        ' overwritten.
        If sArg1.Length = 0 Then sArg1 = " "
        oWord.Selection.TypeText(sArg1)
    End Sub

    ''' <summary>
    ''' Types sArg1 at the selection, one paragraph per CRLF-separated line, each followed by a
    ''' vbCr; if sArg2 is given, that marker is found and cut first. Each line goes through
    ''' CortaCadena with nTrozo and the result is typed in pieces split at its vbCr characters.
    ''' </summary>
    Private Sub PasaCadenaLarga(ByVal sArg1 As String, ByVal sArg2 As String, Optional nTrozo As Integer = 150)
        Dim nCortes As Integer = 0
        Dim sAux As String

        If Len(sArg2) > 0 Then
            BuscaPalabra(sArg2)
            oWord.Selection.Cut()
        End If

        While Len(sArg1) > 0

            nCortes = InStr(sArg1, vbCrLf)
            ' Without a CRLF the rest is one line: nCortes becomes its length + 1, so Mid takes
            ' every character.
            If nCortes = 0 Then nCortes = Len(sArg1) + 1

            Dim sAux0 As String = CortaCadena(Mid(sArg1, 1, nCortes - 1), nTrozo, nTrozo, "")
            Dim nAux0 As Integer = 0, nAux1 As Integer

            Do
                nAux1 = InStr(sAux0, vbCr)
                ' With no vbCr left, nAux1 is nTrozo + 2, so Mid takes up to nTrozo + 1 characters
                ' and the loop ends after typing them; with nTrozo 255 that is up to 256
                ' characters.
                If nAux1 = 0 Then nAux1 = nTrozo + 2
                sAux = Mid(sAux0, 1, nAux1 - 1)
                ' An empty piece, as from a vbCr at the start, ends the line early.
                If Len(sAux) <= 0 Then Exit Do
                InsertaPalabra(sAux)
                If nAux1 = nTrozo + 2 Then Exit Do
                sAux0 = Mid(sAux0, nAux1 + 1)
                nAux0 += 1

            Loop
            InsertaPalabra(vbCr)

            ' No line break, or a line break in the last two characters, ends the text. For
            ' example, "ab" & vbCrLf & "c" has length 5 and nCortes 3, so "c" is still written.
            If nCortes > Len(sArg1) - 2 Then sArg1 = ""

            ' Drops the line and its CRLF, then consumes following control characters: each vbCr
            ' types an extra paragraph, and nCortes 0 makes the next pass drop one character. For
            ' "a" & vbCrLf & vbCrLf & "b", the rest after "a" starts with vbCr, one extra vbCr is
            ' typed, the LF is dropped, and "b" is written as the next line.
            Do While Len(sArg1) > 0
                sArg1 = Mid(sArg1, nCortes + 2)
                If Asc(Left(sArg1, 1)) >= Asc(" ") Then Exit Do
                If Asc(Left(sArg1, 1)) = 13 Then InsertaPalabra(vbCr)
                If Len(sArg1) = 1 Then sArg1 = ""
                nCortes = 0
            Loop

        End While

    End Sub

End Module
