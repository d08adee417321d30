' Event handlers for the form that lists the rows of wTablaPresas. Loading sets up the controls,
' the row filter and the sort order, then fills the table. Grid clicks and the Enter key call
' cambiaLinea. The title labels drag two floating panels, and the text boxes accept digits only
' and clamp their values. Results reach listeners through the BotonPulsado and TengoUnSapo events.
' bMeMeto blocks repainting on Move and Resize until loading is done, and bMuevePanta with nRatonX
' and nRatonY carry the drag state from MouseDown through MouseMove to MouseUp.
Imports funGene
Imports funGene.funADO
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports funGene.funExtensiones

Partial Public Class frmPresas
    Inherits System.Windows.Forms.Form

    Public WithEvents optBoton_1 As braraZo.ctlBotonBouncingHover


    ''' <summary>
    ''' Turns every row of wTablaPresas into a polygon and raises the resulting layer through
    ''' TengoUnSapo. The handler exits when the table is Nothing or empty. lstPresas and lstCampos
    ''' grow together, one entry per row, so the polygon at index i belongs with the ID record at
    ''' index i.
    ''' </summary>
    Private Sub CtlBotonBouncingHover8_Click(sender As Object, e As System.EventArgs) Handles CtlBotonBouncingHover8.Click
        If wTablaPresas Is Nothing OrElse wTablaPresas.Rows.Count <= 0 Then Exit Sub
        ' lo pasamos a un poligono de shape

        Dim lstPresas As New ArrayList
        Dim lstCampos As New ArrayList
        Dim aCampos As ArrayList
        Dim miCapa As brimeTec.clsCapaShape
        Dim esePoligono As brimeTec.clsShapePoligono

        aCampos = New ArrayList
        ' The layer has a single field, an Int32 ID, so each record added to lstCampos must hold
        ' exactly one value.
        aCampos.Add(New funGene.clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))

        Dim regTabla As DataRow
        Dim X, Y As Integer
        Dim nId As Integer
        Dim sCad As String
        Dim aVals As ArrayList
        For Each regTabla In wTablaPresas.Rows
            X = chequeaValorNulo(regTabla, wTablaPresas.Columns!XMIN, OleDb.OleDbType.Integer)
            Y = chequeaValorNulo(regTabla, wTablaPresas.Columns!YMIN, OleDb.OleDbType.Integer)
            sCad = chequeaValorNulo(regTabla, wTablaPresas.Columns!X_Y, OleDb.OleDbType.WChar)
            ' The X_Y text is passed to sacaPoligono together with the row's XMIN and YMIN values
            ' and the two separator characters.
            esePoligono = brimeTec.funShapes.sacaPoligono(sCad, X, Y, "&", "#", True)
            lstPresas.Add(esePoligono)
            esePoligono = Nothing
            nId = chequeaValorNulo(regTabla, wTablaPresas.Columns!ID, OleDb.OleDbType.Integer)
            aVals = New ArrayList
            aVals.Add(nId)
            ' ToArray gives a one-element Object array that matches the single ID field defined in
            ' aCampos.
            lstCampos.Add(aVals.ToArray)
            aVals = Nothing
        Next
        miCapa = brimeTec.funShapes.creaCapaShape(brimeTec.funCapas.TipoFormas.Poligonos, "Presas calculadas", aCampos, lstPresas, lstCampos)
        RaiseEvent TengoUnSapo(miCapa)
    End Sub
    Private Sub DataGrid1_CurrentCellChanged(sender As Object, e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
        ' The whole current row is passed to cambiaLinea and then highlighted. Only the row number
        ' of the cell is used, so changing column within a row calls cambiaLinea again with the
        ' same row.
        Dim numLin As Integer = DataGrid1.CurrentCell.RowNumber
        cambiaLinea(numLin, False, False)
        DataGrid1.Select(numLin)
    End Sub
    Private Sub DataGrid1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseClick
        DataGrid1.Select(DataGrid1.CurrentCell.RowNumber)
    End Sub
    ''' <summary>
    ''' Recalculation only happens when the basin form reports bPosible, has a basin number above 0,
    ''' and the user answers Yes. The basin is copied into miPresa first, then the contribution is
    ''' calculated, then the restrictions are applied, and presaModifica runs last on the updated
    ''' dam.
    ''' </summary>
    Private Sub fCuenca_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles fCuenca.FormClosing
        Dim miVez As Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        If fCuenca.Presa.bPosible Then
            If fCuenca.Presa.nCuenca > 0 Then
                If MsgBox("¿Calcular precipitación y aportación en la cuenca?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Confirmación") = MsgBoxResult.Yes Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    miPresa.cuenca = fCuenca.Presa.cuenca
                    miPresa.nCuenca = fCuenca.Presa.nCuenca
                    fCuenca.PoligonoCerrada = Nothing
                    Call funPresas.calcuCuencaAporta("", miPresa)
                    Call funPresas.restriccionesPresa(miPresa)
                    Call presaModifica(miPresa)
                    System.Windows.Forms.Cursor.Current = miVez
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Passes the basin form's layer on to whoever listens to this form.
    ''' </summary>
    Private Sub fCuenca_TengoUnSapo(esaCapa As brimeTec.clsCapa) Handles fCuenca.TengoUnSapo
        RaiseEvent TengoUnSapo(esaCapa)
    End Sub
    Private Sub frmPresas_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes the child form only while it is still alive, then drops the reference so it is
        ' not closed twice.
        If fCuenca IsNot Nothing Then
            If Not fCuenca.IsDisposed Then
                fCuenca.Close()
                fCuenca = Nothing
            End If
        End If
    End Sub
    Private Sub frmPresas_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        bMeMeto = False
        ' Places the form at the bottom-left of the primary screen. For example, a 1080-pixel
        ' screen and a 300-pixel form give Top = 780.
        Me.Top = Screen.PrimaryScreen.Bounds.Height - Me.Height
        Me.Left = 0

        TextBox3.Text = "50000" ' puesta del máximo de los "input" de donde salen todos los carteles presa
        TextBox3.MaxLength = 7
        TextBox3.BringToFront()
        CtlPanelRelleno1.Visible = False
        CtlPanelRelleno4.Visible = False
        CtlBotonBouncingHover2.Tag = "-"
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        DateTimePicker1.Value = fIni_Presas
        DateTimePicker2.Value = fFin_Presas
        aPresas(1) = 10
        optFase_0.Checked = True
        optFase_1.Checked = False
        optFase_2.Checked = False

        Call limpiaCampos()
        nTabla = 0
        iniciaCadenas()
        ' Only rows whose ELI_MANU is 0 or greater than 4 are loaded.
        sWhere = "ELI_MANU = 0 OR ELI_MANU > 4"
        Call asignaTabla(True)
        ' Rows are sorted by ID.
        aOrden(0) = "[ID]"
        bMeMeto = True
        bMapExt = False
        actualizaTabla("", True, True)
        ' These buttons start disabled.
        optBoton_1.Enabled = False
        CtlBotonBouncingHover3.Enabled = False
        CtlBotonBouncingHover4.Enabled = False
        CtlBotonBouncingHover7.Enabled = False
    End Sub
    Private Sub frmPresas_Move(sender As Object, e As System.EventArgs) Handles Me.Move
        ' Skipped until loading has finished.
        If bMeMeto = False Then Exit Sub
        refrescaPintaPresa()
    End Sub
    Private Sub frmPresas_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        If bMeMeto = False Then Exit Sub
        refrescaPintaPresa()
    End Sub
    Private Sub lblTitulo_Click(sender As Object, e As System.EventArgs) Handles lblTitulo_1.Click

    End Sub
    Private Sub lblTitulo_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_1.MouseDown, lblTitulo_2.MouseDown
        ' Stores where the pointer was inside the label so the drag can move the panel by the same
        ' distance.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            bMuevePanta = True
            nRatonX = e.X
            nRatonY = e.Y
        End If
    End Sub
    Private Sub lblTitulo_1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_1.MouseMove
        If bMuevePanta Then
            ' The new position is the panel's position plus how far the pointer moved, kept at 0
            ' or more. For example, Left 100, nRatonX 20 and e.X 35 give 115.
            nFormuX = fMax(0, CtlPanelRelleno4.Left - nRatonX + e.X)
            nFormuY = fMax(0, CtlPanelRelleno4.Top - nRatonY + e.Y)
            CtlPanelRelleno4.Location = New Point(nFormuX, nFormuY)
        End If

    End Sub
    Private Sub lblTitulo_2_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_2.MouseMove
        If bMuevePanta Then
            nFormuX = fMax(0, CtlPanelRelleno1.Left - nRatonX + e.X)
            nFormuY = fMax(0, CtlPanelRelleno1.Top - nRatonY + e.Y)
            CtlPanelRelleno1.Location = New Point(nFormuX, nFormuY)
        End If
    End Sub
    Private Sub lblTitulo_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo_1.MouseUp, lblTitulo_2.MouseUp
        bMuevePanta = False
    End Sub
    ''' <summary>
    ''' A button whose name gives index nn above 0 reports 10 + nn (nn = 1 gives 11). Any other
    ''' index, or a button that is not selected, reports 0. A button with no name raises nothing.
    ''' </summary>
    Public Sub optBoton_1_Click(sender As Object, e As System.EventArgs) Handles optBoton_1.Click
        Dim nn As Integer
        Dim vez As braraZo.ctlBotonBouncingHover
        vez = sender
        If vez.Name = "" Then Exit Sub
        nn = getIndex(vez.Name)
        Dim miBoton As Integer = IIf(nn > 0, 10 + nn, 0)
        If Not vez.Selected Then miBoton = 0
        RaiseEvent BotonPulsado(miBoton)
    End Sub
    Private Sub TextBox3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter calls cambiaLinea again for the form-level numLin, this time with the
                ' third argument True.
                Call cambiaLinea(numLin, False, True)
        End Select
    End Sub
    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Keys other than digits are filtered out.
        e = limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
    End Sub
    Private Sub TextBox3_LostFocus(sender As Object, e As System.EventArgs) Handles TextBox3.LostFocus
        ' Keeps the value between 1000 and 1000000. Empty text gives Val 0, so it becomes 1000.
        ' MaxLength 7 still lets a user type up to 9999999, so the upper limit is needed too.
        If Val(TextBox3.Text) < 1000 Then TextBox3.Text = "1000"
        If Val(TextBox3.Text) > 1000000 Then TextBox3.Text = "1000000"
    End Sub
    Private Sub txtEle_1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtEle_1.KeyPress
        e = limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
    End Sub
    Private Sub txtEle_1_LostFocus(sender As Object, e As System.EventArgs) Handles txtEle_1.LostFocus
        Dim TextoVale, TopeMax, TopeMin As Single
        Dim miValor As TextBox
        miValor = sender
        ' CInt rounds the number, and the value is then clamped between nAltoMin and nAltoMax. For
        ' example, 4500 with a maximum of 3000 becomes 3000.
        TextoVale = CInt(miValor.Text.ToNumber)
        TopeMax = nAltoMax
        TopeMin = nAltoMin
        TextoVale = fMax(TopeMin, fMin(TextoVale, TopeMax))
        miValor.Text = TextoVale
    End Sub

    ''' <summary>
    ''' Signatures of the events this form raises. TengoUnSapo carries a layer to the listener.
    ''' </summary>
    Public Delegate Sub BotonPulsadoEventHandler(numBoton As Integer)
    Public Delegate Sub CambioEnTablaEventHandler(sIde As String, nXX As Single, nYY As Single, nAlto As Integer)
    Public Delegate Sub TengoUnSapoEventHandler(esaCapa As brimeTec.clsCapa)
End Class
