' Partial form code that keeps a grid bound to wTablaPresas in step with a linked map view
' (miVista) and a set of edit panels. Picking an item in ComboBox_2 reloads the table through
' actualizaTabla, sets the view's study rectangle and moves to row 0 through cambiaLinea. Grid
' cursor moves also go through cambiaLinea, while inserts (presaGraba) and deletes write through
' the adapter da and then reload the whole table. refrescaPintaPresa draws the row at numLin,
' guarded by the shared bMeMeto flag. The aPresas, aBtnEle and aTxtEle arrays hold the values for
' the CtlPanelRelleno4 panel, using indices from 1 upward.
Imports funTopo = funGene.funTopo
Imports PROYECTO = brimeTec
Imports funGene
Imports braraZo
Imports funPresas

Partial Public Class frmTablaPresas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True on the first row whose aBusca(nTabla) column, as a string, equals sCodigo;
    ''' otherwise the result stays at its default False. Setting CurrentCell raises
    ''' DataGrid1_CurrentCellChanged, so cambiaLinea also runs for the found row.
    ''' </summary>
    Public Function localizaElemento(ByVal sCodigo As String) As Boolean
        Dim i As Integer

        For i = 0 To wTablaPresas.Rows.Count - 1
            If CStr(wTablaPresas.Rows(i).Item(aBusca(nTabla))) = sCodigo Then
                Me.DataGrid1.UnSelect(Me.DataGrid1.CurrentCell.RowNumber)
                Me.DataGrid1.CurrentCell = New DataGridCell(i, 0)
                Me.DataGrid1.Select(i)
                localizaElemento = True
                Exit For
            End If
        Next
    End Function


    ''' <summary>
    ''' Replaces any existing table styles with one style. That style applies only while the grid
    ''' shows a table named wTablaPresas.TableName. Column headers are hidden and sorting is off, so
    ''' row order stays the order in which the adapter loaded the rows.
    ''' </summary>
    Private Sub personalizaTabla()

        With Me.DataGrid1
            .TableStyles.Clear()
            .ReadOnly = True
            .Font = New Font("Arial", 8)

            Dim miTablaStyle As New DataGridTableStyle
            With miTablaStyle
                .MappingName = wTablaPresas.TableName
                .AllowSorting = False
                .ColumnHeadersVisible = False
                .HeaderFont = New Font("Arial", 8, FontStyle.Bold)
                .PreferredColumnWidth = 0
                .PreferredRowHeight = 15
                .RowHeaderWidth = 16
            End With

            Dim columna As ctlDataGridTextBoxColumn
            columna = New ctlDataGridTextBoxColumn(miTablaStyle, "ID")
            With columna
                .Width = 32
                .Alignment = HorizontalAlignment.Center
            End With

            Dim columna2 As ctlDataGridTextBoxColumn
            columna2 = New ctlDataGridTextBoxColumn(miTablaStyle, "CUENCA")
            With columna2
                .HeaderText = "Cuenca"
                .Width = 45
                .Alignment = HorizontalAlignment.Center
            End With

            Dim columna3 As ctlDataGridTextBoxColumn
            columna3 = New ctlDataGridTextBoxColumn(miTablaStyle, "TRAMO")
            With columna3
                .HeaderText = "Tramo"
                .Width = 38
                .Alignment = HorizontalAlignment.Center
            End With

            Dim columna4 As ctlDataGridTextBoxColumn
            columna4 = New ctlDataGridTextBoxColumn(miTablaStyle, "PUNTO")
            With columna4
                .HeaderText = "Punto"
                .Width = 35
                .Alignment = HorizontalAlignment.Center
            End With

            Dim columna5 As ctlDataGridTextBoxColumn
            columna5 = New ctlDataGridTextBoxColumn(miTablaStyle, "ALTO")
            With columna5
                .HeaderText = "Alto"
                .Width = 30
                .Alignment = HorizontalAlignment.Center
            End With

            ' Columns appear in this order. Only the five mapped fields are shown, because the
            ' style lists no other columns.
            miTablaStyle.GridColumnStyles.AddRange(New DataGridColumnStyle() _
                           {columna, columna2, columna3, columna4, columna5})

            .TableStyles.Add(miTablaStyle)
        End With

    End Sub

    ''' <summary>
    ''' Appends a new row filled by grabarDatosPresa, writes it through da, then clears and refills
    ''' the table so it matches the data source. After that it selects the last row, taking the new
    ''' record to be last after the reload. The function never assigns its result.
    ''' </summary>
    Friend Function presaGraba(ByRef miPresa As vPresa) As Boolean
        Dim row As DataRow

        row = wTablaPresas.NewRow
        grabarDatosPresa(row, miPresa)
        wTablaPresas.Rows.Add(row)

        ' Update must run before Clear; clearing first would drop the pending added row before it
        ' is written.
        da.Update(wTablaPresas)
        wTablaPresas.Clear()

        da.Fill(wTablaPresas)
        DataGrid1.Refresh()

        Dim i As Integer
        i = wTablaPresas.Rows.Count - 1

        If i >= 0 Then
            ' Only row 0 is unselected here, not whichever row was highlighted before.
            Me.DataGrid1.UnSelect(0)
            Me.DataGrid1.CurrentCell = New DataGridCell(i, 0)
            Me.DataGrid1.Select(i)
        End If

    End Function

    ''' <summary>
    ''' Creates a Graphics on the view's Lienzo for a one-off repaint, delegates to the overload and
    ''' disposes it.
    ''' </summary>
    Sub refrescaPintaPresa()
        Dim g As Graphics

        g = _miFormularioVista.Lienzo.CreateGraphics()

        refrescaPintaPresa(g)
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the row at numLin as a half-transparent polygon (ITEM and X_Y, anchored at XMIN/YMIN)
    ''' and a 3-pixel line between the X_DCHA/Y_DCHA and X_IZDA/Y_IZDA points. It then marks the
    ''' X_PUNTO/Y_PUNTO point of every row that falls inside the current map frame.
    ''' </summary>
    Sub refrescaPintaPresa(ByVal g As Graphics)
        Dim brocha As Brush
        Dim i As Integer
        Dim x As Single, x_dcha As Single, x_izda As Single
        Dim y As Single, y_dcha As Single, y_izda As Single
        Dim pluma As Pen

        ' bMeMeto works as a reentrancy guard. It is cleared here and restored in the Finally
        ' block, so painting resumes after every exit from this point on.
        If bMeMeto = False Then Exit Sub
        bMeMeto = False
        Try

            ' GoTo salir jumps to a label still inside the Try, so the Finally block runs and
            ' bMeMeto is restored.
            If wTablaPresas Is Nothing Then GoTo salir
            If wTablaPresas.Rows.Count <= 0 Then GoTo salir

            If IsDBNull(wTablaPresas.Rows(numLin).Item("XMIN")) = True Then
                x = 0
            Else
                x = wTablaPresas.Rows(numLin).Item("XMIN")
            End If

            If IsDBNull(wTablaPresas.Rows(numLin).Item("YMIN")) = True Then
                y = 0
            Else
                y = wTablaPresas.Rows(numLin).Item("YMIN")
            End If

            ' The product test skips rows with a missing coordinate (DBNull read as 0) and rows
            ' whose coordinates differ in sign. For example, x=0 gives 0 and x=-5, y=3 gives -15,
            ' so both exit.
            If Not (x * y > 0) Then GoTo salir
            ' In manual mode, drawing happens only while CheckBox2 is ticked.
            If bManual And (Not Me.CheckBox2.Checked) Then GoTo salir

            Dim sDepo As String, sCoorDepo As String, cColor As Color

            sDepo = wTablaPresas.Rows(numLin).Item("ITEM")
            sCoorDepo = wTablaPresas.Rows(numLin).Item("X_Y")

            cColor = Color.FromArgb(128, 0, 0, 192)
            pluma = New Pen(cColor, 1)
            brocha = New SolidBrush(cColor)

            brimeTec.funVistas.pintaPoligono(_miFormularioVista, g, sDepo, x, y, sCoorDepo, pluma, brocha)
            pluma.Dispose()
            brocha.Dispose()

            x_dcha = wTablaPresas.Rows(numLin).Item("X_DCHA")
            y_dcha = wTablaPresas.Rows(numLin).Item("Y_DCHA")
            x_izda = wTablaPresas.Rows(numLin).Item("X_IZDA")
            y_izda = wTablaPresas.Rows(numLin).Item("Y_IZDA")

            cColor = Color.FromArgb(255, 0, 0, 192)
            pluma = New Pen(cColor, 3)
            brimeTec.funVistas.pintaLinea(_miFormularioVista, g, sDepo, x_dcha, y_dcha, x_izda, y_izda, pluma)
            pluma.Dispose()

            x = wTablaPresas.Rows(numLin).Item("X_PUNTO")
            y = wTablaPresas.Rows(numLin).Item("Y_PUNTO")

            cColor = Color.FromArgb(255, 192, 192, 0)
            pluma = New Pen(cColor, 1)
            brocha = New SolidBrush(cColor)

            'el resto
            For i = 0 To wTablaPresas.Rows.Count - 1
                x = wTablaPresas.Rows(i).Item("X_PUNTO")
                y = wTablaPresas.Rows(i).Item("Y_PUNTO")

                ' Each row is tested against the view's current rectangle. The ITEM of the
                ' selected row (sDepo) is passed for every point drawn.
                If funTopo.puntoDentro(x, y, _miFormularioVista.GetRecuadroMapa(PROYECTO.funVistas.TipoRecuadroVista.Actual)) = True Then
                    brimeTec.funVistas.pintaPunto(_miFormularioVista, g, sDepo, x, y, 0, 10, True, pluma, brocha)
                End If
            Next

            pluma.Dispose()
            brocha.Dispose()

salir:
        Finally
            bMeMeto = True
        End Try

    End Sub

    ''' <summary>
    ''' Assigns a new vTipoDuplo as the selected item. When it matches a list item and the index
    ''' changes, ComboBox_2_SelectedIndexChanged runs and reloads the table.
    ''' </summary>
    Private Sub selecCombo(ByVal nIde As Integer, ByVal sAcui As String)

        Dim vT As New funGene.funDeclara.vTipoDuplo(nIde, sAcui)

        Me.ComboBox_2.SelectedItem = vT

    End Sub


    ''' <summary>
    ''' Backed by ext_IDEAcuifero, which ComboBox_2_SelectedIndexChanged also overwrites on every
    ''' selection.
    ''' </summary>
    Public Property IDEAcuifero() As Integer
        Get
            Return ext_IDEAcuifero
        End Get
        Set(ByVal Value As Integer)
            ext_IDEAcuifero = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by ext_Nombre, which is overwritten on every combo selection and copied into the
    ''' view's Nombre.
    ''' </summary>
    Public Property NombreAcuifero() As String
        Get
            Return ext_Nombre
        End Get
        Set(ByVal Value As String)
            ext_Nombre = Value
        End Set
    End Property

    ''' <summary>
    ''' Margin added on every side of the W_CUE bounds when the combo builds the study rectangle.
    ''' </summary>
    Public Property MargenVista As Integer
        Get
            Return _MargenVista
        End Get
        Set(ByVal value As Integer)
            _MargenVista = value
        End Set
    End Property

    ''' <summary>
    ''' The view used for painting, selection and the study rectangle. It must be set before the
    ''' combo changes or a repaint runs.
    ''' </summary>
    Public Property miVista As brimeTec.clsVista
        Get
            Return _miFormularioVista
        End Get
        Set(ByVal Value As brimeTec.clsVista)
            _miFormularioVista = Value
        End Set
    End Property
    ''' <summary>
    ''' nTabla also indexes aBusca, so it picks the column that localizaElemento compares against.
    ''' </summary>
    Public ReadOnly Property TipoElemento As Integer
        Get
            Return nTabla
        End Get

    End Property


    ''' <summary>
    ''' Both buttons hide the panel, but only index 1 rebuilds aPresas. The index comes from the
    ''' control name through funMisce.getIndex.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                            Handles BAceptar_0.Click, BAceptar_1.Click

        Dim oB As Button = sender
        Dim nUltimo As Integer, nInde As Integer, i As Integer

        If oB.Name = "" Then Exit Sub

        nInde = funMisce.getIndex(oB.Name)

        nUltimo = 0

        ' Positive values from buttons tagged "+" are packed into aPresas(1..n) in button order;
        ' slot 0 is unused. Example: buttons 1 and 3 tagged "+" with 5 and 8 give aPresas = {_, 5,
        ' 8}. If nothing qualifies, the array becomes a single value of 10.
        If nInde = 1 Then
            ReDim aPresas(4)
            For i = 1 To aBtnEle.Length - 1
                If aBtnEle(i).Tag Is "+" Then

                    If Val(aTxtEle(i).Text) > 0 Then
                        nUltimo = nUltimo + 1
                        aPresas(nUltimo) = Val(aTxtEle(i).Text)
                    End If

                End If
            Next i
            If nUltimo > 0 Then
                ReDim Preserve aPresas(nUltimo)
            Else
                ReDim aPresas(1)
                aPresas(1) = 10
            End If

        End If

        Me.CtlPanelRelleno4.Visible = False

    End Sub

    ''' <summary>
    ''' Flips the clicked button between "+" (Imagen1) and "-" (Imagen2). Any tag other than "-",
    ''' including an unset one, becomes "-".
    ''' </summary>
    Private Sub btnEle_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                            Handles btnEle_1.Click, btnEle_2.Click, btnEle_4.Click, btnEle_3.Click

        Dim oB As ctlBotonBouncingHover = sender
        Dim nInde As Integer

        If oB.Name = "" Then Exit Sub

        nInde = funMisce.getIndex(oB.Name)

        If aBtnEle(nInde).Tag Is "-" Then
            aBtnEle(nInde).Tag = "+"
            aBtnEle(nInde).Image = aBtnEle(nInde).Imagen1
        Else
            aBtnEle(nInde).Tag = "-"
            aBtnEle(nInde).Image = aBtnEle(nInde).Imagen2
        End If

    End Sub

    ''' <summary>
    ''' On "Si", builds the ELI_MANU filter in sWhere from the checked option. Val turns non-numeric
    ''' text into 0, so "abc" gives "ELI_MANU = 0". If no option is checked, the previous sWhere is
    ''' kept. The table is then rebuilt and the combo handler rerun so the filter applies to the
    ''' current selection.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK_Si.Click, btnOK_No.Click

        Dim oB As Button = sender

        If oB.Text = "Si" Then
            If Me.optValor_0.Checked Then
                sWhere = "ELI_MANU = "
                sWhere = sWhere & Val(Me.TextBox4.Text)
            ElseIf Me.optValor_1.Checked Then
                sWhere = "ELI_MANU > "
                sWhere = sWhere & Val(Me.TextBox4.Text)
            ElseIf Me.optValor_2.Checked Then
                sWhere = "ELI_MANU = 0 OR ELI_MANU > 4"
            End If
            Me.asignaTabla(True)
            Me.ComboBox_2_SelectedIndexChanged(sender, e)
        End If


        Me.GroupBox4.Visible = False

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.CtlPanelRelleno4.Visible = False
    End Sub

    Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click

        ' TextBox3 is shown only while CheckBox1 is ticked.
        Me.TextBox3.Visible = Me.CheckBox1.Checked

    End Sub


    ''' <summary>
    ''' Reloads the table for the chosen item and stores its id and name. For a positive id, it
    ''' builds the study rectangle from the W_CUE row at the same index as the combo, which relies
    ''' on both lists being in the same order.
    ''' </summary>
    Private Sub ComboBox_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_2.SelectedIndexChanged

        Dim vT As funGene.funDeclara.vTipoDuplo

        vT = Me.ComboBox_2.SelectedItem

        bCombo = (vT.nIDE > 0)
        Me.actualizaTabla(vT, False)

        Me.ext_IDEAcuifero = vT.nIDE
        Me.ext_Nombre = vT.sCadena

        If vT.nIDE > 0 Then

            Dim g As Integer, nCirc As Integer, nColor As Integer
            Dim nXMI As Integer, nYMI As Integer, nXMA As Integer, nYMA As Integer

            g = Me.ComboBox_2.SelectedIndex

            ' Columns 3 to 6 of W_CUE are widened by the margin. Example: a column-3 value of 1000
            ' with a margin of 50 gives nXMI = 950, and a column-5 value of 2000 gives nXMA =
            ' 2050.
            nXMI = CInt(W_CUE.Rows(g).Item(3)) - _MargenVista
            nYMI = CInt(W_CUE.Rows(g).Item(4)) - _MargenVista
            nXMA = CInt(W_CUE.Rows(g).Item(5)) + _MargenVista
            nYMA = CInt(W_CUE.Rows(g).Item(6)) + _MargenVista

            nCirc = W_CUE.Rows(g).Item("C_CH")
            nColor = W_CUE.Rows(g).Item("COLOR")

            ' Example: C_CH 12 and COLOR 7 give nCodiCuen 12007. The code stays distinct only
            ' while COLOR is below 1000.
            nCodiCuen = nCirc * 1000 + nColor

            Dim rEstudio As clsGeoRectangulo

            rEstudio = New clsGeoRectangulo(nXMI, nYMI, nXMA, nYMA)

            _miFormularioVista.Nombre = ext_Nombre

            ' Only a shape layer receives the item selection; other layer types are left
            ' unchanged.
            If TypeOf _miFormularioVista.capaActiva Is brimeTec.clsCapaShape Then CType(_miFormularioVista.capaActiva, brimeTec.clsCapaShape).selItem(Me.ext_IDEAcuifero, "", False)
            _miFormularioVista.RecuadroEstudio = rEstudio
        End If

        ' numLin is set to -1 so it no longer names a row of the reloaded table before cambiaLinea
        ' moves to row 0.
        numLin = -1
        cambiaLinea(0, True, False)

        RaiseEvent CambioEnCombo("Cuenca seleccionada: " & Me.ext_Nombre)

    End Sub

    Private Sub CtlBotonBouncingHover1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover1.Click

        ' Closes the form.
        Me.Close()
    End Sub

    ''' <summary>
    ''' "+" widens the form to just past this button's right edge, and "-" narrows it to 10 pixels
    ''' past GroupBox1.
    ''' </summary>
    Private Sub CtlBotonBouncingHover2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover2.Click

        If Me.CtlBotonBouncingHover2.Tag Is "-" Then
            Me.CtlBotonBouncingHover2.Tag = "+"
            Me.CtlBotonBouncingHover2.Image = Me.CtlBotonBouncingHover2.Imagen2
            Me.Width = Me.CtlBotonBouncingHover2.Left + Me.CtlBotonBouncingHover2.Width + 10
        Else
            Me.CtlBotonBouncingHover2.Tag = "-"
            Me.CtlBotonBouncingHover2.Image = Me.CtlBotonBouncingHover2.Imagen1
            Me.Width = GroupBox1.Left + GroupBox1.Width + 10
        End If
    End Sub

    ''' <summary>
    ''' Deletes the record at the binding position after confirmation, writes the change, reloads
    ''' and reselects a nearby row.
    ''' </summary>
    Private Sub CtlBotonBouncingHover3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover3.Click
        Dim nRow As Integer
        Dim nResp As MsgBoxResult

        If wTablaPresas.Rows.Count <= 0 Then Exit Sub


        nResp = MsgBox("Se va a eliminar el registro activo", _
        MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, _
        "Confirmación")

        If nResp = MsgBoxResult.Yes Then
            ' bMeMeto is cleared during the write and reload, so any refrescaPintaPresa call exits
            ' instead of reading a half-loaded table.
            bMeMeto = False
            nRow = numLin
            enlaceBase.RemoveAt(enlaceBase.Position)
            da.Update(wTablaPresas)
            wTablaPresas.Clear()
            da.Fill(wTablaPresas)
            bMeMeto = True
            DataGrid1.Refresh()
            ' Clamps the old row index to the new last row. Deleting row 4 of 5 leaves indices 0
            ' to 3, so nRow becomes 3. An empty table gives -1, and the grid selection is skipped.
            nRow = funMates.fMin(Of Integer)(nRow, wTablaPresas.Rows.Count - 1)
            If nRow >= 0 Then
                Me.DataGrid1.UnSelect(0)
                Me.DataGrid1.CurrentCell = New DataGridCell(nRow, 0)
                Me.DataGrid1.Select(nRow)
            End If

            numLin = -2

            cambiaLinea(nRow, True, False)

        End If


    End Sub

    ''' <summary>
    ''' Resets every entry to empty and "-", then fills slot i from aPresas(i) and marks it "+".
    ''' Because BAceptar packs the values, they come back in the lowest slots: 5 saved from slot 1
    ''' and 8 from slot 3 reappear in slots 1 and 2.
    ''' </summary>
    Private Sub CtlBotonBouncingHover4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover4.Click
        Dim i As Integer

        For i = 1 To aBtnEle.Length - 1
            aTxtEle(i).Text = ""
            aBtnEle(i).Tag = "-"
            aBtnEle(i).Image = aBtnEle(i).Imagen2
        Next

        For i = 1 To aPresas.Length - 1
            If aPresas(i) > 0 Then
                aTxtEle(i).Text = aPresas(i)
                aBtnEle(i).Tag = "+"
                aBtnEle(i).Image = aBtnEle(i).Imagen1
            End If
        Next

        Me.CtlPanelRelleno4.Location = New Point(40, 40)
        Me.CtlPanelRelleno4.Visible = True

    End Sub

    ''' <summary>
    ''' Copies the shown fields to the clipboard as fixed-width text. Each label is padded or cut to
    ''' 20 characters, and each value is right-aligned in 20 characters. A value longer than 20
    ''' keeps only its last 20 characters, so "ID:" becomes "ID:" plus 17 spaces. The observations
    ''' line is not truncated.
    ''' </summary>
    Private Sub CtlBotonBouncingHover5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover5.Click
        Dim s As String = ""

        If Clipboard.ContainsText Then
            Clipboard.Clear()
        End If

        s = s & Strings.Left("ID:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_0.Text, 20) & vbCrLf
        s = s & Strings.Left("CUENCA:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_1.Text, 20) & vbCrLf
        s = s & Strings.Left("TRAMO:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_2.Text, 20) & vbCrLf
        s = s & Strings.Left("PUNTO:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_3.Text, 20) & vbCrLf
        s = s & Strings.Left("REFERENCIA:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_4.Text, 20) & vbCrLf


        s = s & Strings.Left("PUNTO CERRADA:" & Space(20), 20) & Strings.Right(Space(20) & "(" & Me.txtDatos_5.Text & "," & Me.txtDatos_6.Text & ")", 20) & vbCrLf
        s = s & Strings.Left("ESTR. DERECHO:" & Space(20), 20) & Strings.Right(Space(20) & "(" & Me.txtDatos_7.Text & "," & Me.txtDatos_8.Text & ")", 20) & vbCrLf
        s = s & Strings.Left("ESTR. IZQUIERDO:" & Space(20), 20) & Strings.Right(Space(20) & "(" & Me.txtDatos_9.Text & "," & Me.txtDatos_10.Text & ")", 20) & vbCrLf

        s = s & Strings.Left("ANCHO:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_11.Text, 20) & " m" & vbCrLf
        s = s & Strings.Left("ALTO:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_12.Text, 20) & " m" & vbCrLf
        s = s & Strings.Left("ALTURA MEDIA:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_25.Text, 20) & " m" & vbCrLf

        s = s & Strings.Left("SUP. EMBALSE:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_13.Text, 20) & " km2" & vbCrLf
        s = s & Strings.Left("VOL. EMBALSE:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_14.Text, 20) & " m3" & vbCrLf
        s = s & Strings.Left("CUENCA VERTIENTE:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_15.Text, 20) & " km2" & vbCrLf

        s = s & Strings.Left("APORTA. MEDIA ANUAL:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_16.Text, 20) & " m3" & vbCrLf
        s = s & Strings.Left("VOLUMEN REGULADO:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_17.Text, 20) & " m3" & vbCrLf
        s = s & Strings.Left("VOLUMEN REBOSADO:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_18.Text, 20) & " m3" & vbCrLf

        s = s & Strings.Left("REGULACION:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_19.Text, 20) & " %" & vbCrLf
        s = s & Strings.Left("DIAS CON AGUA:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_20.Text, 20) & " %" & vbCrLf
        s = s & Strings.Left("PRECIP. MEDIA ANUAL:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_21.Text, 20) & " mm" & vbCrLf

        s = s & Strings.Left("COEF. ESCORRENTIA:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_22.Text, 20) & " %" & vbCrLf
        s = s & Strings.Left("SUP. POCO PERMEABLE:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_23.Text, 20) & " %" & vbCrLf
        s = s & Strings.Left("SUELOS UTILIZABLES:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_24.Text, 20) & " %" & vbCrLf

        s = s & Strings.Left("COSTE ESTIMADO:" & Space(20), 20) & Strings.Right(Space(20) & Me.txtDatos_28.Text, 20) & " €/m3" & vbCrLf

        s = s & Strings.Left("OBSERVACIONES:" & Space(20), 20) & Me.txtDatos_29.Text & vbCrLf

        Clipboard.SetText(s)

    End Sub

    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged

        ' Moving the grid cursor makes the row under it current through cambiaLinea, then
        ' highlights the whole row.
        cambiaLinea(DataGrid1.CurrentCell.RowNumber, False, False)

        Me.DataGrid1.Select(Me.DataGrid1.CurrentCell.RowNumber)
    End Sub


End Class
