' Keeps a grid of presa records (wTablaPresas, filled and saved through the adapter da) in step
' with a map view in _miFormularioVista, and lets the user add, edit, delete, filter and copy
' those records. calculaPresasVista computes presas at a map point and stores each one through
' presaGraba. presaGraba, presaModifica and the delete button all follow the same order: write the
' change, call da.Update, clear the table, call da.Fill, then select a row again. numLin holds the
' selected row, and callers set it to -2 to make cambiaLinea reload a row even when its index has
' not changed. cambiaLinea loads the row into miPresa and the fields, frames the map and raises
' CambioEnTabla. refrescaPintaPresa draws the selected presa, using the bMeMeto field as a
' re-entry guard.
Partial Public Class frmPresas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Calcula presas en X, Y, una vez conocida la vista activa
    ''' </summary>
    ''' <param name="nXX"></param>
    ''' <param name="nYY"></param>
    ''' <remarks></remarks>
    Public Sub calculaPresasVista(ByVal nXX As Double, ByVal nYY As Double)
        Dim nCuenca As Integer
        Dim wRect As funGene.clsGeoRectangulo = Nothing
        Dim wTablaCuenca As System.Data.DataRow
        ' Nothing happens, and no message is shown, unless aPresas has an upper bound above zero
        ' (at least two elements). Index 1 of aPresas is the height set in BAceptar_Click.
        If UBound(aPresas) > 0 Then
            ' The layer name is compared in upper case, so "ali_cuen" also matches. Any other
            ' active layer only shows the message in the Else branch.
            If UCase(_miFormularioVista.capaActiva.Archivo.NombreArchivo) = "ALI_CUEN" Then
                ' The search tolerance is the larger of 5 and EscalaVista/500. For example, a
                ' scale of 5000 gives 10, and a scale of 1000 gives 2, so 5 is used.
                wTablaCuenca = _miFormularioVista.DoBusca(nXX, nYY, funGene.funMates.fMax(Of Single)(5, CSng(_miFormularioVista.EscalaVista / 500)), wRect, 0)
                ' The basin key is C_CH*1000 + C_CUEN. For example, C_CH 3 and C_CUEN 27 give
                ' 3027. Val turns text that is not numeric into 0.
                nCuenca = CInt(Val(wTablaCuenca("C_CH"))) * 1000 + CInt(Val(wTablaCuenca("C_CUEN")))
                ' When the key is zero or negative, the method returns before anything is drawn or
                ' computed.
                If Not nCuenca > 0 Then Exit Sub
                'Marcamos el punto zona de presas:    
                Dim myG As New funGDI.clsGrafico(_miFormularioVista.Lienzo)
                Dim nRad As Integer = 3
                Dim miPrese As vPresa
                Using miPenCirc As New Pen(Color.Blue), miBrushCirc As New SolidBrush(Color.Blue)
                    ' Marks the clicked UTM point as a filled blue circle of radius 3, after
                    ' converting it to canvas coordinates.
                    myG.DibujarCirculo(_miFormularioVista.fUTM2Punto(nXX, nYY), nRad, miPenCirc, miBrushCirc)
                    myG.Actualizar()
                End Using
                myG.Dispose()
                ' Clears bPosible on the current miPresa before the new presas are computed.
                miPresa.bPosible = False
                Dim wColec As ArrayList
                ' A Nothing result means no presa could be generated at this point. Otherwise each
                ' element is cast to vPresa and stored as a new row.
                wColec = funPresas.calculaPresas(nCuenca, nXX, nYY, aPresas, True)
                If wColec Is Nothing Then
                    MsgBox("No se ha podido generar presa en X: " & nXX & " Y: " & nYY)
                Else
                    For Each miPrese In wColec
                        ' Each presaGraba call refills the table and selects its last row, so
                        ' after the loop the grid points at the last row of the refilled table.
                        presaGraba(miPrese)
                    Next
                End If
            Else
                MsgBox("La capa activa debe ser la de Cuencas")
            End If
        End If
    End Sub

    ''' <summary>
    ''' nnn is the row to show. bRecuadroEstudio frames the study zone instead of the row. The
    ''' parameter bMeMeto forces a reload of the same row, and inside this method it hides the form
    ''' field that refrescaPintaPresa uses as its paint guard.
    ''' </summary>
    Public Sub cambiaLinea(ByVal nnn As Integer, Optional ByVal bRecuadroEstudio As Boolean = False, Optional ByVal bMeMeto As Boolean = False)
        Dim nXX As Single, nYY As Single, nAlto As Integer
        ' Callers set numLin to -2 first to force a reload, because -2 never equals a row index.
        If nnn <> numLin Or bMeMeto Then
            numLin = nnn
            Call limpiaCampos()
            escribeTitulo()
            If Not wTablaPresas Is Nothing Then
                ' A negative index skips loading, so nothing is read from the table for -1 or -2.
                If wTablaPresas.Rows.Count > 0 And numLin >= 0 Then
                    miPresa = funPresas.datosPresaLeer(wTablaPresas.Rows(numLin), wTablaPresas)
                    actualizaCampos()
                    Dim nX1 As Single, nY1 As Single, nX2 As Single, nY2 As Single
                    ' The row's bounding box is widened by 250 units on every side. For example,
                    ' XMIN 1000 and XMAX 1400 become 750 and 1650.
                    nX1 = CSng(wTablaPresas.Rows(numLin).Item("XMIN")) - 250
                    nY1 = CSng(wTablaPresas.Rows(numLin).Item("YMIN")) - 250
                    nX2 = CSng(wTablaPresas.Rows(numLin).Item("XMAX")) + 250
                    nY2 = CSng(wTablaPresas.Rows(numLin).Item("YMAX")) + 250
                    Dim miRecta As New funGene.clsGeoRectangulo(nX1, nY1, nX2, nY2)
                    _miFormularioVista.RecuadroElemento = miRecta
                    ' There are three framing modes. When CheckBox1 is checked, the map zooms to
                    ' the widened box and may apply a scale. When bRecuadroEstudio is set, the map
                    ' frames the study zone. Otherwise the view is only refreshed.
                    If CheckBox1.Checked Then
                        _miFormularioVista.SetRecuadroMapa(miRecta, True, True, True, False)
                        Dim nT As Integer
                        ' Non-numeric text leaves the scale at 0. Only scales above 1000 are
                        ' applied.
                        If IsNumeric(TextBox3.Text) Then nT = CInt(TextBox3.Text)
                        If nT > 1000 Then _miFormularioVista.EscalaVista = nT
                    ElseIf bRecuadroEstudio Then
                        _miFormularioVista.SetRecuadroMapa(_miFormularioVista.GetRecuadroMapa(brimeTec.funVistas.TipoRecuadroVista.ZonaEstudio), True, True, True, False)
                    Else
                        _miFormularioVista.RefrescaEstaVista(True, True)
                    End If
                    nXX = miPresa.puntoCent.X
                    nYY = miPresa.puntoCent.Y
                    nAlto = miPresa.nAlto
                    ' Listeners receive the item number as text, the centre point and the height
                    ' of the presa that was just loaded.
                    RaiseEvent CambioEnTabla(miPresa.nItem.ToString, nXX, nYY, nAlto)
                ElseIf bRecuadroEstudio Then
                    ' When the table is empty or the index is negative, the study zone can still
                    ' be framed.
                    _miFormularioVista.SetRecuadroMapa(_miFormularioVista.GetRecuadroMapa(brimeTec.funVistas.TipoRecuadroVista.ZonaEstudio), True, True, True, False)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' escribe el contenido en TextBox7 que es donde se dice qué tabla está abierta y qué registro está sobre el que se está
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub escribeTitulo()
        Dim wText As String, wTableName As String = ""
        ' Only nTabla 0 has a name. Any other value leaves the table name empty in the caption.
        Select Case nTabla
            Case 0
                wTableName = "Presas"
        End Select
        ' Any exception here, such as wTablaPresas being Nothing, makes the caption a
        ' connection-failure message instead.
        Try
            wText = ""
            wText = wText & "Tabla: "
            wText = wText & wTableName
            wText = wText & Space(5)
            wText = wText & "registro: "
            If wTablaPresas.Rows.Count > 0 Then
                ' RowNumber starts at zero, so 1 is added, and the result is capped at the row
                ' count. For example, with 5 rows and the current row at 7, the caption shows "5
                ' de 5".
                wText = wText & funGene.funMates.fMin(Me.DataGrid1.CurrentCell.RowNumber + 1, wTablaPresas.Rows.Count)
                wText = wText & " de " & wTablaPresas.Rows.Count
            Else
                wText = wText & "no hay registros"
            End If
        Catch ex As Exception
            wText = ""
            wText = wText & "No se ha podido conectar con la tabla "
            wText = wText & wTableName
        End Try
        Me.DataGrid1.CaptionText = wText
    End Sub

    Private Sub iniciaCadenas()
        Dim nTab As Integer = 0
        ' Each array is resized to a single element (upper bound 0). Only aOrden, aBusca and aItem
        ' are given values.
        ReDim aTablas(nTab), aOrden(nTab), aBusca(0), aItem(0)
        aOrden(0) = "[ID]"
        aBusca(0) = "ITEM" : aItem(0) = "CUENCA"
    End Sub


    ''' <summary>
    ''' Hace algunos ajustes de la presentación de la tabla            
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub personalizaTabla()
        Dim wTablaStyle As DataGridTableStyle
        Dim wColuEstilo As braraZo.ctlDataGridTextBoxColumn

        Dim strTabla As String = ""
        With DataGrid1
            With .TableStyles
                .Clear()
            End With
            .AllowNavigation = False
            .AllowSorting = False             ' Para evitar poder cambiar orden campo cuando pulsas la cabecera de la columna
            .AlternatingBackColor = Color.FromArgb(255, 224, 255, 224) ' Suavísimo color verde
            .PreferredRowHeight = 16
            ' The grid is read-only, so records change only through presaGraba, presaModifica and
            ' the delete button.
            .ReadOnly = True
            .RowHeaderWidth = 15
            .ColumnHeadersVisible = True
            .Font = New Font("Arial", 8)
        End With
        wTablaStyle = New DataGridTableStyle
        With wTablaStyle
            ' The DataGrid applies this style only while MappingName matches the name of the bound
            ' table. Renaming the table would drop every setting below.
            .MappingName = wTablaPresas.TableName
            .AllowSorting = False
            .ColumnHeadersVisible = False ' Que no se vea la cabecera de las columnas
            .HeaderFont = New Font("Arial", 8, FontStyle.Bold)
            .PreferredColumnWidth = 0
            .PreferredRowHeight = 16
            .RowHeaderWidth = 15
        End With

        ' Once column styles are added, the grid shows only these four columns (ID, CUENCA,
        ' X_PUNTO, Y_PUNTO), in this order. ID keeps an empty header text.
        wColuEstilo = New braraZo.ctlDataGridTextBoxColumn(wTablaStyle, "ID")
        With wColuEstilo
            .Width = 32
            .Alignment = HorizontalAlignment.Center
        End With
        wTablaStyle.GridColumnStyles.Add(wColuEstilo)
        wColuEstilo = Nothing

        wColuEstilo = New braraZo.ctlDataGridTextBoxColumn(wTablaStyle, "CUENCA")
        With wColuEstilo
            .HeaderText = "Cuenca"
            .Width = 50
            .Alignment = HorizontalAlignment.Center
        End With
        wTablaStyle.GridColumnStyles.Add(wColuEstilo)
        wColuEstilo = Nothing

        wColuEstilo = New braraZo.ctlDataGridTextBoxColumn(wTablaStyle, "X_PUNTO")
        With wColuEstilo
            .HeaderText = "X UTM"
            .Width = 52
            .Alignment = HorizontalAlignment.Center
        End With
        wTablaStyle.GridColumnStyles.Add(wColuEstilo)
        wColuEstilo = Nothing
        wColuEstilo = New braraZo.ctlDataGridTextBoxColumn(wTablaStyle, "Y_PUNTO")
        With wColuEstilo
            .HeaderText = "Y UTM"
            .Width = 52
            .Alignment = HorizontalAlignment.Center
        End With
        wTablaStyle.GridColumnStyles.Add(wColuEstilo)
        wColuEstilo = Nothing

        With DataGrid1
            With .TableStyles
                .Add(wTablaStyle)
            End With
        End With
    End Sub


    ''' <summary>
    ''' Adds miPresa as a new row, sends it to the data source, and then refills the table so the
    ''' grid shows the rows as read back. The last row is selected afterwards. Unlike presaModifica,
    ''' this does not call cambiaLinea, so the fields are not reloaded here.
    ''' </summary>
    Friend Function presaGraba(ByRef miPresa As funPresas.vPresa) As Boolean
        Dim wRow As DataRow
        wRow = wTablaPresas.NewRow
        funPresas.datosPresaGrabar(wRow, miPresa)
        wTablaPresas.Rows.Add(wRow)
        da.Update(wTablaPresas)
        wTablaPresas.Clear()
        da.Fill(wTablaPresas)
        DataGrid1.Refresh()
        Dim nLin As Integer
        nLin = wTablaPresas.Rows.Count - 1
        If nLin >= 0 Then
            ' Row 0 is unselected before the new current row is selected, because a refill can
            ' leave an earlier selection highlighted.
            DataGrid1.UnSelect(0)
            DataGrid1.CurrentCell = New DataGridCell(nLin, 0)
            DataGrid1.Select(nLin)
        End If
    End Function
    ''' <summary>
    ''' Overwrites the row under the grid's current cell with miPresa, saves it and refills the
    ''' table. The same row index is then selected and reloaded.
    ''' </summary>
    Friend Function presaModifica(ByRef miPresa As vPresa) As Boolean
        Dim wRow As DataRow
        Dim nLin As Integer
        Dim miCeldaActiva As DataGridCell = DataGrid1.CurrentCell
        nLin = miCeldaActiva.RowNumber
        wRow = wTablaPresas.Rows(nLin)
        If nLin >= 0 Then
            funPresas.datosPresaGrabar(wRow, miPresa)
            da.Update(wTablaPresas)
            wTablaPresas.Clear()
            da.Fill(wTablaPresas)
            DataGrid1.Refresh()
            DataGrid1.UnSelect(0)
            miCeldaActiva = New DataGridCell(nLin, 0)
            DataGrid1.CurrentCell = miCeldaActiva
            DataGrid1.Select(nLin)
            ' Setting -2 makes cambiaLinea reload nLin even though it is the same index, so the
            ' fields and the map pick up the refilled values.
            numLin = -2 : cambiaLinea(nLin, False, False)
        End If
    End Function

    Sub refrescaPintaPresa()
        ' The Graphics object is created on the canvas control for a one-off redraw and is
        ' disposed by Using. The overload below does the drawing.
        Using miG As Graphics = _miFormularioVista.Lienzo.CreateGraphics
            refrescaPintaPresa(miG)
        End Using
    End Sub

    Sub refrescaPintaPresa(ByVal g As Graphics)
        ' bMeMeto works as a guard. It is cleared while painting and set back in the Finally
        ' block, also after an error, so a nested paint does nothing. The delete handler also
        ' clears it so paints during the table refill are skipped.
        If Me.bMeMeto = False Then Exit Sub
        bMeMeto = False
        Try
            If wTablaPresas IsNot Nothing Then
                If wTablaPresas.Rows.Count > 0 And numLin >= 0 Then
                    Dim miBrush As Brush
                    Dim miPen As Pen, miC As Color
                    Dim i As Integer
                    'pintamos el recuadro 
                    Dim nXI1 As Single, nYI1 As Single, nXI2 As Single, nYI2 As Single, nXM As Single, nYM As Single
                    ' A null XMIN or YMIN is read as 0. The product test below then requires both
                    ' values to be non-zero with the same sign. For example, XMIN 0 skips all
                    ' drawing, and two negative values pass.
                    If IsDBNull(wTablaPresas.Rows(numLin).Item("XMIN")) Then
                        nXI1 = 0
                    Else
                        nXI1 = wTablaPresas.Rows(numLin).Item("XMIN")
                    End If
                    If IsDBNull(wTablaPresas.Rows(numLin).Item("YMIN")) Then
                        nYI1 = 0
                    Else
                        nYI1 = wTablaPresas.Rows(numLin).Item("YMIN")
                    End If
                    If nXI1 * nYI1 > 0 Then
                        Dim sIdentif As String, wCadenaPunto As String
                        sIdentif = wTablaPresas.Rows(numLin).Item("ITEM")
                        wCadenaPunto = wTablaPresas.Rows(numLin).Item("X_Y")
                        ' The box polygon uses a half-transparent blue (alpha 128) for both the
                        ' outline and the fill.
                        miC = Color.FromArgb(128, 0, 0, 192) : miPen = New Pen(miC, 1)
                        miBrush = New SolidBrush(miC)
                        'Primero pintamos el Recuadro:
                        brimeTec.funVistas.pintaPoligono(_miFormularioVista, g, sIdentif, nXI1, nYI1, wCadenaPunto, miPen, miBrush)
                        'Luego pintamos la punta de la presa:
                        nXI2 = wTablaPresas.Rows(numLin).Item("X_DCHA")
                        nYI2 = wTablaPresas.Rows(numLin).Item("Y_DCHA")
                        nXM = wTablaPresas.Rows(numLin).Item("X_IZDA")
                        nYM = wTablaPresas.Rows(numLin).Item("Y_IZDA")

                        ' The line between the right and left points is drawn in opaque blue with
                        ' width 3, over the box.
                        miPen.Dispose() : miC = Color.FromArgb(255, 0, 0, 192) : miPen = New Pen(miC, 3)
                        brimeTec.funVistas.pintaLinea(_miFormularioVista, g, sIdentif, nXI2, nYI2, nXM, nYM, miPen)

                        nXI1 = wTablaPresas.Rows(numLin).Item("X_PUNTO")
                        nYI1 = wTablaPresas.Rows(numLin).Item("Y_PUNTO")
                        miPen.Dispose() : miBrush.Dispose() : miC = Color.FromArgb(255, 192, 192, 0) : miPen = New Pen(miC, 1)
                        miBrush = New SolidBrush(miC)
                        ' The point of every row is drawn, but only when it lies inside the
                        ' current map box. Each point is tagged with the identifier of the
                        ' selected row.
                        For i = 0 To wTablaPresas.Rows.Count - 1
                            nXI1 = wTablaPresas.Rows(i).Item("X_PUNTO")
                            nYI1 = wTablaPresas.Rows(i).Item("Y_PUNTO")
                            If funGene.funTopo.puntoDentro(nXI1, nYI1, _miFormularioVista.GetRecuadroMapa(brimeTec.funVistas.TipoRecuadroVista.Actual)) Then
                                brimeTec.funVistas.pintaPunto(_miFormularioVista, g, sIdentif, nXI1, nYI1, 0, 10, True, miPen, miBrush)
                            End If
                        Next
                        miPen.Dispose()
                        miBrush.Dispose()
                    End If
                End If
            End If
        Finally
            bMeMeto = True
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves four buttons. The index comes from the button name through getIndex, and
    ''' a button with an empty name is ignored.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click, bAceptar_10.Click, bAceptar_11.Click
        Dim bOk As Boolean = True
        Dim miBoton As Button
        Dim nIndex As Integer
        miBoton = CType(sender, Button)
        If miBoton.Name = "" Then Exit Sub
        nIndex = funGene.funMisce.getIndex(miBoton.Name)
        If nIndex = 1 Then
            ' The height must lie in the closed range from nAltoMin to nAltoMax. Val reads text
            ' that is not numeric as 0, so such text passes only when 0 is in range.
            If Not funGene.funMates.InterCerrado(Me.nAltoMin, Val(Me.txtEle_1.Text), Me.nAltoMax) Then bOk = False
            ' The start date must be strictly earlier than the end date.
            If DateTimePicker1.Value >= DateTimePicker2.Value Then bOk = False
            'Fecha limite

            If bOk Then
                aPresas(1) = CInt(txtEle_1.Text)
                fIni_Presas = DateTimePicker1.Value
                fFin_Presas = DateTimePicker2.Value
                ' Climate data is reloaded only when either date differs by at least one whole day
                ' from the values held in funPresas. A change of time within the same day does not
                ' reload it.
                If Math.Abs(DateDiff(DateInterval.Day, fIni_Presas, funPresas.fIni_Presas)) > 0 _
                    OrElse Math.Abs(DateDiff(DateInterval.Day, fFin_Presas, funPresas.fFin_Presas)) > 0 Then
                    Call funPresas.activaBDA_Clima(fIni_Presas, fFin_Presas)
                End If
            Else
                ' Invalid input exits here, which leaves the parameter panel open and the button
                ' that opened it disabled.
                Exit Sub
            End If
        ElseIf nIndex = 11 Then
            ' Index 11 rebuilds the table with a phase filter, but only when CheckBox2 is
            ' unchecked. optFase_0 maps to 10, optFase_1 to optFase_4 map to 1 to 4, and no
            ' selection maps to 0.
            If CheckBox2.Checked = False Then
                Dim bSELE As Integer
                If Me.optFase_0.Checked Then
                    bSELE = 10
                ElseIf Me.optFase_1.Checked Then
                    bSELE = 1
                ElseIf Me.optFase_2.Checked Then
                    bSELE = 2
                ElseIf Me.optFase_3.Checked Then
                    bSELE = 3
                ElseIf Me.optFase_4.Checked Then
                    bSELE = 4
                Else
                    bSELE = 0
                End If
                actualizaTabla(bSELE, True, True, True)
            End If
        End If

        '  tenemos los siguientes parametros:
        '  A, F. Inic, F. Fin
        If nIndex > 1 Then
            Me.CtlPanelRelleno1.Visible = False
        Else
            Me.CtlPanelRelleno4.Visible = False
            Me.CtlBotonBouncingHover4.Enabled = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Negativo del filtro:
        Me.CtlPanelRelleno4.Visible = False
    End Sub 'Button1_Click

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.CtlPanelRelleno1.Visible = False
    End Sub


    Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        ' The scale box is visible only while CheckBox1 is checked, which is also the only case in
        ' which cambiaLinea reads it.
        TextBox3.Visible = CheckBox1.Checked
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged

    End Sub

    Private Sub CheckBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.Click
        Dim bSELE As Integer
        ' Unchecking applies the selected phase filter, deselects optBoton_1 and raises
        ' BotonPulsado(0). Checking uses filter value 10.
        If Me.CheckBox2.Checked = False Then
            If Me.optFase_0.Checked Then
                bSELE = 10
            ElseIf Me.optFase_1.Checked Then
                bSELE = 1
            ElseIf Me.optFase_2.Checked Then
                bSELE = 2
            ElseIf Me.optFase_3.Checked Then
                bSELE = 3
            ElseIf Me.optFase_4.Checked Then
                bSELE = 4
            Else
                bSELE = 0
            End If
            optBoton_1.Selected = False
            RaiseEvent BotonPulsado(0)

        Else
            bSELE = 10
        End If
        ' The last two arguments are True only when CheckBox2 is unchecked.
        actualizaTabla(bSELE, True, Not CheckBox2.Checked, Not CheckBox2.Checked)
        ' optBoton_1, the delete button and the parameter button are enabled only while CheckBox2
        ' is checked.
        Me.optBoton_1.Enabled = CheckBox2.Checked
        Me.CtlBotonBouncingHover3.Enabled = CheckBox2.Checked 'Botó nuevo
        Me.CtlBotonBouncingHover4.Enabled = CheckBox2.Checked 'Botó nuevo
    End Sub 'CheckBox2_Click

    Private Sub CheckBox2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBox2.MouseUp
        ' A right-click opens the phase filter panel at (30, 40), but only while CheckBox2 is
        ' unchecked.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If Not Me.CheckBox2.Checked Then
                Me.CtlPanelRelleno1.Location = New System.Drawing.Point(30, 40)
                Me.CtlPanelRelleno1.Visible = True
            End If
        End If
    End Sub

    Private Sub CtlBotonBouncingHover1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover1.Click
        Me.Close()
    End Sub

    Private Sub CtlBotonBouncingHover2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover2.Click
        ' The Tag toggles between "-" and "+". "-" narrows the form to just past this button. Any
        ' other value widens the form to just past GroupBox1 and sets the Tag back to "-".
        If Me.CtlBotonBouncingHover2.Tag Is "-" Then
            Me.CtlBotonBouncingHover2.Tag = "+"
            Me.CtlBotonBouncingHover2.Image = Me.CtlBotonBouncingHover2.Imagen2
            Me.Width = Me.CtlBotonBouncingHover2.Left + Me.CtlBotonBouncingHover2.Width + 10
        Else
            Me.CtlBotonBouncingHover2.Tag = "-"
            Me.CtlBotonBouncingHover2.Image = Me.CtlBotonBouncingHover2.Imagen1
            Me.Width = Me.GroupBox1.Left + Me.GroupBox1.Width + 10
        End If
    End Sub

    Private Sub CtlBotonBouncingHover3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover3.Click
        Dim nReg As Integer, nLinActiva As Integer

        ' nReg is 1 when the table has rows and 0 otherwise. The bitwise And with the 0/1 row test
        ' is non-zero only when both are 1.
        nReg = If(wTablaPresas Is Nothing OrElse wTablaPresas.Rows.Count <= 0, 0, 1)
        If nReg And If(numLin >= 0, 1, 0) Then
            Dim respuesta As MsgBoxResult = MsgBox("Se va a eliminar el registro activo", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Confirmación")
            If respuesta = MsgBoxResult.Yes Then
                Me.bMeMeto = False
                nLinActiva = numLin
                ' Removes the record at the binding position. da.Update then sends the deletion to
                ' the data source before the table is refilled.
                Me.enlaceBase.RemoveAt(enlaceBase.Position)
                da.Update(Me.wTablaPresas)
                Me.wTablaPresas.Clear()
                da.Fill(wTablaPresas)
                Me.bMeMeto = True
                DataGrid1.Refresh()
                ' The selected row is clamped to the new last row. For example, deleting index 4
                ' of 5 rows selects index 3, and deleting the only row gives -1, so nothing is
                ' selected.
                nLinActiva = funGene.funMates.fMin(nLinActiva, wTablaPresas.Rows.Count - 1)
                If nLinActiva >= 0 Then
                    DataGrid1.UnSelect(0)
                    DataGrid1.CurrentCell = New DataGridCell(nLinActiva, 0)
                    DataGrid1.Select(nLinActiva)
                End If
                ' -2 forces the reload. True frames the study zone when no row is left to show.
                numLin = -2 : cambiaLinea(nLinActiva, True, False)
            End If
        End If
    End Sub

    Private Sub CtlBotonBouncingHover4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover4.Click
        ' Loads the current height and dates into the parameter panel, so it opens with the values
        ' that are in use.
        txtEle_1.Text = aPresas(1).ToString
        DateTimePicker1.Value = Me.fIni_Presas
        DateTimePicker2.Value = Me.fFin_Presas
        Me.CtlPanelRelleno4.Location = New System.Drawing.Point(40, 40)
        Me.CtlPanelRelleno4.Visible = True
        ' The button stays disabled until BAceptar_Click accepts with index 0 or 1.
        Me.CtlBotonBouncingHover4.Enabled = False 'Botó nuevo
    End Sub

    Private Sub CtlBotonBouncingHover5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover5.Click
        Dim cadena As String = ""
        'Copiar el acumulado:
        If System.Windows.Forms.Clipboard.ContainsText Then System.Windows.Forms.Clipboard.Clear()

        ' Each label is padded or cut to 20 characters, and each value is right-aligned in 20
        ' characters. For example, an ID of "12" becomes 18 spaces followed by "12". A value
        ' longer than 20 characters keeps only its last 20.
        cadena = cadena & Strings.Left("ID:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_0.Text, 20) & vbCrLf
        cadena = cadena & Strings.Left("CUENCA:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_1.Text, 20) & vbCrLf
        cadena = cadena & Strings.Left("PUNTO CERRADA:" & Space(20), 20) _
                        & Strings.Right(Space(20) & "(" & Me.txtDatos_5.Text & "," & Me.txtDatos_6.Text & ")", 20) & vbCrLf
        cadena = cadena & Strings.Left("ESTR. DERECHO:" & Space(20), 20) _
                        & Strings.Right(Space(20) & "(" & Me.txtDatos_7.Text & "," & Me.txtDatos_8.Text & ")", 20) & vbCrLf
        cadena = cadena & Strings.Left("ESTR. IZQUIERDO:" & Space(20), 20) _
                        & Strings.Right(Space(20) & "(" & Me.txtDatos_9.Text & "," & Me.txtDatos_10.Text & ")", 20) & vbCrLf
        cadena = cadena & Strings.Left("ANCHO:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_11.Text, 20) & " m" & vbCrLf
        cadena = cadena & Strings.Left("ALTO:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_12.Text, 20) & " m" & vbCrLf
        cadena = cadena & Strings.Left("ALTURA MEDIA:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_25.Text, 20) & " m" & vbCrLf
        cadena = cadena & Strings.Left("SUP. EMBALSE:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_13.Text, 20) & " km2" & vbCrLf
        cadena = cadena & Strings.Left("VOL. EMBALSE:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_14.Text, 20) & " m3" & vbCrLf
        cadena = cadena & Strings.Left("CUENCA VERTIENTE:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_15.Text, 20) & " km2" & vbCrLf
        ' The date range is written as dd/MM/yyyy from the form's own fIni_Presas and fFin_Presas.
        cadena = cadena & "De " & Format(fIni_Presas, "dd/MM/yyyy") & " a " & Format(fFin_Presas, "dd/MM/yyyy") & vbCrLf
        cadena = cadena & Strings.Left("APORTA. MEDIA ANUAL:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_16.Text, 20) & " m3" & vbCrLf
        cadena = cadena & Strings.Left("PRECIP. MEDIA ANUAL:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_21.Text, 20) & " mm" & vbCrLf
        cadena = cadena & Strings.Left("COEF. ESCORRENTIA:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_22.Text, 20) & " %" & vbCrLf
        cadena = cadena & Strings.Left("SUP. POCO PERMEABLE:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_23.Text, 20) & " %" & vbCrLf
        cadena = cadena & Strings.Left("SUELOS UTILIZABLES:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_24.Text, 20) & " %" & vbCrLf
        cadena = cadena & Strings.Left("COSTE ESTIMADO:" & Space(20), 20) _
                        & Strings.Right(Space(20) & Me.txtDatos_28.Text, 20) & " €/m3" & vbCrLf
        ' Observations are appended without padding or truncation, so their full text is copied.
        cadena = cadena & Strings.Left("OBSERVACIONES:" & Space(20), 20) _
                        & Me.txtDatos_29.Text & vbCrLf

        System.Windows.Forms.Clipboard.SetText(cadena)
    End Sub

    Private Sub CtlBotonBouncingHover7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover7.Click
        ' Saves the current miPresa as a new row through presaGraba and then disables this button.
        Me.presaGraba(Me.miPresa)
        Me.CtlBotonBouncingHover7.Enabled = False
    End Sub

End Class
