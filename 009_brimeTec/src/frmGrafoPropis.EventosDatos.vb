' Handles the data-side events of the graph properties form: spreadsheet export and import of a
' grid's table from the popup menu, edit tracking on the text boxes and view options, status-bar
' panel layout, tab switching and a one-cell copy and paste. Edits raise the shared HayCambios
' flag. The text boxes keep their value on focus in sNombreGrafo, sEscala or sTexto and compare it
' on lost focus. bMeMeto gates several handlers. The tab handler sets GridActiva, which the key
' handler and the current page number then depend on.
Imports funGene
Imports braraZo
Imports funTrasero
Imports funGene.funCadenas
Imports funGene.funExtensiones
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funDataBase
Imports funGene.funFechas
Imports funGene.funValidaTeclas
Imports funGDI.funGDI
Imports braraZo.funVarios
Imports funTrasero.funDeclara
Imports funTrasero.funTablas
Imports funGene.clsTabla
Imports funGene.clsCampo


Partial Public Class frmGrafoPropis
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The item index comes from the menu item's name: 0 exports the grid's table, 1 imports series
    ''' back, and 2 only closes the spreadsheet. sCTabla is Static, so the table name stored by an
    ''' export is still there for a later import click.
    ''' </summary>
    Private Sub mnuHerExc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHerExc_0.Click, mnuHerExc_1.Click, mnuHerExc_2.Click

        Dim alSeries As ArrayList
        Dim m As Integer
        Static sCTabla As String = ""
        Dim mnuTmp As ToolStripMenuItem = sender
        Dim Tabla As clsTabla
        Dim gridT As DataGridView
        Dim miCampo As clsCampo

        If mnuTmp.Name = "" Then Exit Sub
        m = getIndex(mnuTmp.Name)


        If TypeOf mnuPop.SourceControl Is DataGridView Then
            gridT = mnuPop.SourceControl
            Select Case m

                Case 0  'dato
                    sCTabla = DirectCast(gridT.Tag, clsTabla).Nombre
                    tabla2Excel(gridT.Tag, sCTabla, False, False)

                Case 1
                    ' The import reads series for the table in gridT.Tag from the sheet named by
                    ' sCTabla. An empty result leaves the grid untouched.
                    alSeries = cargaSeriesDesdeExcel(gridT.Tag, sCTabla, 3)
                    If alSeries.Count > 0 Then
                        Tabla = creaTablaConSeriesTempo(DirectCast(gridT.Tag, clsTabla).Nombre, _
                            _miGrafo, alSeries, True, DirectCast(gridT.Tag, clsTabla).Tag.ToString)
                        If Tabla IsNot Nothing Then

                            ' Every grid field whose content is a temporal series is flagged as
                            ' changed, so the rebuilt table is treated as edited.
                            For Each miCampo In Tabla.misCampos
                                If TypeOf miCampo Is braraZo.clsCampoGrid Then _
                                    If TypeOf DirectCast(miCampo, braraZo.clsCampoGrid).Contenido Is clsSerieDatosTempo Then _
                                    DirectCast(miCampo, braraZo.clsCampoGrid).HayCambios = True
                            Next
                            ' The grid's old table is dropped and replaced by the rebuilt one
                            ' before asociaTabla2Grid rebinds the grid for the current page.
                            gridT.Tag = Nothing
                            gridT.Tag = Tabla


                            asociaTabla2Grid(gridT, nPagina)

                            HayCambios = True
                        End If
                    End If
                    ' The spreadsheet is closed after an import attempt, whether or not any series
                    ' were loaded.
                    cerrarExcel()

                Case 2
                    cerrarExcel()

            End Select

        End If
    End Sub

    ''' <summary>
    ''' Any of the three view options marks the form as changed, but only once bMeMeto is set.
    ''' </summary>
    Private Sub optVer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optVer_3.CheckedChanged, optVer_2.CheckedChanged, optVer_1.CheckedChanged
        If bMeMeto Then HayCambios = True
    End Sub


    Private Sub picEstado_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picEstado.Paint

    End Sub

    ''' <summary>
    ''' The two right-hand panels are fixed at 60 and the other three share the rest. For example, a
    ''' client width of 302 gives ww = 300 and w(1) = (300 - 120) \ 3 = 60, so the panels start at x
    ''' = 1, 61, 121, 181 and 241. fMax keeps the shared width from going below 0 on very narrow
    ''' bars.
    ''' </summary>
    Private Sub picEstado_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picEstado.Resize
        Dim w(4) As Integer
        Dim m, it As Int32
        Dim hh As Single
        Dim ww As Single
        If bMeMeto = False Then Exit Sub
        hh = picEstado.ClientRectangle.Height - 2
        ww = picEstado.ClientRectangle.Width - 2

        w(3) = 60
        w(4) = 60
        w(1) = fMax(0, CInt(ww - w(3) - w(4)) \ 3)
        w(2) = w(1)
        w(0) = w(1)
        m = 1
        For it = 0 To UBound(w)
            apicPanel(it).miPanel.Width = w(it)
            apicPanel(it).miPanel.SetBounds(m, 1, w(it), CInt(hh))
            m = m + w(it)
        Next

    End Sub

    ''' <summary>
    ''' GridActiva must already have been set by the tab change. scTxt is Static, so a Ctrl+C value
    ''' stays available for any later Ctrl+V.
    ''' </summary>
    Private Sub TabControl1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TabControl1.KeyDown
        Static scTxt As String = ""
        If TypeOf ActiveControl Is DataGridView AndAlso e.Control Then
            If e.KeyCode = Keys.C Then
                ' Copy the cell contents to a String, and store it in the static string variable we declared earlier
                scTxt = Convert.ToString(GridActiva.CurrentCell.Value)
            ElseIf e.KeyCode = Keys.V Then
                ' Paste writes the stored text into the current cell of GridActiva, which is not
                ' necessarily the focused control.
                GridActiva.CurrentCell.Value = scTxt
            ElseIf e.KeyCode = Keys.X Then
            ElseIf e.KeyCode = Keys.Z Then
            End If

        End If
    End Sub

    ''' <summary>
    ''' Tab names ending in 1 to 4 pick the matching grid. Any other index clears GridActiva and
    ''' hides the series menu.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim sName As String

        sName = TabControl1.SelectedTab.Name

        Me.nPagina = getIndex(sName)
        Select Case Me.nPagina
            Case 1
                GridActiva = DataGridView_1
            Case 2
                GridActiva = DataGridView_2
            Case 3
                GridActiva = DataGridView_3
            Case 4
                GridActiva = DataGridView_4
            Case Else
                GridActiva = Nothing

        End Select
        mnuSerie.Visible = (Me.nPagina > 0)
        columnaSeleccionada(GridActiva)
    End Sub

    Private Sub txtDatos_0_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.GotFocus
        sNombreGrafo = txtDatos_0.Text
    End Sub

    ''' <summary>
    ''' The name counts as changed only if it differs from the value captured on focus, and the new
    ''' value becomes the next baseline.
    ''' </summary>
    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        If sNombreGrafo <> txtDatos_0.Text Then
            HayCambios = True
            sNombreGrafo = txtDatos_0.Text
        End If
    End Sub

    Private Sub txtDatos_1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.GotFocus
        sEscala = txtDatos_1.Text
    End Sub
    ''' <summary>
    ''' Enter moves focus forward to the next tab-stop control and does not wrap past the last one.
    ''' </summary>
    Private Sub txtDatos_1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_0.KeyDown, txtDatos_1.KeyDown
        Dim txtT As TextBox = sender
        Select Case e.KeyCode
            Case Keys.Enter
                SelectNextControl(txtT, True, True, False, False)
        End Select
    End Sub
    Private Sub txtDatos_1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub

    ''' <summary>
    ''' The scale is clamped to 1000 to 500000 before the comparison: "250" becomes 1000 and
    ''' "900000" becomes 500000. A clamped value that differs from the focus value therefore counts
    ''' as a change.
    ''' </summary>
    Private Sub txtDatos_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus
        Dim txtTmp As TextBox = sender

        Dim nValor As Integer
        nValor = ToNumber(txtTmp.Text)
        nValor = fMax(1000, fMin(nValor, 500000))
        txtTmp.Text = nValor.ToString
        If sEscala <> txtDatos_1.Text Then
            HayCambios = True
            sEscala = txtDatos_1.Text
        End If
    End Sub

    Private Sub txtDatos_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_1.TextChanged

    End Sub

    ''' <summary>
    ''' Both boxes share sTexto, so only the box currently focused holds the baseline.
    ''' </summary>
    Private Sub txtDatos_2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.GotFocus, txtDatos_2.GotFocus
        Dim txtT As TextBox = sender
        If bMeMeto Then sTexto = txtT.Text
    End Sub

    Private Sub txtDatos_2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus, txtDatos_2.LostFocus
        Dim txtTmp As TextBox = sender
        If bMeMeto And sTexto <> txtTmp.Text Then HayCambios = True

    End Sub


End Class
