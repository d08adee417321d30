' Event handlers for a form that edits a tariff set (lasTarifas) and the tariff currently shown
' from it (laTarifaActual): the toolbar opens, saves, prints, closes and asks for help, while
' grids 2 to 5 and the txtDatos boxes check and store what the user types. The handlers share a
' few flags. bMeMeto stays False until Load has filled the form, so filling it does not count as
' user edits. sTexto holds a value captured at begin-edit or on focus, which the matching end-edit
' or LostFocus handler compares against. bTarifaModificada marks edits to the shown tariff, while
' bHayCambios marks set-level values and drives the save prompt. bCerrarForm lets FormClosing pass
' through the same close command as the toolbar.
Partial Public Class frmTarifasPerso
    Inherits braraZo.ctlFormRelleno

    ''' <summary>
    ''' Signature of the notification raised after a tariff set has been read from or written to a
    ''' file, carrying that set.
    ''' </summary>
    Public Delegate Sub CambiaTarifasEventHandler(ByVal lasTarifas As clsTarifas)
    ''' <summary>
    ''' Signature of the help request; the toolbar help button raises it with 1.
    ''' </summary>
    Public Delegate Sub MuestraAyudaEventHandler(ByVal nLoQue As Integer)

    Private Sub cmdTl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTl_0.Click, cmdTl_1.Click, cmdTl_2.Click, cmdTl_3.Click, cmdTl_4.Click, cmdTl_5.Click

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Responder a pulsaciones en los controles de la barra de herramientas                |
        '|-----------------------------------------------------------------------------------------------|
        Dim bouton As ToolStripButton = sender
        ' The button index comes from the control name, so cmdTl_0 to cmdTl_5 map to cases 0 to 5
        ' below.
        Dim nIndex As Integer = funGene.funMisce.getIndex(bouton.Name)
        Dim lasAutoridades As ArrayList = New ArrayList
        Dim elArchivoTemporal As funGene.clsArchivo = New funGene.clsArchivo
        Dim laRespuesta As DialogResult

        Select Case nIndex
            Case 0, 1
                '| Cerrar, Crear nueva tarifa
                If bEnEdicion Then
                    ' A pending edit must pass evaluation first; if it fails, closing or opening
                    ' is abandoned and the user stays on the edit.
                    If Not auxEvaluaTarifa(0) Then Exit Sub
                    ' Commits the edit that just passed evaluation, so the save prompt below sees
                    ' the committed values.
                    Call BAceptar_Click(BAceptar_0, e)
                End If

                If bHayCambios Then
                    ' Yes saves and continues, No continues and drops the changes, Cancel stops
                    ' the whole command.
                    laRespuesta = MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO93 & "." & vbCrLf & _
                                                  funGene.funDeclara.APLI_GENE_AVISO80_1, _
                                                  funGene.funDeclara.APLI_GENE_ITEM_CONFIRMAR, _
                                                  MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)

                    If laRespuesta = DialogResult.Yes Then
                        ' Reuses the Save branch (index 2) by calling this handler again with the
                        ' cmdTl_2 button.
                        Call cmdTl_Click(cmdTl_2, e)
                    ElseIf laRespuesta = DialogResult.Cancel Then
                        Exit Sub
                    End If
                End If

                If nIndex = 0 Then
                    ' Setting bCerrarForm before Hide lets FormClosing see that the close was
                    ' confirmed and not cancel it.
                    bCerrarForm = True
                    Me.Hide()
                Else
                    '| Nueva Tarifa
                    If lasTarifas Is Nothing Then
                        ' The starting folder for the open dialog is kept in the shared sTexto. It
                        ' falls back to the current directory when there is no set, when its path
                        ' is empty, or when buscaDir returns an empty string for that path.
                        sTexto = funGene.funGene.dirActual
                    Else
                        If funGene.funGene.buscaDir(lasTarifas.Archivo.PathArchivo, FileAttribute.Directory) = "" OrElse _
                           lasTarifas.Archivo.PathArchivo = "" Then
                            sTexto = funGene.funGene.dirActual
                        Else
                            sTexto = lasTarifas.Archivo.PathArchivo
                        End If
                    End If
                    lasAutoridades = funGene.funGene.buscaArchivo(True, funGene.funDeclara.APLI_GENE_ITEM_ABRIR & " " & funDeclara.APLI_IXSAVEL_TARIFA & "...", _
                                                                    sTexto, "", _
                                                                    funDeclara.APLI_IXSAVEL_TARI_EXT, _
                                                                    funDeclara.APLI_IXSAVEL_FILTROTARIFA, _
                                                                    0, False)

                    ' Only the first returned file is used. A blank NombreCompleto leaves the form
                    ' and lasTarifas untouched.
                    elArchivoTemporal = lasAutoridades.Item(0)

                    If elArchivoTemporal.NombreCompleto <> "" Then
                        ' lasTarifas is replaced before reading. When ficheroLee fails, the form
                        ' is cleared and the new, unread object stays as the current set.
                        lasTarifas = New clsTarifas
                        If lasTarifas.ficheroLee(elArchivoTemporal) Then
                            Call meteDatos(lasTarifas)
                            RaiseEvent CambiaTarifas(lasTarifas)
                        Else
                            Call limpiaFormu()
                        End If
                    End If
                End If

            Case 2, 3
                '| Guardar, Guardar Como
                If Not (lasTarifas Is Nothing) Then
                    ' Saving is abandoned when an edit is open and the tariff fails evaluation;
                    ' with no set loaded, the whole branch is skipped.
                    If bEnEdicion And Not auxEvaluaTarifa(0) Then
                        Exit Sub
                    End If
                    If nIndex = 3 Then
                        ' For Save As, the current file descriptor is cloned so it can be put back
                        ' if writing fails. The name is reset and NombreCompleto is blanked before
                        ' ficheroEscribe runs.
                        elArchivoTemporal = lasTarifas.Archivo.clonaClase
                        lasTarifas.Nombre = funDeclara.APLI_IXSAVEL_TARIFA
                        lasTarifas.Archivo.NombreCompleto = ""
                    End If
                    If lasTarifas.ficheroEscribe() Then
                        Call meteDatos(lasTarifas)
                        RaiseEvent CambiaTarifas(lasTarifas)
                        ' Only a successful write clears bHayCambios, so a failed save still
                        ' triggers the prompt on close.
                        bHayCambios = False
                    Else
                        MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO32, funGene.funDeclara.APLI_GENE_AVISO33, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                        If nIndex = 3 Then
                            ' Restores the descriptor cloned above, so a failed Save As keeps
                            ' pointing at the previous file.
                            lasTarifas.Archivo = elArchivoTemporal
                        End If
                    End If
                End If

            Case 4
                '| Imprimir
                Dim oPrintDocument1 As Printing.PrintDocument = New Printing.PrintDocument()
                oPrintDocument1.DocumentName = "Documento Tarifas"

                ' Pages are drawn by OnPrintPage. The preview form gets the form's image page
                ' settings and the shared printer settings.
                oPrintDocument1.PrinterSettings = funGene.clsSetupImpresion.PrinterSettings

                AddHandler oPrintDocument1.PrintPage, AddressOf OnPrintPage

                Dim form2 As New braraZo.ctlVistaPrevia(Me.PageSettingsImagen, False)
                form2.Document = oPrintDocument1
                Dim result As DialogResult = form2.ShowDialog(Me)

                If (result = Windows.Forms.DialogResult.OK) Then
                    ' New page settings are kept only when the preview closes with OK; any other
                    ' result keeps the previous ones.
                    Me.PageSettingsImagen = form2.miPageSettings
                End If
                ' Both the preview and the print document are disposed here in every case, because
                ' they are created fresh on each print request.
                form2.Dispose()
                oPrintDocument1.Dispose()

            Case 5
                RaiseEvent MuestraAyuda(1)

        End Select

    End Sub

    Private Sub DataGridView_1_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_1.RowEnter

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Mostrar la información de las tarifas que encuentre                                 |
        '|-----------------------------------------------------------------------------------------------|
        Dim nRow As Integer = e.RowIndex
        Dim nColu As Integer = e.ColumnIndex

        '| Meto los datos
        If bMeMeto Then
            ' Grid 1 rows map one to one onto lasTarifas.LasTarifas, so row n shows tariff n. A
            ' header row index of -1 is skipped.
            If nRow >= 0 Then
                Call meteDatos(lasTarifas.LasTarifas(nRow))
            End If

        End If

    End Sub

    Private Sub DataGridView_2_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView_2.CellBeginEdit

        '| Guardo el valor de la celda antes de editarla
        If bMeMeto Then
            ' Keeps the cell text before editing so CellEndEdit can tell whether the user actually
            ' changed it.
            sTexto = miTabla_2.Rows(e.RowIndex)(e.ColumnIndex).ToString()
        End If

    End Sub

    Private Sub DataGridView_2_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_2.CellEndEdit

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Controlar la entrada de datos en el grid nº 2                                       |
        '|-----------------------------------------------------------------------------------------------|
        Dim elGrid As DataGridView = sender
        Dim nRow As Integer = e.RowIndex
        Dim nColu As Integer = e.ColumnIndex
        Dim nValor As Double
        Dim sValor As String

        If bMeMeto Then
            ' Column 0 is not validated here; only the value columns are.
            If nColu > 0 Then
                sValor = miTabla_2.Rows(nRow)(nColu).ToString()
                If sValor <> sTexto Then
                    ' Non-numeric text becomes 0, then the value is clamped to 0..1000 and rounded
                    ' to 6 decimals. For example, "1500" gives 1000, "-3" gives 0, "abc" gives 0,
                    ' and 0.12345678 gives 0.123457.
                    nValor = If(IsNumeric(sValor), CDbl(sValor), 0)
                    nValor = funGene.funMates.fMax(0, funGene.funMates.fMin(nValor, 1000))
                    miTabla_2.Rows(nRow)(nColu) = Math.Round(nValor, 6)
                    ' Marks the shown tariff as modified. Unchanged text (same as sTexto) leaves
                    ' the cell and the flag as they were.
                    bTarifaModificada = True
                End If
            End If
        End If

    End Sub


    Private Sub DataGridView_2_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView_2.CellMouseClick

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Mostrar el recuadro para un texto informativo en las columnas II a VI del grid nº 2 |
        '|-----------------------------------------------------------------------------------------------|

        Dim nRow As Integer = e.RowIndex
        Dim nColu As Integer = e.ColumnIndex
        ' Mono keeps no FirstDisplayedCell of its own, so the first displayed row is asked for.
        Dim nRowVisible As Integer = DataGridView_2.FirstDisplayedScrollingRowIndex
        Dim miRectangle As Rectangle

        ' Only a click on a column header (row -1) other than column 0 opens the text panel; any
        ' other click hides it and resets nColuSel.
        If nRow = -1 And nColu > 0 Then
            ' The header has no display rectangle of its own here, so the column's cell in the
            ' first visible row is used to get the horizontal position and width.
            miRectangle = DataGridView_2.GetCellDisplayRectangle(nColu, nRowVisible, True)

            panTexto.Left = miRectangle.Left + DataGridView_2.Left
            ' The panel spans the column plus the confirm button and a 2-pixel gap. Its text is
            ' taken from row 0 of the clicked column.
            panTexto.Width = miRectangle.Width + btnTextoSi.Width + 2
            txtTexto.Text = miTabla_2.Rows(0)(nColu).ToString()
            panTexto.Visible = True
            ' Records the column the panel is editing, so other code knows which column the text
            ' belongs to; 0 means none.
            nColuSel = nColu
        Else
            panTexto.Visible = False
            nColuSel = 0
        End If

    End Sub

    Private Sub DataGridView_2_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView_2.EditingControlShowing, DataGridView_3.EditingControlShowing

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Evento del grid lanzado a la selección de una celda                                 |
        '|-----------------------------------------------------------------------------------------------|
        'Tenemos que obtener una referencia a la TrackingTextBox(Como tipo de Textbox)
        Dim tb As TextBox = CType(e.Control, TextBox)
        'Aquí establecemos cuál será el manipulador de eventos para el evento KeyPress
        tb.Tag = sender
        ' Grids 2 and 3 reuse one editing TextBox across cells. Removing the handler before adding
        ' it keeps validar_KeyPress from being attached more than once.
        e.CellStyle.BackColor = funDeclara.oColorSelSi
        RemoveHandler tb.KeyPress, AddressOf validar_KeyPress
        AddHandler tb.KeyPress, AddressOf validar_KeyPress


    End Sub

    Private Sub DataGridView_3_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView_3.CellBeginEdit

        '| Guardo el valor de la celda antes de editarla
        If bMeMeto Then
            ' Same before-edit capture as grid 2, compared in DataGridView_3_CellEndEdit.
            sTexto = miTabla_3.Rows(e.RowIndex)(e.ColumnIndex).ToString()
        End If

    End Sub

    Private Sub DataGridView_3_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_3.CellEndEdit

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Controlar la entrada de datos en el grid nº 3                                       |
        '|-----------------------------------------------------------------------------------------------|
        Dim elGrid As DataGridView = sender
        Dim nRow As Integer = e.RowIndex
        Dim nColu As Integer = e.ColumnIndex
        Dim cTexto As String
        Dim nValor As Single

        If bMeMeto Then
            ' Columns 0 and 1 are not validated. Column 2 is clamped to 0.01..0.99 and later
            ' columns to 0..1000. For example, 1.5 in column 2 becomes 0.99 and 0 becomes 0.01.
            If nColu > 1 Then
                cTexto = miTabla_3.Rows(nRow)(nColu).ToString()
                If cTexto <> sTexto Then
                    nValor = If(IsNumeric(cTexto), CSng(cTexto), 0)
                    If nColu = 2 Then
                        nValor = funGene.funMates.fMax(0.01, funGene.funMates.fMin(nValor, 0.99))
                    Else
                        nValor = funGene.funMates.fMax(0, funGene.funMates.fMin(nValor, 1000))
                    End If
                    miTabla_3.Rows(nRow)(nColu) = Math.Round(nValor, 6)
                    bTarifaModificada = True
                    If nColu = 2 Then
                        ' Only a change in column 2 rechecks the whole grid through validarGrid3,
                        ' after the new value has been stored.
                        Call validarGrid3()
                    End If

                End If
            End If
        End If

    End Sub

    Private Sub DataGridView_4_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView_4.CellBeginEdit

    End Sub

    Private Sub DataGridView_4_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_4.CellContentClick

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Controlar los Radiobuttons para la continuidad o no de la tarifa                    |
        '|-----------------------------------------------------------------------------------------------|
        Dim nRow As Integer = e.RowIndex
        Dim nColu As Integer = e.ColumnIndex
        Dim lValorAnt As Boolean

        If bMeMeto And nColu > 0 Then
            ' Each column of grid 4 behaves like a radio group over rows 0 to 2: all three are
            ' cleared and only the clicked row is set to True.
            lValorAnt = miTabla_4.Rows(nRow)(nColu)
            miTabla_4.Rows(0)(nColu) = False
            miTabla_4.Rows(1)(nColu) = False
            miTabla_4.Rows(2)(nColu) = False
            miTabla_4.Rows(nRow)(nColu) = True
            ' Clicking a row that was already set leaves the tariff unmodified.
            If Not lValorAnt Then
                bTarifaModificada = True
            End If

        End If

    End Sub

    Private Sub DataGridView_4_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_4.CellEndEdit

    End Sub

    Private Sub DataGridView_5_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView_5.CellBeginEdit

    End Sub

    Private Sub DataGridView_5_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_5.CellContentClick

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Controlar los Radiobuttons para los festivos                                        |
        '|-----------------------------------------------------------------------------------------------|
        Dim nRow As Integer = e.RowIndex
        Dim nColu As Integer = e.ColumnIndex
        Dim lValorAnt As Boolean
        Dim nRowBase As Integer

        If bMeMeto And nColu > 1 Then
            lValorAnt = miTabla_5.Rows(nRow)(nColu)

            ' Rows come in blocks of numPer rows, and each block is its own radio group per
            ' column. For example, with numPer = 3 and row 7, Truncate(7 / 3) = 2, so the base is
            ' 6; rows 6 to 8 are cleared and row 7 is set.
            nRowBase = Math.Truncate(nRow / laTarifaActual.numPer)
            nRowBase = nRowBase * laTarifaActual.numPer
            '| Primero pongo a false todos los registros de la tarifa
            If laTarifaActual.numPer = 2 Then
                miTabla_5.Rows(nRowBase)(nColu) = False
                miTabla_5.Rows(nRowBase + 1)(nColu) = False
            ElseIf laTarifaActual.numPer = 3 Then
                miTabla_5.Rows(nRowBase)(nColu) = False
                miTabla_5.Rows(nRowBase + 1)(nColu) = False
                miTabla_5.Rows(nRowBase + 2)(nColu) = False
            ElseIf laTarifaActual.numPer = 6 Then
                miTabla_5.Rows(nRowBase)(nColu) = False
                miTabla_5.Rows(nRowBase + 1)(nColu) = False
                miTabla_5.Rows(nRowBase + 2)(nColu) = False
                miTabla_5.Rows(nRowBase + 3)(nColu) = False
                miTabla_5.Rows(nRowBase + 4)(nColu) = False
                miTabla_5.Rows(nRowBase + 5)(nColu) = False
            End If
            ' With a period count other than 2, 3 or 6, nothing is cleared and only the clicked
            ' row is set.
            miTabla_5.Rows(nRow)(nColu) = True
            If Not lValorAnt Then
                bTarifaModificada = True
            End If
            ' Rechecks grid 5 after every click in a value column, even when the value did not
            ' change.
            Call validarGrid5()
        End If

    End Sub

    Private Sub DataGridView_5_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_5.CellEndEdit

    End Sub

    Private Sub DataGridView_5_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_5.CellPainting

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Realizar el diseño de la última celda del grid de descricpción en cada período      |
        '|           horario de la tarifa                                                                |
        '|-----------------------------------------------------------------------------------------------|
        Dim nColu, nRow As Integer
        Dim nPeriodos As Byte
        Dim cBrush As Brush
        Dim cFont As Font


        '| Antes de mostrar nada, asegurarse de que el objeto laTarifa sí está correctamente cargado
        If laTarifaActual Is Nothing OrElse e.RowIndex < 0 Then Exit Sub

        '| Miro el número de períodos de la tarifa
        nPeriodos = laTarifaActual.numPer
        nRow = e.RowIndex


        '| Si la columna es distinta de cero, no me hace falta tocarla
        Dim format As New StringFormat()

        nColu = e.ColumnIndex
        ' Only column 0 is drawn by hand; other columns keep the grid's default painting.
        If nColu = 0 Then
            format.Alignment = StringAlignment.Center

            '|Coger colores
            Using gridBrush As New SolidBrush(DataGridView_5.GridColor), backColorBrush As New SolidBrush(e.CellStyle.BackColor)

                'Create pens
                Using gridLinePen As New Pen(gridBrush), _mypen As New Pen(Brushes.AliceBlue, 2)

                    'Fill the background
                    e.Graphics.FillRectangle(backColorBrush, e.CellBounds)

                    'Dibuvar línea vertical izda
                    e.Graphics.DrawLine(gridLinePen, e.CellBounds.Left, _
                                        e.CellBounds.Top, _
                                        e.CellBounds.Left, _
                                        e.CellBounds.Bottom)

                    'Dibujar línea vertical derecha
                    e.Graphics.DrawLine(gridLinePen, e.CellBounds.Right - 1, _
                                        e.CellBounds.Top, _
                                        e.CellBounds.Right - 1, _
                                        e.CellBounds.Bottom)

                    '|-----------------------------
                    '| Ver si tengo que pintar línea de división horizontal
                    If (nPeriodos = 2 And (nRow = 1 Or nRow = 3)) Or _
                       (nPeriodos = 3 And (nRow = 2 Or nRow = 5 Or nRow = 8 Or nRow = 11)) Or _
                       (nPeriodos = 6 And (nRow = 5 Or nRow = 11 Or nRow = 17 Or nRow = 23)) Then
                        ' A 2-pixel AliceBlue line closes each block of numPer rows. That is rows
                        ' 1 and 3 for 2 periods, every third row up to 11 for 3 periods, and every
                        ' sixth row up to 23 for 6 periods.
                        e.Graphics.DrawLine(_mypen, e.CellBounds.Left, _
                                                   e.CellBounds.Bottom - 1, _
                                                   e.CellBounds.Right - 1, _
                                                   e.CellBounds.Bottom - 1)
                    End If

                    Dim mycadena As String
                    ' With seasons, holidays and 3 periods, fixed captions are split over two rows
                    ' of each block. Each row draws only its own part, so "Laborables" over "e
                    ' invierno" reads as a two-line label.
                    If laTarifaActual.bEstacion And laTarifaActual.bFestivos And nPeriodos = 3 Then '| Blancoauto 3 Per
                        If nRow = 0 Or nRow = 3 Then
                            mycadena = "Laborables"
                        ElseIf nRow = 6 Or nRow = 9 Then
                            mycadena = "Festivos"
                        ElseIf nRow = 1 Or nRow = 7 Then
                            mycadena = "e invierno"
                        ElseIf nRow = 4 Or nRow = 10 Then
                            mycadena = "y verano"
                        Else
                            mycadena = ""
                        End If

                        If mycadena <> "" Then
                            format.LineAlignment = StringAlignment.Center
                            e.Graphics.DrawString(mycadena, e.CellStyle.Font, Brushes.Black, e.CellBounds, format)
                        End If

                    ElseIf nPeriodos = 6 Then '| Endes Tempo 6 Per
                        cBrush = Brushes.Black
                        cFont = e.CellStyle.Font

                        ' With 6 periods, the second row of each block shows its own cell value in
                        ' bold maroon at size 12. The rows below it carry the fixed captions.
                        If nRow = 1 Or nRow = 7 Or nRow = 13 Or nRow = 19 Then
                            mycadena = e.Value.ToString
                            cBrush = Brushes.Maroon
                            cFont = New Font(e.CellStyle.Font.Name, 12, FontStyle.Bold)
                        ElseIf nRow = 3 Or nRow = 9 Or nRow = 15 Then
                            mycadena = "Laborables"
                        ElseIf nRow = 4 Then
                            mycadena = "temporada alta"
                        ElseIf nRow = 10 Then
                            mycadena = "temporada media"
                        ElseIf nRow = 16 Then
                            mycadena = "temporada baja"
                        ElseIf nRow = 21 Then
                            mycadena = "Festivos y"
                        ElseIf nRow = 22 Then
                            mycadena = "fines de semana"
                        Else
                            mycadena = ""
                        End If

                        If mycadena <> "" Then
                            format.LineAlignment = StringAlignment.Center
                            e.Graphics.DrawString(mycadena, cFont, cBrush, e.CellBounds, format)
                        End If
                        ' Frees only a font created above; the cell style's font belongs to the
                        ' grid.
                        If cFont IsNot e.CellStyle.Font Then cFont.Dispose()

                    ElseIf (nPeriodos = 2 And (nRow = 0 Or nRow = 2)) Or _
                           (nPeriodos = 3 And (nRow = 1 Or nRow = 4 Or nRow = 7 Or nRow = 10)) Or _
                           (nPeriodos = 6 And (nRow = 2 Or nRow = 8 Or nRow = 14 Or nRow = 20)) Then
                        ' Three-period blocks center the value in their middle row. Two-period
                        ' blocks draw it at the bottom of the first row, so it sits on the line
                        ' between the block's two rows.
                        If nPeriodos = 3 Then
                            format.LineAlignment = StringAlignment.Center
                        Else
                            format.LineAlignment = StringAlignment.Far
                        End If
                        e.Graphics.DrawString(e.Value.ToString(), e.CellStyle.Font, Brushes.Black, e.CellBounds, format)

                    End If

                    ' Marks the cell as fully painted, so the grid does not draw the cell value
                    ' again over the custom layout.
                    e.Handled = True
                End Using
            End Using
        End If
        ' The StringFormat is freed for every column; the Using blocks above only free brushes and
        ' pens.
        format.Dispose()

    End Sub

    Private Sub frmTarifasPerso_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Not bCerrarForm Then
            ' A close from the title bar runs the same confirmation as the toolbar close. If the
            ' user cancels or evaluation fails, bCerrarForm stays False and the close is
            ' cancelled.
            Call cmdTl_Click(cmdTl_0, e)
            e.Cancel = Not bCerrarForm
        End If

    End Sub

    Private Sub frmTarifasPerso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        elToolTip = New ToolTip

        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        ' The language is set before layout and data so that control captions are in place when
        ' the form is filled.
        Call Establecer_Idioma()

        '-----------------
        '| Situar el form
        Call Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                            (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, _
                             BoundsSpecified.Location)

        '----------------------------------------
        txtDatos_1.ReadOnly = True

        panTexto.Visible = False
        nColuSel = 0

        mnuPopInc_0.Visible = True
        mnuPopInc_1.Visible = True
        ToolStripSeparator1.Visible = False
        ' Only the first Excel menu item is offered in this form; items 1 and 2 are hidden.
        mnuHerExc_1.Visible = False
        mnuHerExc_2.Visible = False

        panTopMordorFlecha.BackgroundImage = My.Resources._24_arrow_down_blue
        ' Starts with the bottom panel collapsed at 28 pixels with the down arrow, matching one of
        ' the two states of panTopMordorFlecha_MouseClick.
        panMordor.Height = 28

        ' The form is filled while bMeMeto is still False, so change handlers ignore the values
        ' written during setup.
        iniFormu()
        DataGridView_1.ContextMenuStrip = mnuPop
        DataGridView_2.ContextMenuStrip = mnuPop

        bMeMeto = True
        Call DaButi()

    End Sub

    Private Sub mnuPop_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuPop.Opening

        Dim bHay As Boolean

        ' The insert and delete rows items apply only when the menu opens over grid 3.
        bHay = mnuPop.SourceControl Is DataGridView_3

        '| Opciones del Menú contextual
        mnuPopInc_0.Enabled = bHay
        mnuPopInc_1.Enabled = bHay

        '| Menús para trasvase de info a Excel
        bHay = bHayExcel
        ' When bHayExcel is set, the Excel export item is enabled; otherwise its Enabled state is
        ' left as it was.
        If bHay Then
            mnuHerExc_0.Enabled = bHay
        End If

    End Sub

    Private Sub mnuPopInc_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopInc_0.Click, mnuPopInc_1.Click

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Responder a pulsaciones en los controles del menu contextual de los Grids           |
        '|-----------------------------------------------------------------------------------------------|
        Dim bouton As ToolStripMenuItem = sender
        Dim index As Integer = funGene.funMisce.getIndex(bouton.Name)
        Dim laRespuesta As DialogResult

        If TypeOf mnuPop.SourceControl Is DataGridView Then
            Dim nFilas, nFilaActiva As Integer
            Dim objeto_0 As DataGridView = mnuPop.SourceControl
            nFilas = objeto_0.Rows.Count
            ' With an empty grid, the active row defaults to 0, so neither insert nor delete below
            ' is allowed.
            nFilaActiva = If(nFilas > 0, objeto_0.CurrentCell.RowIndex, 0)
            Select Case index
                Case 0
                    ' The first and last rows cannot be deleted. For example, with 5 rows only
                    ' rows 1 to 3 can be deleted.
                    If nFilaActiva > 0 And nFilaActiva < nFilas - 1 Then
                        laRespuesta = MessageBox.Show(funGene.funDeclara.APLI_GENE_ITEM_BORRAR & " " & funGene.funDeclara.APLI_GENE_ITEM_ITEMSEL, _
                                                      funGene.funDeclara.APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If laRespuesta = Windows.Forms.DialogResult.Yes Then
                            miTabla_3.Rows.RemoveAt(nFilaActiva)
                            Call validarGrid3()
                            bTarifaModificada = True
                            ' Keeps the selection in range after the delete. For example, deleting
                            ' row 3 of 5 leaves 4 rows, fMin(3, 3) = 3, and the row that followed
                            ' is selected.
                            nFilaActiva = funGene.funMates.fMin(nFilaActiva, miTabla_3.Rows.Count - 1)
                            If nFilaActiva >= 0 Then
                                Call braraZo.funParaDataGridView.activaCelda(DataGridView_3, nFilaActiva, 0)
                            End If
                        End If
                    End If

                Case 1
                    ' Inserts an empty row before the active one; row 0 cannot have a row inserted
                    ' above it.
                    If nFilaActiva > 0 Then
                        Dim miRow As DataRow = miTabla_3.NewRow
                        Dim nDesde As Single = miTabla_3.Rows(nFilaActiva)(2)
                        Dim nHasta As Single = nDesde + 0.01
                        miTabla_3.Rows.InsertAt(miRow, nFilaActiva)
                        ' Rechecks grid 3 right after the empty row is added, before the tariff is
                        ' marked as modified.
                        Call validarGrid3()
                        bTarifaModificada = True
                        nFilaActiva = funGene.funMates.fMin(nFilaActiva, miTabla_3.Rows.Count - 1)
                        If nFilaActiva >= 0 Then
                            Call braraZo.funParaDataGridView.activaCelda(DataGridView_3, nFilaActiva, 0)
                        End If

                    End If

            End Select

        End If

    End Sub

    Private Sub mnuHerExc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHerExc_0.Click, mnuHerExc_1.Click, mnuHerExc_2.Click

        Dim boton As ToolStripMenuItem = sender
        Dim nIndex As Integer
        ' An unnamed sender is ignored because the index is taken from the name.
        If boton.Name = "" Then Exit Sub
        nIndex = funGene.funMisce.getIndex(boton.Name)

        'Trasvasa el control de Excel
        Select Case nIndex
            Case 0
                If TypeOf mnuPop.SourceControl Is DataGridView Then
                    ' Exports the grid the context menu was opened over; nothing happens when the
                    ' menu's source is not a grid.
                    Call braraZo.funVarios.grid2Excel(mnuPop.SourceControl, False)
                End If

            Case 1

            Case 2

        End Select


    End Sub

    Private Sub NumericUpDown_1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_1.ValueChanged

        Dim nIndex As Integer

        If bMeMeto Then
            ' Acts only when the year really differs, so setting the same value again from code
            ' does nothing.
            If lasTarifas.Año <> CInt(NumericUpDown_1.Value) Then
                lasTarifas.Año = CInt(NumericUpDown_1.Value)
                ' The whole set is passed to belroNor.cambiaFestivos after its year changes, and
                ' then the shown tariff is redrawn.
                Call belroNor.cambiaFestivos(lasTarifas)

                ' IDE is one-based, so tariff IDE 3 is read from LasTarifas(2).
                nIndex = laTarifaActual.IDE - 1
                Call meteDatos(lasTarifas.LasTarifas(nIndex))
                bTarifaModificada = True
            End If

        End If

    End Sub

    Private Sub panTopMordorFlecha_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panTopMordorFlecha.MouseClick

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Visualizar o no el panel inferior de datos                                          |
        '|-----------------------------------------------------------------------------------------------|

        If panMordor.Height < 50 Then
            panTopMordorFlecha.BackgroundImage = My.Resources._24_arrow_up_blue
            panMordor.Height = 135
        Else
            panTopMordorFlecha.BackgroundImage = My.Resources._24_arrow_down_blue
            panMordor.Height = 28
        End If


    End Sub

    Private Sub panTopMordorFlecha_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panTopMordorFlecha.Paint

    End Sub

    Private Sub txtDatos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_12.GotFocus, txtDatos_11.GotFocus, txtDatos_10.GotFocus, _
                                                                                               txtDatos_6.GotFocus, txtDatos_5.GotFocus, txtDatos_4.GotFocus, _
                                                                                               txtDatos_3.GotFocus, txtDatos_2.GotFocus, _
                                                                                               txtDatos_0.GotFocus

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Responder al entrar al recibir el foco un control TextBox                           |
        '|-----------------------------------------------------------------------------------------------|
        Dim elControl As TextBox = sender

        '| Guardo valor del textbox actual
        If bMeMeto Then
            ' Stores the text on entry so both LostFocus handlers can detect a real change; the
            ' highlight is applied even before the form is ready.
            sTexto = elControl.Text
        End If
        elControl.BackColor = funDeclara.oColorSelSi

    End Sub

    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_6.LostFocus, txtDatos_5.LostFocus, txtDatos_4.LostFocus, _
                                                                                                txtDatos_2.LostFocus, txtDatos_3.LostFocus

        '|-----------------------------------------------------------------------------------------------|
        '| Objetivo: Evento que se lanza al perder el foco un TextBox de la ficha de la Central Edici    |
        '|-----------------------------------------------------------------------------------------------|
        Dim elControl As TextBox = sender
        Dim nIndex, nValor As Integer

        nIndex = funGene.funMisce.getIndex(elControl.Name)

        '| Si hay cambio con respecto al valor inicial en el textbox
        If bMeMeto Then
            If sTexto <> elControl.Text Then
                Select Case nIndex
                    Case 2
                        laTarifaActual.Nombre = elControl.Text
                        ' A duplicate name is replaced by the value from compruebaNombre, and that
                        ' value is written back to the box and the tariff.
                        If lasTarifas.existeNombre(laTarifaActual) Then
                            elControl.Text = lasTarifas.compruebaNombre(elControl.Text)
                            laTarifaActual.Nombre = elControl.Text
                        End If

                    Case Else
                        ' Numeric boxes hold whole numbers in 0..100, and non-numeric text becomes
                        ' 0. CInt rounds half to even, so "150" gives 100, "42.5" gives 42 and
                        ' "43.5" gives 44.
                        nValor = If(IsNumeric(elControl.Text), CInt(Math.Max(0, Math.Min(CDbl(elControl.Text), 100))), 0)
                        elControl.Text = nValor.ToString
                        Select Case nIndex
                            Case 3
                                laTarifaActual.nTensionMin = nValor

                            Case 4
                                laTarifaActual.nTensionMax = nValor

                            Case 5
                                laTarifaActual.nPotenciaMin = nValor

                            Case 6
                                laTarifaActual.nPotenciaMax = nValor

                        End Select
                End Select

                ' Any real change to these tariff fields marks the shown tariff as modified and
                ' refreshes the buttons through DaButi.
                bTarifaModificada = True
                Call DaButi()
            End If

        End If
        ' The normal colour is restored whether or not the change was handled.
        elControl.BackColor = funDeclara.oColorSelNo


    End Sub

    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus, txtDatos_10.LostFocus, txtDatos_11.LostFocus, _
                                                                                                txtDatos_12.LostFocus

        Dim elControl As TextBox = sender
        Dim nIndex As Integer
        Dim nValor As Single

        nIndex = funGene.funMisce.getIndex(elControl.Name)

        If bMeMeto Then
            If sTexto <> elControl.Text Then
                If nIndex = 10 Then
                    ' Box 10 is free text and is stored as is in the set's Observaciones.
                    lasTarifas.Observaciones = elControl.Text
                Else
                    nValor = If(IsNumeric(elControl.Text), CSng(elControl.Text), 0)
                    If nIndex = 11 Then
                        ' Box 11 is clamped to 0..100000 and stored in Alquiler. Boxes 0 and 12
                        ' are clamped to 0..100 and stored in Impuesto and IVA.
                        nValor = funGene.funMates.fMax(0, funGene.funMates.fMin(nValor, 100000))
                        lasTarifas.Alquiler = nValor
                    Else
                        nValor = funGene.funMates.fMax(0, funGene.funMates.fMin(nValor, 100))
                        If nIndex = 0 Then
                            lasTarifas.Impuesto = nValor
                        Else
                            lasTarifas.IVA = nValor
                        End If
                    End If

                    ' Writes back the clamped value so the box shows what was stored; for example,
                    ' "250" in box 0 shows 100.
                    elControl.Text = nValor.ToString

                End If

                ' These are set-level values, so they set bHayCambios, the flag checked by the
                ' save prompt on close or open.
                bHayCambios = True
            End If
        End If

        elControl.BackColor = funDeclara.oColorSelNo

    End Sub

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_5.KeyPress, txtDatos_3.KeyPress, _
                                                                                                                     txtDatos_6.KeyPress, txtDatos_4.KeyPress, _
                                                                                                                     txtDatos_11.KeyPress, _
                                                                                                                     txtDatos_12.KeyPress, txtDatos_0.KeyPress

        Dim aControl As TextBox = sender
        Dim keyascii As Integer
        Dim nIndex = funGene.funMisce.getIndex(aControl.Name)

        keyascii = Convert.ToInt32(e.KeyChar)
        ' Control characters such as Backspace (below 32) are not filtered.
        If keyascii >= 32 Then
            ' Boxes 0, 11 and 12 use the Solo_numeros_y_letras restriction; boxes 3 to 6 use
            ' Solo_numeros.
            If nIndex = 0 Or nIndex = 11 Or nIndex = 12 Then
                e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_y_letras, "")
            Else
                e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
            End If
        End If

        ' Enter is swallowed and sent as Tab, so it moves to the next control and fires the
        ' LostFocus validation.
        If keyascii = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txtDatos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_3.KeyDown, txtDatos_5.KeyDown, _
                                                                                                                 txtDatos_6.KeyDown, txtDatos_4.KeyDown

    End Sub

    Private Sub txtTexto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTexto.KeyPress

        Dim keyascii As Integer = Convert.ToInt32(e.KeyChar)
        '| Validar entrada
        If keyascii >= 32 Then
            ' Text typed in the column text panel gets the same Solo_numeros_y_letras restriction;
            ' control keys pass unchanged.
            e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_y_letras, "")
        End If
    End Sub

    Private Sub txtTexto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTexto.TextChanged

    End Sub
End Class
