Imports funGene.funMisce
Imports funGene.funExtensiones
Imports funGene.funValidaTeclas
Imports funGene.funMates
Imports funGene.funDeclara

Partial Public Class frmProEleNodo_2
    Inherits System.Windows.Forms.Form

    'Variables de datos de entrada al cuadro de diálogo

#Region "Carga Datos"

    ''' <summary>
    ''' Sets the dialog up for a valve node: hides the generic combo and Panel2, shows panValvula,
    ''' and removes tab pages 2, 3 and 5, which do not apply to valves.
    ''' </summary>
    Private Sub Ini_NodoValvula()
        cmbDatos_0.Items.Clear()
        lblCombo_0.Visible = False
        cmbDatos_0.Visible = False
        Panel2.Visible = False
        panValvula.Visible = True

        'Tipos de válvula
        cmbDatos_2.Items.Clear()
        cmbDatos_2.Items.Add("Válvula reductora de presión")
        cmbDatos_2.Items.Add("Válvula de control de caudal")
        cmbDatos_2.Items.Add("Válvula de retención")

        ' aVar(0) holds the valve type one-based, because meteVaris writes SelectedIndex + 1. It
        ' is reduced by one and bounded through fMin and fMax by the item count, so aVar(0) = 2
        ' selects index 1, "Válvula de control de caudal".
        cmbDatos_2.SelectedIndex = fMax(0, fMin(CInt(aVar(0)) - 1, cmbDatos_2.Items.Count - 1))
        ' aVar(10) is a 1/0 flag; meteVaris writes it back from the same check box.
        chkDatos_2.Checked = aVar(10) = 1
        txtDatos_28.Text = aVar(11)

        Tramo_11.Text = aVar(6)
        Tramo_12.Text = aVar(9)
        ' _material and _presion are kept apart from the text boxes because meteVaris copies these
        ' fields, not the boxes, into the node. cmdCondu_1_Click updates both.
        _material = _miNodo.sMaterial
        Tramo_13.Text = _material
        _presion = _miNodo.sPresion
        Tramo_14.Text = _presion

        TabControl1.TabPages.Remove(TabPage_2)
        TabControl1.TabPages.Remove(TabPage_3)
        TabControl1.TabPages.Remove(TabPage_5)

    End Sub

#End Region

#Region "procedimientos y Funciones"

    ''' <summary>
    ''' Returns the grid on the active tab, chosen by the number getIndex extracts from the tab page
    ''' name. Page 3 yields its own first control, and page 4 yields the first control of the
    ''' selected page of the nested TabControl2. Any other page yields Nothing. DirectCast throws if
    ''' that first control is not a ctlDataGrid.
    ''' </summary>
    Private Function gridActiva() As braraZo.ctlDataGrid
        Dim nFilaPestaActiva As Integer = TabControl1.SelectedIndex
        Dim nColuPestaActiva As Integer
        Dim nIndex As Integer
        Dim sPestAct As String = TabControl1.TabPages.Item(nFilaPestaActiva).Name

        nIndex = getIndex(sPestAct)
        Select Case nIndex
            Case 1 'Datos principales
                Return Nothing
            Case 2 'Geometría
                Return Nothing
            Case 3 'Variables
                Return DirectCast(TabControl1.TabPages.Item(nFilaPestaActiva).Controls(0), braraZo.ctlDataGrid)
            Case 4 'Tablas
                nColuPestaActiva = TabControl2.SelectedIndex
                Return DirectCast(TabControl2.TabPages.Item(nColuPestaActiva).Controls(0), braraZo.ctlDataGrid)
            Case Else
                Return Nothing
        End Select

    End Function

    Private Function meteVaris() As Boolean
        Dim miArco As clsGrafoEleArco
        Dim i As Integer
        Dim miCond As funGrafoMuni.laCondicion
        Dim j As Integer
        Dim nColu As Integer
        Dim mLasCondis As List(Of funGrafoMuni.laCondicion)
        Dim k As Integer
        Dim miFila As DataRow
        Dim aVarLoca() As Single
        Dim l As Integer

        If Not todoOK() Then Return False

        'Antes de nada, miro....
        '....si el elemento se convierte en nodo final ahora
        If chkDatos_1.Checked Then
            _miGrafo.NodoFinal(_miNodo)
            nNodoRel = 0
        ElseIf _miNodo.TipoNodo = funGrafos.TipoNodos.Aportacion Or _
               _miNodo.TipoNodo = funGrafos.TipoNodos.Sondeo Or _
               _miNodo.TipoNodo = funGrafos.TipoNodos.Nodo_final Then
        Else
            nNodoRel = _miGrafo.NodoFinal()
        End If
        'Si ha cambiado las coordenadas...
        If bCambiaCoor Then
            Dim nx As Integer = ToNumber(txtDatos_5.Text)
            Dim ny As Integer = ToNumber(txtDatos_6.Text)
            _miGrafo.mueveNodo(_miNodo, nx, ny)
        End If

        'Meto el resto de variables
        _miNodo.PosicionBloqueada = chkCandado_0.Checked
        ' The following values come from form fields set by the event handlers, not read from
        ' controls here.
        _miNodo.Cota = nCota

        _miNodo.Texto = sNombre
        _miNodo.VerTexto = bVerTexto
        _miNodo.Simbolo.miTexto.X = nTXx
        _miNodo.Simbolo.miTexto.Y = nTYy
        _miNodo.Simbolo.miTexto.Alineacion = oAlinea
        _miNodo.Simbolo.miTexto.Rotacion = nRotacion
        _miNodo.Simbolo.miTexto.Font = miFuente
        _miNodo.Simbolo.miTexto.ColorFont = miColorF

        _miNodo.Prioridad = nPrior

        If _miNodo.TipoNodo = funGrafos.TipoNodos.Valvula Then
            aVar(0) = cmbDatos_2.SelectedIndex + 1
            aVar(10) = If(chkDatos_2.Checked, 1, 0)
        ElseIf _miNodo.TipoNodo = funGrafos.TipoNodos.Deposito Then
            'Deposito
            aVar(19) = 0
            ' aVar(19) is built as a code. It gains 1 when the first pair of limits is enabled,
            ' neither value is -9999 and aVar(16) exceeds aVar(15). It gains 10 for the same test
            ' on aVar(17)/aVar(18). Both valid gives 11, only the second gives 10.
            If chkDatos_4.Checked AndAlso Not aVar(15) = -9999 And Not aVar(16) = -9999 Then
                If aVar(16) > aVar(15) Then aVar(19) += 1
            End If
            If chkDatos_5.Checked AndAlso Not aVar(17) = -9999 And Not aVar(18) = -9999 Then
                If aVar(18) > aVar(17) Then aVar(19) += 10
            End If
            'Undidades de bombeo
            _miNodo.MisElementosAsociados.Clear()
            ' The associated-element list is rebuilt from scratch. The pumping unit from
            ' cmbDatos_3 goes at position 0.
            If Not cmbDatos_3.SelectedIndex < 0 Then _
                _miNodo.MisElementosAsociados.Add(CType(cmbDatos_3.SelectedItem, funGene.funDeclara.vTipoDuplo).nIDE)
            'Bomba asociada al deposito
            If Not cmbDatos_4.SelectedIndex < 0 Then
                aVar(21) = CType(cmbDatos_4.SelectedItem, funGene.funDeclara.vTipoDuplo).nIDE
                ' When no unit was chosen, a 0 is inserted first so that the pump from cmbDatos_4
                ' still lands at position 1.
                If _miNodo.MisElementosAsociados.Count = 0 Then _miNodo.MisElementosAsociados.Add(0)
                _miNodo.MisElementosAsociados.Add(CType(cmbDatos_4.SelectedItem, funGene.funDeclara.vTipoDuplo).nIDE)
            End If

        End If

        ' aVar slots 0 to 29 are copied, including the valve and tank values set just above.
        For i = 0 To 29
            _miNodo.Variable(i) = aVar(i)
        Next
        _miNodo.sMaterial = _material
        _miNodo.sPresion = _presion

        ' Twelve entries per volume array are copied. For boreholes, the tariff table below then
        ' overwrites VolMax and VolMin, so this copy must stay first.
        For i = 0 To 11
            _miNodo.VolMax(i) = aVolMax(i)
            _miNodo.VolMin(i) = aVolMin(i)
            _miNodo.VolOtro(i) = aVolOtro(i)
        Next
        'Meto los datos de las tablas
        If _miNodo.TipoNodo = funGrafos.TipoNodos.Sondeo Then
            ' cmbDatos_3 is stored one-based. cmbDatos_4 is stored as its raw index because entry
            ' 0 of that combo stands for no curve (see btnAcc_11_Click).
            _miNodo.CurvaCaracteristica = cmbDatos_3.SelectedIndex + 1
            _miNodo.CurvaRendimiento = cmbDatos_4.SelectedIndex

            If Not miTablaTarifas Is Nothing Then
                If miTablaTarifas.Rows.Count > 0 Then
                    i = 0
                    For Each miFila In miTablaTarifas.Rows
                        ' Each tariff row fills one month slot in order: Potencia goes to VolMax
                        ' and Energia to VolMin, each rounded to 6 decimals.
                        _miNodo.VolMax(i) = Math.Round(ToNumber(miFila("Potencia").ToString), 6)
                        _miNodo.VolMin(i) = Math.Round(ToNumber(miFila("Energia").ToString), 6)
                        i += 1
                    Next
                End If
            End If

            ' aVar(5) decides the highest period index whose conditions are kept. Values 0 and 1
            ' give 0, 2 gives 2, 3 and 4 give 3, 6 gives 6, and anything else gives 0.
            Select Case aVar(5)
                Case 0, 1
                    nColu = 0
                Case 2
                    nColu = 2
                Case 3, 4
                    nColu = 3
                Case 6
                    nColu = 6
                Case Else
                    nColu = 0
            End Select

            mLasCondis = New List(Of funGrafoMuni.laCondicion)
            k = 0
            'Lo hago siempre así, aunque sondeos o salidas no tienen más que un ciclo, ya que les vale un ciclo
            For i = 0 To nColu
                For Each miCond In Me.lasCondiciones
                    If miCond.nPeri = i Then
                        If miCond.nTipo Mod 10 = 1 Then
                            k += 1
                            miCond.nId = k
                            mLasCondis.Add(miCond.clonaMe)
                        End If
                    End If
                Next
                For Each miCond In Me.lasCondiciones
                    If miCond.nPeri = i Then
                        If miCond.nTipo Mod 10 = 2 Then
                            k += 1
                            miCond.nId = k
                            mLasCondis.Add(miCond.clonaMe)
                        End If
                    End If
                Next
            Next

            ' Each period owns two expression slots, 2p for start and 2p+1 for stop, as
            ' btnEdit_Click writes them. nColu = 3 gives last slot 7, and slots 8 up to the upper
            ' bound are blanked.
            nColu = (nColu * 2) + 1
            For i = nColu + 1 To sExpreBool.GetUpperBound(0)
                sExpreBool(i) = ""
            Next
            'Borro y meto las nuevas condiciones.
            _miNodo.misCondiciones.Clear()
            For Each miCond In mLasCondis
                ' Conditions not marked SoyDeposito get nCapa = -9999 before they replace the
                ' node's old list.
                If Not miCond.SoyDeposito Then miCond.nCapa = -9999
                _miNodo.misCondiciones.Add(miCond)
            Next

            For i = 0 To sExpreBool.GetUpperBound(0)
                _miNodo.sExpreBool(i) = sExpreBool(i)
            Next
        Else
            _miNodo.CurvaCaracteristica = 0
            _miNodo.CurvaRendimiento = 0
        End If

        _miNodo.bActivo = chkDatos_3.Checked

        ' When the related node changes and the old one was a positive id, the auxiliary arc found
        ' for this node is removed from the graph before the new id is stored.
        If Not _miNodo.NodoRelacionado = nNodoRel Then
            If Not _miNodo.NodoRelacionado <= 0 Then
                miArco = _miGrafo.buscaArcoAux(_miNodo)
                If Not miArco Is Nothing Then
                    _miGrafo.Remove(miArco)
                End If
            End If
            _miNodo.NodoRelacionado = nNodoRel
        End If

        _miNodo.ColumnaAportDeman = nColumna

        If _miNodo.TipoNodo = funGrafos.TipoNodos.Demanda Or _miNodo.TipoNodo = funGrafos.TipoNodos.Demanda_urbana Then
            'Meto la demanda en el elemento
            For i = 1 To 12
                ' The node's demand arrays are indexed 1 to 12 and 1 to 24, while the table rows
                ' are zero-based, hence i - 1.
                _miNodo.aDemanMes(i) = miTablaDemandasMes.Rows(i - 1).Item(1).ToString
            Next
            For i = 1 To 24
                _miNodo.aDemanDia(i) = miTablaDemandasDia.Rows(i - 1).Item(1).ToString
            Next
        End If

        Return True
    End Function

    ''' <summary>
    ''' Adds up the 24 hourly percentages, skipping blank cells, and rounds to 3 decimals. Label1
    ''' shows the total, green only when it is exactly 100 and maroon otherwise.
    ''' </summary>
    Private Function sumaDemanDia() As Single
        Dim nSuma As Single = 0
        Dim i As Integer

        For i = 1 To 24
            If miTablaDemandasDia.Rows(i - 1).Item(1).ToString = "" Then
            Else
                nSuma += ToNumber(miTablaDemandasDia.Rows(i - 1).Item(1).ToString)
            End If
        Next
        nSuma = Math.Round(nSuma, 3)

        Label1.ForeColor = If(nSuma = 100, Color.Green, Color.Maroon)
        Label1.Text = nSuma.ToString & " %"

        Return nSuma
    End Function

    ''' <summary>
    ''' Checks only demand and urban-demand nodes, and always returns True for other types. A blank
    ''' monthly or hourly cell jumps to Salida with a message. The hourly total must round to 100 at
    ''' 3 decimals: 24 cells of 4.1666 sum to 99.9984, round to 99.998 and are rejected. nColumna
    ''' ends as 1 only when every check passes.
    ''' </summary>
    Private Function todoOK() As Boolean
        Dim Bien As Boolean = True
        Dim nRemi As String = ""
        Dim i As Integer
        Dim nSuma As Single

        nSuma = 0
        If _miNodo.TipoNodo = funGrafos.TipoNodos.Demanda_urbana Or _miNodo.TipoNodo = funGrafos.TipoNodos.Demanda Then
            nColumna = 0
            For i = 1 To 12
                If miTablaDemandasMes.Rows(i - 1).Item(1).ToString = "" Then
                    nRemi = "No se han rellenado todas las demandas mensuales."
                    GoTo Salida
                End If
            Next
            nSuma = 0
            For i = 1 To 24
                If miTablaDemandasDia.Rows(i - 1).Item(1).ToString = "" Then
                    nRemi = "No se han rellenado todas las horas en la distribución diaria de la demanda."
                    GoTo Salida
                Else
                    nSuma += ToNumber(miTablaDemandasDia.Rows(i - 1).Item(1).ToString)
                End If
            Next
            If Not Math.Round(nSuma, 3) = 100 Then
                nRemi = "La distribución por horas de la demanda no totaliza el 100%."
            Else
                nColumna = 1
            End If
        End If

' A single exit point shows the first message found and turns the result to False.
Salida:
        If Not nRemi = "" Then
            MessageBox.Show(nRemi, "Faltan parámetros nesesarios para el calculo.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Bien = False
        End If
        Return Bien
    End Function

#End Region

    ''' <summary>
    ''' Filters keys typed into grid cells. The grid is reached through the editing control's Tag,
    ''' and its name number picks the rules. Grids up to 3 accept only backspace, '&gt;' and '&lt;'
    ''' in column 2, and decimal-number keys in column 3. Later grids take decimal-number keys in
    ''' every column after 0. Codes below 32 (control keys) go through unfiltered except in column
    ''' 2.
    ''' </summary>
    Private Sub validar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim miEditGrid As DataGridViewTextBoxEditingControl
        Dim veGrid As DataGridView
        Dim nColu As Integer
        Dim nFila As Integer
        Dim sKey As Integer
        Dim nPest As Integer

        miEditGrid = DirectCast(sender, DataGridViewTextBoxEditingControl)
        veGrid = DirectCast(miEditGrid.Tag, DataGridView)

        nPest = getIndex(veGrid.Name)
        nFila = veGrid.CurrentCell.RowIndex
        nColu = veGrid.CurrentCell.ColumnIndex
        sKey = AscW(e.KeyChar)

        If nPest <= 3 Then
            Select Case nColu
                Case 2
                    If sKey = 8 Or e.KeyChar = ">" Or e.KeyChar = "<" Then
                    Else
                        e.Handled = True
                    End If
                Case 3
                    If sKey >= 32 Then
                        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
                    End If
            End Select
        Else
            If sKey >= 32 And (nColu) > 0 Then
                e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
            End If
        End If

    End Sub


    ''' <summary>
    ''' Buttons 11 and 21 open the curve picker for pump curves (type 11, cmbDatos_3) or efficiency
    ''' curves (type 12, cmbDatos_4). The picker receives a one-based current curve, where 0 means
    ''' none. For cmbDatos_3, index 2 is passed as 3. For cmbDatos_4, index 0 is the empty entry, so
    ''' index 3 is passed as 3.
    ''' </summary>
    Private Sub btnAcc_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcc_21.Click, btnAcc_11.Click
        Dim miBoton As Button
        Dim nBoton As Integer
        Dim nTipoCurva As Byte
        Dim nCual As Integer

        miBoton = DirectCast(sender, Button)
        nBoton = getIndex(miBoton.Name)
        nTipoCurva = If(nBoton = 11, 11, 12)

        nCual = 0
        If nTipoCurva = 11 And cmbDatos_3.SelectedIndex >= 0 Then
            nCual = cmbDatos_3.SelectedIndex + 1
        End If
        If nTipoCurva = 12 And cmbDatos_4.SelectedIndex > 0 Then
            nCual = cmbDatos_4.SelectedIndex
        End If

        Dim miFormu As belroNor.frmCurvasBomba
        miFormu = New belroNor.frmCurvasBomba(nTipoCurva, If(nTipoCurva = 11, _miGrafo.CurvasBomba, _miGrafo.CurvasRendimiento), nCual)
        If miFormu.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            ' LineaSel is zero-based. It maps straight onto cmbDatos_3 but shifts by one on
            ' cmbDatos_4 past the empty entry, so a selection of 2 becomes index 3 there.
            If miFormu.LineaSel >= 0 Then
                If nTipoCurva = 11 Then
                    cmbDatos_3.SelectedIndex = miFormu.LineaSel
                Else
                    cmbDatos_4.SelectedIndex = miFormu.LineaSel + 1
                End If
                bHayCambiosEnEle = True
            End If
        End If
        miFormu.Close()
        miFormu.Dispose()

    End Sub

    ''' <summary>
    ''' Makes the alignment buttons in Grid0 behave as a single choice. The clicked one stays
    ''' selected, and clicking an already selected or unnamed button does nothing.
    ''' </summary>
    Private Sub btnAlin_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim nBoton As Integer
        Dim miBoton As braraZo.ctlBotonPer = DirectCast(sender, braraZo.ctlBotonPer)

        If miBoton.Name = "" Or miBoton.Seleccionado Then Exit Sub
        For Each control As Control In Grid0.Controls
            If Not TypeOf control Is braraZo.ctlBotonPer Then Continue For
            DirectCast(control, braraZo.ctlBotonPer).Seleccionado = False
        Next
        miBoton.Seleccionado = True

        nBoton = miBoton.Index
        oAlinea = nBoton                 'Convierto la posición 1..9 del botón en su valor de enumerado
        Label3.Text = "Alineación " & oAlinea.ToString
        bHayCambiosEnEle = bMeMeto And bHayCambiosEnEle

    End Sub

    ''' <summary>
    ''' Lights Grid0 with a glow starting at the hovered button's position. MouseLeave turns the
    ''' glow off again.
    ''' </summary>
    Private Sub btnAlin_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim nBoton As Integer
        Dim miBoton As braraZo.ctlBotonPer = DirectCast(sender, braraZo.ctlBotonPer)

        If miBoton.Name = "" Then Exit Sub
        nBoton = miBoton.Index
        Grid0.GlowColor = Color.YellowGreen
        Grid0.GlowStartPoint = New System.Drawing.Point(miBoton.Location.X, miBoton.Location.Y)
        Grid0.GlowStyle = braraZo.Grid.GlowStyles.DesdePunto

    End Sub

    Private Sub btnAlin_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim nBoton As Integer
        Dim miBoton As braraZo.ctlBotonPer = DirectCast(sender, braraZo.ctlBotonPer)
        If miBoton.Name = "" Then Exit Sub
        nBoton = miBoton.Index
        Grid0.GlowStyle = braraZo.Grid.GlowStyles.Ninguno
    End Sub


    ''' <summary>
    ''' Reuses the show/hide toggle of GroupBox7, so it flips the panel's current state.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        btnVerMas_Click(btnVerMas, e)
    End Sub

    ''' <summary>
    ''' Edits one of four boolean expressions over the rows of the matching condition table. With an
    ''' empty table the expression is cleared without opening the dialog. On cancel, miTexto keeps
    ''' the label's text, so the reassignment below changes nothing.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit_1.Click, btnEdit_2.Click, btnEdit_3.Click, btnEdit_4.Click
        Dim miBoton As Button = DirectCast(sender, Button)
        Dim nCual As Integer = getIndex(miBoton.Name)
        Dim miFormu As frmExpreBool
        Dim nTotalFilas As Integer = 0
        Dim miTexto As String
        Dim sTitu As String = ""

        miTexto = ""
        Select Case nCual
            Case 1
                nTotalFilas = miTabla_1.Rows.Count
                miTexto = lblBool_1.Text
                sTitu = "Expresión booleana para las condiciones de arranque"
            Case 2
                nTotalFilas = miTabla_2.Rows.Count
                miTexto = lblBool_2.Text
                sTitu = "Expresión booleana para las condiciones de parada"
            Case 3
                nTotalFilas = miTabla_3.Rows.Count
                miTexto = lblBool_3.Text
                sTitu = "Expresión booleana para las condiciones de arranque"
            Case 4
                nTotalFilas = miTabla_4.Rows.Count
                miTexto = lblBool_4.Text
                sTitu = "Expresión booleana para las condiciones de parada"
        End Select
        If nTotalFilas > 0 Then
            miFormu = New frmExpreBool(sTitu, miTexto, nTotalFilas)
            If miFormu.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                miTexto = miFormu.txtCadena.Text.Trim
            End If
            miFormu.Close()
            miFormu.Dispose()
        Else
            miTexto = ""
        End If

        Select Case nCual
            Case 1
                lblBool_1.Text = miTexto
                sExpreBool(0) = miTexto
            Case 2
                lblBool_2.Text = miTexto
                sExpreBool(1) = miTexto
            Case 3
                lblBool_3.Text = miTexto
                ' Buttons 3 and 4 write to the slots of the current period, 2·nPeriodo and
                ' 2·nPeriodo + 1. nPeriodo = 2 gives slots 4 and 5, matching the layout meteVaris
                ' trims.
                nTotalFilas = nPeriodo * 2
                sExpreBool(nTotalFilas) = miTexto
            Case 4
                lblBool_4.Text = miTexto
                nTotalFilas = (nPeriodo * 2) + 1
                sExpreBool(nTotalFilas) = miTexto
        End Select

    End Sub

    Private Sub btnVerMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerMas.Click

        'Ver o no ver mas
        If GroupBox7.Visible Then
            GroupBox7.Visible = False
            btnVerMas.BackgroundImage = My.Resources.Botón_15x15_abajo
        Else
            GroupBox7.Visible = True
            btnVerMas.BackgroundImage = My.Resources.Botón_15x15_arriba
        End If

    End Sub

    ''' <summary>
    ''' A locked position disables the coordinate boxes, and meteVaris stores the same state in
    ''' PosicionBloqueada.
    ''' </summary>
    Private Sub chkCandado_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCandado_0.CheckedChanged
        Dim miCheck As CheckBox = DirectCast(sender, CheckBox)
        Dim nCandado As Integer
        nCandado = getIndex(miCheck.Name)
        If miCheck.Checked Then
            miCheck.BackgroundImage = My.Resources.lock
        Else
            miCheck.BackgroundImage = My.Resources.lock_open
        End If
        txtDatos_5.Enabled = Not miCheck.Checked
        txtDatos_6.Enabled = Not miCheck.Checked
    End Sub

    Private Sub chkDatos_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_0.CheckedChanged
        bVerTexto = chkDatos_0.Checked
        bHayCambiosEnEle = bMeMeto And bHayCambiosEnEle
    End Sub

    ''' <summary>
    ''' Converting to a final node is one-way in this dialog. The check box disables itself, and the
    ''' related-node controls and tab page 2 are removed. meteVaris applies the change.
    ''' </summary>
    Private Sub chkDatos_1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDatos_1.CheckedChanged

        If chkDatos_1.Checked Then
            'Lo convierte en nodo final.
            cmbDatos_0.Items.Clear()
            lblCombo_0.Visible = False
            cmbDatos_0.Visible = False

            lblRotulo_7.Visible = False
            txtDatos_7.Visible = False
            lblUnis_7.Visible = False
            Panel3.Visible = False

            chkDatos_1.Enabled = False
            TabControl1.TabPages.Remove(TabPage_2)

            bHayCambiosEnEle = bMeMeto And bHayCambiosEnEle
        End If

    End Sub

    ''' <summary>
    ''' Opens the pipe catalogue preset with the current diameter, thickness, material and pressure,
    ''' and does nothing if the pipe database cannot be connected. On OK, the diameter and thickness
    ''' go into aVar(6) and aVar(9), and the material and pressure into the fields meteVaris saves.
    ''' The connection the dialog returns replaces the shared one.
    ''' </summary>
    Private Sub cmdCondu_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCondu_1.Click
        Dim nCaracTramo As belroNor.funDeclara.CaracterTramo
        Dim miFormu As belroNor.frmConduc

        nCaracTramo = New belroNor.funDeclara.CaracterTramo
        nCaracTramo.nDiam = ToNumber(Tramo_11.Text)
        nCaracTramo.nEspe = ToNumber(Tramo_12.Text)
        nCaracTramo.sTipo = Tramo_13.Text
        nCaracTramo.sPres = Tramo_14.Text

        If Not funGrafos.conectaBD_Tubos() Then Exit Sub

        miFormu = New belroNor.frmConduc(funGrafos.miConexionBD_Tubos, nCaracTramo)
        If miFormu.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Tramo_11.Text = miFormu.Diametro
            aVar(6) = ToNumber(Tramo_11.Text)
            Tramo_12.Text = miFormu.Espesor
            aVar(9) = ToNumber(Tramo_12.Text)
            Tramo_13.Text = miFormu.Material
            _material = Tramo_13.Text
            Tramo_14.Text = miFormu.Presion
            _presion = Tramo_14.Text
            funGrafos.miConexionBD_Tubos = miFormu.ConexionBD
        End If
        miFormu.Close()
        miFormu.Dispose()

    End Sub

    Private Sub cmbDatos_0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_0.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The selected item yields the IDE of its time series, or 0 when it holds something else. The
    ''' grid is reloaded only when that value differs from nColumna, which is then stored as
    ''' ColumnaAportDeman.
    ''' </summary>
    Private Sub cmbDatos_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_1.SelectedIndexChanged
        Dim miCombo As ComboBox = DirectCast(sender, ComboBox)
        Dim nIDeX As Integer
        Dim miElemento As funGene.funDeclara.vTipoDuploObjeto = CType(miCombo.SelectedItem, funGene.funDeclara.vTipoDuploObjeto)
        If TypeOf miElemento.oDato Is funTrasero.clsSerieDatosTempo Then
            nIDeX = DirectCast(miElemento.oDato, funTrasero.clsSerieDatosTempo).IDE
        Else
            nIDeX = 0
        End If
        If Not nIDeX = nColumna Then
            nColumna = nIDeX
            cargaTablaEnGrid(DataGrid1, DataGrid1.TablaEx.Nombre)
        End If
        bHayCambiosEnEle = bMeMeto And bHayCambiosEnEle
    End Sub

    ''' <summary>
    ''' Index 0 (pressure reducing) and 1 (flow control) relabel the setting field. Index 2 (check
    ''' valve) hides it.
    ''' </summary>
    Private Sub cmbDatos_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_2.SelectedIndexChanged
        Dim nIndice As Integer = cmbDatos_2.SelectedIndex
        Select Case nIndice
            Case 0
                Label8.Text = "Presión de tarado"
                Label9.Text = "m"
            Case 1
                Label8.Text = "Caudal de tarado"
                Label9.Text = "m³/h"
        End Select
        Label8.Visible = nIndice < 2
        txtDatos_28.Visible = nIndice < 2
        Label9.Visible = nIndice < 2
    End Sub

    ''' <summary>
    ''' After confirmation, button 11 blanks every monthly demand. Button 12 refills the 24 hourly
    ''' values from those a new demand node starts with, then refreshes the total label. Either way
    ''' the element is marked as changed.
    ''' </summary>
    Private Sub cmdAccion_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccion_11.Click, cmdAccion_12.Click
        Dim nCual As Integer
        Dim nTip As Integer
        Dim miFila As DataRow
        Dim miRespu As DialogResult
        Dim miNodo As clsGrafoEleNodo
        Dim i As Integer

        nTip = getIndex(DirectCast(sender, Button).Name)

        miRespu = MessageBox.Show("Se va a inicializar el contenido de la tabla.", APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If miRespu = System.Windows.Forms.DialogResult.OK Then
            Select Case nTip
                Case 11
                    For Each miFila In miTablaDemandasMes.Rows
                        miFila.Item(1) = ""
                    Next
                Case 12
                    miNodo = New clsGrafoEleNodo(funGrafos.TipoNodos.Demanda)
                    For i = 1 To 24
                        miTablaDemandasDia.Rows(i - 1).Item(1) = miNodo.aDemanDia(i)
                    Next
                    miNodo = Nothing
                    sumaDemanDia()
            End Select
            bHayCambiosEnEle = True
        End If

    End Sub

    ''' <summary>
    ''' The font dialog starts from the node's current font and colour. The choice is kept in
    ''' miFuente and miColorF, and meteVaris writes them to the node.
    ''' </summary>
    Private Sub cmdBuscar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
        Dim cForm As New System.Windows.Forms.FontDialog()
        cForm.Font = _miNodo.Simbolo.miTexto.Font
        cForm.Color = _miNodo.Simbolo.miTexto.ColorFont
        cForm.ShowColor = True
        cForm.AllowSimulations = True
        Dim resu As DialogResult = cForm.ShowDialog()
        If resu = System.Windows.Forms.DialogResult.OK Then
            miFuente = cForm.Font
            miColorF = cForm.Color
            lblFuente.Font = miFuente
            lblFuente.ForeColor = miColorF
            lblFuente.Text = miFuente.Name
            bHayCambiosEnEle = True
        End If
    End Sub

End Class
